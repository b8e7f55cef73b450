Imports EspritSolids
Imports EspritGeometry
Imports EspritGeometryBase
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Solid entity utilities.
''' </summary>
Partial Public Class SolidEntityUtilities

#Region "Constants"

   ''' <summary>
   ''' Message appears when edge type is not supported.
   ''' </summary>
   ''' <remarks>Format parameters are: 0=edge type string</remarks>
   Protected Const EdgeTypeNotSupported As String = "Warning: Edge type not supported: {0}"

#End Region

#Region "Retrieval"

   ''' <summary>
   ''' Gets a <b>SolidEntity</b> object from its <paramref name="tag"/> value.
   ''' </summary>
   ''' <param name="tag">The <b>SolidEntity</b> tag value.</param>
   ''' <returns>The <b>SolidEntity</b>, or <c>null</c> if the <paramref name="tag"/> is invalid.</returns>
   Public Shared Function GetSolidEntity(tag As Integer) As SolidEntity
      Try
         ' Any exception becomes Nothing, so an invalid tag and a failed session call look the
         ' same to the caller.
         Return GetSolidSession().GetSolidEntity(tag)
      Catch ex As Exception
         Return Nothing
      End Try

   End Function

   ''' <summary>
   ''' Gets the Esprit <see cref="SolidSession">SolidSession</see>.
   ''' </summary>
   ''' <returns>The Esprit <see cref="SolidSession">SolidSession</see>.</returns>
   Public Shared Function GetSolidSession() As SolidSession
      Return EspritManager.SolidSession
   End Function

#Region "TagFromIdentity"

   ''' <summary>
   ''' Gets the Tag for a <b>SolidEntity</b> based on the <b>SolidBody</b> on which it resides, its type and Identity value.
   ''' </summary>
   ''' <param name="solidBody">The <b>SolidBody</b> on which the entity resides.</param>
   ''' <param name="entityType">The entity type.</param>
   ''' <param name="identity">The identity value.</param>
   ''' <returns>The Tag for the entity, or -1 if not found.</returns>
   Public Shared Function GetTagFromIdentity(solidBody As ISolidBody, entityType As SolidEntityType, identity As Integer) As Integer
      Try
         ' Any exception from the lookup becomes -1.
         Return solidBody.TagFromIdentity(entityType, identity)
      Catch ex As Exception
         Return -1
      End Try

   End Function

   ''' <summary>
   ''' Gets the Tag for a <b>SolidEntity</b> based on the <b>SolidBody</b> Key on which it resides, its type and Identity value.
   ''' </summary>
   ''' <param name="solidKey">Solid key value.</param>
   ''' <param name="entityType">The entity type.</param>
   ''' <param name="identity">The Identity value.</param>
   ''' <returns>The Tag for the entity, -1 if not found, or 0 if the solid does not exist.</returns>
   Public Shared Function GetTagFromIdentity(solidKey As String, entityType As SolidEntityType, identity As Integer) As Integer
      Dim solidBody As SolidBody = Nothing
      If GraphicsCollectionUtilities.SolidExists(solidKey, solidBody) Then
         Try
            Return solidBody.TagFromIdentity(entityType, identity)
         Catch ex As Exception
            Return -1
         End Try
      End If
      ' Nothing converts to 0 for an Integer. That tells a missing solid (0) apart from a missing
      ' entity (-1). Callers that test > 0 treat both as not found.
      Return Nothing
   End Function

#End Region

#End Region

#Region "Exists"

   ''' <summary>
   ''' Determines if a <b>SolidEntity</b> has a valid identity;
   ''' </summary>
   ''' <param name="solidEntity">The entity.</param>
   ''' <param name="returnIdentity">Optional. Carries out the entity's identity.</param>
   ''' <returns><c>True</c> if the entity has a valid identity value, otherwise <c>False</c>.</returns>
   Public Shared Function HasIdentity(solidEntity As ISolidEntity, Optional ByRef returnIdentity As Integer = Nothing) As Boolean
      ' If reading Identity throws, returnIdentity keeps the value passed in; with the optional
      ' default that is 0, so the result is False. Only identities above 0 count as valid.
      Try
         returnIdentity = solidEntity.Identity
      Catch ex As Exception
      End Try
      ' Test value and return.
      Return returnIdentity > 0
   End Function

   ''' <summary>
   ''' Determines if the <b>SolidBody</b> to which a <paramref name="testObject"/> belongs exists.
   ''' </summary>
   ''' <param name="testObject">The object to test.</param>
   ''' <param name="returnSolidBody">Carries out the <b>SolidBody</b> if exists.</param>
   ''' <returns><c>True</c> if an object's <b>SolidBody</b> can be obtained, otherwise <c>False</c>.</returns>
   ''' <remarks>
   ''' <note type="tip">A non-<b>SolidEntity</b> object, i.e. <b>Solid</b>, can be accepted here.</note>
   ''' </remarks>
   Public Shared Function HasSolidBody(testObject As Object, ByRef returnSolidBody As SolidBody) As Boolean
      returnSolidBody = Nothing

      ' Entities are tested before solids, and a Solid takes the second branch, where its body is
      ' read directly.
      Dim solidEntity As SolidEntity = Nothing
      Dim solid As Esprit.Solid = Nothing
      ' Is the object a SolidEntity?
      If IsSolidEntity(testObject, solidEntity) Then
         ' Entity.
         Return HasSolidBodyParent(solidEntity, returnSolidBody)
      ElseIf IsSolid(testObject, solid) Then
         ' Non-entity solid.
         returnSolidBody = DirectCast(solid.SolidBody, SolidBody)
         Return True
      End If
      ' Does not have a solid body.
      Return False
   End Function

   ''' <summary>
   ''' Determines if a <paramref name="solidEntity"/> has a <b>SolidBody</b> parent.
   ''' </summary>
   ''' <param name="solidEntity">The entity to test.</param>
   ''' <param name="returnSolidBody">Carries out the solid body parent.</param>
   ''' <returns><c>True</c> if a solid body parent was obtained, otherwise <c>False</c>.</returns>
   Public Shared Function HasSolidBodyParent(solidEntity As ISolidEntity, ByRef returnSolidBody As SolidBody) As Boolean
      returnSolidBody = Nothing
      ' Get parent solid body.
      Select Case solidEntity.Type
         ' Entity types other than these five leave returnSolidBody as Nothing, so the result is
         ' False.
         Case SolidEntityType.seEdge
            returnSolidBody = DirectCast(solidEntity, ISolidEdge).SolidBody
         Case SolidEntityType.seFace
            returnSolidBody = DirectCast(solidEntity, ISolidFace).SolidBody
         Case SolidEntityType.seFin
            returnSolidBody = DirectCast(solidEntity, ISolidFin).SolidBody
         Case SolidEntityType.seLoop
            returnSolidBody = DirectCast(solidEntity, ISolidLoop).SolidBody
         Case SolidEntityType.seVertex
            returnSolidBody = DirectCast(solidEntity, ISolidVertex).SolidBody
      End Select
      ' Test and return.
      Return returnSolidBody IsNot Nothing
   End Function

   ''' <summary>
   ''' Determines if an object is a <b>Solid</b>.
   ''' </summary>
   ''' <param name="testObject">The object to test.</param>
   ''' <param name="returnSolid">Carries out the <b>Solid</b> if valid.</param>
   ''' <returns><c>True</c> if an object is a <b>Solid</b>, otherwise <c>False</c>.</returns>
   Public Shared Function IsSolid(testObject As Object, Optional ByRef returnSolid As Esprit.Solid = Nothing) As Boolean
      returnSolid = TryCast(testObject, Esprit.Solid)
      ' Test and return.
      Return returnSolid IsNot Nothing
   End Function

   ''' <summary>
   ''' Determines if an object is a <b>SolidBody</b>.
   ''' </summary>
   ''' <param name="testObject">The object to test.</param>
   ''' <param name="returnSolidBody">Carries out the <b>SolidBody</b> if valid.</param>
   ''' <returns><c>True</c> if an object is a <b>SolidBody</b>, otherwise <c>False</c>.</returns>
   Public Shared Function IsSolidBody(testObject As Object, Optional ByRef returnSolidBody As SolidBody = Nothing) As Boolean
      returnSolidBody = TryCast(testObject, SolidBody)
      ' Test and return.
      Return returnSolidBody IsNot Nothing
   End Function

   ''' <summary>
   ''' Determines if an object is a <b>SolidEntity</b>.
   ''' </summary>
   ''' <param name="testObject">The object to test.</param>
   ''' <param name="returnSolidEntity">Carries out the <b>SolidEntity</b> if valid.</param>
   ''' <returns><c>True</c> if the object is a solid entity, otherwise <c>False</c>.</returns>
   Public Shared Function IsSolidEntity(testObject As Object, Optional ByRef returnSolidEntity As SolidEntity = Nothing) As Boolean
      returnSolidEntity = TryCast(testObject, SolidEntity)
      ' Test and return.
      Return returnSolidEntity IsNot Nothing
   End Function

   ''' <summary>
   ''' Determines if an object is a <b>SolidEntity</b> of a certain <paramref name="matchingType"/>.
   ''' </summary>
   ''' <param name="testObject">The object to test.</param>
   ''' <param name="matchingType">The solid entity type.</param>
   ''' <param name="returnSolidEntity">Carries out the <b>SolidEntity</b> if valid.</param>
   ''' <returns><c>True</c> if the object is a solid entity with matching type, otherwise <c>False</c>.</returns>
   Public Shared Function IsSolidEntityOfType(testObject As Object, matchingType As SolidEntityType, Optional ByRef returnSolidEntity As SolidEntity = Nothing) As Boolean
      ' AndAlso keeps Type from being read on Nothing. The output still carries the entity when
      ' the type does not match, so check the result before using it.
      returnSolidEntity = TryCast(testObject, SolidEntity)
      ' Test and return.
      Return (returnSolidEntity IsNot Nothing AndAlso returnSolidEntity.Type = matchingType)
   End Function

   ''' <summary>
   ''' Determines if an object is a <b>SolidEdge</b>.
   ''' </summary>
   ''' <param name="testObject">The object to test.</param>
   ''' <param name="returnSolidEdge">Carries out the <b>SolidEdge</b> if valid.</param>
   ''' <returns><c>True</c> if the object is a solid edge, otherwise <c>False</c>.</returns>
   Public Shared Function IsSolidEdge(testObject As Object, Optional ByRef returnSolidEdge As SolidEdge = Nothing) As Boolean
      returnSolidEdge = TryCast(testObject, SolidEdge)
      ' Test and return.
      Return returnSolidEdge IsNot Nothing
   End Function

   ''' <summary>
   ''' Determines if an object is a <b>SolidFace</b>.
   ''' </summary>
   ''' <param name="testObject">The object to test.</param>
   ''' <param name="returnSolidFace">Carries out the <b>SolidFace</b> if valid.</param>
   ''' <returns><c>True</c> if the object is a solid face, otherwise <c>False</c>.</returns>
   Public Shared Function IsSolidFace(testObject As Object, Optional ByRef returnSolidFace As SolidFace = Nothing) As Boolean
      returnSolidFace = TryCast(testObject, SolidFace)
      ' Test and return.
      Return returnSolidFace IsNot Nothing
   End Function

   ''' <summary>
   ''' Determines if an object is a <b>SolidLoop</b>.
   ''' </summary>
   ''' <param name="testObject">The object to test.</param>
   ''' <param name="returnSolidLoop">Carries out the <b>SolidLoop</b> if valid.</param>
   ''' <returns><c>True</c> if the object is a solid loop, otherwise <c>False</c>.</returns>
   Public Shared Function IsSolidLoop(testObject As Object, Optional ByRef returnSolidLoop As SolidLoop = Nothing) As Boolean
      returnSolidLoop = TryCast(testObject, SolidLoop)
      ' Test and return.
      Return returnSolidLoop IsNot Nothing
   End Function

   ''' <summary>
   ''' Determines if an object is a <b>SolidVertex</b>.
   ''' </summary>
   ''' <param name="testObject">The object to test.</param>
   ''' <param name="returnSolidVertex">Carries out the <b>SolidVertex</b> if valid.</param>
   ''' <returns><c>True</c> if the object is a solid vertex, otherwise <c>False</c>.</returns>
   Public Shared Function IsSolidVertex(testObject As Object, Optional ByRef returnSolidVertex As SolidVertex = Nothing) As Boolean
      returnSolidVertex = TryCast(testObject, SolidVertex)
      ' Test and return.
      Return returnSolidVertex IsNot Nothing
   End Function

   ''' <summary>
   ''' Determines if a <b>SolidBody</b> with a given Identity value exists.
   ''' </summary>
   ''' <param name="identity">The Identity value.</param>
   ''' <param name="returnSolidBody">Carries out the <b>SolidBody</b>.</param>
   ''' <returns><c>True</c> if the <b>SolidBody</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidBodyExists(identity As Integer, ByRef returnSolidBody As SolidBody) As Boolean

      ' Nothing passed for the ByRef returnSolid means the Solid found is discarded.
      Return SolidBodyExists(identity, returnSolidBody, Nothing)

   End Function

   ''' <summary>
   ''' Determines if a <b>SolidBody</b> with a given Identity value exists.
   ''' </summary>
   ''' <param name="identity">The Identity value.</param>
   ''' <param name="returnSolid">Carries out the <b>Solid</b> to which the solid body belongs.</param>
   ''' <returns><c>True</c> if the <b>SolidBody</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidBodyExists(identity As Integer, Optional ByRef returnSolid As Esprit.Solid = Nothing) As Boolean
      Dim returnSolidBody As SolidBody = Nothing
      Return SolidBodyExists(identity, returnSolidBody, returnSolid)
   End Function

   ''' <summary>
   ''' Determines if a <b>SolidBody</b> with a given Identity value exists.
   ''' </summary>
   ''' <param name="identity">The Identity value.</param>
   ''' <param name="returnSolidBody">Carries out the <b>SolidBody</b>.</param>
   ''' <param name="returnSolid">Carries out the <b>Solid</b> to which the solid body belongs.</param>
   ''' <returns><c>True</c> if the <b>SolidBody</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidBodyExists(identity As Integer, ByRef returnSolidBody As SolidBody, ByRef returnSolid As Esprit.Solid) As Boolean
      ' The loop variable is the ByRef output, so on a match the caller already holds the Solid.
      ' The first solid whose body has this identity wins; the search is linear over every solid
      ' in the document.
      For Each returnSolid In EspritManager.Document.Solids
         ' All solids.
         returnSolidBody = DirectCast(returnSolid.SolidBody, SolidBody)
         If returnSolidBody.Identity = identity Then
            Return True
         End If
      Next
      ' Both outputs are cleared, because the loop leaves returnSolid on the last solid tried.
      returnSolidBody = Nothing
      returnSolid = Nothing
      Return False
   End Function

   ''' <summary>
   ''' Determines if a <b>SolidEntity</b> with a given Identity in a <b>SolidBody</b> exists.
   ''' </summary>
   ''' <param name="onSolidBody">The <b>SolidBody</b> in which to test.</param>
   ''' <param name="entityType">The entity type.</param>
   ''' <param name="identity">The identity value.</param>
   ''' <param name="returnTagValue">Optional. Carries out the solid entity's tag value.</param>
   ''' <returns><c>True</c> if the <b>SolidEntity</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidEntityExists(onSolidBody As ISolidBody, entityType As SolidEntityType, identity As Integer,
                                             Optional ByRef returnTagValue As Integer = Nothing) As Boolean
      ' Get entity's tag.
      returnTagValue = GetTagFromIdentity(onSolidBody, entityType, identity)
      ' Both -1 (lookup failed) and 0 fail this test.
      Return returnTagValue > 0
   End Function

#Region "Contains"

   ''' <summary>
   ''' Determines if a <b>SolidLoop</b> contains a <b>SolidEdge</b>.
   ''' </summary>
   ''' <param name="solidLoop">The solid loop.</param>
   ''' <param name="solidEdge">The solid edge.</param>
   ''' <returns><c>True</c> if the <paramref name="solidEdge"/> is part of the <paramref name="solidLoop"/>, otherwise <c>False</c>.</returns>
   Public Shared Function Contains(solidLoop As ISolidLoop, solidEdge As SolidEdge) As Boolean
      ' The loop's edges are copied into a new list on every call, so each test is linear in the
      ' loop's edge count.
      Return ToList(solidLoop.SolidEdges).Contains(solidEdge)
   End Function

#End Region

#End Region

#Region "Collections"

   ''' <summary>
   ''' Decodes a graphic objects codes string into IGraphicObject or ISolidEntity objects.
   ''' </summary>
   ''' <param name="encodedElements">The graphic objects codes.</param>
   ''' <returns>The decoded objects.</returns>
   ''' <remarks>
   ''' <note type="caution">All items in the set must be of the same type except tags.</note>
   ''' Use IEnumerable.OfType to convert the sequence to the specified type.
   ''' </remarks>
   Public Shared Function Decode(Of T As ISolidEntity)(encodedElements As String) As IEnumerable(Of T)
      Dim objects As Object() = GraphicObjectUtilities.Decode(encodedElements)
      ' A failed decode gives Nothing, not an empty sequence.
      If objects Is Nothing Then
         Return Nothing
      End If
      ' OfType silently drops decoded items that are not T, so in a mixed set only the T items
      ' come back.
      Return objects.OfType(Of T)()
   End Function

