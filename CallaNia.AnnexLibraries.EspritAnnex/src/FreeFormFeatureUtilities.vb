Imports Esprit

''' <summary>
''' Copies of free-form features: onto their own solid, or onto another solid with the same faces
''' (a copy or mirror of the feature's solid).
''' </summary>
Public Class FreeFormFeatureUtilities

    ''' <summary>A new feature with the same elements, element attributes and name.</summary>
    Public Shared Function CloneFreeFormFeature(freeFormFeature As FreeFormFeature) As FreeFormFeature
        Dim clone As FreeFormFeature = NewFeatureLike(freeFormFeature)
        For index As Integer = 1 To freeFormFeature.Count
            Dim element = freeFormFeature(index)
            CopyFeatureElementAttributes(element, clone.Add(element.Object, element.Type))
        Next
        Return clone
    End Function

    ''' <summary>
    ''' A new feature on the target solid: each solid face element becomes the target's face of the
    ''' same identity. Nothing when no element finds its face.
    ''' </summary>
    Public Shared Function CopyFreeFormFeature(freeFormFeature As FreeFormFeature, targetSolid As Solid) As FreeFormFeature
        Dim targetFaces As New Dictionary(Of Integer, Object)
        Dim body As Object = GetSolidBody(targetSolid)
        If body Is Nothing Then Return Nothing
        For Each face As EspritSolids.ISolidEntity In body.SolidFaces
            If Not targetFaces.ContainsKey(face.Identity) Then targetFaces.Add(face.Identity, face)
        Next

        Dim copy As FreeFormFeature = Nothing
        For index As Integer = 1 To freeFormFeature.Count
            Dim element = freeFormFeature(index)
            Dim entity = TryCast(element.Object, EspritSolids.ISolidEntity)
            Dim targetFace As Object = Nothing
            If entity IsNot Nothing AndAlso targetFaces.TryGetValue(entity.Identity, targetFace) Then
                If copy Is Nothing Then copy = NewFeatureLike(freeFormFeature)
                CopyFeatureElementAttributes(element, copy.Add(targetFace, element.Type))
            End If
        Next
        Return copy
    End Function

    ''' <summary>The allowances and the surface normal sense of the element.</summary>
    Public Shared Sub CopyFeatureElementAttributes(source As Object, target As Object)
        If source Is Nothing OrElse target Is Nothing Then Return
        target.FloorAllowance = source.FloorAllowance
        target.WallAllowance = source.WallAllowance
        target.IsSurfaceNormalReversed = source.IsSurfaceNormalReversed
    End Sub

    ''' <summary>True when every solid element of the feature lies on one solid body, given by its tag.</summary>
    Public Shared Function IsFromSingleSolidBody(freeFormFeature As FreeFormFeature, ByRef returnSolidBodyTag As Integer) As Boolean
        Dim tags = GetSolidBodyTags(freeFormFeature).Distinct().ToList()
        If tags.Count <> 1 Then Return False
        returnSolidBodyTag = tags(0)
        Return True
    End Function

    ''' <summary>True when the solid body of the feature's first solid element is one of the tags.</summary>
    Public Shared Function FirstSolidBodyMatchesAny(freeFormFeature As FreeFormFeature, solidBodyTags As IEnumerable(Of Integer)) As Boolean
        Dim tags = GetSolidBodyTags(freeFormFeature)
        Return tags.Any() AndAlso solidBodyTags.Contains(tags.First())
    End Function

    Private Shared Function GetSolidBodyTags(freeFormFeature As FreeFormFeature) As IEnumerable(Of Integer)
        Dim tags As New List(Of Integer)
        For index As Integer = 1 To freeFormFeature.Count
            Dim face = TryCast(freeFormFeature(index).Object, EspritSolids.ISolidFace)
            If face IsNot Nothing AndAlso face.SolidBody IsNot Nothing Then tags.Add(CType(face.SolidBody, EspritSolids.ISolidEntity).Tag)
        Next
        Return tags
    End Function

    Private Shared Function GetSolidBody(solid As Solid) As Object
        If solid Is Nothing Then Return Nothing
        Return solid.SolidBody
    End Function

    Private Shared Function NewFeatureLike(freeFormFeature As FreeFormFeature) As FreeFormFeature
        Dim feature As FreeFormFeature = EspritManager.Document.FreeFormFeatures.Add()
        feature.Name = freeFormFeature.Name
        Return feature
    End Function

End Class
