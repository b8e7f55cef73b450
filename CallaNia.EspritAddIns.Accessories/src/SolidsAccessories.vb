' Cuts a grouped part into planar cross sections at stepped heights and sorts each section's
' chains into external and internal features. MultiCrossSection gathers the group into a selection
' set and checks that it holds solids, solid faces or drawing dimensions. It then takes the
' group's bounding box in the active plane's frame and reads section settings from a dialog. All
' sections are cut inside one undo transaction. Each section's chains may be joined end to end by
' TryCombineFeatures and are then classified by AnalyzeCrossSections. Once the selection set
' exists, it is removed on every exit path.
Imports EspritGeometryBase
Imports CallaNia
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritConstants
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports Esprit
Imports EspritSolids
Imports EspritExtensions

Public Class SolidsAccessories
    ''' <summary>
    ''' Holds the TransparentSolidManager built by ShowSolidTransparent; each call overwrites it
    ''' with a new instance.
    ''' </summary>
    Private Shared tsm As TransparentSolidManager

    Public Shared Sub MultiCrossSection()
        ' This check returns before any selection set is created, so nothing needs cleaning up
        ' here.
        If GroupUtilities.GroupIsEmpty(My.Resources.MultiCrossSectionGroupEmptyMessage, My.Resources.MultiCrossSectionToolTip) Then
            Return
        End If

        Dim sset As SelectionSet = SelectionSetUtilities.GetSelectionSet()
        ' Fills the selection set with the currently grouped entities, which become the input for
        ' every section cut.
        sset.AddGroup()

        ' True when the group holds solid faces or drawing dimensions. Later this flag alone
        ' decides whether each section's chains go through TryCombineFeatures before they are
        ' classified.
        Dim facesFoundInGroup As Boolean = (From item In sset.OfType(Of SolidFace)
                              ).Any OrElse (From item In sset.OfType(Of GraphicObject)()
                                            Where item.GraphicObjectType = espGraphicObjectType.espDrawingDimension
                                       ).Any

        ' The group is accepted only with faces, dimensions or whole solids. Otherwise an error is
        ' shown and the selection set is removed before returning.
        If Not facesFoundInGroup AndAlso
           Not (From item In sset.OfType(Of Solid)()
                ).Any Then
            Connect.HelpManager.ShowError(My.Resources.MultiCrossSectionGroupErrorMessage,
                                          My.Resources.MultiCrossSectionToolTip,
                                          NameOf(MultiCrossSection))
            SelectionSetUtilities.RemoveSelectionSet(sset)
            Return
        End If

        Dim doc As Esprit.Document = EspritManager.Document
        ' Inverse of the active plane's matrix. The same matrix is used for the group box here and
        ' for every per-chain box in AnalyzeCrossSections, so all boxes are measured in one frame.
        Dim reversedPlaneMatrix As IComMatrix = PlaneUtilities.GetPlaneMatrix(doc.ActivePlane).Inverse

        Dim setBoundingBox As ESPBOUNDINGBOX
        Try
            ' Box3D can throw for this selection. The failure shows an error and removes the
            ' selection set instead of letting the exception escape.
            setBoundingBox = sset.Box3D(reversedPlaneMatrix)
        Catch ex As Exception
            Connect.HelpManager.ShowError(My.Resources.BoundingBoxGroupError,
                                          My.Resources.MultiCrossSectionToolTip,
                                          NameOf(MultiCrossSection))
            SelectionSetUtilities.RemoveSelectionSet(sset)
            Return
        End Try

        Dim multiCrossSectionData As MultiCrossSectionInputData = Nothing
        ' The dialog gets the group's bounding box. Any result other than OK removes the selection
        ' set and returns, so multiCrossSectionData is read only after OK.
        Using form As New MultiCrossSection(setBoundingBox)
            If form.ShowDialog(EspritAddIn.ApplicationWindow) <> System.Windows.Forms.DialogResult.OK Then
                SelectionSetUtilities.RemoveSelectionSet(sset)
                Return
            Else
                multiCrossSectionData = form.MultiCrossSectionInputData
            End If
        End Using

        ApplicationUtilities.StartProcessing()
        doc.OpenUndoTransaction()
        ' Lets the Finally block close the transaction with False only when the success path did
        ' not reach the commit, such as after an exception in the loop.
        Dim transactionClosed As Boolean = False
        Try
            ' Receives every external chain of every section and, at the end, the internal feature
            ' set if that set is not empty.
            Dim returnExternalFeatures As FeatureSet = doc.FeatureSets.Add(espFeatureType.espFeatureChain)
            returnExternalFeatures.Name = My.Resources.MultiCrossSectionFeatureSetName

            Dim returnInternalFeatures As FeatureSet = Nothing
            ' When internal features are ignored, returnInternalFeatures stays Nothing.
            ' AnalyzeCrossSections then deletes internal chains from the document instead of
            ' keeping them.
            If Not multiCrossSectionData.IgnoreInternalFeatures Then
                returnInternalFeatures = doc.FeatureSets.Add(espFeatureType.espFeatureChain)
                returnInternalFeatures.Name = My.Resources.MultiCrossSectionInternalFeaturesSetName
            End If

            Dim crossSectionFeatures As IEnumerable(Of FeatureChain) = Nothing

            Dim currentPlane As Plane = PlaneUtilities.ClonePlane(doc.ActivePlane)

            Dim currentZ As Double
            Dim stepBetweenSections As Double
            Dim finalZSection As Double
            ' Example: with top 10, bottom 0 and step 2, TopDown starts at 10 and steps by -2
            ' toward 0. Otherwise the cut starts at 0 and steps by +2 toward 10.
            If multiCrossSectionData.SectionOrder = MultiCrossSectionInputData.SectionOrderType.TopDown Then
                currentZ = multiCrossSectionData.TopZSection
                stepBetweenSections = -multiCrossSectionData.StepBetweenSections
                finalZSection = multiCrossSectionData.BottomZSection
            Else
                currentZ = multiCrossSectionData.BottomZSection
                stepBetweenSections = multiCrossSectionData.StepBetweenSections
                finalZSection = multiCrossSectionData.TopZSection
            End If

            ' Tracks the Z of the section being cut, advanced in step with the plane.
            Dim previousZ As Double = currentZ

            ' Parallel shifts the plane by the given offset. The relative step at 111 and the
            ' difference at 119 rely on this.
            currentPlane.Parallel(0, 0, currentZ)
            ' Runs NumberOfFullSteps + 1 times. With 5 full steps and step -2 from 10, cuts fall
            ' at 10, 8, 6, 4, 2 and 0. A cut that yields no chains is skipped, but Z and stepIndex
            ' still advance.
            For stepIndex As Integer = 0 To multiCrossSectionData.NumberOfFullSteps
                If TryCreateCrossSectionFeatures(sset, currentPlane, crossSectionFeatures) Then
                    If facesFoundInGroup Then
                        crossSectionFeatures = TryCombineFeatures(crossSectionFeatures)
                    End If

                    AnalyzeCrossSections(crossSectionFeatures,
                                         previousZ,
                                         multiCrossSectionData.IgnoreVerticalHoles,
                                         reversedPlaneMatrix,
                                         stepIndex,
                                         returnExternalFeatures,
                                         returnInternalFeatures)
                End If

                ' Both trackers move even after a failed cut, so later sections keep their heights
                ' and numbers.
                previousZ += stepBetweenSections
                currentPlane.Parallel(0, 0, stepBetweenSections)
            Next

            ' After the loop the plane sits one step past the last section cut. A further section
            ' is cut at finalZSection only when the last section cut differs from it beyond tolerance.
            If multiCrossSectionData.StepStrategy = MultiCrossSectionInputData.StepStrategyType.FixedUntilLast AndAlso
               Not SystemToleranceProvider.EqualWithinTolerance(currentPlane.Z - stepBetweenSections, finalZSection) Then
                ' Example: top 10, bottom 0, step 3 and 3 full steps give cuts at 10, 7, 4 and 1.
                ' The plane ends at -2, and 1 is not 0, so one more cut at 0 is numbered 4.
                previousZ = finalZSection
                ' Moving by the difference places the plane exactly at finalZSection, whatever the
                ' remainder of the last step was.
                currentPlane.Parallel(0, 0, finalZSection - currentPlane.Z)

                If TryCreateCrossSectionFeatures(sset, currentPlane, crossSectionFeatures) Then
                    If facesFoundInGroup Then
                        crossSectionFeatures = TryCombineFeatures(crossSectionFeatures)
                    End If

                    AnalyzeCrossSections(crossSectionFeatures,
                                         previousZ,
                                         multiCrossSectionData.IgnoreVerticalHoles,
                                         reversedPlaneMatrix,
                                         multiCrossSectionData.NumberOfFullSteps + 1,
                                         returnExternalFeatures,
                                         returnInternalFeatures)
                End If
            End If

            ' A non-empty internal set is nested inside the external set. An empty one is deleted
            ' from the graphics collection so it does not linger in the document.
            If returnInternalFeatures IsNot Nothing Then
                If returnInternalFeatures.Count > 0 Then
                    returnExternalFeatures.Add(returnInternalFeatures)
                Else
                    doc.GraphicsCollection.Remove(returnInternalFeatures.GraphicsCollectionIndex)
                End If
            End If

            doc.CloseUndoTransaction(True)
            ' Set right after committing, so an exception from Refresh cannot close the
            ' transaction a second time.
            transactionClosed = True
            doc.Refresh()

        Finally
            If Not transactionClosed Then
                doc.CloseUndoTransaction(False)
            End If

            ' Runs on success and failure alike, releasing the group selection set and ending
            ' processing mode.
            SelectionSetUtilities.RemoveSelectionSet(sset)

            ApplicationUtilities.StopProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' A single chain goes straight to the external set with no box work. Several chains are
    ''' measured, ordered by XY box area from largest to smallest, and split into external and
    ''' internal chains. Every external chain is named with sectionNumber.
    ''' </summary>
    Private Shared Sub AnalyzeCrossSections(ByVal crossSections As IEnumerable(Of FeatureChain),
                                            ByVal currentZ As Double,
                                            ByVal ignoreVerticalHoles As Boolean,
                                            ByVal matrix As IComMatrix,
                                            ByVal sectionNumber As Integer,
                                            ByRef returnExternalFeatures As FeatureSet,
                                            ByRef returnInternalFeatures As FeatureSet)
        If crossSections.Count = 1 Then
            crossSections(0).Name = StringUtilities.SafeFormat(My.Resources.MultiCrossSectionFeatureName,
                                                                "{0} Section",
                                                                sectionNumber)
            returnExternalFeatures.Add(crossSections(0))
        Else
            ' Scratch selection set reused by GetBoundingBox for each chain. It exists only in
            ' this branch and is removed at its end.
            Dim sset As SelectionSet = SelectionSetUtilities.GetSelectionSet()
            Dim bbDictionary As Dictionary(Of FeatureChain, ESPBOUNDINGBOX) = (From item In crossSections
                                                                              ).ToDictionary(Of FeatureChain, ESPBOUNDINGBOX) _
                                                                                                                             (Function(item) item,
                                                                                                                              Function(item) As ESPBOUNDINGBOX
                                                                                                                                         Return GetBoundingBox(item,
                                                                                                                                                              matrix,
                                                                                                                                                              sset)
                                                                                                                                     End Function)

            ' Ordering largest first means a containing outline is always examined before anything
            ' whose box fits inside it.
            Dim orderedBbDictionary = (From item In bbDictionary
                                      Order By GetBoundingBoxAreaXY(item.Value) Descending)

            ' The largest chain is always external and seeds the list that later chains are tested
            ' against.
            Dim externalFeatures As List(Of KeyValuePair(Of FeatureChain, ESPBOUNDINGBOX)) = {orderedBbDictionary.ElementAt(0)}.ToList()

            Dim internalFeatures As New List(Of FeatureChain)

            ' Example: boxes (0,0)-(100,50), (20,20)-(30,30) and (200,0)-(240,40). The second lies
            ' inside the first and is internal. The third lies inside no accepted box, so it
            ' becomes another external.
            For Each entry As KeyValuePair(Of FeatureChain, ESPBOUNDINGBOX) In orderedBbDictionary.Skip(1)
                If IsInternalXY(externalFeatures, entry) Then
                    internalFeatures.Add(entry.Key)
                Else
                    externalFeatures.Add(entry)
                End If
            Next

            For Each entry As KeyValuePair(Of FeatureChain, ESPBOUNDINGBOX) In externalFeatures
                entry.Key.Name = StringUtilities.SafeFormat(My.Resources.MultiCrossSectionFeatureName,
                                                                "{0} Section",
                                                                sectionNumber)
                returnExternalFeatures.Add(entry.Key)
            Next

            Dim document As Esprit.Document = returnExternalFeatures.Document
            Dim graphicsCollection As GraphicsCollection = document.GraphicsCollection

            ' With no internal set, internal chains are deleted from the graphics collection so
            ' they do not stay behind as loose geometry.
            If returnInternalFeatures Is Nothing Then
                internalFeatures.ForEach(Sub(item) graphicsCollection.Remove(item.GraphicsCollectionIndex))
            Else
                If ignoreVerticalHoles Then
                    Dim holes = (From item In internalFeatures
                                            Where IsHole(item)
                    )

                    internalFeatures = internalFeatures.Except(holes).ToList()
                    holes.ToList.ForEach(Sub(item) graphicsCollection.Remove(item.GraphicsCollectionIndex))
                End If

                If internalFeatures.Any Then
                    ' One internal chain is added directly. Several are gathered into a
                    ' per-section set, and that set is nested inside returnInternalFeatures.
                    If internalFeatures.Count = 1 Then
                        Dim featureChain As FeatureChain = internalFeatures(0)
                        featureChain.Name = StringUtilities.SafeFormat(My.Resources.MultiCrossSectionInternalFeatureName,
                                                                        "{0} Internal Section",
                                                                        sectionNumber)
                        returnInternalFeatures.Add(featureChain)
                    Else
                        Dim internalFeatureSet As FeatureSet = document.FeatureSets.Add(espFeatureType.espFeatureChain)
                        internalFeatureSet.Name = StringUtilities.SafeFormat(My.Resources.MultiCrossSectionInternalFeatureName,
                                                                                "{0} Internal Sections",
                                                                                sectionNumber)
                        For Each featureChain As FeatureChain In internalFeatures
                            featureChain.Name = StringUtilities.SafeFormat(My.Resources.MultiCrossSectionInternalFeatureName,
                                                                                "{0} Internal Section",
                                                                                sectionNumber)
                            internalFeatureSet.Add(featureChain)
                        Next
                        returnInternalFeatures.Add(internalFeatureSet)
                    End If
                End If
            End If

            SelectionSetUtilities.RemoveSelectionSet(sset)
        End If
    End Sub

    Private Shared Function GetBoundingBoxAreaXY(ByVal boundingBox As ESPBOUNDINGBOX) As Double
        ' The product of the plane-frame box's Height and Width, used only to rank chains by size.
        Return boundingBox.Height * boundingBox.Width
    End Function

    Private Shared Function GetBoundingBox(ByVal featureChain As FeatureChain,
                                           ByVal matrix As IComMatrix,
                                           ByVal selectionSet As SelectionSet) As ESPBOUNDINGBOX
        ' Clearing first makes each Box3D cover exactly one chain, even though one selection set
        ' serves all chains.
        selectionSet.Clear()
        selectionSet.Add(featureChain)
        Return selectionSet.Box3D(matrix)
    End Function

    ''' <summary>
    ''' Compares only X and Y, with inclusive bounds: a box sharing an edge with an external box
    ''' still counts as inside. The check returns True on the first containing external box.
    ''' </summary>
    Private Shared Function IsInternalXY(ByVal externalFeatures As List(Of KeyValuePair(Of FeatureChain, ESPBOUNDINGBOX)),
                                         ByVal checkFeature As KeyValuePair(Of FeatureChain, ESPBOUNDINGBOX)) As Boolean
        Dim checkBb = checkFeature.Value
        Dim checkBbCoords As Double() = {checkBb.MinPointx, checkBb.MinPointy,
                                         checkBb.MaxPointx, checkBb.MaxPointy}

        For Each entry As KeyValuePair(Of FeatureChain, ESPBOUNDINGBOX) In externalFeatures
            Dim externalBb As ESPBOUNDINGBOX = entry.Value

            If Not externalBb.MinPointx > checkBbCoords(0) AndAlso
               Not externalBb.MinPointy > checkBbCoords(1) AndAlso
               Not externalBb.MaxPointx < checkBbCoords(2) AndAlso
               Not externalBb.MaxPointy < checkBbCoords(3) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' True only for a closed chain whose elements are all arcs with the same radius (within
    ''' tolerance) and the same center. A closed chain of one arc passes without entering the loop.
    ''' </summary>
    Private Shared Function IsHole(ByVal featureChain As FeatureChain) As Boolean
        If Not featureChain.IsClosed Then
            Return False
        End If

        With featureChain
            Dim firstArc As IComArc = TryCast(.Item(1), IComArc)
            If firstArc Is Nothing Then
                Return False
            End If

            ' Items are indexed from 1, so the comparison starts with the second element.
            For featureIndex As Integer = 2 To .Count
                Dim currentArc As IComArc = TryCast(.Item(featureIndex), IComArc)
                If currentArc Is Nothing Then
                    Return False
                End If

                If Not SystemToleranceProvider.EqualWithinTolerance(currentArc.Radius, firstArc.Radius) Then
                    Return False
                End If

                If Not currentArc.CenterPoint.IsSame(firstArc.CenterPoint) Then
                    Return False
                End If
            Next
        End With

        Return True
    End Function

    ' Wrapper function that iterates pairs of feature chains and calls TryCombineFeatures().
    '   Returns the combined list.
    ' This is an imperfect and expensive solution.  Would be better to make the stacked
    '   connected feature recognition more reliable and use that.
    Private Shared Function TryCombineFeatures(ByVal crossSections As IEnumerable(Of FeatureChain)) As List(Of FeatureChain)
        ' combinedCrossSectionsRef is the same list object, so RemoveAt below shrinks the returned
        ' list.
        Dim combinedCrossSections As List(Of FeatureChain) = crossSections.ToList()
        Dim combinedCrossSectionsRef As List(Of FeatureChain) = combinedCrossSections
        ' Walking backward keeps every index below fromIndex valid after RemoveAt. Example: with
        ' A, B, C where C starts at B's end, C merges into B and is deleted, then B+C is tried
        ' against A.
        For fromIndex As Integer = combinedCrossSections.Count - 1 To 1 Step -1
            For toIndex As Integer = fromIndex - 1 To 0 Step -1
                If TryCombineFeatures(combinedCrossSectionsRef(toIndex),
                                      combinedCrossSectionsRef(fromIndex)) Then
                    Dim dumbChain As FeatureChain = combinedCrossSectionsRef(fromIndex)
                    ' The absorbed chain's content now lives in the earlier chain, so its own
                    ' graphic is deleted from the document.
                    dumbChain.Document.GraphicsCollection.Remove(dumbChain.GraphicsCollectionIndex)
                    combinedCrossSectionsRef.RemoveAt(fromIndex)
                    Exit For
                End If
            Next
        Next

        Return combinedCrossSections
    End Function

    ''' <summary>
    ''' Tries the four end pairings, first for exact coincidence and then within GapTolerance. The
    ''' chains are reversed as needed so chain1's last point meets chain2's first, and chain2 is
    ''' then appended. On False neither chain is changed.
    ''' </summary>
    Private Shared Function TryCombineFeatures(ByVal chain1 As FeatureChain,
                                               ByVal chain2 As FeatureChain) As Boolean
        Dim extremities1 As Point() = {chain1.Extremity(espExtremityType.espExtremityFirst),
                                       chain1.Extremity(espExtremityType.espExtremityLast)}

        Dim extremities2 As Point() = {chain2.Extremity(espExtremityType.espExtremityFirst),
                                       chain2.Extremity(espExtremityType.espExtremityLast)}

        ' Read once from the application configuration and used for all four gap tests.
        Dim gapTolerance As Double = EspritAddIn.Application.Configuration.GapTolerance

        If GeometryUtilities.IsSamePoint(extremities1(1),
                                         extremities2(0)) Then
            chain1.Add(chain2)
            Return True
        ElseIf GeometryUtilities.IsSamePoint(extremities1(1),
                                             extremities2(1)) Then
            ' After reversing chain2, its old last point becomes its start, next to chain1's end.
            chain2.Reverse()
            chain1.Add(chain2)
            Return True
        ElseIf GeometryUtilities.IsSamePoint(extremities1(0),
                                             extremities2(0)) Then
            chain1.Reverse()
            chain1.Add(chain2)
            Return True
        ElseIf GeometryUtilities.IsSamePoint(extremities1(0),
                                             extremities2(1)) Then
            chain1.Reverse()
            chain2.Reverse()
            chain1.Add(chain2)
            Return True
        ElseIf GeometryUtilities.Distance2Points(extremities1(1),
                                                 extremities2(0)) <= gapTolerance Then
            ' In the gap cases, chain2's matching end point is added to chain1 before chain2
            ' itself.
            chain1.Add(extremities2(0))
            chain1.Add(chain2)
            Return True
        ElseIf GeometryUtilities.Distance2Points(extremities1(1),
                                                 extremities2(1)) <= gapTolerance Then
            chain2.Reverse()
            ' extremities2 was captured before the Reverse call, so index 1 still names the point
            ' that now begins chain2.
            chain1.Add(extremities2(1))
            chain1.Add(chain2)
            Return True
        ElseIf GeometryUtilities.Distance2Points(extremities1(0),
                                                 extremities2(0)) <= gapTolerance Then
            chain1.Reverse()
            chain1.Add(extremities2(0))
            chain1.Add(chain2)
            Return True
        ElseIf GeometryUtilities.Distance2Points(extremities1(0),
                                                 extremities2(1)) <= gapTolerance Then
            chain1.Reverse()
            chain2.Reverse()
            chain1.Add(extremities2(1))
            chain1.Add(chain2)
            Return True
        Else
            Return False
        End If

    End Function

    ' Use PartProfileCrossSection() because of easier use over PartCrossSection(); 
    '   but the returned graphics aren't very well recognized.
    Private Shared Function TryCreateCrossSectionFeatures(ByVal selection As SelectionSet,
                                                          ByVal sectionPlane As Plane,
                                                          ByRef returnCrossSectionFeatures As IEnumerable(Of FeatureChain)) As Boolean
        ' An exception from section creation becomes Nothing. This and an empty result both return
        ' False, and the caller then skips the section.
        Try
            returnCrossSectionFeatures = selection.Document.FeatureRecognition.CreatePartProfileCrossSection(selection,
                                                                                                             sectionPlane,
                                                                                                             espGraphicObjectReturnType.espFeatureChain,
                                                                                                             False).
                                                               Cast(Of FeatureChain)()
        Catch ex As Exception
            returnCrossSectionFeatures = Nothing
        End Try

        Return returnCrossSectionFeatures IsNot Nothing AndAlso returnCrossSectionFeatures.Any()
    End Function

    Public Shared Sub ShowSolidTransparent()
        tsm = New TransparentSolidManager()
    End Sub

    ''' <summary>
    ''' Collects solids flagged as grouped and returns False at once if there are none. Otherwise it
    ''' opens an undo transaction, adds the solids to a new selection set with copying on, and moves
    ''' the copies to the active layer. On True the transaction stays open and returnSelectionSet
    ''' holds only the added entries.
    ''' </summary>
    Private Shared Function CopyGroupedSolids(ByRef returnSelectionSet As SelectionSet) As Boolean
        Dim groupedSolids As IEnumerable(Of Solid) = (From item In EspritManager.Document.Solids.Cast(Of Solid)()
                                                      Where item.Grouped)

        If Not groupedSolids.Any() Then
            Return False
        End If

        EspritManager.Document.OpenUndoTransaction()
        returnSelectionSet = SelectionSetUtilities.GetSelectionSet()
        With returnSelectionSet
            ' Set before AddRange, so the added solids enter the selection set as copies.
            .AddCopiesToSelectionSet = True
            .AddRange(groupedSolids.ToArray())
            ' Records the count before the layer change; later entries are the ones the change
            ' adds.
            Dim selectionCount As Integer = .Count

            ' Move the new copies to the active layer.
            .ChangeLayer(LayerUtilities.GetActiveLayer(),
                         True)

            ' If the selection grew, drop the first selectionCount entries
            '   so that returnSelectionSet keeps only the entries added by the layer change.
            If .Count > selectionCount Then
                ' Indexes are 1-based, and removing from the highest down keeps the remaining
                ' lower indexes in place.
                For index As Integer = selectionCount To 1 Step -1
                    .Remove(index)
                Next

                Return True
            End If
        End With

        ' Reached when the layer change added nothing: the selection set is removed and the
        ' transaction closed with False.
        SelectionSetUtilities.RemoveSelectionSet(returnSelectionSet)

        EspritManager.Document.CloseUndoTransaction(False)

        Return False
    End Function

End Class