#Region "Adjacent"

   ''' <summary>
   ''' Gets the set of faces adjacent to a set of edges.
   ''' Works for tangent and sharp edges as well.
   ''' </summary>
   ''' <param name="edges">The set of solid edges.</param>
   ''' <returns>The set of <b>SolidFace</b> objects.</returns>
   Public Shared Function GetAdjacentFaces(edges As IEnumerable(Of SolidEdge)) As IEnumerable(Of SolidFace)
      ' Each edge contributes the faces on both sides of it; Distinct merges faces reached through
      ' several edges.
      Return edges.SelectMany(Function(item) item.SolidFaces.Cast(Of SolidFace)).Distinct()
   End Function

   ''' <summary>
   ''' Gets the set of faces adjacent to another set of faces.
   ''' The set passed in is not included in the resulting set.
   ''' </summary>
   ''' <param name="faces">The set of <b>SolidFace</b> objects.</param>
   ''' <returns>The set of <b>SolidFace</b> objects.</returns>
   Public Shared Function GetAdjacentFaces(faces As IEnumerable(Of SolidFace)) As IEnumerable(Of SolidFace)
      Dim results As IEnumerable(Of SolidLoop) = faces.SelectMany(Function(face As SolidFace) face.SolidLoops.Cast(Of SolidLoop)()).Distinct()
      ' Faces are reached through loop adjacency, so a neighbour that shares several loops appears
      ' only once after Distinct.
      Dim subResults As IEnumerable(Of SolidFace) = results.SelectMany(Function(item) item.AdjacentSolidFaces.Cast(Of SolidFace)).Distinct()
      ' Except removes the input faces and also any duplicates left over. The result is lazy and
      ' reads the live model again each time it is enumerated.
      Return subResults.Except(faces)
   End Function

   ''' <summary>
   ''' Get the faces adjacent to a face.
   ''' </summary>
   ''' <param name="solidFace">The solid face.</param>
   ''' <returns>Faces adjacent to the face.</returns>
   Public Shared Function GetAdjacentFaces(solidFace As SolidFace) As IEnumerable(Of SolidFace)
      ' Whether the face itself is in its loops' adjacent faces is left to AdjacentSolidFaces;
      ' nothing here removes it.
      Return solidFace.SolidLoops.Cast(Of SolidLoop)().SelectMany(Function(item) item.AdjacentSolidFaces.Cast(Of SolidFace)).Distinct()
   End Function

   ''' <summary>
   ''' Get solid faces adjacent to a solid loop among a set of faces.
   ''' </summary>
   ''' <param name="solidLoop">The solid loop.</param>
   ''' <param name="solidFaces">The faces in question.</param>
   ''' <returns>The set of faces among the set that are adjacent to the solid loop.</returns>
   Public Shared Function GetAdjacentFaces(solidLoop As ISolidLoop, ParamArray solidFaces As SolidFace()) As IEnumerable(Of SolidFace)
      Return GetAdjacentFaces(solidFaces, solidLoop)
   End Function

   ''' <summary>
   ''' Get solid faces adjacent to a solid loop among a set of faces.
   ''' </summary>
   ''' <param name="solidFaces">The set of solid faces to test for adjacency.</param>
   ''' <param name="solidLoop">The solid loop.</param>
   ''' <returns>The set of solid faces that are adjacent to the solid loop.</returns>
   ''' <remarks>
   ''' <note type="implements">
   ''' The faces in the resulting set appear in the same order they appear in the original set.
   ''' </note>
   ''' </remarks>
   Public Shared Function GetAdjacentFaces(solidFaces As IEnumerable(Of SolidFace), solidLoop As ISolidLoop) As IEnumerable(Of SolidFace)
      Dim adjacentFaces As List(Of SolidFace) = ToList(solidLoop.AdjacentSolidFaces)
      ' Intersect keeps the order of solidFaces and drops repeated faces, which is what the
      ' ordering note above relies on.
      Return solidFaces.Intersect(adjacentFaces)
   End Function

   ''' <summary>
   ''' Get the faces adjacent to a vertex.
   ''' </summary>
   ''' <param name="vertex">The solid vertex.</param>
   ''' <returns>Faces adjacent to the vertex.</returns>
   Public Shared Function GetAdjacentFaces(vertex As SolidVertex) As IEnumerable(Of SolidFace)
      ' Every face touching any edge at the vertex counts as adjacent to it.
      Return GetAdjacentFaces(vertex.SolidEdges.Cast(Of SolidEdge))
   End Function

#End Region

#Region "Cast"

   ''' <summary>
   ''' Gets all faces of a <b>Solid</b> object.
   ''' </summary>
   ''' <param name="solid">The <b>Solid</b> to test.</param>
   ''' <returns>The solid body's faces.</returns>
   Public Shared Function GetAllFaces(solid As Esprit.Solid) As IEnumerable(Of SolidFace)
      Return DirectCast(solid.SolidBody, SolidBody).SolidFaces.Cast(Of SolidFace)()
   End Function

#End Region

