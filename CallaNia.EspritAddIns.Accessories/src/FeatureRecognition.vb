Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Grows one free-form feature from each internal loop of the selected faces, spreading outward
''' through adjacent faces until no feature gains a face. A face ends up in at most one feature.
''' </summary>
Public Class FeatureRecognition

#Region "Fields"

    ''' <summary>
    ''' Key is the face tag, item is the owning feature. Nothing marks a selected face, or a face
    ''' that was found by a second feature; such a face is never added to or removed from a feature
    ''' again.
    ''' </summary>
    Private allAssignedFaces As Dictionary(Of Integer, Esprit.FreeFormFeature)

    ' Key is the feature key, item is face tag, face
    Private lastAssignedFaces As Dictionary(Of String, Dictionary(Of Integer, EspritSolids.SolidFace))

#End Region ' Fields

#Region "Methods"

    ''' <summary>
    ''' When no selected face has an internal loop, this returns False before returnFaceOpenings is
    ''' assigned, so the caller's list keeps its previous value.
    ''' </summary>
    Public Function TryFindFaceOpenings(solidFaces As IEnumerable(Of EspritSolids.SolidFace),
                                        ByRef returnFaceOpenings As List(Of Esprit.FreeFormFeature)) As Boolean ' Returns True if at least one face opening was found

        allAssignedFaces = New Dictionary(Of Integer, Esprit.FreeFormFeature)()

        Dim solidFacesAndInternalLoops As Dictionary(Of EspritSolids.SolidFace, EspritSolids.SolidLoop) = New Dictionary(Of EspritSolids.SolidFace, EspritSolids.SolidLoop)()
        Dim allInternalLoops As List(Of EspritSolids.SolidLoop) = New List(Of EspritSolids.SolidLoop)()
        Dim adjacentFaces As Dictionary(Of Integer, EspritSolids.SolidFace)
        For Each solidFace In solidFaces
            ' Selected faces are registered with Nothing so AssignFaces never adds them to a
            ' feature. A face listed twice makes Add throw ArgumentException.
            allAssignedFaces.Add(solidFace.Tag, Nothing)
            Dim returnExternalLoop As EspritSolids.SolidLoop = Nothing
            allInternalLoops.AddRange(FindInternalLoops(solidFace, returnExternalLoop))
            solidFacesAndInternalLoops.Add(solidFace, returnExternalLoop)
        Next
        If allInternalLoops.Any = False Then Return False

        lastAssignedFaces = New Dictionary(Of String, Dictionary(Of Integer, EspritSolids.SolidFace))()

        returnFaceOpenings = New List(Of Esprit.FreeFormFeature)()
        Dim featureCount As Integer = 0
        Dim runAssignFacesLoop As Boolean = False
        For loopIndex = 0 To allInternalLoops.Count - 1
            adjacentFaces = New Dictionary(Of Integer, EspritSolids.SolidFace)()
            AddAdjacentFaces(allInternalLoops(loopIndex), adjacentFaces)
            If adjacentFaces.Any Then
                featureCount += 1
                ' The feature is added to the document before any face is assigned. If every
                ' adjacent face is already taken, it stays in the list with no faces.
                Dim toFreeFormFeature As Esprit.FreeFormFeature = EspritManager.Document.FreeFormFeatures.Add()
                ' featureCount only counts loops that produce a feature, so names are numbered 1,
                ' 2, 3 with no gaps.
                toFreeFormFeature.Name = StringUtilities.SafeFormat(My.Resources.FaceOpeningsRecognitionFreeFormFeatureName,
                                                                    "{0} Face Opening", featureCount)

                ' If there are faces in common between Features, we must reassign the common face to one of the Features. 
                ' So we need to run the Assign Faces loop again:
                ' The first time it will use adjacent Faces that are assigned to different Features to detect that they are in common.
                ' A common Face is removed from the old Feature. The old Feature will remain valid except one Face will be removed.
                If AssignFaces(adjacentFaces, toFreeFormFeature) Then
                    ' AssignFaces returns True whenever it added at least one face, so the growth
                    ' passes below run only if some feature received a face.
                    runAssignFacesLoop = True
                End If

                ' AssignFaces has already removed the faces it did not add, so this stores only
                ' the newly added faces as this feature's frontier.
                lastAssignedFaces.Add(toFreeFormFeature.Key, adjacentFaces)
                returnFaceOpenings.Add(toFreeFormFeature)
            End If
        Next
        If returnFaceOpenings.Any Then
            ' This ends because a tag is added to allAssignedFaces at most once, and a pass
            ' repeats only when some face was newly added.
            While runAssignFacesLoop
                runAssignFacesLoop = False
                ' Features are processed in list order, so a later feature can take a shared face
                ' away from one processed earlier in the same pass.
                For featureIndex As Integer = 0 To returnFaceOpenings.Count - 1
                    ' This time it will take the Faces that were last assigned and add all their adjacent faces to the Dictionary
                    ' of adjacent Faces, so that the Feature keeps growing until no new Face is assigned
                    Dim toFreeFormFeature As Esprit.FreeFormFeature = returnFaceOpenings(featureIndex)
                    ' Every feature in returnFaceOpenings has an entry here, so this lookup does
                    ' not throw.
                    Dim mostRecentlyFoundAdjacentFaces As Dictionary(Of Integer, EspritSolids.SolidFace) = lastAssignedFaces(toFreeFormFeature.Key)
                    adjacentFaces = AddAdjacentFacesDistinct(mostRecentlyFoundAdjacentFaces)
                    If AssignFaces(adjacentFaces, toFreeFormFeature) Then
                        runAssignFacesLoop = True
                    End If
                    ' After AssignFaces returns, adjacentFaces holds only this pass's new faces.
                    ' Those become the next frontier, so earlier faces are not expanded again.
                    lastAssignedFaces(toFreeFormFeature.Key) = adjacentFaces
                Next
            End While
            ' True once at least one feature was created, even if sharing later left some features
            ' empty.
            TryFindFaceOpenings = True
        End If
    End Function

    Private Sub AddAdjacentFace(adjacentFace As EspritSolids.SolidFace,
                            ByRef returnAdjacentFaces As Dictionary(Of Integer, EspritSolids.SolidFace))

        Dim faceTag As Integer = adjacentFace.Tag

        With returnAdjacentFaces
            If Not .ContainsKey(faceTag) Then

                .Add(faceTag, adjacentFace)

            End If
        End With

    End Sub

    Private Sub AddAdjacentFaces(solidLoop As EspritSolids.SolidLoop,
                             ByRef returnAdjacentFaces As Dictionary(Of Integer, EspritSolids.SolidFace))

        Dim adjacentSolidFaces As EspritSolids.SolidFaces = solidLoop.AdjacentSolidFaces
        ' ESPRIT collections are 1-based.
        For adjacentFaceIndex As Integer = 1 To adjacentSolidFaces.Count

            AddAdjacentFace(adjacentSolidFaces(adjacentFaceIndex), returnAdjacentFaces)

        Next

    End Sub

    Private Sub AddAdjacentFacesAllLoops(solidFace As EspritSolids.SolidFace,
                                     ByRef returnAdjacentFaces As Dictionary(Of Integer, EspritSolids.SolidFace))

        ' This only processes the existing boundaries. It doesn't find adjacent faces through tangency that aren't at
        ' a boundary.

        Dim adjacentLoops As EspritSolids.SolidLoops = solidFace.SolidLoops
        For adjacentLoopIndex As Integer = 1 To adjacentLoops.Count

            AddAdjacentFaces(adjacentLoops(adjacentLoopIndex), returnAdjacentFaces)

        Next

    End Sub

    ''' <summary>
    ''' Returns a new dictionary with the neighbours across all loops of the given faces, one entry
    ''' per tag. It may include the given faces themselves, which AssignFaces then filters out. An
    ''' empty input gives an empty result.
    ''' </summary>
    Private Function AddAdjacentFacesDistinct(solidFaces As Dictionary(Of Integer, EspritSolids.SolidFace)) As Dictionary(Of Integer, EspritSolids.SolidFace)

        Dim distinctAdjacentFaces As Dictionary(Of Integer, EspritSolids.SolidFace) = New Dictionary(Of Integer, EspritSolids.SolidFace)()

        For Each solidFace In solidFaces
            AddAdjacentFacesAllLoops(solidFace.Value, distinctAdjacentFaces)
        Next

        AddAdjacentFacesDistinct = distinctAdjacentFaces

    End Function

    ''' <summary>
    ''' Mutates the dictionary it is given, leaving only the faces added in this call. Returns True
    ''' if at least one face was added.
    ''' </summary>
    Private Function AssignFaces(ByRef mostRecentlyFoundAdjacentFaces As Dictionary(Of Integer, EspritSolids.SolidFace),
                                 ByRef toFreeFormFeature As Esprit.FreeFormFeature) As Boolean

        Dim existingFacesInCommon As Boolean

        ' Walks backwards by position because entries are removed during the walk. A For Each
        ' would throw on modification, and removing the current entry does not move the entries
        ' before it.
        For faceIndex = mostRecentlyFoundAdjacentFaces.Count - 1 To 0 Step -1
            Dim faceEntry As KeyValuePair(Of Integer, EspritSolids.SolidFace)

            faceEntry = mostRecentlyFoundAdjacentFaces.ElementAt(faceIndex)

            Dim face As EspritSolids.SolidFace = faceEntry.Value

            Dim faceTag As Integer = face.Tag

            With allAssignedFaces
                If Not .ContainsKey(faceTag) Then
                    ' An unassigned face is added to this feature
                    existingFacesInCommon = True
                    toFreeFormFeature.Add(face, EspritConstants.espFreeFormElementType.escFreeFormElementSurface)
                    .Add(faceTag, toFreeFormFeature)
                Else
                    ' Removed first so that, whichever branch follows, the caller's dictionary
                    ' keeps only faces added here.
                    mostRecentlyFoundAdjacentFaces.Remove(faceTag)
                    ' Is an already assigned adjacent face that might be already part of the current feature or belong to a different feature.
                    ' If it belongs to another feature, then remove it from that feature
                    ' If it is already part of this feature, then only remove it from mostRecentlyFoundAdjacentFaces 
                    Dim adjacentToAndBelongingToAnotherFeature As Esprit.FreeFormFeature = .Item(faceTag)
                    If adjacentToAndBelongingToAnotherFeature Is Nothing Then
                        ' The face is one of the selected faces or is no longer assigned to any feature
                        Continue For
                    End If

                    With adjacentToAndBelongingToAnotherFeature
                        If .Key <> toFreeFormFeature.Key Then
                            ' The face is in another feature so it must be removed from that feature
                            For oldFaceIndex As Integer = .Count To 1 Step -1
                                Dim testForOldFace As EspritSolids.SolidFace = TryCast(.Item(oldFaceIndex).Object, EspritSolids.SolidFace)
                                If testForOldFace IsNot Nothing Then
                                    If testForOldFace.Tag = faceTag Then
                                        ' Once we find the matching face, remove it and stop looking for it
                                        .Remove(oldFaceIndex)
                                        Exit For
                                    End If
                                End If
                            Next
                            ' Keeps the other feature's frontier consistent so it does not grow
                            ' from a face it no longer holds.
                            lastAssignedFaces(.Key).Remove(faceTag)
                        End If
                    End With
                    ' Example: feature A takes face F in one pass, then feature B reaches F. F is
                    ' taken out of A, is not added to B, and from now on maps to Nothing.
                    If adjacentToAndBelongingToAnotherFeature.Key <> toFreeFormFeature.Key Then .Item(faceTag) = Nothing
                End If
            End With
        Next

        AssignFaces = existingFacesInCommon

    End Function

#End Region ' Methods

End Class
