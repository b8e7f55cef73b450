' Keeps free-form feature elements attached to solid faces across a face split. When faces are
' picked, the current face list of each face's body is saved, and the feature elements that
' reference each face, or its body's solid, are detached and held by face tag. Unpicking a face
' puts them back on it. After the split-faces command runs, each body's new faces are found by
' difference with the saved list. Each new face receives the held elements of a picked face it
' touches, or copies from an already mapped neighbour, then the held solid elements are restored
' and Reset is called.
Imports EspritConstants
Imports System.Collections.Generic
Imports Esprit
Imports CallaNia.EspritExtensions
Imports CallaNia.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex
Partial Public Class SplitFaceManager

    Private selectionSet As SelectionSet
    Private selectionSets As List(Of SelectionSet)

    ''' <summary>
    ''' Faces picked so far, in pick order; picking the same face again makes the tag-keyed
    ''' dictionaries below throw on their second Add of that tag.
    ''' </summary>
    Private splitFaces As List(Of EspritSolids.SolidFace)
    ''' <summary>
    ''' Body tag to the body's faces as captured at the first pick on that body, before any split;
    ''' the set difference after the split yields the new faces.
    ''' </summary>
    Private originalFaces As Dictionary(Of Integer, List(Of EspritSolids.SolidFace))
    ''' <summary>
    ''' Face tag to the elements detached for that face, keyed by the owning feature's Key, so each
    ''' feature contributes at most one element per face.
    ''' </summary>
    Private splitFacesElements As Dictionary(Of Integer, Dictionary(Of String, EspritFeatures.ComFreeFormFeatureElement))
    ''' <summary>
    ''' Same layout, but holding elements whose object is the face's whole solid rather than the
    ''' face.
    ''' </summary>
    Private splitFacesSolidElements As Dictionary(Of Integer, Dictionary(Of String, EspritFeatures.ComFreeFormFeatureElement))

    ''' <summary>
    ''' Runs after every command; only the split-faces command does work, and it relies on OnAdd
    ''' having filled the maps for every face in splitFaces.
    ''' </summary>
    Private Sub application_AfterCommandRun(ByVal nCmdId As Integer, ByVal nAuxId As Integer)
        If nCmdId = espCommandId.espCmdSplitFaces Then

            Dim solids = splitFaces.Select(Function(face) face.SolidBody).Distinct
            For Each solid In solids
                Dim facesBeforeSplit = originalFaces(solid.Tag)
                ' Faces present now but not at pick time are the split results; a body absent from
                ' originalFaces would throw here, which OnAdd prevents by recording the body of
                ' each picked face.
                Dim facesAfterSplit = solid.SolidFaces.Cast(Of EspritSolids.SolidFace).Except(facesBeforeSplit).ToList
                Dim unmappedSplitFaces = New List(Of EspritSolids.SolidFace)(facesAfterSplit)

                ' Add the element(s) whether it's on the surface or a different surface
                For Each splitface In splitFaces.Where(Function(face) face.SolidBody.Tag = solid.Tag)
                    ' Each picked face claims the new faces that touch it, plus itself so it keeps
                    ' its own elements; claimed faces leave the pool so a later picked face cannot
                    ' claim them again.
                    Dim adjacentFaces = SolidEntityUtilities.GetAdjacentFaces(splitface)
                    Dim adjacentUnmapped = unmappedSplitFaces.Intersect(adjacentFaces)
                    AddElements(splitface, adjacentUnmapped.Concat(New EspritSolids.SolidFace() {splitface}))
                    ' Remove the adjacent faces from the list of faces to be progressively mapped.
                    If adjacentUnmapped.Any Then unmappedSplitFaces = unmappedSplitFaces.Except(adjacentUnmapped).ToList
                Next
                ' Are there any faces that still need to be mapped to elements
                ' This would happen if you did not select all the faces of an intersection.
                If unmappedSplitFaces.Any Then
                    ' Except is deferred, so this sequence is re-evaluated against the shrinking
                    ' unmappedSplitFaces list on each use, letting faces mapped earlier in this
                    ' loop serve as sources for their own neighbours.
                    Dim mappedSplitFaces = facesAfterSplit.Except(unmappedSplitFaces)
                    Dim unmapped = unmappedSplitFaces.Count
                    Do
                        ' Walks backward so RemoveAt does not shift indices still to be visited;
                        ' with 3 unmapped faces, indices 2, 1, 0 are visited, and removing index 2
                        ' leaves 0 and 1 in place.
                        For index As Integer = unmapped - 1 To 0 Step -1
                            Dim unmappedSplitFace = unmappedSplitFaces(index)
                            Dim unmappedAdjacentFaces = SolidEntityUtilities.GetAdjacentFaces(unmappedSplitFace)
                            ' Add its element to the closest mapped split face
                            Dim mappedAdjacentFace = mappedSplitFaces.Intersect(unmappedAdjacentFaces).FirstOrDefault
                            If mappedAdjacentFace IsNot Nothing Then
                                Dim faceElements = GetFaceElements(mappedAdjacentFace)
                                AddFaceElements(faceElements, New EspritSolids.SolidFace() {unmappedSplitFace})
                                unmappedSplitFaces.RemoveAt(index)
                            End If
                        Next
                        ' This is to protect against and infinite loop
                        Dim newUnmapped = unmappedSplitFaces.Count
                        ' Stops when every face is mapped or a pass maps nothing; e.g. 5 unmapped,
                        ' pass one maps 3 leaving 2, pass two maps none, so the loop ends with 2
                        ' faces left without elements.
                        If (newUnmapped = 0 OrElse newUnmapped = unmapped) Then
                            Exit Do
                        Else
                            unmapped = unmappedSplitFaces.Count
                        End If
                    Loop
                End If
            Next
            Reset()

        End If
    End Sub


    ''' <summary>
    ''' Pick handler: for each picked face, records its body's faces once per body tag, then
    ''' detaches the face's and the body's feature elements and stores them until the split or an
    ''' unpick restores them.
    ''' </summary>
    Private Sub selectionSet_OnAdd(ByRef objects As System.Array, ByVal DigitizedInfo As Object)

        Dim faces = DirectCast(objects, Object()).OfType(Of EspritSolids.SolidFace)
        If faces.Any Then
            For Each face In faces
                Dim body = face.SolidBody
                If Not originalFaces.ContainsKey(body.Tag) Then
                    Dim bodyFaces = body.SolidFaces.Cast(Of EspritSolids.SolidFace).ToList
                    originalFaces.Add(body.Tag, bodyFaces)
                End If
                splitFacesElements.Add(face.Tag, GetFaceElements(face, True))
                ' The first picked face of a body already detached the solid's element from each
                ' feature, so a later face of the same body only collects solid elements still
                ' left.
                splitFacesSolidElements.Add(face.Tag, GetSolidElements(face, True))
            Next
            splitFaces.AddRange(faces)

        End If

    End Sub

    ''' <summary>
    ''' Unpick handler: gives the face its stored elements back as newly added copies, re-adds the
    ''' solid elements, then forgets the face.
    ''' </summary>
    Private Sub selectionSet_OnRemove(ByRef objects As System.Array)

        Dim faces = DirectCast(objects, Object()).OfType(Of EspritSolids.SolidFace)
        If faces.Any Then
            faces.ToList.ForEach(Sub(face) AddElements(face, New EspritSolids.SolidFace() {face}))
            For Each face In faces
                splitFacesElements.Remove(face.Tag)
                splitFacesSolidElements.Remove(face.Tag)
            Next
            ' Remove from list
            splitFaces = splitFaces.Except(faces).ToList
        End If

    End Sub

    ''' <summary>
    ''' Adds the elements stored under referenceFace's tag to every face in facesToAdd and re-adds
    ''' its stored solid elements; throws if OnAdd never stored that tag.
    ''' </summary>
    Private Sub AddElements(ByVal referenceFace As EspritSolids.SolidFace, ByVal facesToAdd As IEnumerable(Of EspritSolids.SolidFace))
        Dim faceElements = splitFacesElements.Item(referenceFace.Tag)
        AddFaceElements(faceElements, facesToAdd)
        Dim solidElements = splitFacesSolidElements.Item(referenceFace.Tag)
        AddSolidElements(solidElements)
    End Sub

    ''' <summary>
    ''' Re-adds each stored solid element to its feature if a feature with that key still exists,
    ''' copying the original element's attributes; features deleted since the pick are skipped.
    ''' </summary>
    Private Sub AddSolidElements(ByVal solidElements As Dictionary(Of String, EspritFeatures.ComFreeFormFeatureElement))
        For Each faceElement In solidElements
            Dim sfe As Esprit.FreeFormFeature = Nothing
            If GraphicsCollectionUtilities.FreeFormFeatureExists(faceElement.Key, sfe) Then
                With faceElement.Value
                    Dim feature = sfe.Add(.Object, .Type)
                    FreeFormFeatureUtilities.CopyFeatureElementAttributes(faceElement.Value, feature)

                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Scans every free-form feature for an element whose object is a Solid of the face's body,
    ''' taking at most one per feature keyed by feature Key; with remove set, the element is also
    ''' taken out of the feature.
    ''' </summary>
    Private Function GetSolidElements(ByVal face As EspritSolids.SolidFace, Optional ByVal remove As Boolean = False) As Dictionary(Of String, EspritFeatures.ComFreeFormFeatureElement)
        Dim faceFeatureElements As New Dictionary(Of String, EspritFeatures.ComFreeFormFeatureElement)
        Dim faceTag As Integer = face.SolidBody.Tag
        For Each sfe As Esprit.FreeFormFeature In EspritManager.Document.FreeFormFeatures
            ' Feature items are 1-based; scanning from the end means the last matching element in
            ' each feature is the one taken.
            For index As Integer = sfe.Count To 1 Step -1
                Dim element = sfe.Item(index)
                If IsSolidMatchingTag(element.Object, faceTag) Then
                    faceFeatureElements.Add(sfe.Key, element)
                    If remove Then
                        sfe.Remove(index)
                        Exit For
                    Else
                        Exit For
                    End If
                End If
            Next
        Next

        Return faceFeatureElements
    End Function

    ''' <summary>
    ''' Matches by body tag rather than object identity, so any Solid over the same body counts;
    ''' non-Solid objects never match.
    ''' </summary>
    Private Function IsSolidMatchingTag(ByVal testObj As Object, ByVal bodyTag As Integer) As Boolean
        Dim solid = TryCast(testObj, Solid)
        If solid Is Nothing Then Return False
        Return (bodyTag = DirectCast(solid.SolidBody, EspritSolids.SolidBody).Tag)
    End Function

    ''' <summary>
    ''' Adds one element per feature per face with the stored element's type; e.g. 2 stored features
    ''' and 3 faces give 6 new elements.
    ''' </summary>
    Private Sub AddFaceElements(ByVal faceElements As Dictionary(Of String, EspritFeatures.ComFreeFormFeatureElement), ByVal forFaces As IEnumerable(Of EspritSolids.SolidFace))
        For Each faceElement In faceElements
            Dim sfe As Esprit.FreeFormFeature = Nothing
            If GraphicsCollectionUtilities.FreeFormFeatureExists(faceElement.Key, sfe) Then
                With faceElement.Value
                    For Each face In forFaces
                        Dim feature = sfe.Add(face, .Type)
                        FreeFormFeatureUtilities.CopyFeatureElementAttributes(faceElement.Value, feature)
                    Next
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same scan as GetSolidElements, but matching elements whose object is this face by tag.
    ''' </summary>
    Private Function GetFaceElements(ByVal face As EspritSolids.SolidFace, Optional ByVal remove As Boolean = False) As Dictionary(Of String, EspritFeatures.ComFreeFormFeatureElement)
        Dim faceFeatureElements As New Dictionary(Of String, EspritFeatures.ComFreeFormFeatureElement)
        For Each sfe As Esprit.FreeFormFeature In EspritManager.Document.FreeFormFeatures
            For index As Integer = sfe.Count To 1 Step -1
                Dim element = sfe.Item(index)
                If IsFaceMatchingTag(element.Object, face.Tag) Then
                    faceFeatureElements.Add(sfe.Key, element)
                    If remove Then
                        sfe.Remove(index)
                        Exit For
                    Else
                        Exit For
                    End If
                End If
            Next
        Next

        Return faceFeatureElements
    End Function

    ''' <summary>
    ''' face?.Tag is Nothing for non-face objects, so Equals returns False for them.
    ''' </summary>
    Private Function IsFaceMatchingTag(ByVal testObj As Object, ByVal faceTag As Integer) As Boolean
        Dim face = TryCast(testObj, EspritSolids.SolidFace)
        Return faceTag.Equals(face?.Tag)
    End Function

End Class