#Region "Bounding Box"

   ''' <summary>
   ''' Gets the minimum and maximum points around a face.
   ''' </summary>
   ''' <param name="solidFace">The face.</param>
   ''' <param name="matrix">The (optional) matrix.</param>
   ''' <returns>The first point is the minimum point and the second is the maximum point.</returns>
   Public Shared Function GetBoundingBox(solidFace As SolidFace, matrix As IComMatrix) As IComPoint()
      ' Get and return result.
      Dim returnPoints As IComPoint() = New IComPoint(1) {}
      Try
         ' If Box throws, both array slots stay Nothing, so callers get two Nothing points rather
         ' than an exception.
         solidFace.Box(matrix, returnPoints(0), returnPoints(1))
      Catch ex As Exception
         ' ignore this one.
      End Try
      ' Slot 0 is the minimum point and slot 1 the maximum.
      Return returnPoints
   End Function

   ''' <summary>
   ''' Gets the minimum and maximum points around a set of faces.
   ''' </summary>
   ''' <param name="solidFaces">The set of solid faces.</param>
   ''' <param name="matrix">The (optional) matrix.</param>
   ''' <returns>The first point is the minimum point and the second is the maximum point.</returns>
   Public Shared Function GetBoundingBox(solidFaces As ISolidFaces, matrix As IComMatrix) As IComPoint()
      Return GetBoundingBox(ToList(solidFaces).Cast(Of SolidFace), matrix)
   End Function

   ''' <summary>
   ''' Gets the minimum and maximum points around a solid loop.
   ''' </summary>
   ''' <param name="solidLoop">The solid loop.</param>
   ''' <param name="matrix">The (optional) matrix.</param>
   ''' <returns>The first point is the minimum point and the second is the maximum point.</returns>
   Public Shared Function GetBoundingBox(solidLoop As ISolidLoop, matrix As IComMatrix) As IComPoint()
      Return GetBoundingBox(ToList(solidLoop.SolidEdges).Cast(Of SolidEdge), matrix)
   End Function

   ''' <summary>
   ''' Gets the minimum and maximum points around a solid surface.
   ''' </summary>
   ''' <param name="solidSurface">The solid surface.</param>
   ''' <param name="matrix">The (optional) matrix.</param>
   ''' <returns>The first point is the minimum point and the second is the maximum point.</returns>
   Public Shared Function GetBoundingBox(solidSurface As ISolidSurface, matrix As IComMatrix) As IComPoint()
      Return GetBoundingBox(solidSurface.SolidFaces, matrix)
   End Function

   ''' <summary>
   ''' The box around several faces in the coordinates of a matrix: the smallest and largest
   ''' coordinates of the faces' own boxes.
   ''' </summary>
   Public Shared Function GetBoundingBox(solidFaces As IEnumerable(Of SolidFace), matrix As IComMatrix) As IComPoint()
      Return CombineBoxes(solidFaces.Select(Function(face) GetBoundingBox(face, matrix)))
   End Function

   ''' <summary>
   ''' The box around several edges in the coordinates of a matrix, from points along each edge
   ''' (CombineBoxes takes the smallest and largest of all the points).
   ''' </summary>
   Public Shared Function GetBoundingBox(solidEdges As IEnumerable(Of SolidEdge), matrix As IComMatrix) As IComPoint()
      Return CombineBoxes(solidEdges.Select(Function(edge)
                                               Dim geometry = TryCast(edge.EdgeGeometry, ComGeoBounded)
                                               If geometry Is Nothing Then Return Nothing
                                               Dim localPoints = Enumerable.Range(0, 33).Select(
                                                  Function(i)
                                                     Dim x, y, z As Double
                                                     PlaneUtilities.GetXYZLocal(geometry.PointAlong(geometry.Length * i / 32), matrix, x, y, z)
                                                     Return ComGeometryUtilities.GetComPoint(x, y, z)
                                                  End Function)
                                               Return localPoints.ToArray()
                                            End Function))
   End Function

   Private Shared Function CombineBoxes(boxes As IEnumerable(Of IComPoint())) As IComPoint()
      Dim corners = boxes.Where(Function(box) box IsNot Nothing AndAlso box(0) IsNot Nothing AndAlso box(1) IsNot Nothing).SelectMany(Function(box) box).ToList()
      If corners.Count = 0 Then Return New IComPoint(1) {}
      Return {ComGeometryUtilities.GetComPoint(corners.Min(Function(p) p.X), corners.Min(Function(p) p.Y), corners.Min(Function(p) p.Z)),
              ComGeometryUtilities.GetComPoint(corners.Max(Function(p) p.X), corners.Max(Function(p) p.Y), corners.Max(Function(p) p.Z))}
   End Function

   ''' <summary>
   ''' Delegate for solid entity box method.
   ''' </summary>
   ''' <param name="matrix">The work plane.</param>
   ''' <param name="minPoint">The minimum point around an item.</param>
   ''' <param name="maxPoint">The maximum point around an item.</param>
   Public Delegate Sub BoxDelegate(matrix As IComMatrix, ByRef minPoint As IComPoint, ByRef maxPoint As IComPoint)

   ''' <summary>
   ''' Gets the minimum and maximum points around a set of solid entities.
   ''' </summary>
   ''' <param name="boxMethod">A box point method.</param>
   ''' <returns>The first point is the minimum point and the second is the maximum point.</returns>
   Public Shared Function GetBoundingBox(boxMethod As SolidEntityUtilities.BoxDelegate) As IComPoint()
      ' Without a matrix, the box is measured in the XYZ work plane.
      Return GetBoundingBox(boxMethod, ComGeometryUtilities.ComXYZMatrix)
   End Function

   ''' <summary>
   ''' Gets the minimum and maximum points around a set of solid entities.
   ''' </summary>
   ''' <param name="boxMethod">A box point method.</param>
   ''' <param name="matrix">The work plane.</param>
   ''' <returns>The first point is the minimum point and the second is the maximum point.</returns>
   Public Shared Function GetBoundingBox(boxMethod As SolidEntityUtilities.BoxDelegate, matrix As IComMatrix) As IComPoint()

      ' Create a new array of points
      Dim returnPoints(1) As IComPoint
      ' Both points are created before the call, so the box method always receives live point
      ' objects for its ByRef arguments.
      returnPoints(0) = New ComPointClass
      returnPoints(1) = New ComPointClass

      ' Get the Min, Max points
      boxMethod.Invoke(matrix, returnPoints(0), returnPoints(1))

      ' Return the result
      Return returnPoints

   End Function

#End Region

   ''' <summary>
   ''' Groups face tags by display colour. Each list keeps the faces in collection order.
   ''' </summary>
   Public Shared Function GetColorPalette(solidFaces As ISolidFaces) As Dictionary(Of System.Drawing.Color, List(Of Integer))
      Dim returnPalette As New Dictionary(Of System.Drawing.Color, List(Of Integer))

      ' The solid collections used here are 1-based, so the loop runs 1 To Count.
      For solidFaceIndex As Integer = 1 To solidFaces.Count
         Dim solidFace As SolidFace = solidFaces(solidFaceIndex)
         ' Face colours are OLE colour integers, hence FromOle rather than FromArgb.
         Dim solidFaceColor As Drawing.Color = Drawing.ColorTranslator.FromOle(CInt(solidFace.Color))
         Dim facesForColor As List(Of Integer) = Nothing
         ' The list is created the first time a colour is seen and appended to afterwards.
         If Not returnPalette.TryGetValue(solidFaceColor, facesForColor) Then
            facesForColor = New List(Of Integer)
            returnPalette.Add(solidFaceColor, facesForColor)
         End If
         facesForColor.Add(solidFace.Tag)
      Next

      Return returnPalette

   End Function

