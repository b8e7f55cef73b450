' Measures solids with plane-aligned bounding boxes and splits solids by a plane. It also maps
' between Solid objects and their solid bodies by comparing body Tag values. Every bounding-box
' helper goes through BoundingBoxCorners, which falls back to the active plane. SplitSolid records
' the Solids count, clones the input and cuts the clone with a cross-section. It treats every
' solid beyond the recorded count as a new piece and keeps or deletes each one by which side of
' the plane its box centre lies on. ShadowAbove and ShadowBelow split the solid, build a profile
' shadow of the kept pieces, and then delete those pieces.
Imports Esprit
Imports EspritConstants
Imports EspritGeometry

Public Class SolidUtilities
#Region " BoundingBox Methods"

  Public Shared Function BoundingBoxSolid(ByVal solid As Solid, Optional ByVal referencePlane As Plane = Nothing) As Double()
    Dim points() As ComPoint = BoundingBoxCorners(solid, referencePlane)
    Dim vals(5) As Double
    ' The first corner's X, Y, Z go to slots 0–2 and the second corner's to slots 3–5.
    points(0).GetXyz(vals(0), vals(1), vals(2))
    points(1).GetXyz(vals(3), vals(4), vals(5))
    Return vals
  End Function

  Public Shared Function BoundingBoxCenter(ByVal solid As Solid, Optional ByVal referencePlane As Plane = Nothing) As ComPoint
    Dim points() As ComPoint = BoundingBoxCorners(solid, referencePlane)
    ' SplitSolid uses this centre to decide which side of the plane a piece lies on.
    Return ComGeometryUtilities.GetMidPoint(points(0), points(1))
  End Function

  Public Shared Function BoundingBoxCorners(ByVal solid As Solid, Optional ByVal referencePlane As Plane = Nothing) As ComPoint()
    ' The corners are typed as IComPoint for the Box call and cast back to ComPoint on return.
    Dim points(1) As EspritGeometryBase.IComPoint
    points(0) = New ComPoint
    points(1) = New ComPoint
    If referencePlane Is Nothing Then
      referencePlane = EspritManager.Document.ActivePlane
    End If
    ' The box is computed against the reference plane's matrix, so it is aligned to that plane.
    GetSolidBody(solid).Box(PlaneUtilities.GetPlaneMatrix(referencePlane), points(0), points(1))
    Return points.Cast(Of ComPoint).ToArray()
  End Function

  Public Shared Function BoundingBoxCornerPoints(ByVal solid As Solid, Optional ByVal referencePlane As Plane = Nothing, Optional ByVal createVirtual As Boolean = False) As Esprit.Point()
    Dim points() As ComPoint = BoundingBoxCorners(solid, referencePlane)
    Dim returnPoints(1) As Esprit.Point
    If createVirtual Then
      returnPoints(0) = ComConversionUtilities.ConvertToVirtualPoint(points(0))
      returnPoints(1) = ComConversionUtilities.ConvertToVirtualPoint(points(1))
    Else
      returnPoints(0) = ComConversionUtilities.ConvertToPoint(points(0))
      returnPoints(1) = ComConversionUtilities.ConvertToPoint(points(1))
    End If
    Return returnPoints
  End Function

#End Region

