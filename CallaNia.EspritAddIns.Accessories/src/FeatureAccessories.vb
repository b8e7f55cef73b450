' Exposes the add-in's feature commands: cloning and mirroring free-form features, building and
' dismantling feature sets, checking grouped geometry for gaps, reversing grouped objects or hole
' directions, and opening the wrap/unwrap dialog for grouped chains. Most commands read the user's
' current group through EspritManager, and some exit early with a message when it is empty or
' holds nothing usable. Commands that change the document do their edits inside one undo
' transaction, so a single undo reverts the whole command. The gap check loops between
' GetUnmatchedPoints, the modeless GapCheckDisplay and a saved tolerance setting, and the user may
' lower that setting between passes.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

Imports Esprit
Imports EspritFeatures
Imports EspritGeometryBase
Imports EspritSolids
Imports EspritConstants

Public Class FeatureAccessories

#Region "Methods"

    ''' <summary>
    ''' Clones every grouped free-form feature. If none are grouped, it shows a help message instead
    ''' of opening a transaction.
    ''' </summary>
    Public Shared Sub CloneFreeFormFeatures()
        Dim freeFormFeatures = EspritAnnex.FeatureUtilities.GetFreeFormFeatures().Where(Function(item) item.Grouped)

        If freeFormFeatures.Any Then

            ' A single transaction around the loop lets one undo remove all the clones together.
            EspritManager.Document.OpenUndoTransaction()

            For Each freeFromFeature In freeFormFeatures
                FreeFormFeatureUtilities.CloneFreeFormFeature(freeFromFeature)
            Next

            EspritManager.Document.CloseUndoTransaction(True)

        Else
            Connect.HelpManager.ShowMessage(My.Resources.CloneFreeFormFeatureNoneSelected, My.Resources.AddInFriendlyName, "CloneFreeForm")
        End If
    End Sub

    ''' <summary>
    ''' Wraps the grouped features, including the features behind grouped part operations, in a new
    ''' feature set. A feature whose parent set is also grouped is left out, because it travels with
    ''' that parent. A grouped subset of one ungrouped set becomes a nested set inside it. Features
    ''' that belong to other sets are reported and skipped.
    ''' </summary>
    Public Shared Sub CreateFeatureSet()
        If GroupUtilities.GroupIsEmpty(My.Resources.CreateFeatureSetGroupSelectFeaturesBeforeRunning, My.Resources.CreateFeatureSetToolTip) Then
            Return
        End If

        Dim groupedFeatures = GetGroupedFeatures()

        Dim groupedUngroupedFeatureSetMembers = New List(Of IFeature)
        Dim groupedFeatureSetMembers = New List(Of IFeature)
        Dim ungroupFeatureSets = New Dictionary(Of FeatureSet, List(Of IFeature))
        ' Sorts each grouped feature that already sits in a set. If the parent set is grouped too,
        ' the feature is dropped later. Otherwise it is recorded as a foreign member and filed
        ' under its parent, so the code can tell whether all foreign members share one parent.
        For Each feature In groupedFeatures
            Dim featureSet As FeatureSet = Nothing
            Dim ungroupedFeatures As List(Of IFeature) = Nothing
            Dim featureSetIndex As Integer? = Nothing


            If FeatureUtilities.TryGetFeatureSetContaining(feature, featureSet, featureSetIndex) Then
                If groupedFeatures.Contains(featureSet) Then
                    groupedFeatureSetMembers.Add(feature)
                Else
                    groupedUngroupedFeatureSetMembers.Add(feature)

                    If ungroupFeatureSets.TryGetValue(featureSet, ungroupedFeatures) Then
                        ungroupedFeatures.Add(feature)
                    Else
                        ungroupFeatureSets.Add(featureSet, New List(Of IFeature) From {feature})
                    End If

                End If
            End If
        Next

        Dim document = EspritManager.Document
        ' Except also removes duplicates. groupedFeatures is a deferred query, so it is recomputed
        ' each time it is enumerated below.
        groupedFeatures = groupedFeatures.Except(groupedFeatureSetMembers)

        If groupedUngroupedFeatureSetMembers.Any Then
            ' The nested case runs only when every remaining grouped feature comes from the same
            ' single set. For example, if 3 features of a 5-feature set are grouped, all three are
            ' removed from that set and re-added as one new set inside it. If one more unrelated
            ' feature were grouped, the counts would differ and the general path below would run.
            If ungroupFeatureSets.Count = 1 AndAlso groupedUngroupedFeatureSetMembers.Count = groupedFeatures.Count Then
                document.OpenUndoTransaction()

                Dim parentFeatureSet = ungroupFeatureSets.Single.Key
                FeatureUtilities.RemoveRange(parentFeatureSet, ungroupFeatureSets.Single.Value)

                ' The set type comes from the features' shared graphic type. Mixed types give
                ' espNullFeature.
                Dim featureSet = FeatureUtilities.ToFeatureSet(groupedFeatures, GetFeatureSetType(groupedFeatures))
                ' The number in the name comes from the feature set count read after the new set
                ' exists.
                featureSet.Name = StringUtilities.SafeFormat(My.Resources.CreateFeatureSetName, "{0} Feature Set", document.FeatureSets.Count)
                parentFeatureSet.Add(featureSet)

                document.CloseUndoTransaction(True)
                Return
            Else
                ' Lists the key and name of each feature that belongs to an ungrouped set, then
                ' removes those features so the new set never takes them from their current sets.
                OutputWindowUtilities.WriteBlankLine()
                OutputWindowUtilities.WriteLine(My.Resources.CreateFeatureSetWarningSomeFeaturesBelongToOtherSets)
                OutputWindowUtilities.WriteColumns({My.Resources.FeatureKeyColumnHeader, My.Resources.FeatureNameColumnHeader})
                groupedUngroupedFeatureSetMembers.ForEach(Sub(item) OutputWindowUtilities.WriteColumns({item.Key, item.Name}))
                OutputWindowUtilities.WriteBlankLine()

                groupedFeatures = groupedFeatures.Except(groupedUngroupedFeatureSetMembers)
            End If
        End If

        If groupedFeatures.Any Then
            document.OpenUndoTransaction()

            Dim rootFeatureSet As FeatureSet = Nothing
            ' When every remaining feature has the same graphic type, one typed set is built
            ' directly. Otherwise an empty root set receives one typed child per type, and each
            ' child is named after the GUI type name of its first feature.
            Dim featureGroups = groupedFeatures.GroupBy(Function(item) item.GraphicObjectType)
            If featureGroups.Count = 1 Then
                Dim firstFeatureType = GetFeatureSetType(featureGroups.First.Key)
                rootFeatureSet = FeatureUtilities.ToFeatureSet(groupedFeatures, firstFeatureType)
            Else
                rootFeatureSet = document.FeatureSets.Add()

                For Each featureGroup In featureGroups
                    Dim setType = GetFeatureSetType(featureGroup.Key)

                    Dim featureSet = FeatureUtilities.ToFeatureSet(featureGroup, setType)
                    featureSet.Name = featureGroup.First.GuiTypeName
                    rootFeatureSet.Add(featureSet)
                Next
            End If
            ' The name is applied after all child sets are created, so the count includes them.
            rootFeatureSet.Name = StringUtilities.SafeFormat(My.Resources.CreateFeatureSetName, "{0} Feature Set", document.FeatureSets.Count)

            document.CloseUndoTransaction(True)

        Else
            ' Reached when no grouped feature is left after filtering, for example when every one
            ' already belongs to an ungrouped set.
            Connect.HelpManager.ShowError(My.Resources.CreateFeatureSetErrorAllFeaturesBelongToOtherSets, My.Resources.CreateFeatureSetToolTip, "CreateFeatureSet")
        End If
    End Sub

    ''' <summary>
    ''' Returns the set type only when every feature shares one graphic object type. An empty
    ''' sequence or mixed types yields espNullFeature.
    ''' </summary>
    Private Shared Function GetFeatureSetType(features As IEnumerable(Of IFeature)) As espFeatureType
        Dim featureTypes = (From feature In features Select feature.GraphicObjectType).Distinct

        If featureTypes.Count <> 1 Then Return (espFeatureType.espNullFeature)

        Return GetFeatureSetType(featureTypes.First)
    End Function

    ''' <summary>
    ''' Maps a graphic type to its set type: chains and point-to-points get their own set types,
    ''' free-form features get espNullFeature, and every other type falls back to a miscellaneous
    ''' set.
    ''' </summary>
    Private Shared Function GetFeatureSetType(graphicObjectType As espGraphicObjectType) As espFeatureType
        Select Case graphicObjectType
            Case espGraphicObjectType.espFeatureChain
                Return espFeatureType.espChainFeatureSet

            Case espGraphicObjectType.espFeaturePtop
                Return espFeatureType.espPtopFeatureSet

            Case espGraphicObjectType.espFreeFormFeature
                Return espFeatureType.espNullFeature

            Case Else
                Return espFeatureType.espMiscFeatureSet
        End Select
    End Function

    ''' <summary>
    ''' Collects the start and end point of each bounded geometry in the group and looks for open
    ''' ends. Matching ends are found by GetUnmatchedPoints, and the open ones are shown in the
    ''' modeless display. gapCheckDisplay is ByRef so that a dialog instance assigned during the
    ''' call stays in the caller's variable.
    ''' </summary>
    Public Shared Sub GapCheck(ByRef gapCheckDisplay As GapCheckDisplay)
        If GroupUtilities.GroupIsEmpty(My.Resources.GroupSelectBeforeRunning, My.Resources.GapCheckToolTip) Then Return


        Dim endPoints As New List(Of GapCheckPointData)
        Dim scripts As New List(Of String)

        With EspritManager.Group

            Dim item As Object
            ' The group collection is 1-based. Items that are not bounded geometry add no points
            ' and no script.
            For index = 1 To .Count
                Dim geometry As ComGeoBounded = Nothing
                item = .Item(index)

                If ComGeometryUtilities.IsComGeoBounded(item, geometry) Then
                    ' Each geometry adds its start then its end point, so geometry k owns indices
                    ' 2k and 2k+1. GetUnmatchedPoints relies on this pairing, and scripts(k) is
                    ' the encoded form of that same geometry.
                    endPoints.Add(New GapCheckPointData(geoExtremityType.geoStartPoint, geometry))
                    endPoints.Add(New GapCheckPointData(geoExtremityType.geoEndPoint, geometry))

                    Dim geometries As Array = New Object() {item}
                    scripts.Add(EspritManager.Document.EncodeTechnologyGeometry(geometries))
                End If
            Next

        End With

        If endPoints.Any Then
            ' The loop repeats only when the user accepts a smaller tolerance. When the display
            ' reports gaps, or when the user declines or enters no smaller value, the loop exits.
            Do
                Dim unmatchedPoints As List(Of GapCheckPointData) = GetUnmatchedPoints(endPoints)

                If unmatchedPoints.Any Then
                    ModelessFormAssistant.GetModelessDialog(gapCheckDisplay)
                    ' FindGaps returning False, or having no unmatched points at all, leads to the
                    ' prompt about lowering the threshold instead.
                    If gapCheckDisplay.FindGaps(unmatchedPoints, endPoints, scripts) Then
                        ModelessFormAssistant.ShowModelessDialog(gapCheckDisplay, Nothing)
                        Exit Do
                    End If
                End If

                If TryGetIgnoreGapsBelowValue() Then
                    Continue Do
                End If

                Exit Do
            Loop
        Else
            Connect.HelpManager.ShowError(My.Resources.GapCheckNoValidElements + vbNewLine + vbNewLine + My.Resources.GapCheckSelectGeometry, My.Resources.GapCheckToolTip, "GapCheck")
        End If
    End Sub

    ''' <summary>
    ''' Pairs each endpoint with at most one other endpoint within the saved tolerance and returns
    ''' the rest. The list must be non-empty and laid out as start/end pairs per geometry. For
    ''' example, with A from (0,0) to (10,0) and B from (10,0) to (10,5), A's end matches B's start.
    ''' The result is A's start and B's end. Matches are greedy in index order, so the first point
    ''' found within tolerance wins.
    ''' </summary>
    Friend Shared Function GetUnmatchedPoints(endPoints As List(Of GapCheckPointData)) As List(Of GapCheckPointData)
        Dim checkIndex = endPoints.Count - 1

        ' Holds the index of each point's partner. Nothing means the point is not yet matched. The
        ' array has one slot per endpoint.
        Dim closestPointIndices As Integer?() = New Integer?(checkIndex) {}
        Dim unmatchedPoints = New List(Of GapCheckPointData)

        For index1 = 0 To checkIndex - 1

            ' A point already claimed as an earlier point's partner is skipped.
            If closestPointIndices(index1).HasValue Then
                Continue For
            Else
                Dim endPoint1 = endPoints(index1)
                Dim point1 As IComPoint = endPoint1.Point

                ' A start point (even index) skips its own end point at index1+1. An end point
                ' (odd index) starts at the next geometry's start. Its own start lies at a lower
                ' index and has already had its turn. So a geometry's two ends are never compared
                ' with each other.
                Dim firstCandidate = index1 + If(index1 Mod 2 = 0, 2, 1)
                For index2 = firstCandidate To checkIndex
                    If closestPointIndices(index2).HasValue Then
                        Continue For
                    ElseIf point1.IsSameTolerance(endPoints(index2).Point, My.Settings.GapCheckDisplayIgnoreGapsUnder) Then
                        ' Recording the match both ways keeps a partner from being matched again
                        ' later.
                        closestPointIndices(index1) = index2
                        closestPointIndices(index2) = index1
                        Exit For
                    End If
                Next

                If Not closestPointIndices(index1).HasValue Then unmatchedPoints.Add(endPoint1)
            End If

        Next

        ' The outer loop stops one short of the last index, so the final endpoint is checked here.
        ' Earlier passes alone decide whether it was matched.
        If Not closestPointIndices(checkIndex).HasValue Then unmatchedPoints.Add(endPoints(checkIndex))


        Return unmatchedPoints
    End Function

    ''' <summary>
    ''' Tells the user no gaps were found below the current tolerance and asks, with Yes/No, whether
    ''' to try a lower one.
    ''' </summary>
    Friend Shared Function LowerGapThreshold() As DialogResult
        Dim message = StringUtilities.SafeFormat(My.Resources.GapCheckNoGapsDetectedBelow, "No gaps detected below {0}", My.Settings.GapCheckDisplayIgnoreGapsUnder) + vbNewLine + vbNewLine +
            My.Resources.GapCheckNoGapsDetectedLowerThresholdPrompt

        Return Connect.HelpManager.ShowMessage(message, My.Resources.GapCheckToolTip, "GapCheck", MessageBoxButtons.YesNo)
    End Function

    ''' <summary>
    ''' Returns True only if the user agrees, enters a number, and that number is strictly below the
    ''' current tolerance. The new value is saved to settings, so it persists and drives the next
    ''' GetUnmatchedPoints pass.
    ''' </summary>
    Private Shared Function TryGetIgnoreGapsBelowValue() As Boolean
        If LowerGapThreshold() = System.Windows.Forms.DialogResult.No Then Return False

        With My.Settings
            Dim userValue As Double
            ' The suggested value is one tenth of the current tolerance, so 0.01 proposes 0.001.
            ' Text that does not parse returns False.
            If Double.TryParse(InputBox(My.Resources.GapCheckEnterValueBelowWhichToIgnoreGaps, My.Resources.GapCheckToolTip, (.GapCheckDisplayIgnoreGapsUnder / 10).ToString), userValue) Then
                If userValue < .GapCheckDisplayIgnoreGapsUnder Then
                    .GapCheckDisplayIgnoreGapsUnder = userValue
                    .Save()

                    Return True
                End If
            End If
        End With

        Return False
    End Function

    ''' <summary>
    ''' Builds a temporary selection set from the group and takes the features in it, plus the
    ''' non-null features of any grouped part operations. Distinct keeps a feature that is grouped
    ''' both directly and through its operation from appearing twice.
    ''' </summary>
    Private Shared Function GetGroupedFeatures() As IEnumerable(Of IFeature)
        Dim selectionSet = SelectionSetUtilities.GetSelectionSet
        selectionSet.AddGroup()

        Dim features = selectionSet.OfType(Of IFeature)
        Dim partOperations = selectionSet.OfType(Of PartOperation)()
        SelectionSetUtilities.RemoveSelectionSet(selectionSet)

        Dim partOperationFeatures = (From partOperation In partOperations Select partOperation.Feature).Where(Function(item) item IsNot Nothing).Distinct
        Return features.Concat(partOperationFeatures).Distinct
    End Function

    ''' <summary>
    ''' Mirrors each free-form feature built on a single solid body through the active plane. It
    ''' creates a mirrored copy of the solid, of each surface or STL element, and of the feature
    ''' plane, then attaches them to a copied feature. Features on more than one body, or whose
    ''' solid cannot be found or mirrored, are skipped.
    ''' </summary>
    Public Shared Sub MirrorFreeFormFeatures(freeFormFeatures As IEnumerable(Of FreeFormFeature))
        If freeFormFeatures.Any Then
            Dim document = CType(freeFormFeatures.First, IFreeFormFeature).Document
            Dim activePlane = document.ActivePlane

            ' Solids are keyed by body tag, the same value IsFromSingleSolidBody returns.
            ' ToDictionary requires every tag to be distinct.
            Dim solids As Dictionary(Of Integer, Solid) = document.Solids.Cast(Of Solid).ToDictionary(Function(item) CType(item.SolidBody, ISolidBody).Tag, Function(item) item)
            Dim mirrorPlanes = New Dictionary(Of String, Plane)
            Dim mirroredSolids = New Dictionary(Of Integer, Solid)
            Dim selectionSet = SelectionSetUtilities.GetSelectionSet

            ' With copies added to the selection set, a copying Mirror leaves the original at item
            ' 1 and the copy at item 2 (1-based). The code below relies on that order.
            selectionSet.AddCopiesToSelectionSet = True

            document.OpenUndoTransaction()
            Dim solidIndex As Integer
            For Each freeFormFeature In freeFormFeatures
                Dim mirroredSolid As Solid = Nothing
                If FreeFormFeatureUtilities.IsFromSingleSolidBody(freeFormFeature, solidIndex) Then

                    ' Each source solid is mirrored only once. Later features on the same body
                    ' reuse the cached copy.
                    If Not mirroredSolids.TryGetValue(solidIndex, mirroredSolid) Then
                        Dim solid As Solid = Nothing
                        If Not solids.TryGetValue(solidIndex, solid) Then Continue For

                        selectionSet.Clear()
                        selectionSet.Add(solid)
                        selectionSet.Mirror(activePlane, True, True)

                        mirroredSolid = If(CBool(selectionSet.Count > 1), TryCast(selectionSet(2), Solid), Nothing)

                        If mirroredSolid Is Nothing Then Continue For

                        mirroredSolids.Add(solidIndex, mirroredSolid)
                    End If

                    Dim newFreeFormFeature = FreeFormFeatureUtilities.CopyFreeFormFeature(freeFormFeature, mirroredSolid)
                    For index = 1 To freeFormFeature.Count
                        Dim featureElement = freeFormFeature(index)
                        Dim item = featureElement.Object

                        Dim graphicObject As GraphicObject = Nothing
                        ' Only surfaces and STL models are mirrored element by element. Each copy
                        ' keeps the source element's type and attributes.
                        If GraphicObjectUtilities.IsSurface(item, graphicObject) OrElse TypeOf featureElement.Object Is STL_Model Then
                            selectionSet.Clear()
                            selectionSet.Add(featureElement.Object)
                            selectionSet.Mirror(activePlane, True, True)

                            If CBool(selectionSet.Count > 1) Then
                                Dim newFeatureElement = newFreeFormFeature.Add(selectionSet(2), featureElement.Type)
                                FreeFormFeatureUtilities.CopyFeatureElementAttributes(featureElement, newFeatureElement)
                            End If
                        End If
                    Next

                    Dim activeFeaturePlane = freeFormFeature.Plane
                    Dim activeFeaturePlaneName = activeFeaturePlane.Name
                    Dim mirrorPlane As Plane = Nothing
                    ' Mirror planes are cached by source plane name, so features sharing a plane
                    ' also share one mirrored plane. The new plane starts from the source plane's
                    ' origin and vectors, is mirrored through the active plane, and is then
                    ' rotated by π in its first angle.
                    If Not mirrorPlanes.TryGetValue(activeFeaturePlaneName, mirrorPlane) Then
                        mirrorPlane = PlaneUtilities.GetPlane(StringUtilities.SafeFormat(My.Resources.MirrorPlaneDefaultName, "Mirror of {0} through {1}",
                                                                                         activeFeaturePlaneName, activePlane.Name), False)
                        PlaneUtilities.SetOriginAndVectors(mirrorPlane,
                                                           PlaneUtilities.GetPlaneStructure(PlaneUtilities.GetPlaneMatrix(activeFeaturePlane)))

                        mirrorPlane.Mirror(activePlane)
                        mirrorPlane.RotateUVW(Math.PI, 0, 0)

                        mirrorPlanes.Add(freeFormFeature.Plane.Name, mirrorPlane)
                    End If

                    newFreeFormFeature.Plane = mirrorPlane
                End If
            Next
            document.CloseUndoTransaction(True)

            SelectionSetUtilities.RemoveSelectionSet(selectionSet.Name)
            ' Reactivates the plane that was active when the command started.
            activePlane.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Detaches every grouped feature from the set that contains it. It then offers to delete any
    ''' parent set that the removal left empty.
    ''' </summary>
    Public Shared Sub RemoveFromFeatureSet()
        If GroupUtilities.GroupIsEmpty(My.Resources.RemoveFromFeatureSetGroupSelectFeaturesBeforeRunning, My.Resources.RemoveFromFeatureSetToolTip) Then Return

        Dim groupedFeatures = GetGroupedFeatures()

        If Not groupedFeatures.Any Then
            Connect.HelpManager.ShowMessage(My.Resources.RemoveFromFeatureSetGroupSelectFeaturesBeforeRunning, My.Resources.RemoveFromFeatureSetToolTip, "RemoveFromFeatureSet")
            Return
        End If

        EspritManager.Document.OpenUndoTransaction()

        Dim updatedParents As New List(Of FeatureSet)
        Dim removedFromSet = False
        For Each feature In groupedFeatures
            Dim parent As FeatureSet = Nothing
            Dim index As Integer? = Nothing

            ' The containing set and index are looked up again for each feature after earlier
            ' removals, so positions that shifted within a shared parent still resolve correctly.
            If FeatureUtilities.TryGetFeatureSetContaining(feature, parent, index) Then
                parent.Remove(index.Value)

                If Not updatedParents.Contains(parent) Then updatedParents.Add(parent)

                removedFromSet = True
            End If
        Next

        ' Only parents touched in this run are checked for emptiness. The Yes/No dialog lists each
        ' one as key and name, and only a Yes deletes them.
        Dim emptyFeatureSets = updatedParents.Where(Function(item) CBool(item.Count = 0)).ToList
        If emptyFeatureSets.Any Then
            Dim dialogMessage = My.Resources.RemoveFromFeatureSetRemoveEmptySets + vbNewLine

            emptyFeatureSets.ForEach(Sub(item) dialogMessage &= vbNewLine & String.Format("{0}: {1}", item.Key, item.Name))
            If Connect.HelpManager.ShowError(dialogMessage, My.Resources.RemoveFromFeatureSetToolTip, "RemoveFromFeatureSet", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then _
                emptyFeatureSets.ForEach(Sub(item) EspritManager.GraphicsCollection.Remove(item.GraphicsCollectionIndex))
        End If

        ' removedFromSet is False when no grouped feature belonged to a set. The document is
        ' refreshed only when something was removed.
        EspritManager.Document.CloseUndoTransaction(removedFromSet)


        If removedFromSet Then EspritManager.Document.Refresh()
    End Sub

    ''' <summary>
    ''' Reverses each graphic object in the group and skips items of other types. Returns True, and
    ''' refreshes, only if at least one reversal succeeded.
    ''' </summary>
    Public Shared Function ReverseGroup() As Boolean
        Dim complete = False

        With EspritManager.Group
            For index = 1 To .Count
                Dim graphicObject = TryCast(.Item(index), GraphicObject)
                If graphicObject Is Nothing Then Continue For

                If GraphicObjectUtilities.TryReverse(graphicObject) Then complete = True
            Next
        End With

        If complete Then EspritManager.Document.Refresh()

        Return complete
    End Function

    Public Shared Sub ReverseHoleDirection()
        ' With point-to-point features grouped, all grouped ones are reversed in one transaction.
        ' When fewer items are grouped than the document has point-to-points, they are read from
        ' the group selection. Otherwise FeatureUtilities supplies the grouped list.
        If GroupUtilities.FeaturePtopIsGrouped Then
            EspritManager.Document.OpenUndoTransaction()

            Dim ptops As IEnumerable(Of FeaturePtop)
            If EspritManager.Group.Count < EspritManager.Document.FeaturePtops.Count Then
                Dim selectionSet = SelectionSetUtilities.GetGroupSelection
                ptops = selectionSet.OfType(Of FeaturePtop)()
                SelectionSetUtilities.RemoveSelectionSet(selectionSet)
            Else
                ptops = FeatureUtilities.GetGroupedFeaturePtops()
            End If

            ' ToList materialises the sequence before any hole direction is changed.
            ptops.ToList.ForEach(Sub(ptop) FeatureUtilities.ReverseHoleDirection(ptop, False))

            EspritManager.Document.CloseUndoTransaction(True)
        Else
            ' Without a grouped point-to-point feature, the user picks one at a time. Each
            ' reversal gets its own undo transaction, and the loop ends when a pick is not
            ' obtained.
            Do
                Dim ptop As FeaturePtop = Nothing
                If GraphicSelectionUtilities.TryGetFeaturePtop(My.Resources.SelectFeaturePtopToReverseHoleDirection, ptop) Then
                    EspritManager.Document.OpenUndoTransaction()

                    FeatureUtilities.ReverseHoleDirection(ptop, False)

                    EspritManager.Document.CloseUndoTransaction(True)

                Else
                    Exit Do
                End If
            Loop
        End If
    End Sub

    Public Shared Sub SmashTextScaled()

    End Sub

    ''' <summary>
    ''' Opens the wrap/unwrap dialog in unwrap mode (True) for the grouped chains, modal to the
    ''' application window.
    ''' </summary>
    Public Shared Sub UnwrapFeatures()
        Dim chains = EspritManager.Document.FeatureChains.Cast(Of FeatureChain).Where(Function(item) item.Grouped)

        If chains.Any Then
            Using unwrapInput = New WrapUnwrapInputDialog(chains, True)
                unwrapInput.BringToFront()
                unwrapInput.ShowDialog(EspritAddIn.ApplicationWindow)
            End Using
        Else
            Connect.HelpManager.ShowError(My.Resources.UnwrapFeaturesSelectFeaturesBeforeRunning, My.Resources.UnwrapFeaturesToolTip, "UnwrapFeatures")
        End If
    End Sub

    ''' <summary>
    ''' Same dialog in wrap mode (False). With no grouped chains it shows an error instead.
    ''' </summary>
    Public Shared Sub WrapFeatures()
        Dim chains = EspritManager.Document.FeatureChains.Cast(Of FeatureChain).Where(Function(item) item.Grouped)

        If chains.Any Then
            Using unwrapInput = New WrapUnwrapInputDialog(chains, False)
                unwrapInput.BringToFront()
                unwrapInput.ShowDialog(EspritAddIn.ApplicationWindow)
            End Using
        Else
            Connect.HelpManager.ShowError(My.Resources.WrapFeaturesSelectFeaturesBeforeRunning, My.Resources.WrapFeatureToolTip, "WrapFeatures")
        End If
    End Sub

#End Region
End Class