#Region "Common"

   ''' <summary>
   ''' Gets the common edges for a set of faces.
   ''' </summary>
   ''' <param name="solidFaces">The set of solid faces.</param>
   ''' <returns>A set of <b>SolidEdge</b> objects.</returns>
   Public Shared Function GetCommonEdges(solidFaces As IEnumerable(Of SolidFace)) As List(Of SolidEdge)

      ' Validate faces.
      If IsNullOrTooFew(Of SolidFace)(solidFaces, 2) Then
         Throw New ArgumentException("The set must contain at least two faces.", "solidFaces")
      End If

      ' Get all loops.
      Dim allLoops As New List(Of SolidLoop)
      ' The loops of all faces are pooled, so an edge shared by two loops of the same face also
      ' comes out as common.
      solidFaces.ToList().ForEach(Sub(solidFace) allLoops.AddRange(solidFace.SolidLoops.Cast(Of SolidLoop)()))

      ' Get and return common edges.
      Return GetCommonEdges(allLoops)

   End Function

   ''' <summary>
   ''' Gets the common edges for a set of loops.
   ''' </summary>
   ''' <param name="solidLoops">The set of solid loops.</param>
   ''' <returns>A set of <b>SolidEdge</b> objects.</returns>
   Public Shared Function GetCommonEdges(solidLoops As IEnumerable(Of SolidLoop)) As List(Of SolidEdge)

      ' Validate loops.
      If IsNullOrTooFew(Of SolidLoop)(solidLoops, 2) Then
         ' At least two loops are needed, because common edges come from pairwise intersection.
         Throw New ArgumentException("The set must contain at least two loops.", "solidLoops")
      End If

      ' Initialize.
      Dim returnCommonEdges As New List(Of SolidEdge)
      Dim allLoops As New List(Of List(Of SolidEdge))

      ' Get all edges in all loops.
      solidLoops.ToList().ForEach(Sub(solidLoop) allLoops.Add(ToList(solidLoop.SolidEdges)))

      ' Compare lists of edges with all other lists.
      For originalLoopItem As Integer = 0 To allLoops.Count - 2
         Dim originalLoopEdges As List(Of SolidEdge) = allLoops(originalLoopItem)
         For sourceLoopItem As Integer = originalLoopItem + 1 To allLoops.Count - 1
            Dim commonEdges As IEnumerable(Of SolidEdge) = originalLoopEdges.Intersect(allLoops(sourceLoopItem))
            returnCommonEdges.AddRange(commonEdges)
         Next
      Next

      ' Remove duplicates.
      returnCommonEdges = returnCommonEdges.Distinct().ToList

      ' Return result.
      Return returnCommonEdges

   End Function

   ''' <summary>
   ''' Try to get a set of adjacent faces common to a set of faces.
   ''' </summary>
   ''' <param name="solidFaces">The base set of faces.</param>
   ''' <returns>The common set of adjacent faces or null</returns>
   Public Shared Function TryGetCommonAdjacentFaces(solidFaces As IEnumerable(Of SolidFace)) As List(Of SolidFace)
      If solidFaces Is Nothing OrElse Not solidFaces.Any() Then
         Return Nothing
      End If
      ' solidFaces(0) and solidFaces(faceItem) index an IEnumerable, which enumerates the input
      ' again on each access.
      Dim intersectionSet As IEnumerable(Of SolidFace) = GetAdjacentFaces(solidFaces(0))
      For faceItem As Integer = 1 To solidFaces.Count - 1
         Dim currentFaceAdjacentFaces As IEnumerable(Of SolidFace) = GetAdjacentFaces(solidFaces(faceItem))
         ' Intersect is lazy, so the chain is evaluated again on each Any and on the final ToList.
         ' The order follows the first face's neighbours.
         intersectionSet = intersectionSet.Intersect(currentFaceAdjacentFaces)
         ' An empty intersection returns Nothing rather than an empty list, so a non-Nothing
         ' result always has at least one face.
         If Not intersectionSet.Any() Then
            Return Nothing
         End If
      Next
      Return intersectionSet.ToList()
   End Function

   Public Shared Function TryGetCommonLoops(solidFaces As IEnumerable(Of SolidFace)) As List(Of SolidLoop)

      If solidFaces Is Nothing OrElse Not solidFaces.Any() Then
         Return Nothing
      End If

      ' Candidate loops come only from neighbouring faces. GetAdjacentFaces(faces) removes the
      ' input faces, so their own loops are never returned.
      Dim facesAdjacentToFaces As IEnumerable(Of SolidFace) = GetAdjacentFaces(solidFaces)
      Dim loopsInFacesAdjacentToFaces As IEnumerable(Of SolidLoop) = facesAdjacentToFaces.SelectMany(Function(face As SolidFace) face.SolidLoops.Cast(Of SolidLoop)())
      Dim faceCount As Integer = solidFaces.Count
      ' CInt rounds halves to the nearest even number: 2 faces give 1, 3 faces give 2 (1.5), 5
      ' faces give 2 (2.5), and 1 face gives 0, which lets every loop through.
      Dim countThreshold As Integer = CInt(faceCount / 2)
      ' The edge count is a cheap filter applied before the adjacency test below.
      Dim loopsWithEnoughEdges = loopsInFacesAdjacentToFaces.Where(Function(item) item.SolidEdges.Count >= countThreshold)
      If Not loopsWithEnoughEdges.Any() Then
         Return Nothing
      End If

      Dim returnLoops = New List(Of SolidLoop)
      For Each possibleCommonLoop In loopsWithEnoughEdges
         Dim faceFromLoop = possibleCommonLoop.AdjacentSolidFaces.Cast(Of SolidFace)()
         ' A loop must border at least as many faces as the input set holds before the full
         ' membership test runs.
         If Not faceFromLoop.Count >= faceCount Then
            Continue For
         End If
         ' An empty difference means every input face is adjacent to this loop.
         Dim iterResult = solidFaces.Except(faceFromLoop)
         If Not iterResult.Any() Then
            returnLoops.Add(possibleCommonLoop)
         End If
      Next
      ' An empty list is returned when candidates existed but none matched. Nothing comes back
      ' only for empty input or when no loop has enough edges.
      Return returnLoops

   End Function

   ''' <summary>
   ''' Gets the common faces for a <b>SolidVertex</b>.
   ''' </summary>
   ''' <param name="solidVertex">The solid vertex.</param>
   ''' <returns>A set of those solid faces associated with the vertex.</returns>
   ''' <remarks>Use GetAdjacentFaces instead, might be faster.</remarks>
   Public Shared Function GetCommonFaces(solidVertex As ISolidVertex) As List(Of SolidFace)

      ' Initialize.
      Dim commonFaces As New List(Of SolidFace)

      ' Get common faces.
      ToList(solidVertex.SolidEdges).ForEach(Sub(edge As SolidEdge) commonFaces.AddRange(edge.SolidFaces.Cast(Of SolidFace)()))

      ' Remove duplicates.
      Return commonFaces.Distinct.ToList

   End Function

   ''' <summary>
   ''' Gets the solid loops shared by a set of two solid faces.
   ''' </summary>
   ''' <param name="solidFace1">The first solid face.</param>
   ''' <param name="solidFace2">The second solid face.</param>
   ''' <returns>A set of <b>SolidLoop</b> objects.</returns>
   Public Shared Function GetCommonLoops(solidFace1 As SolidFace, solidFace2 As SolidFace) As List(Of SolidLoop)
      ' Passes a target of 1, so a loop of either face is kept when exactly one of the two faces
      ' is in its adjacent set.
      Return GetCommonLoops(New SolidFace() {solidFace1, solidFace2}, 1)
   End Function

   ''' <summary>
   ''' Gets the common loops only shared by a set of solid faces.
   ''' </summary>
   ''' <param name="solidFaces">The set of solid faces.</param>
   ''' <param name="targetNumberOfAdjacentFaces" default="2">Optional. The desired number of adjacent faces to a common loop.</param>
   ''' <returns>The set of common <b>SolidLoop</b> objects.</returns>
   Public Shared Function GetCommonLoops(solidFaces As IEnumerable(Of SolidFace), Optional targetNumberOfAdjacentFaces As Integer = 2) As List(Of SolidLoop)

      ' Validate set.
      If IsNullOrTooFew(Of SolidFace)(solidFaces, 2) Then
         Throw New ArgumentException("The set must contain at least two faces.", "solidFaces")
      End If

      ' Get and return loops.
      Dim returnLoops As New List(Of SolidLoop)
      For Each solidFace As SolidFace In solidFaces
         With solidFace.SolidLoops
            For itemIndex As Integer = 1 To .Count
               Dim solidLoop As SolidLoop = .Item(itemIndex)
               ' Intersect removes duplicates, so a face listed twice in the input is counted once
               ' here. Its own loops, however, are examined and can be added once for each time it
               ' appears.
               If GetAdjacentFaces(solidFaces, solidLoop).Count = targetNumberOfAdjacentFaces Then
                  returnLoops.Add(solidLoop)
               End If
            Next
         End With
      Next

      Return returnLoops

   End Function

   ''' <summary>
   ''' Gets the common vertices for a set of edges.
   ''' </summary>
   ''' <param name="solidEdges">The set of solid edges.</param>
   ''' <returns>The set of common vertices as <b>IComPoint</b> objects.</returns>
   Public Shared Function GetCommonVertices(solidEdges As IEnumerable(Of SolidEdge)) As List(Of IComPoint)

      ' Validate set.
      If IsNullOrEmpty(Of SolidEdge)(solidEdges) Then
         Throw New ArgumentException("The set must contain at least one SolidEdge.", "solidEdges")
      End If

      ' Get the first extremity points.
      Dim firstEdgeExtremities As New List(Of IComPoint)(ComGeometryUtilities.GetExtremityPoints(DirectCast(solidEdges(0).EdgeGeometry, ComGeoBounded)))

      ' Now perform comparisons.
      With firstEdgeExtremities
         ' solidEdges(itemIndex) and Count act on a plain IEnumerable, so each access enumerates
         ' the sequence again.
         For itemIndex As Integer = 1 To solidEdges.Count - 1
            Dim itemExtremities As IComPoint() = ComGeometryUtilities.GetExtremityPoints(DirectCast(solidEdges(itemIndex).EdgeGeometry, ComGeoBounded))
            ' Walk backwards for the same reason as in the overload below: RemoveAt must not skip
            ' unvisited points.
            For pointIndex As Integer = .Count - 1 To 0 Step -1
               Dim point As IComPoint = .Item(pointIndex)
               ' A candidate survives only if it is the same point as one end of every later edge.
               ' Example: three edges meeting at one corner leave just that corner.
               If Not point.IsSame(itemExtremities(0)) AndAlso Not point.IsSame(itemExtremities(1)) Then
                  .RemoveAt(pointIndex)
                  ' The empty list is returned as soon as no candidate remains; later edges are
                  ' not read.
                  If .Count = 0 Then
                     Return firstEdgeExtremities
                  End If
               End If
            Next
         Next
      End With

      ' Return the result.
      Return firstEdgeExtremities

   End Function

   ''' <summary>
   ''' Gets the common vertices for a set of edges.
   ''' </summary>
   ''' <param name="solidEdges">The set of solid edges.</param>
   ''' <param name="returnExtremityValues">Carries out common extremity values, i.e. 3 = starting and ending points, 2 = end point, 1 = starting point.</param>
   ''' <returns>The set of common vertices as <b>IComPoint</b> objects.</returns>
   Public Shared Function GetCommonVertices(solidEdges As IEnumerable(Of SolidEdge), ByRef returnExtremityValues As List(Of Integer)) As List(Of IComPoint)

      ' Validate set.
      If IsNullOrEmpty(Of SolidEdge)(solidEdges) Then
         Throw New ArgumentException("The set must contain at least one SolidEdge.", "solidEdges")
      End If

      ' Get the first extremity points.
      Dim firstEdgeExtremities As New List(Of IComPoint)(ComGeometryUtilities.GetExtremityPoints(DirectCast(solidEdges(0).EdgeGeometry, ComGeoBounded)))

      ' Initialize return value.
      returnExtremityValues = New List(Of Integer) From {3}

      ' Now perform comparisons.
      With firstEdgeExtremities
         ' Entry i of returnExtremityValues belongs to solidEdges(i). Entry 0 was seeded with 3
         ' because both ends of the first edge start out as candidates, and each later edge gets
         ' its own entry here, starting at 0.
         For itemIndex As Integer = 1 To solidEdges.Count - 1
            Dim itemExtremities As IComPoint() = ComGeometryUtilities.GetExtremityPoints(DirectCast(solidEdges(itemIndex).EdgeGeometry, ComGeoBounded))
            returnExtremityValues.Add(0)
            ' Walk the candidates from the end, so RemoveAt never shifts a point that has not been
            ' visited yet.
            For pointIndex As Integer = .Count - 1 To 0 Step -1
               Dim point As IComPoint = .Item(pointIndex)
               ' A start match adds 1 and an end match adds 2, so 3 means the edge touches both
               ' remaining candidates and 0 means it touches neither. Example: if only edge 2's
               ' start lands on a candidate, entry 2 ends as 1.
               If point.IsSame(itemExtremities(0)) Then
                  ' Start value more than once is ok -- it means we have a hinge point.
                  returnExtremityValues(itemIndex) += 1
               ElseIf point.IsSame(itemExtremities(1)) Then
                  ' End value more than once is ok -- it means we have a hinge point.
                  returnExtremityValues(itemIndex) += 2
               Else
                  ' One item mismatch, possibly more.
                  .RemoveAt(pointIndex)
                  ' With no candidate left, return at once. returnExtremityValues then only has
                  ' entries up to the current edge, not one per edge.
                  If .Count = 0 Then
                     Return firstEdgeExtremities
                  Else
                     ' Find either item index.
                     For previousItem As Integer = itemIndex - 1 To 0 Step -1
                        Dim previousExtremities As IComPoint() = ComGeometryUtilities.GetExtremityPoints(DirectCast(solidEdges(previousItem).EdgeGeometry, ComGeoBounded))
                        Dim mismatchEndItemIndex As Integer = If(point.IsSame(previousExtremities(0)), 1, 2)
                        returnExtremityValues(previousItem) -= mismatchEndItemIndex
                     Next
                  End If
               End If
            Next
         Next
      End With

      ' Return the result.
      Return firstEdgeExtremities

   End Function

   ''' <summary>
   ''' Gets the common vertices for a set of faces.
   ''' </summary>
   ''' <param name="solidFaces">The set of solid faces.</param>
   ''' <param name="returnCommonEdges">Optional. Carries out the set of common edges.</param>
   ''' <returns>The set of common vertices as <b>IComPoint</b> objects.</returns>
   Public Shared Function GetCommonVertices(solidFaces As IEnumerable(Of SolidFace), Optional ByRef returnCommonEdges As List(Of SolidEdge) = Nothing) As List(Of IComPoint)

      ' Validate set.
      If IsNullOrEmpty(Of SolidFace)(solidFaces) Then
         Throw New ArgumentException("The set must contain at least one SolidFace.", "solidFaces")
      End If

      ' Get common edges.
      returnCommonEdges = GetCommonEdges(solidFaces)

      ' Get common vertices.
      Return GetCommonVertices(returnCommonEdges)

   End Function

   ''' <summary>
   ''' Gets the common vertices for a set of faces.
   ''' </summary>
   ''' <param name="solidFaces">The set of solid faces.</param>
   ''' <param name="returnCommonEdges">Optional. Carries out the set of common edges between faces.</param>
   ''' <param name="returnExtremityValues">Carries out the common extremity values for each edge, i.e. 3 = both start and end points are common to all edges, 2 = end is common, 1 = start is common.</param>
   ''' <returns>The set of common vertices as <b>IComPoint</b> objects.</returns>
   Public Shared Function GetCommonVertices(solidFaces As IEnumerable(Of SolidFace), ByRef returnCommonEdges As List(Of SolidEdge), ByRef returnExtremityValues As List(Of Integer)) As List(Of IComPoint)

      ' Validate set.
      If IsNullOrEmpty(Of SolidFace)(solidFaces) Then
         Throw New ArgumentException("The set must contain at least one SolidFace.", "solidFaces")
      End If

      ' Get common edges.
      returnCommonEdges = GetCommonEdges(solidFaces)

      ' Get common vertices.
      Return GetCommonVertices(returnCommonEdges, returnExtremityValues)

   End Function

   ''' <summary>
   ''' Gets the common vertices for a set of loops.
   ''' </summary>
   ''' <param name="solidLoops">The set of solid loops.</param>
   ''' <param name="returnCommonEdges">Optional. Carries out the set of common edges.</param>
   ''' <returns>The set of common vertices as <b>IComPoint</b> objects.</returns>
   Public Shared Function GetCommonVertices(solidLoops As IEnumerable(Of SolidLoop), Optional ByRef returnCommonEdges As List(Of SolidEdge) = Nothing) As List(Of IComPoint)

      ' Validate set.
      If IsNullOrEmpty(Of SolidLoop)(solidLoops) Then
         Throw New ArgumentException("The set must contain at least one SolidLoop.", "solidLoops")
      End If

      ' Get common edges.
      returnCommonEdges = GetCommonEdges(solidLoops)

      ' Get common vertices.
      Return GetCommonVertices(returnCommonEdges)

   End Function

   ''' <summary>
   ''' Gets the common vertices for a set of loops.
   ''' </summary>
   ''' <param name="solidLoops">The set of solid loops.</param>
   ''' <param name="returnCommonEdges">Carries out the set of common edges.</param>
   ''' <param name="returnExtremityValues">Carries out the common extremity values for each edge.</param>
   ''' <returns>The set of common vertices as <b>IComPoint</b> objects.</returns>
   Public Shared Function GetCommonVertices(solidLoops As IEnumerable(Of SolidLoop), ByRef returnCommonEdges As List(Of SolidEdge), ByRef returnExtremityValues As List(Of Integer)) As List(Of IComPoint)

      ' Validate set.
      If IsNullOrEmpty(Of SolidLoop)(solidLoops) Then
         Throw New ArgumentException("The set must contain at least one SolidLoop.", "solidLoops")
      End If

      ' Get common edges.
      returnCommonEdges = GetCommonEdges(solidLoops)

      ' Get common vertices.
      Return GetCommonVertices(returnCommonEdges, returnExtremityValues)

   End Function

#End Region

#Region "Edges"

   ''' <summary>
   ''' Gets all edges in a <b>SolidBody</b> object.
   ''' </summary>
   ''' <param name="solidBody">The <b>SolidBody</b> to test.</param>
   ''' <returns>The body's edges.</returns>
   Public Shared Function GetEdges(solidBody As ISolidBody) As IEnumerable(Of SolidEdge)
      ' Edges are reached through loops, and Distinct removes those listed by more than one loop.
      Return solidBody.SolidLoops.Cast(Of SolidLoop)().SelectMany(Function(item) item.SolidEdges.Cast(Of SolidEdge)()).Distinct()
   End Function

   ''' <summary>
   ''' Get all the edges of a face.
   ''' </summary>
   ''' <param name="solidFace">The solid face to enumerate.</param>
   ''' <returns>The series of edges for the face.</returns>
   Public Shared Function GetEdges(solidFace As ISolidFace) As IEnumerable(Of SolidEdge)
      ' There is no Distinct here, so an edge repeats if it appears in more than one of the face's
      ' loops.
      Return solidFace.SolidLoops().Cast(Of SolidLoop)().SelectMany(Function(item) item.SolidEdges.Cast(Of SolidEdge)())
   End Function

   ''' <summary>
   ''' Get all the edges of a series of faces.
   ''' </summary>
   ''' <param name="solidFaces">The solid faces to enumerate.</param>
   ''' <returns>The series of edges for the faces.</returns>
   Public Shared Function GetEdges(solidFaces As IEnumerable(Of ISolidFace)) As IEnumerable(Of SolidEdge)
      ' Unlike the single-face form, this one removes duplicate edges.
      Return GetLoops(solidFaces).SelectMany(Function(item) item.SolidEdges.Cast(Of SolidEdge)()).Distinct()
   End Function

   ''' <summary>
   ''' Get all the edges of a loop.
   ''' </summary>
   ''' <param name="solidLoop">The solid loop to enumerate.</param>
   ''' <returns>The series of edges for the loop.</returns>
   Public Shared Function GetEdges(solidLoop As ISolidLoop) As IEnumerable(Of SolidEdge)
      Return solidLoop.SolidEdges.Cast(Of SolidEdge)()
   End Function

#End Region

#Region "Faces"

   ''' <summary>
   ''' Gets faces of a given type in a <b>SolidBody</b> object.
   ''' </summary>
   ''' <param name="solidBody">The <b>SolidBody</b> to test.</param>
   ''' <param name="surfaceType">Find faces that are of this type.</param>
   ''' <returns>The body's faces.</returns>
   Public Shared Function GetFacesByType(solidBody As ISolidBody, surfaceType As SolidSurfaceType) As List(Of SolidFace)
      ' The face list is built once and then filtered by surface type.
      Return ToList(solidBody.SolidFaces).FindAll(Function(item) item.SolidSurface.SurfaceType = surfaceType)
   End Function

#End Region