#Region " Solid/SolidBody Methods"

  Public Shared Function GetParentSolid(ByVal solidEntity As EspritSolids.ISolidEntity) As Solid
    Dim parentSolidBody As EspritSolids.SolidBody = Nothing
    If SolidEntityUtilities.HasSolidBodyParent(solidEntity, parentSolidBody) Then
      ' Returns Nothing both when the entity has no solid-body parent and when no document solid
      ' carries the same Tag.
      Return EspritManager.Document.Solids.Cast(Of Solid)().FirstOrDefault(Function(solid As Solid) (parentSolidBody.Tag = CType(solid.SolidBody, EspritSolids.SolidBody).Tag))
    End If
    Return Nothing
  End Function

  Public Shared Function GetSolidBody(ByVal solid As Solid) As EspritSolids.SolidBody
    Return CType(solid.SolidBody, EspritSolids.SolidBody)
  End Function

  ''' <summary>
  ''' This is a linear scan of the document's solids that stops at the first Tag match.
  ''' </summary>
  Public Shared Function GetSolid(ByVal solidBody As EspritSolids.ISolidBody) As Solid
    For Each solid As Solid In EspritManager.Document.Solids
      If solidBody.Tag = CType(solid.SolidBody, EspritSolids.SolidBody).Tag Then
        Return solid
      End If
    Next

    Return Nothing
  End Function

  Public Shared Function GetSolidKey(ByVal solidBody As EspritSolids.ISolidBody) As String
    ' The body must belong to a solid in the active document, because the result of GetSolid is
    ' used without a check. The entity overload returns an empty string instead.
    Return GetSolid(solidBody).Key
  End Function

  Public Shared Function GetSolidKey(ByVal solidEntity As EspritSolids.ISolidEntity) As String
    Dim solid As Solid = Nothing
    If TryGetSolid(solidEntity, solid) Then
      Return solid.Key
    End If
    Return String.Empty
  End Function

  Public Shared Function TryGetSolid(ByVal solidEntity As EspritSolids.ISolidEntity, ByRef returnSolid As Solid) As Boolean
    ' The output is reset first, so a False result is paired with Nothing.
    returnSolid = Nothing
    Dim parentSolidBody As EspritSolids.SolidBody = Nothing
    If SolidEntityUtilities.HasSolidBodyParent(solidEntity, parentSolidBody) Then
      returnSolid = GetSolid(parentSolidBody)
    End If
    Return (returnSolid IsNot Nothing)
  End Function

  Public Shared Function SameSolidBody(ByVal solidBody1 As EspritSolids.ISolidBody, ByVal solidBody2 As EspritSolids.ISolidBody) As Boolean
    Return (solidBody1.Tag = solidBody2.Tag)
  End Function

  Public Shared Function ShadowAbove(ByVal solid As Solid, Optional ByVal splitPlane As Plane = Nothing) As IEnumerable(Of GraphicObject)
    Dim theDoc As Document = solid.Document
    If splitPlane Is Nothing Then
      splitPlane = theDoc.ActivePlane
    End If
    Dim splitSolids As List(Of Solid) = SolidUtilities.SplitSolid(solid, SplitSolidKeepSide.KeepAboveOnly, splitPlane)
    Dim result As IEnumerable(Of GraphicObject) = theDoc.FeatureRecognition.CreatePartProfileShadow1(splitSolids.ToArray(), splitPlane, espGraphicObjectReturnType.espGraphicObjectReturnTypeSelectionSet).Cast(Of GraphicObject)
    ' The split pieces were only needed to build the shadow and are deleted afterwards.
    GraphicObjectUtilities.RemoveGraphicObjects(splitSolids)
    Return result
  End Function

  Public Shared Function ShadowBelow(ByVal solid As Solid, Optional ByVal splitPlane As Plane = Nothing) As IEnumerable(Of GraphicObject)
    Dim theDoc As Document = solid.Document
    If splitPlane Is Nothing Then
      splitPlane = theDoc.ActivePlane
    End If
    Dim splitSolids As List(Of Solid) = SolidUtilities.SplitSolid(solid, SplitSolidKeepSide.KeepBelowOnly, splitPlane)
    Dim result As IEnumerable(Of GraphicObject) = theDoc.FeatureRecognition.CreatePartProfileShadow1(splitSolids.ToArray(), splitPlane, espGraphicObjectReturnType.espGraphicObjectReturnTypeSelectionSet).Cast(Of GraphicObject)
    GraphicObjectUtilities.RemoveGraphicObjects(splitSolids)
    Return result
  End Function

  <Obsolete("Use SplitSolid(Esprit.Solid, [SplitSolidKeepSide], [Esprit.Plane]) syntax instead.")>
  Public Shared Function SplitSolid(ByVal solid As Solid, ByVal keepAbove As Boolean, ByVal keepBelow As Boolean, Optional ByVal splitPlane As Plane = Nothing) As Solid()
    ' When both flags are set, both sides are kept. When only keepBelow is set, the lower side is
    ' kept. Every other case, including both False, keeps the upper side.
    If keepAbove AndAlso keepBelow Then
      Return SplitSolid(solid, SplitSolidKeepSide.KeepBoth, splitPlane).ToArray()
    ElseIf keepBelow Then
      Return SplitSolid(solid, SplitSolidKeepSide.KeepBelowOnly, splitPlane).ToArray()
    End If

    Return SplitSolid(solid, SplitSolidKeepSide.KeepAboveOnly, splitPlane).ToArray()
  End Function

  Public Enum SplitSolidKeepSide
    KeepBelowOnly = -1
    KeepBoth = 0
    KeepAboveOnly = 1
  End Enum

  Public Shared Function SplitSolid(ByVal solid As Solid, Optional ByVal keepSide As SplitSolidKeepSide = SplitSolidKeepSide.KeepBoth, Optional ByVal splitPlane As Plane = Nothing) As List(Of Solid)
    If splitPlane Is Nothing Then
      splitPlane = EspritManager.Document.ActivePlane
    End If
    Dim solidCollection As Solids = EspritManager.Document.Solids
    Dim solidCount As Integer = solidCollection.Count
    ' Working on a clone leaves the input solid in the document untouched.
    Dim clonedSolid As Solid = GraphicObjectUtilities.Clone(solid)
    Dim splitProfiles() As GraphicObject = EspritManager.FeatureRecognition.CreatePartProfileCrossSection1(New Object() {clonedSolid}, splitPlane, espGraphicObjectReturnType.espGraphicObjectReturnTypeSelectionSet, True).Cast(Of GraphicObject).ToArray()
    ' The cross-section profiles themselves are not wanted and are deleted. Only the solids the
    ' call leaves behind are used.
    GraphicObjectUtilities.RemoveGraphicObjects(splitProfiles)

    Dim remainder As New List(Of Solid)
    Dim i As Integer
    If keepSide = SplitSolidKeepSide.KeepBoth Then
      ' The Solids collection is 1-based. With 4 solids recorded and 7 afterwards, indices 5 to 7
      ' are the new pieces, and KeepBoth keeps all of them.
      For i = (solidCount + 1) To solidCollection.Count
        remainder.Add(solidCollection(i))
      Next

    ElseIf keepSide = SplitSolidKeepSide.KeepAboveOnly Then
      Dim theSolid As Solid
      ' Walking backwards means removing index i does not shift the indices still to be visited.
      For i = solidCollection.Count To (solidCount + 1) Step -1
        theSolid = solidCollection(i)
        ' The comparisons are strict, so a piece whose centre lies exactly on the plane is deleted
        ' by both one-sided modes.
        If PlaneUtilities.LocalZ(BoundingBoxCenter(theSolid), splitPlane) > 0 Then
          remainder.Add(theSolid)
        Else
          solidCollection.Remove(i)
        End If
      Next

    Else
      Dim theSolid As Solid
      For i = solidCollection.Count To (solidCount + 1) Step -1
        theSolid = solidCollection(i)
        If PlaneUtilities.LocalZ(BoundingBoxCenter(theSolid), splitPlane) < 0 Then
          remainder.Add(theSolid)
        Else
          solidCollection.Remove(i)
        End If
      Next
    End If

    Return remainder
  End Function

#End Region

End Class
