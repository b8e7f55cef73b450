' Wraps a solid entity's bounding box, measured against a shared reference matrix, for display in
' a property grid and for building facing features. Each constructor asks the entity for two
' opposite corners, and SetBoundingBox derives the diagonal, corner, center and size data from
' them; a vertex only gets a center. GetBoxLocal builds the local box edges and side centers
' lazily, and instances are kept in a shared cache so that SetReferenceMatrix can drop them all
' when the matrix changes. The facing methods turn those edges into auto chains, either one chain
' for a rectangle or one chain per box face.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
''' <summary>
''' Every instance built from a non-Nothing body, edge, face, loop or surface joins the shared cache
''' at construction, and GetBoxLocal adds it again after SetReferenceMatrix has cleared the list.
''' </summary>
<TypeConverter(GetType(ExpandableProperty))>
Public Class BoundingBoxData

  ' List of bounding boxes cached, so that their geometry can be invalidated one by one
  Private Shared ReadOnly cachedBoundingBoxes As New List(Of BoundingBoxData)()

  ''' <summary>
  ''' Holds the two opposite corners of the entity's box. SetBoundingBox replaces the whole array,
  ''' and every rebuild of the local box reads it.
  ''' </summary>
  Private boxCorners(1) As IComPoint

  ' Local box
  Private boxLocal(,) As ComSegment = Nothing
  ''' <summary>
  ''' Written only through the CreateBoxLocal calls in GetBoxLocal. It decides whether the facing
  ''' methods make one chain or one chain per face.
  ''' </summary>
  Private boxLocalIsRectangle As Boolean
  ''' <summary>
  ''' Holds six side centers read by index 0 to 5, with opposite sides paired as 0/1, 2/3 and 4/5 in
  ''' GetBoxNormals. It is Nothing until the side-center overload of GetBoxLocal runs, and Nothing
  ''' again after Invalidate.
  ''' </summary>
  Private sideCenters As List(Of ComPoint) = Nothing

  ' Local reference matrix
  <Browsable(False)>
  Public Shared ReadOnly Property ReferenceMatrix As ComMatrix
    Get
      Return _ReferenceMatrix
    End Get
  End Property
  ''' <summary>
  ''' The constructors read this field directly, so each box is measured against whatever matrix was
  ''' set when it was built.
  ''' </summary>
  Private Shared _ReferenceMatrix As ComMatrix

  ''' <summary>
  ''' Replaces the shared matrix and then drops the local box of every cached instance; corners,
  ''' diagonal and length of existing instances are not recomputed. The list is cleared after the
  ''' loop so that GetBoxLocal can register each instance again when it next rebuilds.
  ''' </summary>
  Public Shared Sub SetReferenceMatrix(plane As IPlane)
    _ReferenceMatrix = plane.GetPlaneMatrix()
    ' Invalidate all bounding boxes in the cache
    cachedBoundingBoxes.ForEach(
      Sub(item As BoundingBoxData)
        item.Invalidate()
      End Sub)
    ' Clear the cache
    cachedBoundingBoxes.Clear()
  End Sub

  ''' <summary>
  ''' A Nothing entity leaves every field Nothing, so DiagonalLength returns 0 and Refresh skips the
  ''' center.
  ''' </summary>
  Public Sub New(solidBody As ISolidBody)
    If solidBody Is Nothing = False Then
      SetBoundingBox(SolidEntityUtilities.GetBoundingBox(AddressOf solidBody.Box, _ReferenceMatrix))
    End If
  End Sub

  Public Sub New(solidEdge As ISolidEdge)
    If solidEdge Is Nothing = False Then
      SetBoundingBox(SolidEntityUtilities.GetBoundingBox(AddressOf solidEdge.Box, _ReferenceMatrix))
    End If
  End Sub

  Public Sub New(solidFace As ISolidFace)
    If solidFace Is Nothing = False Then
      SetBoundingBox(SolidEntityUtilities.GetBoundingBox(AddressOf solidFace.Box, _ReferenceMatrix))
    End If
  End Sub

  ''' <summary>
  ''' Loops and surfaces use their own GetBoundingBox with the matrix, while bodies, edges and faces
  ''' go through SolidEntityUtilities with their Box method.
  ''' </summary>
  Public Sub New(solidLoop As ISolidLoop)
    If solidLoop Is Nothing = False Then
      SetBoundingBox(solidLoop.GetBoundingBox(_ReferenceMatrix))
    End If
  End Sub

  Public Sub New(solidSurface As ISolidSurface)
    If solidSurface Is Nothing = False Then
      SetBoundingBox(solidSurface.GetBoundingBox(_ReferenceMatrix))
    End If
  End Sub

  ''' <summary>
  ''' A vertex has no extent, so only the center is set and the corners, diagonal, length and local
  ''' box stay Nothing.
  ''' </summary>
  Public Sub New(solidVertex As ISolidVertex)
    If solidVertex Is Nothing = False Then _Center = solidVertex.Geometry
  End Sub

  ''' <summary>
  ''' Makes a single facing chain on the top of the box. A rectangular local box is chained from all
  ''' its collected edges with the plane left as found. Otherwise the top face edges are chained and
  ''' the plane is turned to the vector from side center 4 to side center 5, which is the same
  ''' vector GetBoxNormals gives for the top.
  ''' </summary>
  Public Function CreateFacingFeatureTopOnly(document As Document,
                                             entityTagText As String,
                                             Optional enableUndo As Boolean = False) As FeatureChain

    If enableUndo Then document.OpenUndoTransaction()

    ' Get the local box and its side centers
    Dim sideCenters As List(Of ComPoint) = Nothing
    ' Uses the overload that also returns side centers because the non-rectangle branch needs
    ' them; boxLocalIsRectangle is current after this call.
    Dim boxLocal(,) As ComSegment = GetBoxLocal(sideCenters)

    Dim feature As FeatureChain

    ' Check if boxLocal is a proper rectangle
    If boxLocalIsRectangle Then
      ' Yes, it is
      feature = CreateFacingFeature(document, entityTagText, boxLocal)
    Else
      ' No, it isn't
      Dim topNormal = GetComVector(sideCenters(4), sideCenters(5))
      feature = CreateFacingFeatureTop(document, entityTagText, boxLocal, topNormal)
    End If

    If enableUndo Then document.CloseUndoTransaction()

    Return feature

  End Function

  ''' <summary>
  ''' Returns one FeatureChain when the local box is a rectangle. Otherwise it returns a FeatureSet
  ''' of five face chains, or six when createBottomFacingFeature is True, so the concrete type
  ''' behind IFeature depends on the box shape.
  ''' </summary>
  Public Function CreateFacingFeatures(document As Document,
                                       entityTagText As String,
                                       createBottomFacingFeature As Boolean,
                                       Optional enableUndo As Boolean = False) As IFeature

    If enableUndo Then document.OpenUndoTransaction()

    ' Get the local box and its side centers
    Dim sideCenters As List(Of ComPoint) = Nothing
    Dim boxLocal(,) As ComSegment = GetBoxLocal(sideCenters)

    ' Check if boxLocal is a proper rectangle
    If boxLocalIsRectangle Then

      ' Yes, it is
      Dim feature As FeatureChain = CreateFacingFeature(document, entityTagText, boxLocal)

      If enableUndo = True Then document.CloseUndoTransaction()

      Return feature

    Else ' boxLocalIsRectangle = False

      ' No, it isn't
      ' Find normals to all sides
      Dim boxNormals As List(Of ComVector) = GetBoxNormals(sideCenters)

      ' Create a new feature set
      Dim featureSet As FeatureSet = document.FeatureSets.Add(espFeatureType.espFeatureFacing)
      ' Faces are added in the order top, left, front, right, back, bottom, which matches the
      ' order of GetBoxNormals, so each face takes the normal at the same index.
      With featureSet
        .Name = StringUtilities.SafeFormat(My.Resources.FacingFeatureSetName, "Facing {0}", entityTagText)

        ' Create top face
        .Add(CreateFacingFeatureTop(document, entityTagText, boxLocal, boxNormals(0)))

        ' Create left face
        .Add(CreateFacingFeatureLeft(document, entityTagText, boxLocal, boxNormals(1)))

        ' Create front face
        .Add(CreateFacingFeatureFront(document, entityTagText, boxLocal, boxNormals(2)))

        ' Create right face
        .Add(CreateFacingFeatureRight(document, entityTagText, boxLocal, boxNormals(3)))

        ' Create back face
        .Add(CreateFacingFeatureBack(document, entityTagText, boxLocal, boxNormals(4)))

        If createBottomFacingFeature = True Then
          ' Create bottom face
          .Add(CreateFacingFeatureBottom(document, entityTagText, boxLocal, boxNormals(5)))
        End If

      End With

      If enableUndo = True Then document.CloseUndoTransaction()

      Return featureSet

    End If

  End Function

  ''' <summary>
  ''' Chains every non-Nothing segment found in columns 0 and 1 of the three rows, up to six edges,
  ''' with no plane change and the default edge opening. It returns Nothing before any chaining when
  ''' all of those segments are Nothing.
  ''' </summary>
  Private Function CreateFacingFeature(document As Document,
                                       entityTagText As String,
                                       boxLocal(,) As ComSegment) As FeatureChain

    ' Assign the edges to an array
    Dim edgeComSegments As New List(Of ComSegment)
    For i As Integer = 0 To 2
      For j As Integer = 0 To 1
        If boxLocal(i, j) Is Nothing = False Then
          edgeComSegments.Add(boxLocal(i, j))
        End If
      Next
    Next

    If edgeComSegments.Any = False Then Return Nothing

    Return CreateFacingFeature(document,
                               My.Resources.FacingFeatureNameDefault, "Facing {0}",
                               entityTagText,
                               edgeComSegments.ToArray)

  End Function

  ''' <summary>
  ''' Each face takes four edges from the local box: top and bottom use rows 0 and 1 only, left and
  ''' right use rows 1 and 2, and front and back use rows 0 and 2. Top and bottom open every edge.
  ''' The side faces open only the edges that start at a different height from the first edge
  ''' listed.
  ''' </summary>
  Private Function CreateFacingFeatureTop(document As Document,
                                          entityTagText As String,
                                          boxLocal(,) As ComSegment,
                                          featurePlaneNormal As IComVector) As FeatureChain

    Return CreateFacingFeature(document,
                               My.Resources.FacingFeatureNameTop, "Top Facing {0}",
                               entityTagText,
                               {boxLocal(0, 3), boxLocal(1, 2),
                                boxLocal(0, 2), boxLocal(1, 1)},
                               featurePlaneNormal,
                               openAllEdges:=True)

  End Function

  ''' <summary>
  ''' Each of the twelve local box segments belongs to exactly two of the six faces. For example,
  ''' (2,0) is shared by left and front, (1,1) by left and top, and (0,1) by back and bottom.
  ''' </summary>
  Private Function CreateFacingFeatureLeft(document As Document,
                                           entityTagText As String,
                                           boxLocal(,) As ComSegment,
                                           featurePlaneNormal As IComVector) As FeatureChain

    Return CreateFacingFeature(document,
                               My.Resources.FacingFeatureNameLeft, "Left Facing {0}",
                               entityTagText,
                               {boxLocal(1, 0), boxLocal(2, 0),
                                boxLocal(1, 1), boxLocal(2, 3)},
                               featurePlaneNormal)

  End Function

  Private Function CreateFacingFeatureFront(document As Document,
                                            entityTagText As String,
                                            boxLocal(,) As ComSegment,
                                            featurePlaneNormal As IComVector) As FeatureChain

    Return CreateFacingFeature(document,
                               My.Resources.FacingFeatureNameFront, "Front Facing {0}",
                               entityTagText,
                               {boxLocal(0, 0), boxLocal(2, 1),
                                boxLocal(0, 3), boxLocal(2, 0)},
                               featurePlaneNormal)

  End Function

  Private Function CreateFacingFeatureRight(document As Document,
                                            entityTagText As String,
                                            boxLocal(,) As ComSegment,
                                            featurePlaneNormal As IComVector) As FeatureChain

    Return CreateFacingFeature(document,
                               My.Resources.FacingFeatureNameRight, "Right Facing {0}",
                               entityTagText,
                               {boxLocal(1, 3), boxLocal(2, 2),
                                boxLocal(1, 2), boxLocal(2, 1)},
                               featurePlaneNormal)

  End Function

  Private Function CreateFacingFeatureBack(document As Document,
                                           entityTagText As String,
                                           boxLocal(,) As ComSegment,
                                           featurePlaneNormal As IComVector) As FeatureChain

    Return CreateFacingFeature(document,
                               My.Resources.FacingFeatureNameBack, "Back Facing {0}",
                               entityTagText,
                               {boxLocal(0, 1), boxLocal(2, 3),
                                boxLocal(0, 2), boxLocal(2, 2)},
                               featurePlaneNormal)

  End Function

  Private Function CreateFacingFeatureBottom(document As Document,
                                             entityTagText As String,
                                             boxLocal(,) As ComSegment,
                                             featurePlaneNormal As IComVector) As FeatureChain

    Return CreateFacingFeature(document,
                               My.Resources.FacingFeatureNameBottom, "Bottom Facing {0}",
                               entityTagText,
                               {boxLocal(0, 1), boxLocal(1, 3),
                                boxLocal(0, 0), boxLocal(1, 0)},
                               featurePlaneNormal,
                               openAllEdges:=True)

  End Function

  ''' <summary>
  ''' Converts the edges to virtual segments and auto-chains them, then names the first resulting
  ''' chain. It can replace that chain's plane with one built on the requested normal, opens edges,
  ''' and marks the chain as an expose feature. It returns Nothing when no chain results.
  ''' </summary>
  Private Function CreateFacingFeature(document As Document,
                                       name As String, safeName As String,
                                       entityTagText As String,
                                       edgeComSegments() As IComSegment,
                                       Optional featurePlaneNormal As IComVector = Nothing,
                                       Optional openAllEdges As Boolean = False) As FeatureChain

    ' Convert to virtual segments
    Dim edgeVirtualSegments As Segment() = ComConversionUtilities.ConvertToVirtualSegments(edgeComSegments)

    ' Then use virtual segments to create auto chain
    Dim featureChains As IGraphicObject() = Nothing
    Try
      ' Any failure inside auto chaining is treated the same as producing no chain: the exception
      ' is dropped and the check below returns Nothing.
      featureChains = document.FeatureRecognition.CreateAutoChains1(edgeVirtualSegments.ToArray())
    Catch ex As Exception
      ' We don't really care about the reason for not being able to create a given feature chain
    End Try

    ' An upper bound below 0 means the returned array is empty.
    If featureChains Is Nothing OrElse featureChains.GetUpperBound(0) < 0 Then
      Return Nothing
    End If

    ' Only the first chain is kept; any further chains made from the same edges are ignored.
    Dim bvFacingFeature As FeatureChain = featureChains(0)
    With bvFacingFeature
      ' Set feature chain name
      .Name = StringUtilities.SafeFormat(name, safeName, entityTagText)

      ' Change plane ?
      If featurePlaneNormal Is Nothing = False AndAlso
        Not CType(bvFacingFeature.Plane.GetWVector(), IComVector).IsSameTolerance(featurePlaneNormal, SystemToleranceProvider.DefaultSystemTolerance.Value) Then

        ' Yes
        Dim featurePlane As Plane = bvFacingFeature.Plane.ClonePlane()
        ' Items are 1-based, as the loops below show. The new plane's origin is the first end of
        ' the chain's first element, and its U axis runs along that element.
        Dim featurePlaneOrigin As Point() = GeometryUtilities.GetExtremityPoints(.Item(1))
        Dim featurePlaneUVector As ComVector = featurePlaneOrigin(0).GetComVector(featurePlaneOrigin(1))
        ' V is the normal crossed with U, which completes the frame. The requested normal is used
        ' unchanged as W.
        Dim featurePlaneVVector As IComVector = ComGeometryUtilities.CrossProduct(featurePlaneNormal, featurePlaneUVector)
        featurePlane.SetOriginAndVectors(featurePlaneOrigin(0), featurePlaneUVector, featurePlaneVVector, featurePlaneNormal)

        ' Change plane name, so that it is unique
        Dim planeNames = From item As Plane In document.Planes
                         Select planeName = item.Name
        ' The plane takes the feature's name, made unique against the names of all planes already
        ' in the document.
        featurePlane.Name = StringUtilities.GetUniqueStringName(.Name, planeNames.ToList(), True)

        ' Set plane
        .Plane = featurePlane
        .Reverse()
      End If

      ' The reference height is the Z, in the active plane, of the A end of the first input
      ' segment rather than of the chain's first element.
      Dim localZ As Double = edgeVirtualSegments(0).Extremity(espExtremityType.espExtremityA).LocalZ(document.ActivePlane)

      If openAllEdges Then

        ' Open all edges, keep tool solid
        For k As Integer = 1 To .Count
          bvFacingFeature.SetOpenEdge(k, True)
        Next

      Else

        ' Open edges in the profile not in the same plane as the first edge
        For k As Integer = 1 To .Count
          Dim nextLocalZ As Double = CType(.Item(k), Segment).Extremity(espExtremityType.espExtremityA).LocalZ(document.ActivePlane)
          ' For example, if the reference Z is 0, an edge whose A end is at Z 25 is opened and an
          ' edge starting at Z 0 stays closed, within tolerance.
          If localZ.EqualWithinTolerance(nextLocalZ) = False Then
            bvFacingFeature.SetOpenEdge(k, True)
          End If
        Next

      End If

      ' Set type to expose
      .Type = espFeatureType.espFeatureExpose

    End With

    Return bvFacingFeature

  End Function

  ''' <summary>
  ''' Builds the local box on first use from the stored corners and the current ReferenceMatrix, and
  ''' adds the instance back to the cache if SetReferenceMatrix cleared it. This overload does not
  ''' fill the side centers, so a later call to the other overload still rebuilds.
  ''' </summary>
  Public Function GetBoxLocal() As ComSegment(,)
    If boxLocal Is Nothing Then
      boxLocal = CreateBoxLocal(boxCorners(0), boxCorners(1), ReferenceMatrix, boxLocalIsRectangle)
      If Not cachedBoundingBoxes.Contains(Me) Then cachedBoundingBoxes.Add(Me)
    End If
    Return boxLocal
  End Function

  ''' <summary>
  ''' Rebuilds when either the box or the side centers are missing, so after Invalidate both are
  ''' restored together. The caller gets a new copy of the side-center list, while the box array
  ''' returned is the cached one itself.
  ''' </summary>
  Public Function GetBoxLocal(ByRef returnSideCenters As List(Of ComPoint)) As ComSegment(,)
    If boxLocal Is Nothing OrElse sideCenters Is Nothing Then
      boxLocal = CreateBoxLocal(boxCorners(0), boxCorners(1), ReferenceMatrix, sideCenters, boxLocalIsRectangle)
      If Not cachedBoundingBoxes.Contains(Me) Then cachedBoundingBoxes.Add(Me)
    End If
    returnSideCenters = New List(Of ComPoint)(sideCenters) ' Make a copy
    Return boxLocal
  End Function

  ''' <summary>
  ''' Returns the six normals in the order top, left, front, right, back, bottom. Each opposite pair
  ''' uses the same two side centers swapped; for example, top runs from 4 to 5 and bottom from 5 to
  ''' 4.
  ''' </summary>
  Private Function GetBoxNormals(sideCenters As List(Of ComPoint)) As List(Of ComVector)
    Return New List(Of ComVector) From {GetComVector(sideCenters(4), sideCenters(5)),
                                        GetComVector(sideCenters(1), sideCenters(0)),
                                        GetComVector(sideCenters(3), sideCenters(2)),
                                        GetComVector(sideCenters(0), sideCenters(1)),
                                        GetComVector(sideCenters(2), sideCenters(3)),
                                        GetComVector(sideCenters(5), sideCenters(4))}
  End Function

  ''' <summary>
  ''' Expects at least two points, with index 0 and index 1 being the opposite corners. The instance
  ''' is added to the cache without the Contains check used in GetBoxLocal, and this method runs
  ''' once per instance from a constructor. Refresh at the end fills the display data with the
  ''' default options.
  ''' </summary>
  Private Sub SetBoundingBox(boundingBox() As IComPoint)

    ' Store the box corners
    boxCorners = boundingBox

    ' Register this object in the list of cached bounding boxes
    cachedBoundingBoxes.Add(Me)

    ' Set the extremity points of the diagonal
    _Diagonal = GetComSegment(boundingBox(0), boundingBox(1))

    ' Set the first extremity point
    _FirstCorner = New ComPointData(boundingBox(0), Nothing)

    ' Set the second extremity point
    _SecondCorner = New ComPointData(boundingBox(1), Nothing)

    ' Calculate the box size
    Dim newLength = GetComVector(boundingBox(0), boundingBox(1), False)
    ' The vector between the corners serves as the box size. For example, corners (0,0,0) and
    ' (10,20,5) differ by 10, 20 and 5 along the axes.
    _Length = New ComVectorData(newLength)

    Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)

  End Sub

  <Browsable(False)>
  Public ReadOnly Property Center As ComPoint
    Get
      ' Computed lazily as the center snap of the diagonal. The vertex constructor sets it
      ' directly instead.
      If _Center Is Nothing Then _Center = _Diagonal.SnapPoint(geoSnapType.geoSnapCenter)
      Return _Center
    End Get
  End Property
  Private _Center As ComPoint

  <Browsable(False)>
  Public ReadOnly Property Diagonal As ComSegment
    Get
      Return _Diagonal
    End Get
  End Property
  Private _Diagonal As ComSegment

  <Browsable(False)>
  Public ReadOnly Property DiagonalLength As Double
    Get
      ' Returns 0 for a vertex or a Nothing entity, since neither has a diagonal.
      If _Diagonal Is Nothing Then Return 0
      Return _Diagonal.Length
    End Get
  End Property

  <DisplayNameResource(NameOf(My.Resources.FirstCorner))>
  Public ReadOnly Property FirstCorner As ComPointData
    Get
      Return _FirstCorner
    End Get
  End Property
  Private _FirstCorner As ComPointData

  <DisplayNameResource(NameOf(My.Resources.SecondCorner))>
  Public ReadOnly Property SecondCorner As ComPointData
    Get
      Return _SecondCorner
    End Get
  End Property
  Private _SecondCorner As ComPointData

  <DisplayNameResource(NameOf(My.Resources.Center))>
  Public ReadOnly Property CenterData As ComPointData
    Get
      If _CenterData Is Nothing Then
        ' Created once and then kept; reading it forces Center to be evaluated.
        _CenterData = New ComPointData(Center)
      End If
      Return _CenterData
    End Get
  End Property
  Private _CenterData As ComPointData

  <DisplayNameResource(NameOf(My.Resources.Length))>
  Public ReadOnly Property Length As ComVectorData
    Get
      Return _Length
    End Get
  End Property
  Private _Length As ComVectorData

  ''' <summary>
  ''' Re-applies the display options to the derived data. The center is handled only when a diagonal
  ''' or a vertex center exists, because CenterData would otherwise evaluate Center with no
  ''' diagonal.
  ''' </summary>
  Public Sub Refresh(displayOptions As SolidPropertyOptions)

    ' Update or re-calculate the location data (none for an entity that could not be resolved)
    If _Diagonal IsNot Nothing OrElse _Center IsNot Nothing Then CenterData.Refresh(displayOptions)

    ' Update or re-calculate the location data
    _FirstCorner?.Refresh(displayOptions)

    ' Update or re-calculate the location data
    _SecondCorner?.Refresh(displayOptions)

    ' Update or re-calculate the length
    _Length?.Refresh(displayOptions)

  End Sub

  ''' <summary>
  ''' Drops only the local box and the side centers, so the next GetBoxLocal rebuilds them against
  ''' the current ReferenceMatrix.
  ''' </summary>
  Public Sub Invalidate()
    boxLocal = Nothing
    sideCenters = Nothing
    _Invalidated = True
  End Sub

  <Browsable(False)>
  Public ReadOnly Property Invalidated As Boolean
    Get
      Return _Invalidated
    End Get
  End Property
  ''' <summary>
  ''' Set by Invalidate and never reset within this class.
  ''' </summary>
  Private _Invalidated As Boolean

End Class
End Namespace