#Region "Containers"

   ''' <summary>
   ''' Gets all solid faces which contain a given <b>SolidVertex</b>.
   ''' </summary>
   ''' <param name="solidVertex">The solid vertex.</param>
   ''' <returns>Set of those faces that contain the given vertex.</returns>
   ''' <remarks>Does NOT contain the loops that are involved with the faces.</remarks>
   Public Shared Function GetFacesContaining(solidVertex As SolidVertex) As IEnumerable(Of SolidFace)

      ' Initialize.
      Dim allItems As New List(Of SolidFace)

      ' Get all the neighboring faces to all edges that contain this vertex.
      ToList(solidVertex.SolidEdges).ForEach(Sub(item) allItems.AddRange(item.SolidFaces.Cast(Of SolidFace)()))

      ' Return the result.
      Return allItems.Distinct

   End Function

   ''' <summary>
   ''' Gets all solid faces and solid loops which contain a given <b>SolidVertex</b>.
   ''' </summary>
   ''' <param name="solidVertex">The solid vertex.</param>
   ''' <param name="returnLoopsContaining">Carries out the set of loops that contain the vertex.</param>
   ''' <returns>Set of those faces that contain the given vertex.</returns>
   Public Shared Function GetFacesContaining(solidVertex As SolidVertex, ByRef returnLoopsContaining As IEnumerable(Of SolidLoop)) As IEnumerable(Of SolidFace)

      ' Initialize.
      Dim returnFaces As New List(Of SolidFace)
      Dim allLoops As New List(Of SolidLoop)

      ' Get all the neighboring faces to all edges that contain this vertex.
      For Each solidEdge As SolidEdge In solidVertex.SolidEdges.Cast(Of SolidEdge)()
         returnFaces.AddRange(solidEdge.SolidFaces.Cast(Of SolidFace)())
         ' A loop can come back through several edges of the vertex; the Distinct below merges
         ' them.
         allLoops.AddRange(GetLoopsContaining(solidEdge))
      Next

      ' Remove duplicates.
      returnLoopsContaining = allLoops.Distinct

      ' Both results are lazy Distinct views over the lists built here.
      Return returnFaces.Distinct

   End Function

#End Region

#Region "Loops"

   ''' <summary>
   ''' Get all the loops of a face.
   ''' </summary>
   ''' <param name="solidFaces">The solid faces to enumerate.</param>
   ''' <returns>The series of loops for the faces.</returns>
   Public Shared Function GetLoops(solidFaces As IEnumerable(Of ISolidFace)) As IEnumerable(Of SolidLoop)
      Return solidFaces.SelectMany(Function(face) face.SolidLoops.Cast(Of SolidLoop)())
   End Function

   ''' <summary>
   ''' Gets all solid loops which contain a given <b>SolidEdge</b>.
   ''' </summary>
   ''' <param name="solidEdge">The solid edge.</param>
   ''' <returns>Set of loops that contain the edge.</returns>
   Public Shared Function GetLoopsContaining(solidEdge As SolidEdge) As List(Of SolidLoop)

      ' Initialize.
      Dim allItems As New List(Of SolidLoop)

      ' Loop through all neighboring faces.
      For Each solidFace As SolidFace In solidEdge.SolidFaces.Cast(Of SolidFace)()

         ' Have we seen all loops in current face?
         For Each solidLoop As SolidLoop In solidFace.SolidLoops.Cast(Of SolidLoop)()

            ' Does current loop contain the edge?
            If Contains(solidLoop, solidEdge) Then

               ' Yes, we have one more.
               allItems.Add(solidLoop)

            End If
         Next
      Next

      ' Return the result.
      Return allItems

   End Function

   ''' <summary>
   ''' Gets all solid loops which contain a given <b>SolidVertex</b>.
   ''' </summary>
   ''' <param name="solidVertex">The solid vertex.</param>
   ''' <returns>Set of the loops that contain the given vertex.</returns>
   Public Shared Function GetLoopsContaining(solidVertex As SolidVertex) As IEnumerable(Of SolidLoop)

      ' Initialize.
      Dim allItems As New List(Of SolidLoop)

      ' Get all the neighboring loops to all edges that contain this vertex.
      ToList(solidVertex.SolidEdges).ForEach(Sub(item) allItems.AddRange(GetLoopsContaining(item)))

      ' Return the result.
      Return allItems.Distinct

   End Function

#End Region

#Region "Length"

   ''' <summary>
   ''' Gets the length of a <b>SolidEdge</b>.
   ''' </summary>
   ''' <param name="solidEdge">The solid edge.</param>
   ''' <returns>The edge's length.</returns>
   Public Shared Function GetLength(solidEdge As ISolidEdge) As Double
      Return DirectCast(solidEdge.EdgeGeometry, ComGeoBounded).Length
   End Function

   ''' <summary>
   ''' Gets the length of a <b>SolidLoop</b>.
   ''' </summary>
   ''' <param name="solidLoop">The solid loop.</param>
   ''' <returns>The loop's length.</returns>
   Public Shared Function GetLength(solidLoop As ISolidLoop) As Double
      ' Accumulate sum of all edges in loop.
      Dim loopLength As Double = Nothing
      With solidLoop.SolidEdges
         For itemIndex As Integer = 1 To .Count
            loopLength += GetLength(.Item(itemIndex))
         Next
      End With
      ' Starts from 0, so a loop with no edges has length 0. Example: edges of 10, 20 and 5 give
      ' 35.
      Return loopLength
   End Function

   ''' <summary>
   ''' Gets the length along a <b>SolidEdge</b> to a given <paramref name="pointOn"/> or (if not found) default to half the total length
   ''' </summary>
   ''' <param name="solidEdge">The solid edge.</param>
   ''' <param name="pointOn">The point to test.</param>
   ''' <returns>The length along the edge where <paramref name="pointOn"/> lies or 1/2 length if <paramref name="pointOn"/> not in edge</returns>
   Public Shared Function GetLengthAlongOrDefault(solidEdge As ISolidEdge, pointOn As IComPoint) As Double
      Dim edge As ComGeoBounded = DirectCast(solidEdge.EdgeGeometry, ComGeoBounded)
      Dim lengthAlong As Double
      If Not ComGeometryUtilities.TryGetLengthAlong(edge, pointOn, lengthAlong) Then
         ' Fallback when the point is not on the edge: a 40-long edge gives 20.
         lengthAlong = edge.Length / 2
      End If
      Return lengthAlong
   End Function

#End Region

#Region "Longest"

   ''' <summary>
   ''' Get the longest loop in a solid face.
   ''' </summary>
   ''' <param name="solidFace">The face to test.</param>
   ''' <returns>The longest <b>SolidLoop</b> in the face.</returns>
   Public Shared Function GetLongestLoop(solidFace As ISolidFace) As SolidLoop
      Return GetLongestLoop(solidFace.SolidLoops)
   End Function

   ''' <summary>
   ''' Get the longest loop among a set of loops.
   ''' </summary>
   ''' <param name="solidLoops">The loops to test.</param>
   ''' <returns>The longest <b>SolidLoop</b> among the set.</returns>
   Public Shared Function GetLongestLoop(solidLoops As ISolidLoops) As SolidLoop

      ' Initialize.
      Dim longestLoop As SolidLoop
      ' Item(1) assumes the collection has at least one loop.
      With solidLoops

         ' Assume first loop is the longest.
         longestLoop = .Item(1)

         ' A single loop is returned without measuring it.
         If .Count > 1 Then

            ' Get length of longest loop.
            Dim length(1) As Double
            length(0) = GetLength(longestLoop)

            ' Evaluate subsequent loops.
            For indexLoop As Integer = 2 To .Count

               ' Is the current loop we are evaluating longer?
               Dim comparisonLoop As SolidLoop = .Item(indexLoop)
               length(1) = GetLength(comparisonLoop)

               ' A strictly greater test keeps the earliest loop on a tie. Example: lengths 10,
               ' 12, 12 return the second loop.
               If length(1) > length(0) Then

                  ' Yes, we have a new longest one.
                  longestLoop = comparisonLoop

                  ' Keep track of the new longest length.
                  length(0) = length(1)

               End If
            Next
         End If
      End With

      Return longestLoop

   End Function

#End Region

#Region "Geometry"

   ''' <summary>
   ''' Gets the geometry contained in the edges of a loop.
   ''' </summary>
   ''' <param name="solidLoop">The <b>SolidLoop</b> to test.</param>
   ''' <returns>The loop's geometry.</returns>
   Public Shared Function GetLoopGeometry(solidLoop As SolidLoop) As IEnumerable(Of ComGeoBounded)
      Return GetEdges(solidLoop).Select(Function(edge As SolidEdge) DirectCast(edge.EdgeGeometry, ComGeoBounded))
   End Function

#End Region

#Region "Normal"

   ''' <summary>
   ''' Face normal at a U,V position chosen through the face limits' GetCoordinate from percentU and
   ''' percentV. Both default to 50.
   ''' </summary>
   Public Shared Function GetNormal(solidFace As SolidFace, Optional percentU As Decimal = 50, Optional percentV As Decimal = 50) As IComVector
      Dim limits As New SolidAnalysis.FaceLimits(solidFace)
      Dim normal As IComVector = solidFace.SolidSurface.NormalAlong(limits.U.GetCoordinate(percentU), limits.V.GetCoordinate(percentV))
      ' The surface normal is flipped when the face runs against its surface's sense, so the
      ' result follows the face orientation. GetPlaneStructure uses the same rule.
      If Not solidFace.SameSenseAsSurface Then
         normal.Reverse()
      End If
      Return normal
   End Function

   Public Shared Function GetNormals(faces As IEnumerable(Of SolidFace), Optional percentU As Decimal = 50, Optional percentV As Decimal = 50) As IEnumerable(Of IComVector)
      ' Lazy: each enumeration evaluates every normal again against the current model.
      Return faces.Select(Function(f As SolidFace) SolidEntityUtilities.GetNormal(f, percentU, percentV))
   End Function

   Public Shared Function GetAdjacentFaceNormals(solidFace As SolidFace, Optional percentU As Decimal = 50, Optional percentV As Decimal = 50) As IEnumerable(Of IComVector)
      Return SolidEntityUtilities.GetNormals(SolidEntityUtilities.GetAdjacentFaces(solidFace), percentU, percentV)
   End Function

   Public Shared Function GetAdjacentFaceNormals(faces As IEnumerable(Of SolidFace), Optional percentU As Decimal = 50, Optional percentV As Decimal = 50) As IEnumerable(Of IComVector)
      Return SolidEntityUtilities.GetNormals(SolidEntityUtilities.GetAdjacentFaces(faces), percentU, percentV)
   End Function

#End Region

#Region "Plane"

   ''' <summary>
   ''' Gets a <b>PLANE</b> structure for a <b>SolidFace</b>.
   ''' </summary>
   ''' <param name="solidFace">The face.</param>
   ''' <param name="UCoordinate">The U coordinate on the face's surface.</param>
   ''' <param name="VCoordinate">The V coordinate on the face's surface.</param>
   ''' <returns>The <b>PLANE</b> structure.</returns>
   ''' <remarks>
   ''' <b>UCoordinate</b> and <b>VCoordinate</b> can be obtained from within the face.
   ''' </remarks>
   Public Shared Function GetPlaneStructure(solidFace As SolidFace, UCoordinate As Double, VCoordinate As Double) As Esprit.ESPPLANE

      ' Get the face's surface.
      Dim solidSurface As SolidSurface = solidFace.SolidSurface

      ' Get the both the location and a vector tangent to the surface at the specified coordinates or point.
      Dim pointAndVectors As IEnumerable(Of IComPoint) = DirectCast(solidSurface.Evaluate(UCoordinate, VCoordinate, 1, 1), IEnumerable).Cast(Of IComPoint)()

      ' Get the surface's normal at the P-point.
      Dim normal As IComVector = solidSurface.NormalAlong(UCoordinate, VCoordinate)

      ' Get a vector tangent to the surface.
      Dim tangent As IComVector = ComGeometryUtilities.GetComVector(pointAndVectors(1), True)

      ' If specified by the face object, reverse the face's normal (and our location).
      ' This is done because we want the normal to go INTO the plane face.
      If Not solidFace.SameSenseAsSurface Then
         ' The reversal must happen before the binormal is built. The binormal is normal ×
         ' tangent, so flipping the normal afterwards would leave the frame left-handed.
         normal.Reverse()
      End If

      ' Get the 3rd remaining binomial vector.
      Dim binormal As IComVector = ComGeometryUtilities.CrossProduct(normal, tangent, True)

      ' Get the plane structure (which will match a manually create plane face). Note we ALWAYS want to pass the normalized vectors because that is what's done normally in Esprit.
      Return PlaneUtilities.GetPlaneStructure(pointAndVectors(0), tangent, binormal, normal)

   End Function

#End Region

