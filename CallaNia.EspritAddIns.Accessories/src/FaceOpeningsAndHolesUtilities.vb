' Recognizes face openings on a group of selected solid faces and can also find the holes inside
' them. FindFaceOpenings drives the run: it reads the grouped faces, asks up to three Yes/No
' questions, opens an undo transaction and has FeatureRecognition build one free-form feature per
' opening. FindHoles then passes each opening's cylindrical faces, gathered by GetFeatureFaces and
' GetCylinderFaces, to the Esprit hole recognizer through the two TryCreateHoles overloads.
' FindInternalLoops splits a face's loops into one external loop and the internal ones. If the
' user chose to, the resulting features are placed in named feature sets before the transaction is
' closed.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

Module FaceOpeningsAndHolesUtilities

#Region "Methods"

    ''' <summary>
    ''' Returns every hole found across all openings, and changes the caller's list in place when
    ''' openings without holes are to be dropped.
    ''' </summary>
    Private Function FindHoles(freeFormFeatures As List(Of Esprit.FreeFormFeature),
                               ignoreOpeningsWithoutHole As Boolean) As List(Of Esprit.FeaturePtop)

        Dim all As List(Of Esprit.FeaturePtop) = New List(Of Esprit.FeaturePtop)()
        Dim removeFeatures As List(Of Esprit.FreeFormFeature) = New List(Of Esprit.FreeFormFeature)()

        For featureIndex As Integer = 0 To freeFormFeatures.Count - 1

            Dim freeFormFeature As Esprit.FreeFormFeature = freeFormFeatures(featureIndex)

            If freeFormFeature Is Nothing Then Continue For

            Dim holeFeatures As IEnumerable(Of Esprit.FeaturePtop) = Nothing

            ' TryCreateHoles gives True, False or Nothing, and Equals(True) is False for both
            ' False and Nothing, so openings without cylinder faces and failed recognitions both
            ' reach the ElseIf branch.
            If TryCreateHoles(freeFormFeature, holeFeatures).Equals(True) Then

                ' Copy the plane of the first hole feature to the face opening feature
                freeFormFeature.Plane = holeFeatures.ElementAt(0).Plane

                all.AddRange(holeFeatures)
            ElseIf ignoreOpeningsWithoutHole Then
                removeFeatures.Add(freeFormFeature)
            End If

        Next
        ' Removal waits until the indexed loop has ended, so the list is not shortened while it is
        ' walked by index; each dropped opening leaves both the caller's list and the document
        ' graphics.
        If removeFeatures.Any Then
            Dim graphicsCollection As Esprit.GraphicsCollection = EspritManager.GraphicsCollection
            For Each removeFreeFormFeature In removeFeatures
                freeFormFeatures.Remove(removeFreeFormFeature)
                graphicsCollection.Remove(removeFreeFormFeature.GraphicsCollectionIndex)
            Next

        End If

        FindHoles = all

    End Function

    ''' <summary>
    ''' Treats the loop with the greatest GetLength as external and returns all the others. For
    ''' lengths 10, 40, 5: loop 1 (10) starts as external, loop 2 (40) is larger so 10 moves to the
    ''' internal list and 40 becomes external, and loop 3 (5) is internal; the result is [10, 5],
    ''' with 40 returned by reference.
    ''' </summary>
    Public Function FindInternalLoops(solidFace As EspritSolids.SolidFace,
                                      Optional ByRef returnExternalLoop As EspritSolids.SolidLoop = Nothing) As List(Of EspritSolids.SolidLoop)

        Dim allInternalSolidLoops As New List(Of EspritSolids.SolidLoop)()

        ' The loop collection is 1-based, so the first loop is the starting candidate and the scan
        ' begins at index 2.
        returnExternalLoop = solidFace.SolidLoops(1)
        Dim maximumArea As Double = returnExternalLoop.GetLength()

        Dim allSolidLoops As EspritSolids.SolidLoops = solidFace.SolidLoops
        For loopIndex As Integer = 2 To allSolidLoops.Count

            Dim solidLoop As EspritSolids.SolidLoop = allSolidLoops(loopIndex)

            Dim area As Double = solidLoop.GetLength()

            ' On equal lengths the earlier loop stays external.
            If area <= maximumArea Then
                allInternalSolidLoops.Add(solidLoop)
            Else
                maximumArea = area
                allInternalSolidLoops.Add(returnExternalLoop)
                returnExternalLoop = solidLoop
            End If

        Next

        FindInternalLoops = allInternalSolidLoops

    End Function

    Public Sub FindFaceOpenings()

        Dim solidFaces As IEnumerable(Of EspritSolids.SolidFace) = Nothing

        Dim groupEmptyMessage As String = My.Resources.FaceOpeningsRecognitionGroupEmptyMessage
        Dim groupErrorMessage As String = My.Resources.FaceOpeningsRecognitionGroupErrorMessage
        Dim toolTip As String = My.Resources.FaceOpeningsRecognitionToolTip

        Dim selectionSet As Esprit.SelectionSet = Nothing
        If GroupUtilities.TryGetGroupedItemsOfType(Of EspritSolids.SolidFace)(groupEmptyMessage,
                                                                      groupErrorMessage,
                                                                      toolTip,
                                                                      solidFaces,
                                                                      selectionSet) = True Then

            Dim runHoleRecognition As Boolean = (Connect.HelpManager.ShowMessage(My.Resources.FaceOpeningsRecognitionRunHoleRecognition,
                                          My.Resources.FaceOpeningsRecognitionToolTip, "FaceOpenings",
                                          MessageBoxButtons.YesNo) = DialogResult.Yes)
            ' AndAlso skips the second question when hole recognition was declined, which leaves
            ' ignoreOpeningsWithoutHole False.
            Dim ignoreOpeningsWithoutHole As Boolean = runHoleRecognition AndAlso (Connect.HelpManager.ShowMessage(My.Resources.FaceOpeningsRecognitionIgnoreOpeningsWithoutHole,
                                          My.Resources.FaceOpeningsRecognitionToolTip, "FaceOpenings",
                                          MessageBoxButtons.YesNo) = DialogResult.Yes)
            Dim createFeatureSets As Boolean = True
            createFeatureSets = (Connect.HelpManager.ShowMessage("Create Feature Sets?",
                      My.Resources.FaceOpeningsRecognitionToolTip, "FaceOpenings",
                      MessageBoxButtons.YesNo) = DialogResult.Yes)
            ApplicationUtilities.StartProcessing()
            Dim document As Esprit.Document = EspritManager.Document
            ' All feature and feature set changes below happen inside this transaction, and it is
            ' closed with True only when at least one opening remains after hole filtering.
            document.OpenUndoTransaction()

            Dim freeFormFeatures As List(Of Esprit.FreeFormFeature) = Nothing

            Dim faceOpeningRecognition As New FeatureRecognition()
            If faceOpeningRecognition.TryFindFaceOpenings(solidFaces, freeFormFeatures) = True Then

                Dim holeFeatures As List(Of Esprit.FeaturePtop) = Nothing

                If runHoleRecognition Then
                    holeFeatures = FindHoles(freeFormFeatures, ignoreOpeningsWithoutHole)
                End If
                ' FindHoles may have removed every opening, so the count is checked after it
                ' rather than relying only on the result of TryFindFaceOpenings.
                If freeFormFeatures.Count > 0 Then
                    If createFeatureSets Then
                        Dim facesFeatureSet As Esprit.FeatureSet = EspritManager.Document.FeatureSets.Add()

                        ' One face gives a name with its identity; several faces give their
                        ' identities joined with ", ".
                        If solidFaces.Count = 1 Then
                            facesFeatureSet.Name = StringUtilities.SafeFormat(My.Resources.FaceOpeningsRecognitionFeatureSetNameSingleFace,
                                                "Face Openings Face {0}", solidFaces.ElementAt(0).Identity)
                        Else
                            facesFeatureSet.Name = StringUtilities.SafeFormat(My.Resources.FaceOpeningsRecognitionFeatureSetNameMultipleFaces,
                                                "Face Openings Faces {0}", String.Join(", ", solidFaces.Select(Function(item) item.Identity)))
                        End If
                        For Each freeFormFeature In freeFormFeatures
                            facesFeatureSet.Add(freeFormFeature)
                        Next
                        ' holeFeatures stays Nothing when hole recognition was not run; the holes
                        ' set is created only when holes exist, and its name is built from the
                        ' faces set name.
                        If holeFeatures IsNot Nothing Then
                            If holeFeatures.Any.Equals(True) Then
                                Dim holesFeatureSet As Esprit.FeatureSet = EspritManager.Document.FeatureSets.Add(EspritConstants.espFeatureType.escSupportedFeatureTypePtop)
                                FeatureUtilities.AddFeatures(holeFeatures, holesFeatureSet)
                                holesFeatureSet.Name = StringUtilities.SafeFormat(My.Resources.FaceOpeningsRecognitionHolesFeatureSetName,
                                                    "Holes from {0}", facesFeatureSet.Name)
                            End If
                        End If
                    End If
                    document.CloseUndoTransaction(True)
                Else
                    document.CloseUndoTransaction(False)
                End If
            Else
                document.CloseUndoTransaction(False)
            End If
            document.Refresh()
            document = Nothing
            ApplicationUtilities.StopProcessing()
        End If

    End Sub

    Private Function GetCylinderFaces(faces As IEnumerable(Of EspritSolids.SolidFace)) As IEnumerable(Of EspritSolids.SolidFace)

        ' Keeps only faces whose surface is cylindrical, since only these are handed to the hole
        ' recognizer.
        Return faces.Where(Function(item) item.SolidSurface.SurfaceType = EspritSolids.SolidSurfaceType.escSolidSurfaceCylindrical)

    End Function

    Private Function GetFeatureFaces(freeFormFeature As Esprit.FreeFormFeature) As List(Of EspritSolids.SolidFace)

        Dim allSolidFaces As List(Of EspritSolids.SolidFace) = New List(Of EspritSolids.SolidFace)()

        With freeFormFeature
            ' Feature elements are 1-based; elements whose Object is not a solid face are skipped.
            For elementIndex As Integer = 1 To .Count
                Dim solidFace As EspritSolids.SolidFace = TryCast(.Item(elementIndex).Object, EspritSolids.SolidFace)
                If solidFace IsNot Nothing Then allSolidFaces.Add(solidFace)
            Next
        End With

        GetFeatureFaces = allSolidFaces

    End Function

    Friend Function TryCreateHoles(faces As IEnumerable(Of EspritSolids.SolidFace),
                                         ByRef returnHoleFeatures As IEnumerable(Of Esprit.FeaturePtop),
                                         Optional maximumDiameter As Double = 99999,
                                         Optional minimumDiameter As Double = 0,
                                         Optional minimumHoleOpeningAngleInDegrees As Double = 360.0,
                                         Optional activeWorkPlaneOnly As Boolean = False,
                                         Optional combineCoaxialHoles As Boolean = True,
                                         Optional propagateHoleFaces As Boolean = True) As Boolean?

        Dim createdFeatures As Array = Nothing

        Try

            ' An exception from the recognizer is caught and leaves createdFeatures Nothing, which
            ' is then reported as False.
            createdFeatures = EspritManager.FeatureRecognition.CreateHoleFeatures2(faces.ToArray(), Nothing)
        Catch ex As Exception
        End Try

        If createdFeatures Is Nothing Then Return False

        ' Only the FeaturePtop entries of the returned array are kept, and they are passed through
        ' CheckAttributes; the method returns True only if any remain.
        returnHoleFeatures = createdFeatures.OfType(Of Esprit.FeaturePtop)().CheckAttributes()

        Return returnHoleFeatures.Any
    End Function

    Private Function TryCreateHoles(freeFormFeature As Esprit.FreeFormFeature,
                                    ByRef returnHoleFeatures As IEnumerable(Of Esprit.FeaturePtop)) As Boolean?

        Dim cylinderFaces As IEnumerable(Of EspritSolids.SolidFace) = GetCylinderFaces(GetFeatureFaces(freeFormFeature))

        ' Returning Nothing rather than False lets a caller tell openings without cylinder faces
        ' apart from a failed recognition, although FindHoles treats both the same.
        If cylinderFaces.Any = False Then Return Nothing ' No holes in features with no face or no cylinder faces

        Return TryCreateHoles(cylinderFaces, returnHoleFeatures)

    End Function

#End Region ' Methods

End Module
