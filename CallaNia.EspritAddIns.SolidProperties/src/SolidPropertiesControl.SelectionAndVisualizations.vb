' Keeps the document's selection group, the add-in's selectors and property grids, and a shared
' list of overlay visual attributes (visualAttributes) in step as the user picks bodies, faces and
' sub-elements. Selection methods push data into grids and combo boxes and then call SetGroup to
' put the entity into the document group. Visualization helpers add or remove entries from
' visualAttributes, and refresh the document only when a removal or addition actually happened.
' Several face handlers read the shared activeFaceData and activeFaceSelection fields, so those
' must be assigned before the handlers run. Refresh flags defer tab-specific work until that tab
' is visible.
Imports System.IO
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports My.Resources
Imports EspritAddInAssistant
Imports EspritConstants
Imports EspritFieldMarshals
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritSolids
Imports Esprit

Namespace CallaNia.EspritAddIns.SolidProperties
Partial Public Class SolidPropertiesControl
    Inherits UserControl

    ''' <summary>
    ''' Shows a sub-element in the item browser, then replaces the explore overlay with a highlight
    ''' built from the sub-element colour and weight settings. A document refresh happens only when
    ''' the overlay list changed.
    ''' </summary>
    Private Sub SetExploreSubElement(solidEntity As ISolidEntity, data As SolidEntityData, parentType As SolidEntityType)

        With itemBrowserDialog
            .SetSelectedObject(data)
            .ItemPropertiesGroup.Text = StringUtilities.SafeFormat(ExploreDetailsGroupText(solidEntity.Type), ExploreDetailsGroupTextSafe(solidEntity.Type), solidEntity.Tag)
            ResetSelectedGridItem(.ItemProperties)
        End With

        SetExploreSubElementMenuItemsEnabled(data IsNot Nothing, solidEntity.Type = SolidEntityType.espVertex)

        ' The result is kept so that, when no new highlight can be built, the view is redrawn only
        ' if an old overlay was really removed.
        Dim removeCleared = RemoveExploreVisualizations()

        exploreVisualization = VisualAttributeUtilities.GetVisualAttribute(solidEntity, My.Settings.SubElementColor, My.Settings.SubElementWeight)

        If exploreVisualization IsNot Nothing Then
            visualAttributes.Add(exploreVisualization)
            document.Refresh()

            ' Wireframe is used whenever a face is involved, either the element itself or its
            ' parent. For example, an edge explored under a face gets wireframe, while an edge
            ' explored under a loop resets the view mode.
            If parentType = SolidEntityType.espFace OrElse solidEntity.Type = SolidEntityType.espFace Then
                SetViewModeWireframe()
            Else
                ResetViewMode()
            End If
        Else
            If removeCleared Then
                ResetViewMode()
                document.Refresh()
            End If
        End If

    End Sub

    'For some reason, selecting an item in a PropertyGrid selects all of its children, even if the item is collapsed.
    'Setting the cached GridItem to the root removes the display of all selected children (undesired behavior) and their selection status.
    Private Function TryResetGridItemToRoot(Of T)(propertyGrid As PropertyGrid, gridItem As GridItem) As Boolean
        ' Only items whose value is of type T are handled. The loop climbs parents while their
        ' value is still T and selects the first ancestor with another value, so an ancestor of a
        ' different type must exist.
        If TypeOf gridItem.Value Is T Then


            'Add to prevent recursion. 
            ignoreNextSelectedGridItemChanged.Add(propertyGrid)

            Do
                gridItem = gridItem.Parent
            Loop While TypeOf gridItem.Value Is T
            gridItem.Select()

            Return True
        End If

        Return False
    End Function

    Private Sub SetBodySelection(solid As Solid)
        ' Solid overload: casts the solid's body and reuses the body overload.
        SetBodySelection(CType(solid.SolidBody, SolidBody))
    End Sub
    Private Sub SetBodySelection(solidBody As SolidBody)
        ' Both body selectors are synced; SetSelection leaves a selector alone if it already shows
        ' this tag or lacks it.
        SetSelection(FaceColorsBodySelector, solidBody.Tag)
        SetSelection(FaceTypesBodySelector, solidBody.Tag)

        Dim data = SolidEntitiesData.SolidBodiesData.GetData(solidBody)

        BodyDetailsGrid.SelectedObject = data.General
        BodyDetailsGroup.Text = StringUtilities.SafeFormat(Resources.BodyGeneralInformation, "Body {0} General Information", data.Tag)

        SetExploreObject(solidBody, data)

        ' SetExploreObject has just expanded every grid item, so the physical properties group is
        ' collapsed afterwards unless its data records it as expanded.
        If Not data.PhysicalProperties.Expanded Then
            FormControlUtilities.CollapseGridItem(Of SolidBodyDataPhysicalProperties)(ExploreDetailsGrid)
        End If

        ' Linear scan for the row bound to the body with the same tag; the first match is
        ' selected, and if no row matches the grid selection is unchanged.
        For Each item As DataGridViewRow In BodyTypesGrid.Rows
            If DirectCast(item.DataBoundItem, SolidBodyDataGeneral).Tag = data.Tag Then
                FormControlUtilities.SetSelectedRow(BodyTypesGrid, item.Index)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' The combo items are face tags. A tag whose face no longer exists in the face data is dropped
    ''' from faceSelectionHistory, which is also the data source of the analysis and evaluate
    ''' selectors.
    ''' </summary>
    Private Sub SetFaceSelection(faceSelector As ComboBox)
        Dim faceTag = CInt(faceSelector.SelectedItem)
        Dim entity = SolidEntitiesData.SolidFacesData.TryGetEntity(faceTag)
        If entity IsNot Nothing Then
            SetGroup(entity)
        Else
            faceSelectionHistory.Remove(faceTag)
        End If

    End Sub

    ''' <summary>
    ''' Propagates the active face to the face types, analysis and evaluate tabs. Each tab is
    ''' refreshed now only if the control is enabled and that tab is active; otherwise its
    ''' NeedsRefresh flag is set for later.
    ''' </summary>
    Private Sub SetFaceSelection(Optional UValue As Double = 0.5, Optional VValue As Double = 0.5)
        lastSelectedFaceTag = activeFaceData.Tag
        Dim surfaceType = activeFaceSelection.SolidSurface.SurfaceType

        'Select cached face type if an already selected type is selected.
        'Prevents double refresh.
        If Not lastSelectedFaceType.Equals(surfaceType) Then

            ' A new surface type changes the type selector and rebuilds both face colour and face
            ' type views.
            FaceTypeSelector.SelectedValue = surfaceType
            lastSelectedFaceType = surfaceType

            RefreshFaceColorsAndFaceTypes()
        Else

            ' The flag suppresses the list's SelectedIndexChanged handling while the selection is
            ' reset, so clearing first leaves only the active face selected.
            ignoreFaceTypeMatchingFacesSelectedIndexChanged = True
            FaceTypeMatchingFaces.SelectedItems.Clear()
            FaceTypeMatchingFaces.SelectedItem = activeFaceData.Tag
            ignoreFaceTypeMatchingFacesSelectedIndexChanged = False

            SetFaceTypeDetails()
        End If

        AnalysisFaceLabel.Text = Resources.SelectedFace
        AnalysisFaceSelector.Enabled = True
        AnalysisFaceSelector.SelectedItem = activeFaceData.Tag

        If Me.Enabled AndAlso activeMainTabIndex = SolidTabPages.Analysis Then
            RefreshAnalysisVisualization(True)
        Else
            analysisNeedsRefresh = True
        End If

        CurvatureUButton.Enabled = True
        CurvatureUVButton.Enabled = True
        CurvatureVButton.Enabled = True
        ' Grid display is locked while normals are shown. Grid smashing needs grid or normals
        ' visible, and normals smashing needs normals visible.
        DisplayGridCheckBox.Enabled = Not DisplayNormalsCheckBox.Checked
        DisplayNormalsCheckBox.Enabled = True
        SmashGridButton.Enabled = DisplayGridCheckBox.Checked OrElse DisplayNormalsCheckBox.Checked
        SmashNormalsButton.Enabled = DisplayNormalsCheckBox.Checked

        EvaluateFaceLabel.Text = Resources.SelectedFace
        EvaluateFaceSelector.Enabled = True
        EvaluateFaceSelector.SelectedItem = activeFaceData.Tag
        ' UValue and VValue default to 0.5 and are converted with ToPercent before positioning the
        ' evaluation point.
        GoToUV(MathUtilities.ToPercent(UValue), MathUtilities.ToPercent(VValue))

        If Me.Enabled AndAlso activeMainTabIndex = SolidTabPages.Evaluate Then
            RefreshEvaluation()
        Else
            evaluationNeedsRefresh = True
        End If

        UPercent.Enabled = True
        VPercent.Enabled = True

    End Sub

    ''' <summary>
    ''' Reads activeFaceData, so the active face must be set first; all nested type details are
    ''' expanded before menu availability is updated.
    ''' </summary>
    Private Sub SetFaceTypeDetails()
        FaceTypesFaceProperties.SelectedObject = activeFaceData.FaceTypeDetailsNested
        FaceTypesFaceProperties.ExpandAllGridItems()

        FaceTypesFaceDetailsGroup.Text = StringUtilities.SafeFormat(Resources.FaceTypeDetailsTagged, "Face {0} Type Details", activeFaceData.Tag)

        SetFaceDataTypeBasedMenuItemsAvailable()
    End Sub

    ''' <summary>
    ''' Clears the document group and redraws only if the group had members, so an empty group
    ''' causes no refresh.
    ''' </summary>
    Private Sub ClearGroup()
        With document
            Dim group = .Group
            If group.Count <> 0 Then
                group.Clear()
                .Refresh()
            End If
        End With

    End Sub

    ''' <summary>
    ''' Makes item the only member of the document group. When an active selection set exists, the
    ''' item goes through GroupAndAddToActiveSelectionSet instead of being added directly. Passing
    ''' Nothing just empties the group and refreshes.
    ''' </summary>
    Private Sub SetGroup(item As Object)
        'Prevent refresh if the desired item is already selected.
        With document
            Dim group = .Group
            If group.Count = 1 AndAlso group.Contains(item) Then
                Return
            End If

            group.Clear()

            If item IsNot Nothing Then
                If CType(document, IDualDocument).ActiveSelectionSet Is Nothing Then
                    group.Add(item)
                Else
                    GroupAndAddToActiveSelectionSet(item)
                End If
            End If

            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Looks up the tag in the data set matching the entity type and groups the entity. Unknown
    ''' tags and unlisted types leave the group untouched.
    ''' </summary>
    Private Sub SetGroup(tag As Integer, type As Integer)
        Select Case type
            Case SolidEntityType.espFace
                Dim face = SolidEntitiesData.SolidFacesData.TryGetEntity(tag)
                If face IsNot Nothing Then
                    SetGroup(face)
                End If

            Case SolidEntityType.espLoop
                Dim loop_ = SolidEntitiesData.SolidLoopsData.TryGetEntity(tag)
                If loop_ IsNot Nothing Then
                    SetGroup(loop_)
                End If

            Case SolidEntityType.espEdge
                Dim edge = SolidEntitiesData.SolidEdgesData.TryGetEntity(tag)
                If edge IsNot Nothing Then
                    SetGroup(edge)
                End If

            Case SolidEntityType.espVertex
                Dim vertex = SolidEntitiesData.SolidVerticesData.TryGetEntity(tag)
                If vertex IsNot Nothing Then
                    SetGroup(vertex)
                End If

            ' For bodies the tag is ignored: the last selected solid's body is shown through
            ' SetBodySelection rather than being grouped.
            Case SolidEntityType.espBody
                If lastSelectedSolid IsNot Nothing Then
                    SetBodySelection(lastSelectedSolid)
                End If

        End Select

    End Sub

    'Sets the combobox selector to the indicated tag.
    'Prevents redundant setting of the selector.
    Private Sub SetSelection(selectionComboBox As ComboBox, tag As Integer)

        ' Assigns only when the tag differs from the current item and exists in the list. For
        ' example, with 5 selected, tag 5 or an unlisted tag 7 changes nothing.
        If (selectionComboBox.SelectedItem Is Nothing OrElse CInt(selectionComboBox.SelectedItem) <> tag) _
            AndAlso selectionComboBox.Items.Contains(tag) Then

            selectionComboBox.SelectedItem = tag

        End If
    End Sub


    ''' <summary>
    ''' For example, enabled with a vertex turns on center and smash, turns off fit and the creation
    ''' items, and turns off face-only items. The default espNONE enables the fit group but never
    ''' the face-only items.
    ''' </summary>
    Private Sub SetCommonMenuItemsEnabled(enabled As Boolean, Optional typeSelected As SolidEntityType = SolidEntityType.espNONE)
        CenterViewMenuItem.Enabled = enabled
        mnuSmash.Enabled = enabled

        Dim canFitNonVertex = enabled AndAlso typeSelected <> SolidEntityType.espVertex
        FitViewMenuItem.Enabled = canFitNonVertex
        CreateBoundingBoxMenuItem.Enabled = canFitNonVertex
        CreateBoundingSolidMenuItem.Enabled = canFitNonVertex
        CreateFacingFeaturesMenuItem.Enabled = canFitNonVertex

        Dim isFace = enabled AndAlso typeSelected = SolidEntityType.espFace
        mnuAlignParentSolidToActivePlane.Enabled = isFace
        CreatePlaneMenuItem.Enabled = isFace
        GoToUVMenuItem.Enabled = isFace
    End Sub

    ''' <summary>
    ''' Shows entity data in the explore grid, titles the group by entity type and tag, and enables
    ''' menus only when data exists.
    ''' </summary>
    Private Sub SetExploreObject(solidEntity As ISolidEntity, data As ISolidEntityData)
        With ExploreDetailsGrid
            .SelectedObject = data
            .ExpandAllGridItems() 'Does not expand subentities
        End With

        With solidEntity
            ExploreDetailsGroup.Text = StringUtilities.SafeFormat(ExploreDetailsGroupText(.Type), ExploreDetailsGroupTextSafe(.Type), .Tag)

            SetCommonMenuItemsEnabled(data IsNot Nothing, .Type)

        End With

    End Sub

    ''' <summary>
    ''' Null entries are skipped so the shared overlay list never holds Nothing from this path.
    ''' </summary>
    Private Sub AddVisualizations(activeVisualAttributes As List(Of VisualAttribute))
        activeVisualAttributes.ForEach(Sub(item)
                                           If item IsNot Nothing Then visualAttributes.Add(item)
                                       End Sub)

    End Sub

    ''' <summary>
    ''' Rebuilds the visualization of the active tab, then redraws. Tabs without a case only redraw.
    ''' Nothing happens before the overlay list exists.
    ''' </summary>
    Private Sub RefreshVisualizations()
        If visualAttributes Is Nothing Then Return

        Select Case activeMainTabIndex
            Case SolidTabPages.Analysis
                RefreshAnalysisVisualization(True)
            Case SolidTabPages.Evaluate
                RefreshEvaluation()
            Case SolidTabPages.FaceTypes
                RefreshFaceTypesDetailsAndVisualization()
            Case SolidTabPages.FaceColors
                RefreshFaceColorsVisualization(Nothing)
        End Select

        document.Refresh()
    End Sub

    ''' <summary>
    ''' Non-short-circuit Or makes every removal run even after an earlier one succeeds. The explore
    ''' highlight is removed without being cleared, the point and vector fields are set to Nothing,
    ''' and the bounding box list is emptied.
    ''' </summary>
    Private Function RemoveExploreVisualizations() As Boolean
        lastBoundingBoxVisualized = Nothing
        Return RemoveVisualization(exploreVisualization) _
            Or RemoveVisualization(pointItemVisualization, True) _
            Or RemoveVisualization(vectorItemVisualization, True) _
            Or RemoveVisualizations(boundingBoxVisualization, True)
    End Function
    ''' <summary>
    ''' Same as RemoveExploreVisualizations but keeps the explore highlight itself.
    ''' </summary>
    Private Function RemoveExploreGridItemsVisualizations() As Boolean
        lastBoundingBoxVisualized = Nothing
        Return RemoveVisualization(pointItemVisualization, True) _
            Or RemoveVisualization(vectorItemVisualization, True) _
            Or RemoveVisualizations(boundingBoxVisualization, True)
    End Function

    ''' <summary>
    ''' Success is detected by comparing the list count before and after removal; a Nothing
    ''' attribute returns False without touching the list.
    ''' </summary>
    Private Function RemoveVisualization(visualAttribute As VisualAttribute) As Boolean
        If visualAttribute Is Nothing Then
            Return False
        End If

        Dim countBefore = visualAttributes.Count

        visualAttributes.Remove(visualAttribute)

        Return visualAttributes.Count < countBefore
    End Function

    ''' <summary>
    ''' ByRef overload: with makeNull the caller's field is cleared too, so a repeated call returns
    ''' False at the null check.
    ''' </summary>
    Private Function RemoveVisualization(ByRef visualAttribute As VisualAttribute, makeNull As Boolean) As Boolean
        If visualAttribute Is Nothing Then
            Return False
        End If

        Dim countBefore = visualAttributes.Count

        visualAttributes.Remove(visualAttribute)

        If makeNull Then visualAttribute = Nothing

        Return visualAttributes.Count < countBefore
    End Function

    ''' <summary>
    ''' Removes every non-null item in the given list from the shared list and reports whether the
    ''' count fell. Any exception, including one from a missing shared list, returns False. With
    ''' clearList the caller's list is emptied after the removal.
    ''' </summary>
    Private Function RemoveVisualizations(activeVisualAttributes As List(Of VisualAttribute), Optional clearList As Boolean = False) As Boolean
        Try
            Dim countBefore = visualAttributes?.Count
            activeVisualAttributes.ForEach(Sub(item)
                                               If item IsNot Nothing Then
                                                   visualAttributes.Remove(item)
                                               End If
                                           End Sub)
            If clearList Then
                activeVisualAttributes.Clear()
            End If

            Return visualAttributes.Count < countBefore.Value
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes the overlays belonging to the active tab and redraws only if something was removed.
    ''' </summary>
    Private Sub RemoveVisualizations()
        Select Case activeMainTabIndex
            Case SolidTabPages.Explore
                If Not RemoveExploreVisualizations() Then
                    Return
                End If

            Case SolidTabPages.Analysis
                If RemoveVisualization(analysisOriginVisualization) _
                    Or RemoveVisualizations(analysisVisualization) Then
                    document.Refresh()
                End If

                ' The analysis case redraws on its own when needed and always marks the analysis
                ' overlay hidden, even if nothing was removed.
                analysisVisualizationVisible = False
                Return

            Case SolidTabPages.Evaluate
                If Not RemoveVisualization(evaluationVisualization) Then
                    Return
                End If

            Case SolidTabPages.FaceTypes
                If Not RemoveVisualizations(activeFaceTypesVisualization) Then Return

            Case SolidTabPages.FaceColors
                If Not RemoveVisualizations(activeFaceColorsVisualization) Then Return

            Case Else
                Return

        End Select

        document.Refresh()
    End Sub

    ''' <summary>
    ''' Adds a unit cube by writing the embedded Parasolid file for the document's unit system to a
    ''' temporary .x_t file and merging it. The new solid is found by comparing solid keys taken
    ''' before and after the merge.
    ''' </summary>
    Private Function AddCube() As Solid
        Dim tempFileName = FileUtilities.GetTempFileWithExtension(".x_t")

        Select Case document.SystemUnit
            Case espUnitType.espInch
                System.IO.File.WriteAllBytes(tempFileName, Resources.UnitCubeInch)
            Case espUnitType.espMetric
                System.IO.File.WriteAllBytes(tempFileName, Resources.UnitCubeMetric)
        End Select

        ' Snapshot of existing solid keys, used after the merge to isolate the added solid.
        Dim keys = document.GraphicsCollection.Cast(Of GraphicObject).OfType(Of Solid).Select(Function(item) item.Key).ToList

        Dim solidPreference As Boolean
        Dim surfacesPreference As Boolean
        Dim wireframePreference As Boolean

        ' Import preferences are saved and then forced to solids only, so the merge brings in a
        ' solid without surfaces or wireframe; they are restored afterwards.
        With CType(document.Application, IDualApplication).Configuration.ParasolidFile
            solidPreference = .Solid
            surfacesPreference = .Surfaces
            wireframePreference = .Wireframe

            If .Wireframe Then .Wireframe = False
            If .Surfaces Then .Surfaces = False
            If Not .Solid Then .Solid = True
        End With

        Dim currentPart = document.ActivePart

        document.SuspendRedraw()
        Try
            ' Merge failures are swallowed; the key comparison below then finds nothing and
            ' Nothing is returned.
            document.MergeFile(tempFileName)
        Catch ex As Exception

        End Try
        ' The part that was active before the merge is reassigned, and redraw resumes whether or
        ' not the merge succeeded.
        document.ActivePart = currentPart
        document.ResumeRedraw()

        Try
            File.Delete(tempFileName)
        Catch ex As Exception

        End Try

        With CType(document.Application, IDualApplication).Configuration.ParasolidFile
            If .Solid <> solidPreference Then
                .Solid = solidPreference
            End If
            If .Surfaces <> surfacesPreference Then
                .Surfaces = surfacesPreference
            End If
            If .Wireframe <> wireframePreference Then
                .Wireframe = wireframePreference
            End If
        End With

        ' Except leaves only keys that appeared during the merge.
        Dim otherSolidKey = document.GraphicsCollection.Cast(Of GraphicObject).OfType(Of Solid).Select(Function(item) item.Key).Except(keys)

        If Not otherSolidKey.Any Then
            Return Nothing
        End If

        Try
            ' Single throws if more than one new solid appeared; that case also returns Nothing.
            Return document.Solids(otherSolidKey.Single)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The first call binds both the analysis and evaluate selectors to the shared history list and
    ''' disables them; SetFaceSelection enables them later.
    ''' </summary>
    Private Sub AddTagToFaceSelectionHistory(faceTag As Integer)
        faceSelectionHistory.Add(faceTag)

        If Not faceSelectorsDataSourceSet Then
            AnalysisFaceSelector.DataSource = faceSelectionHistory
            AnalysisFaceSelector.Enabled = False
            EvaluateFaceSelector.DataSource = faceSelectionHistory
            EvaluateFaceSelector.Enabled = False
            faceSelectorsDataSourceSet = True
        End If
    End Sub

    Private Function BoundingSolidDialogVisible() As Boolean
        Return boundingSolidDialog IsNot Nothing AndAlso boundingSolidDialog.Visible
    End Function

    ''' <summary>
    ''' Places a feature at the start of the face's center axis, sized by the axis length and, when
    ''' known, the maximum diameter. It returns silently when no axis segment is found.
    ''' </summary>
    Private Sub CenterAxisCreateFeature(faceData As SolidFaceData)
        Dim revolveFaceData As IRevolvedFaceData = Nothing
        Dim centerAxisSegment = GetCenterAxisLocalSegment(faceData, revolveFaceData)

        If centerAxisSegment Is Nothing Then
            Return
        End If

        Dim point = ComConversionUtilities.ConvertToVirtualPoint(centerAxisSegment.StartPoint)

        ' Only the feature creation is wrapped in the undo transaction; the property assignments
        ' follow after it closes.
        document.OpenUndoTransaction()

        Dim feature = AttributesUtilities.CheckAttributes(document.FeaturePtops.Add(point))

        document.CloseUndoTransaction()

        feature.Depth = centerAxisSegment.Length

        If revolveFaceData.MaximumDiameter.HasValue Then
            feature.Diameter = revolveFaceData.MaximumDiameter.Value
        End If

        feature.Name = StringUtilities.SafeFormat(Resources.FaceTag, "Face {0}", activeFaceData.Tag)

        feature.Plane = CreateCenterAxisPlane(centerAxisSegment, False)

        document.Refresh()
    End Sub

    ''' <summary>
    ''' Builds a plane on the face's center axis, optionally with a view, and makes it the active
    ''' plane.
    ''' </summary>
    Private Sub CenterAxisCreatePlane(faceData As SolidFaceData, Optional withView As Boolean = False)
        Dim revolveFaceData As IRevolvedFaceData = Nothing
        Dim centerAxisSegment = GetCenterAxisLocalSegment(faceData, revolveFaceData)

        If centerAxisSegment Is Nothing Then
            Return
        End If

        CreateCenterAxisPlane(centerAxisSegment, withView).Activate()
        document.Refresh()
    End Sub

    ''' <summary>
    ''' Centers the active window on the selected entity's bounding box, computed using the inverse
    ''' of the view matrix. For example, corners (0,0,0) and (2,4,6) give a view center of (1,2,3).
    ''' The object must be a SolidEntityData, and a box of Nothing leaves the view unchanged.
    ''' </summary>
    Private Sub CenterView(selectedObject As Object)
        If selectedObject Is Nothing Then
            Return
        End If

        Dim entityData = CType(selectedObject, SolidEntityData)

        With CType(document.Windows.ActiveWindow, IDualWindow)
            Dim comMatrix = .ViewMatrix.Inverse()
            Dim boundingBoxGlobal = entityData.GetBoundingBoxGlobal(comMatrix)

            If boundingBoxGlobal IsNot Nothing Then
                .ViewCenter = CType(ComGeometryUtilities.GetMidPoint(boundingBoxGlobal(0), boundingBoxGlobal(1)), IComPoint)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Change is detected by plane name only, so switching to a different plane with the same name
    ''' does not raise OnActiveWorkPlaneChanged.
    ''' </summary>
    Private Sub CheckActivePlane()
        Dim activePlane = document.ActivePlane

        If activePlane.Name <> cachedActivePlaneName Then

            cachedActivePlaneName = activePlane.Name

            OnActiveWorkPlaneChanged()

        End If
    End Sub

    ''' <summary>
    ''' Creates box geometry from the entity's bounding box corners in
    ''' BoundingBoxData.ReferenceMatrix, adding side and box centers as the options request.
    ''' </summary>
    Private Sub CreateBoundingBox(selectedObject As Object)
        If selectedObject Is Nothing Then Return

        Dim box = DirectCast(selectedObject, SolidEntityData).BoundingBox

        Dim points = {box.FirstCorner.CopyToNew, box.SecondCorner.CopyToNew}

        GeometryUtilities.CreateBox(points(0), points(1), BoundingBoxData.ReferenceMatrix,
                                    solidPropertyOptions.CreateSideCenters, solidPropertyOptions.CreateBoxCenter)

        document.Refresh()
    End Sub


End Class

End Namespace