#Region "Tags"

   ''' <summary>
   ''' Gets a list of tags from a list of solid entities.
   ''' </summary>
   ''' <typeparam name="T">A class/interface derived from <b>ISolidEntity</b>.</typeparam>
   ''' <param name="entities">The list of solid entities.</param>
   ''' <returns>A list of solid entity tags.</returns>
   Public Shared Function GetTags(Of T As {Class, ISolidEntity})(entities As IEnumerable(Of T)) As List(Of Integer)
      Try
         ' ToList runs inside the Try, so any error raised while the lazy Select reads tags is
         ' caught here. On any failure the result is an empty list, and tags already read are
         ' discarded.
         Return entities.Select(Function(item) item.Tag).ToList
      Catch ex As Exception
         Return New List(Of Integer)
      End Try
   End Function

   ''' <summary>
   ''' Gets a list of tags from a list of Solid entities.
   ''' </summary>
   ''' <typeparam name="T">A class/interface derived from <b>ISolidEntity</b>.</typeparam>
   ''' <param name="entities">The list of solid entities.</param>
   ''' <param name="sorted">If <c>True</c>, the tag values will be in ascending order.</param>
   ''' <returns>A list of tags.</returns>
   Public Shared Function GetTags(Of T As {Class, ISolidEntity})(entities As IEnumerable(Of T), sorted As Boolean) As List(Of Integer)
      Return If(sorted, GetTagsSorted(entities), GetTags(entities))
   End Function

   ''' <summary>
   ''' Gets a list of tags from a list of Solid entities.
   ''' </summary>
   ''' <typeparam name="T">A class/interface derived from <b>ISolidEntity</b>.</typeparam>
   ''' <param name="entities">The list of solid entities.</param>
   ''' <returns>A list of tags.</returns>
   Public Shared Function GetTagsSorted(Of T As {Class, ISolidEntity})(entities As IEnumerable(Of T)) As List(Of Integer)
      Dim values As List(Of Integer) = GetTags(entities)
      values.Sort()
      Return values
   End Function

   ''' <summary>
   ''' Gets a list of tags from a <b>SolidBodies</b> collection.
   ''' </summary>
   ''' <param name="solidBodies">A <b>SolidBodies</b> collection.</param>
   ''' <returns>A list of tag values.</returns>
   Public Shared Function GetTags(solidBodies As ISolidBodies) As List(Of Integer)
      Return GetTags(solidBodies.Cast(Of SolidBody)())
   End Function

   ''' <summary>
   ''' Gets a list of tags from a <b>SolidBodies</b> collection.
   ''' </summary>
   ''' <param name="solidBodies">A <b>SolidBodies</b> collection.</param>
   ''' <param name="sorted">If True, the tag values will be in ascending order.</param>
   ''' <returns>A list of tag values.</returns>
   Public Shared Function GetTags(solidBodies As ISolidBodies, sorted As Boolean) As List(Of Integer)
      Return GetTags(solidBodies.Cast(Of SolidBody)(), sorted)
   End Function

   ''' <summary>
   ''' Gets a list of tags from a <b>SolidEdges</b> collection.
   ''' </summary>
   ''' <param name="solidEdges">A <b>SolidEdges</b> collection.</param>
   ''' <returns>A list of tags.</returns>
   Public Shared Function GetTags(solidEdges As ISolidEdges) As List(Of Integer)
      Return GetTags(solidEdges.Cast(Of SolidEdge)())
   End Function

   ''' <summary>
   ''' Gets a list of tags from a <b>SolidEdges</b> collection.
   ''' </summary>
   ''' <param name="solidEdges">A <b>SolidEdges</b> collection.</param>
   ''' <param name="sorted">If <c>True</c>, the tag values will be in ascending order.</param>
   ''' <returns>A list of tags.</returns>
   Public Shared Function GetTags(solidEdges As ISolidEdges, sorted As Boolean) As List(Of Integer)
      Return GetTags(solidEdges.Cast(Of SolidEdge)(), sorted)
   End Function

   ''' <summary>
   ''' Gets a list of tags from a <b>SolidFaces</b> collection.
   ''' </summary>
   ''' <param name="solidFaces">A <b>SolidFaces</b> collection.</param>
   ''' <returns>A list of tags.</returns>
   Public Shared Function GetTags(solidFaces As ISolidFaces) As List(Of Integer)
      Return GetTags(solidFaces.Cast(Of SolidFace)())
   End Function

   ''' <summary>
   ''' Gets a list of tags from a <b>SolidFaces</b> collection.
   ''' </summary>
   ''' <param name="solidFaces">A <b>SolidFaces</b> collection.</param>
   ''' <param name="sorted">If <c>True</c>, the tag values will be in ascending order.</param>
   ''' <returns>A list of tags.</returns>
   Public Shared Function GetTags(solidFaces As ISolidFaces, sorted As Boolean) As List(Of Integer)
      Return GetTags(solidFaces.Cast(Of SolidFace)(), sorted)
   End Function

   ''' <summary>
   ''' Gets a list of tags from a <b>SolidFins</b> collection.
   ''' </summary>
   ''' <param name="solidFins">A <b>SolidFins</b> collection.</param>
   ''' <returns>A list of tags.</returns>
   Public Shared Function GetTags(solidFins As ISolidFins) As List(Of Integer)
      Return GetTags(solidFins.Cast(Of SolidFin))
   End Function

   ''' <summary>
   ''' Gets a list of tags from a <b>ISolidFins</b> collection.
   ''' </summary>
   ''' <param name="solidFins">A <b>SolidFins</b> collection.</param>
   ''' <param name="sorted">If <c>True</c>, the tag values will be in ascending order.</param>
   ''' <returns>A list of tags.</returns>
   Public Shared Function GetTags(solidFins As ISolidFins, sorted As Boolean) As List(Of Integer)
      Return GetTags(solidFins.Cast(Of SolidFin)(), sorted)
   End Function

   ''' <summary>
   ''' Gets a list of tags from a <b>SolidLoops</b> collection.
   ''' </summary>
   ''' <param name="solidLoops">A <b>SolidLoops</b> collection.</param>
   ''' <returns>A list of tags.</returns>
   Public Shared Function GetTags(solidLoops As ISolidLoops) As List(Of Integer)
      Return GetTags(solidLoops.Cast(Of SolidLoop)())
   End Function

   ''' <summary>
   ''' Gets a list of tags from a <b>SolidLoops</b> collection.
   ''' </summary>
   ''' <param name="solidLoops">A <b>SolidLoops</b> collection.</param>
   ''' <param name="sorted">If <c>True</c>, the tag values will be in ascending order.</param>
   ''' <returns>A list of tags.</returns>
   Public Shared Function GetTags(solidLoops As ISolidLoops, sorted As Boolean) As List(Of Integer)
      Return GetTags(solidLoops.Cast(Of SolidLoop)(), sorted)
   End Function

   ''' <summary>
   ''' Gets a list of tags from a <b>SolidVertices</b> collection.
   ''' </summary>
   ''' <param name="solidVertices">A <b>SolidVertices</b> collection.</param>
   ''' <returns>A list of tags.</returns>
   Public Shared Function GetTags(solidVertices As ISolidVertices) As List(Of Integer)
      Return GetTags(solidVertices.Cast(Of SolidVertex)())
   End Function

   ''' <summary>
   ''' Gets a list of tags from a <b>ISolidVertices</b> collection.
   ''' </summary>
   ''' <param name="solidVertices">A <b>SolidVertices</b> collection.</param>
   ''' <param name="sorted">If <c>True</c>, the tag values will be in ascending order.</param>
   ''' <returns>A list of tags.</returns>
   Public Shared Function GetTags(solidVertices As ISolidVertices, sorted As Boolean) As List(Of Integer)
      Return GetTags(solidVertices.Cast(Of SolidVertex)(), sorted)
   End Function

#End Region

#Region "UV"

   Public Shared Function GetUVCorners(solidFace As ISolidFace) As List(Of IComPoint)
      Dim returnCorners As New List(Of IComPoint)
      Dim uvMinMax As Double() = GetUVMinMax(solidFace)
      With solidFace.SolidSurface
         ' The corner order is (umin,vmin), (umin,vmax), (umax,vmin), (umax,vmax), so corners 1
         ' and 2 are diagonal, not neighbours. The points lie on the surface at the face's
         ' parameter limits, not necessarily on the face.
         returnCorners.Add(.PointAlong(uvMinMax(0), uvMinMax(2)))
         returnCorners.Add(.PointAlong(uvMinMax(0), uvMinMax(3)))
         returnCorners.Add(.PointAlong(uvMinMax(1), uvMinMax(2)))
         returnCorners.Add(.PointAlong(uvMinMax(1), uvMinMax(3)))
      End With
      Return returnCorners
   End Function

   ''' <summary>
   ''' Gets all the solid face's FaceLimits information into one array.
   ''' </summary>
   ''' <param name="solidFace">The solid face.</param>
   ''' <returns>0:umin, 1:umax, 2:vmin, 3:vmax</returns>
   Public Shared Function GetUVMinMax(solidFace As ISolidFace) As Double()

      Dim returnValues(3) As Double
      ' FaceLimits fills the four slots ByRef, in the order given in the returns note.
      solidFace.FaceLimits(returnValues(0), returnValues(1), returnValues(2), returnValues(3))
      Return returnValues

   End Function

#End Region

#Region "Vertices"

   ''' <summary>
   ''' Gets the vertices on a solid edge.
   ''' </summary>
   ''' <param name="solidEdge">The solid edge.</param>
   ''' <param name="solidVertices">The vertices to test.</param>
   ''' <returns>The vertices on the edge.</returns>
   Public Shared Function GetVerticesOn(solidEdge As SolidEdge, solidVertices As IEnumerable(Of SolidVertex)) As List(Of SolidVertex)

      ' Initialize.
      Dim verticesOn As New List(Of SolidVertex)

      ' Iterate through the array to find those on the edge.
      For Each vertex As SolidVertex In solidVertices
         ' A vertex is on the edge when the edge is among its own edges. The result keeps the
         ' input order.
         If ToList(vertex.SolidEdges).Contains(solidEdge) Then
            verticesOn.Add(vertex)
         End If

      Next

      Return verticesOn

   End Function

   ''' <summary>
   ''' Get all the set of all vertices in a series of faces.
   ''' </summary>
   ''' <param name="solidFaces">The solid faces to enumerate.</param>
   ''' <returns>The series of unique vertices for the faces.</returns>
   Public Shared Function GetVertices(solidFaces As IEnumerable(Of ISolidFace)) As IEnumerable(Of SolidVertex)
      ' A vertex shared by several faces appears once.
      Return solidFaces.SelectMany(Function(face As ISolidFace) face.SolidVertices.Cast(Of SolidVertex)()).Distinct()
   End Function

#End Region

#Region "HasAdjacent"

   Public Shared Function HasAdjacentPlanarFace(solidEdge As SolidEdge, exceptSolidFace As SolidFace, ByRef returnAdjacentPlanarFace As SolidFace) As Boolean
      ' The excluded face is removed, leaving the faces on the other side of the edge.
      Dim adjacentFaces As IEnumerable(Of SolidFace) = solidEdge.SolidFaces.Cast(Of SolidFace)().Except(New SolidFace() {exceptSolidFace})
      Dim adjacentPlanarFaces As IEnumerable(Of SolidFace) = adjacentFaces.Where(Function(item) IsPlanar(item))
      Dim possibleSolidFace As Boolean = False
      ' True only when exactly one other face is planar. With none or several, the result is False
      ' and returnAdjacentPlanarFace keeps whatever the caller passed.
      If adjacentPlanarFaces.Count = 1 Then
         returnAdjacentPlanarFace = adjacentPlanarFaces.First()
         possibleSolidFace = True
      End If
      Return possibleSolidFace
   End Function

   Public Shared Function HasAdjacentPlanarFace(solidEdge As SolidEdge, exceptFaceContainingSolidLoop As SolidLoop, ByRef returnAdjacentPlanarFace As SolidFace) As Boolean
      Return HasAdjacentPlanarFace(solidEdge, exceptFaceContainingSolidLoop.SolidFace, returnAdjacentPlanarFace)
   End Function

#End Region

#Region "IsAdjacent"

   ''' <summary>
   ''' Is a face adjacent to an ISolidLoop.
   ''' </summary>
   ''' <param name="solidFace">The solid face.</param>
   ''' <param name="solidLoop">The solid loop.</param>
   ''' <returns>True if the face is adjacent to the loop; otherwise, false.</returns>
   Public Shared Function IsAdjacent(solidFace As SolidFace, solidLoop As ISolidLoop) As Boolean
      Return ToList(solidLoop.AdjacentSolidFaces).Contains(solidFace)
   End Function

   ''' <summary>
   ''' Is this face adjacent to all of these faces?
   ''' </summary>
   ''' <param name="solidLoop">The solid loop that is the common base for all faces in question.</param>
   ''' <param name="solidFaces">The solid faces to examine.</param>
   ''' <returns>True if all faces are adjacent to the loop and to each other, false if not.</returns>
   Public Shared Function IsAdjacentToAll(solidLoop As ISolidLoop, ParamArray solidFaces As SolidFace()) As Boolean
      Return IsAdjacentToAll(solidFaces, solidLoop)
   End Function

   ''' <summary>
   ''' Is this face adjacent to all of these faces?
   ''' </summary>
   ''' <param name="solidLoop">The solid loop that is the common base for all faces in question.</param>
   ''' <param name="solidFaces">The solid faces to examine.</param>
   ''' <returns>True if all faces are adjacent to the loop and to each other, false if not.</returns>
   Public Shared Function IsAdjacentToAll(solidFaces As IEnumerable(Of SolidFace), solidLoop As ISolidLoop) As Boolean
      ' An empty set throws, rather than being vacuously adjacent to everything.
      If Not solidFaces.Any Then
         Throw New ArgumentException("The set of solid faces cannot be empty.", "solidFaces")
      End If
      ' The loop's own face is added to its adjacent faces, so the owning face also passes.
      Dim completeSet As IEnumerable(Of SolidFace) = ToList(solidLoop.AdjacentSolidFaces).Concat(New SolidFace() {solidLoop.SolidFace})
      Return Not solidFaces.Except(completeSet).Any
   End Function

   ''' <summary>
   ''' Is the face adjacent any a set of faces
   ''' </summary>
   ''' <param name="face">The base face</param>
   ''' <param name="checkFaces">The set of faces to be compared.</param>
   ''' <param name="returnAdjacentCheckFaces">Returns all members of checkFaces adjacent to face</param>
   ''' <returns>True if face is adjacent to any of the checkFaces else false</returns>
   Public Shared Function IsAdjacentToAny(face As SolidFace, checkFaces As IEnumerable(Of SolidFace), Optional ByRef returnAdjacentCheckFaces As IEnumerable(Of SolidFace) = Nothing) As Boolean
      ' The output is a lazy Intersect and is evaluated again each time the caller enumerates it.
      returnAdjacentCheckFaces = GetAdjacentFaces(face).Intersect(checkFaces)
      Return returnAdjacentCheckFaces.Any
   End Function

#End Region

#Region "Arcs"

   Public Shared Function IsArc(solidEdge As SolidEdge, ByRef returnComArc As ComArc) As Boolean
      returnComArc = TryCast(solidEdge.EdgeGeometry, ComArc)
      Return returnComArc IsNot Nothing
   End Function

   Public Shared Function IsArcFull360(solidEdge As SolidEdge, ByRef returnComArc As ComArc) As Boolean
      returnComArc = TryCast(solidEdge.EdgeGeometry, ComArc)
      ' AndAlso skips the full-circle test for non-arcs. The output still holds the arc when it is
      ' not a full 360.
      Return returnComArc IsNot Nothing AndAlso ComGeometryUtilities.IsFull360(returnComArc)
   End Function

#End Region

#Region "Null or empty"

   ''' <summary>
   ''' Determines whether a set of items is null or empty.
   ''' </summary>
   ''' <typeparam name="T">The item type.</typeparam>
   ''' <param name="items">The set of item values.</param>
   ''' <returns><c>True</c> if the set is null or empty, otherwise <c>False</c>.</returns>
   Private Shared Function IsNullOrEmpty(Of T)(items As IEnumerable(Of T)) As Boolean
      Return items Is Nothing OrElse Not items.Any
   End Function

   ''' <summary>
   ''' Determines whether a set of items is null or too few.
   ''' </summary>
   ''' <typeparam name="T">The item type.</typeparam>
   ''' <param name="items">The set of item values.</param>
   ''' <param name="minimumCount">The minimum item count.</param>
   ''' <returns><c>True</c> if the set is null or too few, otherwise <c>False</c>.</returns>
   Private Shared Function IsNullOrTooFew(Of T)(items As IEnumerable(Of T), minimumCount As Integer) As Boolean
      ' Count enumerates the whole sequence.
      Return items Is Nothing OrElse items.Count < minimumCount
   End Function

#End Region

#Region "Plane"

   Public Shared Function IsPlanar(solidFace As ISolidFace) As Boolean
      Return solidFace.SolidSurface.SurfaceType = SolidSurfaceType.stPlane
   End Function

#End Region

#Region "TryGetAdjacent"

   ''' <summary>
   ''' If the given edge has an adjacent face then get one of the loops in that face that contains the edge.
   ''' </summary>
   ''' <param name="solidEdge">The edge to examine</param>
   ''' <param name="exceptSolidFace">The face to ignore</param>
   ''' <param name="returnLoop">The loop of the adjacent face that contains the solidEdge</param>
   ''' <param name="returnIndexOf">The index of the getAdjacent face which has the solidEdge placed at a "one" index value.</param>
   ''' <returns>True if such a loop is found, otherwise False.</returns>
   Public Shared Function TryGetAdjacentFaceLoopContainingEdge(solidEdge As SolidEdge, exceptSolidFace As SolidFace, ByRef returnLoop As SolidLoop, Optional ByRef returnIndexOf As Integer = Nothing) As Boolean

      ' Get the adjacent faces, avoiding the end face
      Dim adjacentFaces As IEnumerable(Of SolidFace) = solidEdge.SolidFaces.Cast(Of SolidFace).Except(New SolidFace() {exceptSolidFace})

      ' Get the Loop in the target face that contains the solidEdge
      Dim adjacentLoops As IEnumerable(Of SolidLoop) = adjacentFaces.SelectMany(Function(item) item.SolidLoops.Cast(Of SolidLoop))
      ' The loop variable is the ByRef output, so the caller receives the loop that matched. Faces
      ' are searched in edge order and loops in face order, and the first hit wins.
      For Each returnLoop In adjacentLoops

         ' Check the location of the solid edge in the loop 
         Dim indexOf As Integer = returnLoop.SolidEdges.Cast(Of SolidEdge)().ToList().IndexOf(solidEdge)
         If indexOf >= 0 Then
            ' IndexOf is 0-based; adding 1 gives the 1-based position used by the solid
            ' collections.
            returnIndexOf = indexOf + 1
            Return True
         End If

      Next

      ' No luck
      returnLoop = Nothing
      Return False

   End Function

#End Region

#Region "TryGetLength/Edge"

   ''' <summary>
   ''' Tries to get the length along a <b>SolidEdge</b> when given a point on that edge.
   ''' </summary>
   ''' <param name="solidEdge">The solid edge.</param>
   ''' <param name="pointOn">The point on the loop.</param>
   ''' <param name="returnLengthAlong">Carries out the length along the edge when successful.</param>
   ''' <returns>True if the length along is found and carried out, otherwise False.</returns>
   Public Shared Function TryGetLengthAlong(solidEdge As ISolidEdge, pointOn As IComPoint, ByRef returnLengthAlong As Double) As Boolean
      Return ComGeometryUtilities.TryGetLengthAlong(DirectCast(solidEdge.EdgeGeometry, ComGeoBounded), pointOn, returnLengthAlong)
   End Function

   Public Shared Function TryGetSolidEdge(solidLoop As SolidLoop, pointOnLoop As IComPoint, ByRef returnSolidEdge As SolidEdge, Optional ByRef returnItemIndex As Integer = Nothing, Optional ByRef returnLengthAlongEdge As Double = Nothing) As Boolean
      With solidLoop.SolidEdges
         ' The loop variable is the ByRef index. On False the outputs are not reset and hold the
         ' last edge tried and an index one past Count, so test the result first.
         For returnItemIndex = 1 To .Count
            returnSolidEdge = .Item(returnItemIndex)
            If ComGeometryUtilities.TryGetLengthAlong(DirectCast(returnSolidEdge.EdgeGeometry, ComGeoBounded), pointOnLoop, returnLengthAlongEdge) Then
               Return True
            End If
         Next
      End With
      Return False
   End Function

#End Region

#Region "To"

#Region "List"

   Public Shared Function ToList(solidBodies As ISolidBodies) As List(Of SolidBody)
      Return solidBodies.Cast(Of SolidBody)().ToList()
   End Function

   Public Shared Function ToList(solidEdges As ISolidEdges) As List(Of SolidEdge)
      Return solidEdges.Cast(Of SolidEdge)().ToList()
   End Function

   Public Shared Function ToList(solidFaces As ISolidFaces) As List(Of SolidFace)
      Return solidFaces.Cast(Of SolidFace)().ToList()
   End Function

   Public Shared Function ToList(solidFins As ISolidFins) As List(Of SolidFin)
      Return solidFins.Cast(Of SolidFin)().ToList()
   End Function

   Public Shared Function ToList(solidLoops As ISolidLoops) As List(Of SolidLoop)
      Return solidLoops.Cast(Of SolidLoop)().ToList()
   End Function

   Public Shared Function ToList(solidPartitions As ISolidPartitions) As List(Of SolidPartition)
      Return solidPartitions.Cast(Of SolidPartition)().ToList()
   End Function

   Public Shared Function ToList(solidVertices As ISolidVertices) As List(Of SolidVertex)
      Return solidVertices.Cast(Of SolidVertex)().ToList()
   End Function

#End Region

#End Region

#Region "Propagator"

   Public Shared Function GetPropagator() As ISolidSelections
      ' Returns the same session object as GetSolidSession, seen through its selection interface.
      Return DirectCast(EspritManager.SolidSession, ISolidSelections)
   End Function

#End Region

   Public Shared Function CanPropagateOppositeEdges(solidFace As ISolidFace, ByRef returnSolidLoops As List(Of SolidLoop)) As Boolean
      returnSolidLoops = New List(Of SolidLoop)
      With solidFace.SolidLoops
         For itemIndex As Integer = 1 To .Count
            Dim solidLoop As SolidLoop = .Item(itemIndex)
            ' Only loops with exactly four edges qualify. The output is always a new list, empty
            ' when the result is False.
            If solidLoop.SolidEdges.Count = 4 Then
               returnSolidLoops.Add(solidLoop)
            End If
         Next
      End With
      Return returnSolidLoops.Any()
   End Function

#Region "Smash"

   ''' <summary>
   ''' Turns the grouped solid sub-elements into plain geometry. Faces are broken into loops, loops
   ''' into edges, and vertices become points.
   ''' </summary>
   Public Shared Function SmashGroupedSolidSubElements() As IEnumerable(Of Esprit.IGraphicObject)

      Dim geoItems As New List(Of ComGeoBase)
      Dim item As Object = Nothing
      Dim entity As SolidEntity = Nothing
      With EspritManager.Group

         ' The group collection is 1-based.
         For index As Integer = 1 To .Count

            ' Only process sub-elements selected from a grouped solid.
            item = .Item(index)
            ' Items in the group that are not solid entities are skipped.
            If IsSolidEntity(item, entity) Then
               ' Entity types not listed here, such as fins, add nothing.
               Select Case entity.Type
                  Case 2003      ' Solid
                     ' Disregard, because it can't have sub-elements.
                  Case SolidEntityType.seFace
                     ' Nothing is de-duplicated, so an edge reached through two selected faces, or
                     ' a face and one of its loops, contributes its geometry twice.
                     SmashSolidFace(CType(entity, SolidFace), geoItems)
                  Case SolidEntityType.seLoop
                     SmashSolidLoop(CType(entity, SolidLoop), geoItems)
                  Case SolidEntityType.seEdge
                     SmashSolidEdge(CType(entity, SolidEdge), geoItems)
                  Case SolidEntityType.seVertex
                     SmashSolidVertex(CType(entity, SolidVertex), geoItems)
               End Select
            End If

         Next

      End With

      ' All collected geometry is added in one call at the end.
      Return ComGeometryUtilities.AddGeometry(geoItems)

   End Function

#Region "Edge"

   Protected Shared Sub SmashSolidEdge(solidEdge As ISolidEdge, ByRef returnList As List(Of ComGeoBase))
      ' Edge geometry that is not a ComGeoBase is skipped without a warning.
      Dim geometry As ComGeoBase = TryCast(solidEdge.EdgeGeometry, ComGeoBase)
      If geometry IsNot Nothing Then
         returnList.Add(geometry)
      End If
   End Sub

   Public Shared Function SmashSolidEdge(solidEdge As ISolidEdge) As ComGeoBase
      Return TryCast(solidEdge.EdgeGeometry, ComGeoBase)
   End Function

   Public Shared Function TrySmashSolidEdge(solidEdge As ISolidEdge, ByRef returnGraphicObject As Esprit.IGraphicObject) As Boolean
      returnGraphicObject = Nothing
      Dim edgeGeoItem As ComGeoBase = TryCast(solidEdge.EdgeGeometry, ComGeoBase)
      If edgeGeoItem IsNot Nothing Then
         Try
            ' Only this form adds the geometry to the graphics collection itself, and a Nothing
            ' result counts as failure.
            returnGraphicObject = EspritManager.GraphicsCollection.Add(edgeGeoItem)
            Return returnGraphicObject IsNot Nothing
         Catch ex As Exception
            ' Does not work for all edge geometry (ellipses and B-splines, at least as of v6.0).
            Dim warning As String = If(ResourcesExtensions.TryGetString(My.Resources.ResourceManager, "SolidEntityUtilities_EdgeTypeNotSupported", My.Resources.Culture), EdgeTypeNotSupported)
            ' The warning text comes from the resources when present, otherwise from
            ' EdgeTypeNotSupported. The method then returns False.
            OutputWindowUtilities.WriteTrace(TraceLevel.Warning, StringUtilities.SafeFormat(warning, EdgeTypeNotSupported, edgeGeoItem.[Type].ToString()), Nothing)
         End Try
      Else
         ' We don't yet know ALL possible edge types unless specifically handled above.
         Dim warning As String = If(ResourcesExtensions.TryGetString(My.Resources.ResourceManager, "SolidEntityUtilities_EdgeTypeNotSupported", My.Resources.Culture), EdgeTypeNotSupported)
         ' The geometry is not a ComGeoBase, so TypeName reports the COM type name instead of a
         ' Type property.
         OutputWindowUtilities.WriteTrace(TraceLevel.Warning, StringUtilities.SafeFormat(warning, EdgeTypeNotSupported, TypeName(solidEdge.EdgeGeometry)), Nothing)
      End If
      Return False
   End Function

#End Region

#Region "Face"

   Protected Shared Sub SmashSolidFace(solidFace As ISolidFace, ByRef returnList As List(Of ComGeoBase))
      ' Each loop is smashed into its edges in collection order.
      With solidFace.SolidLoops
         For itemIndex As Integer = 1 To .Count
            SmashSolidLoop(.Item(itemIndex), returnList)
         Next
      End With
   End Sub

   Public Shared Function SmashSolidFace(solidFace As ISolidFace) As IEnumerable(Of Esprit.IGraphicObject)
      Dim geoItems As New List(Of ComGeoBase)
      With solidFace.SolidLoops
         For itemIndex As Integer = 1 To .Count
            SmashSolidLoop(.Item(itemIndex), geoItems)
         Next
      End With
      Return ComGeometryUtilities.AddGeometry(geoItems)
   End Function

#End Region

#Region "Loop"

   Protected Shared Sub SmashSolidLoop(solidLoop As ISolidLoop, ByRef returnList As List(Of ComGeoBase))
      With solidLoop.SolidEdges()
         For itemIndex As Integer = 1 To .Count
            SmashSolidEdge(.Item(itemIndex), returnList)
         Next
      End With
   End Sub

   Public Shared Function SmashSolidLoop(solidLoop As ISolidLoop) As IEnumerable(Of Esprit.IGraphicObject)
      Dim geoItems As New List(Of ComGeoBase)
      With solidLoop.SolidEdges()
         For itemIndex As Integer = 1 To .Count
            SmashSolidEdge(.Item(itemIndex), geoItems)
         Next
      End With
      Return ComGeometryUtilities.AddGeometry(geoItems)
   End Function

#End Region

#Region "Vertex"

   Protected Shared Sub SmashSolidVertex(solidVertex As ISolidVertex, ByRef returnList As List(Of ComGeoBase))
      ' DirectCast throws when the vertex geometry is not a ComGeoBase, whereas the edge form
      ' above skips such geometry.
      returnList.Add(DirectCast(solidVertex.Geometry, ComGeoBase))
   End Sub

   Public Shared Function SmashSolidVertex(solidVertex As ISolidVertex) As Esprit.Point
      Return ComConversionUtilities.ConvertToPoint(solidVertex.Geometry)
   End Function

   Public Shared Function SmashSolidVertex(solidVertex As ISolidVertex, createVirtual As Boolean) As Esprit.Point
      ' createVirtual chooses a virtual point; otherwise this matches the one-argument form.
      If createVirtual Then
         Return ComConversionUtilities.ConvertToVirtualPoint(solidVertex.Geometry)
      End If
      Return ComConversionUtilities.ConvertToPoint(solidVertex.Geometry)
   End Function

#End Region

#End Region

#Region "TryGet"

#Region "Edge"

   ''' <summary>
   ''' Determines if a <b>SolidEdge</b> with a given Identity value exists.
   ''' </summary>
   ''' <param name="identity">The Identity value.</param>
   ''' <param name="onSolidBody">The <b>SolidBody</b> in which the solid edge is located.</param>
   ''' <param name="returnSolidEdge">Carries out the <b>SolidEdge</b>.</param>
   ''' <returns><c>True</c> if the <b>SolidEdge</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidEdgeExists(onSolidBody As ISolidBody, identity As Integer, Optional ByRef returnSolidEdge As SolidEdge = Nothing) As Boolean
      returnSolidEdge = Nothing
      Dim tagValue As Integer = GetTagFromIdentity(onSolidBody, SolidEntityType.seEdge, identity)
      ' TryCast makes a tag that resolves to some other entity type return False instead of
      ' throwing.
      If tagValue > 0 Then
         returnSolidEdge = TryCast(GetSolidEntity(tagValue), SolidEdge)
      End If
      Return returnSolidEdge IsNot Nothing
   End Function

   ''' <summary>
   ''' Determines if a <b>SolidEdge</b> with a given Identity value exists.
   ''' </summary>
   ''' <param name="identity">The Identity value.</param>
   ''' <param name="solidKey">Solid key value.</param>
   ''' <param name="returnSolidEdge">Carries out the <b>SolidEdge</b>.</param>
   ''' <returns><c>True</c> if the <b>SolidEdge</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidEdgeExists(solidKey As String, identity As Integer, Optional ByRef returnSolidEdge As SolidEdge = Nothing) As Boolean
      returnSolidEdge = Nothing
      Dim tagValue As Integer = GetTagFromIdentity(solidKey, SolidEntityType.seEdge, identity)
      ' A solidKey that matches no solid yields tag 0, so it fails the same test as a missing
      ' entity.
      If tagValue > 0 Then
         returnSolidEdge = TryCast(GetSolidEntity(tagValue), SolidEdge)
      End If
      Return returnSolidEdge IsNot Nothing
   End Function

#End Region

#Region "Face"

   ''' <summary>
   ''' Determines if a <b>SolidFace</b> with a given Identity value exists.
   ''' </summary>
   ''' <param name="identity">The Identity value.</param>
   ''' <param name="onSolidBody">The <b>SolidBody</b> in which the solid face is located.</param>
   ''' <param name="returnSolidFace">Carries out the <b>SolidFace</b>.</param>
   ''' <returns><c>True</c> if the <b>SolidFace</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidFaceExists(onSolidBody As ISolidBody, identity As Integer, Optional ByRef returnSolidFace As SolidFace = Nothing) As Boolean
      returnSolidFace = Nothing
      Dim tagValue As Integer = GetTagFromIdentity(onSolidBody, SolidEntityType.seFace, identity)
      If tagValue > 0 Then
         returnSolidFace = TryCast(GetSolidEntity(tagValue), SolidFace)
      End If
      Return returnSolidFace IsNot Nothing
   End Function

   ''' <summary>
   ''' Determines if a <b>SolidFace</b> with a given Identity value exists.
   ''' </summary>
   ''' <param name="identity">The Identity value.</param>
   ''' <param name="solidKey">Solid key value.</param>
   ''' <param name="returnSolidFace">Carries out the <b>SolidFace</b>.</param>
   ''' <returns><c>True</c> if the <b>SolidFace</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidFaceExists(solidKey As String, identity As Integer, Optional ByRef returnSolidFace As SolidFace = Nothing) As Boolean
      returnSolidFace = Nothing
      Dim tagValue As Integer = GetTagFromIdentity(solidKey, SolidEntityType.seFace, identity)
      If tagValue > 0 Then
         returnSolidFace = TryCast(GetSolidEntity(tagValue), SolidFace)
      End If
      Return returnSolidFace IsNot Nothing
   End Function

#End Region

#Region "Fin"

   ''' <summary>
   ''' Determines if a <b>SolidFin</b> with a given Identity value exists.
   ''' </summary>
   ''' <param name="identity">The Identity value.</param>
   ''' <param name="onSolidBody">The <b>SolidBody</b> in which the solid fin is located.</param>
   ''' <param name="returnSolidFin">Carries out the <b>SolidFin</b>.</param>
   ''' <returns><c>True</c> if the <b>SolidFin</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidFinExists(onSolidBody As ISolidBody, identity As Integer, Optional ByRef returnSolidFin As SolidFin = Nothing) As Boolean
      returnSolidFin = Nothing
      Dim tagValue As Integer = GetTagFromIdentity(onSolidBody, SolidEntityType.seFin, identity)
      If tagValue > 0 Then
         returnSolidFin = TryCast(GetSolidEntity(tagValue), SolidFin)
      End If
      Return returnSolidFin IsNot Nothing
   End Function

   ''' <summary>
   ''' Determines if a <b>SolidFin</b> with a given Identity value exists.
   ''' </summary>
   ''' <param name="identity">The Identity value.</param>
   ''' <param name="solidKey">Solid key value.</param>
   ''' <param name="returnSolidFin">Carries out the <b>SolidFin</b>.</param>
   ''' <returns><c>True</c> if the <b>SolidFin</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidFinExists(solidKey As String, identity As Integer, Optional ByRef returnSolidFin As SolidFin = Nothing) As Boolean
      returnSolidFin = Nothing
      Dim tagValue As Integer = GetTagFromIdentity(solidKey, SolidEntityType.seFin, identity)
      If tagValue > 0 Then
         returnSolidFin = TryCast(GetSolidEntity(tagValue), SolidFin)
      End If
      Return returnSolidFin IsNot Nothing
   End Function

#End Region

#Region "Loop"

   ''' <summary>
   ''' Determines if a <b>SolidLoop</b> with a given Identity value exists.
   ''' </summary>
   ''' <param name="identity">The Identity value.</param>
   ''' <param name="onSolidBody">The <b>SolidBody</b> in which the solid loop is located.</param>
   ''' <param name="returnSolidLoop">Carries out the <b>SolidLoop</b>.</param>
   ''' <returns><c>True</c> if the <b>SolidLoop</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidLoopExists(onSolidBody As ISolidBody, identity As Integer, Optional ByRef returnSolidLoop As SolidLoop = Nothing) As Boolean
      returnSolidLoop = Nothing
      Dim tagValue As Integer = GetTagFromIdentity(onSolidBody, SolidEntityType.seLoop, identity)
      If tagValue > 0 Then
         returnSolidLoop = TryCast(GetSolidEntity(tagValue), SolidLoop)
      End If
      Return returnSolidLoop IsNot Nothing
   End Function

   ''' <summary>
   ''' Determines if a <b>SolidLoop</b> with a given Identity value exists.
   ''' </summary>
   ''' <param name="identity">The Identity value.</param>
   ''' <param name="solidKey">Solid key value.</param>
   ''' <param name="returnSolidLoop">Carries out the <b>SolidLoop</b>.</param>
   ''' <returns><c>True</c> if the <b>SolidLoop</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidLoopExists(solidKey As String, identity As Integer, Optional ByRef returnSolidLoop As SolidLoop = Nothing) As Boolean
      returnSolidLoop = Nothing
      Dim tagValue As Integer = GetTagFromIdentity(solidKey, SolidEntityType.seLoop, identity)
      If tagValue > 0 Then
         returnSolidLoop = TryCast(GetSolidEntity(tagValue), SolidLoop)
      End If
      Return returnSolidLoop IsNot Nothing
   End Function

#End Region

#Region "Vertex"

   ''' <summary>
   ''' Determines if a <b>SolidVertex</b> with a given Identity value exists.
   ''' </summary>
   ''' <param name="identity">The Identity value.</param>
   ''' <param name="onSolidBody">The <b>SolidBody</b> in which the solid vertex is located.</param>
   ''' <param name="returnSolidVertex">Carries out the <b>SolidVertex</b>.</param>
   ''' <returns><c>True</c> if the <b>SolidVertex</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidVertexExists(onSolidBody As ISolidBody, identity As Integer, Optional ByRef returnSolidVertex As SolidVertex = Nothing) As Boolean
      returnSolidVertex = Nothing
      Dim tagValue As Integer = GetTagFromIdentity(onSolidBody, SolidEntityType.seVertex, identity)
      If tagValue > 0 Then
         returnSolidVertex = TryCast(GetSolidEntity(tagValue), SolidVertex)
      End If
      Return returnSolidVertex IsNot Nothing
   End Function

   ''' <summary>
   ''' Determines if a <b>SolidVertex</b> with a given Identity value exists.
   ''' </summary>
   ''' <param name="identity">The Identity value.</param>
   ''' <param name="solidKey">Solid key value.</param>
   ''' <param name="returnSolidVertex">Carries out the <b>SolidVertex</b>.</param>
   ''' <returns><c>True</c> if the <b>SolidVertex</b> exists, otherwise <c>False</c>.</returns>
   Public Shared Function SolidVertexExists(solidKey As String, identity As Integer, Optional ByRef returnSolidVertex As SolidVertex = Nothing) As Boolean
      returnSolidVertex = Nothing
      Dim tagValue As Integer = GetTagFromIdentity(solidKey, SolidEntityType.seVertex, identity)
      If tagValue > 0 Then
         returnSolidVertex = TryCast(GetSolidEntity(tagValue), SolidVertex)
      End If
      Return returnSolidVertex IsNot Nothing
   End Function

#End Region

#End Region

#End Region

End Class
