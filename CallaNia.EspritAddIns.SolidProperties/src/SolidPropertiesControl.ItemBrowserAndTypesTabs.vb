' Event handlers and helpers for a solid-properties user control that keep its context menus, item
' browser dialog, body-types grid and face-types tab in step with the current selection and the
' document's group. Tab switches hide every tab-specific menu item and then show the set that tab
' needs. Work for hidden tabs is deferred through "needs refresh" flags that the tab-switch
' handler checks, so lists and visualizations are rebuilt only when their tab becomes active.
' Several "ignore" flags and the ignoreNextSelectedGridItemChanged set swallow events raised by
' the code's own changes, so only user actions drive grouping and grid selection.
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.Dialogs
Imports CallaNia.AnnexLibraries.EspritAnnex.UserInterfaces
Imports Esprit
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties

	Partial Public Class SolidPropertiesControl
		Inherits System.Windows.Forms.UserControl

#Region "Context Menu"

		Private Sub OnMainTabsSelectedIndexChanged()

			' The tab's index is looked up from its name rather than taken from SelectedIndex, so
			' the Case values below follow MainTabIndex's mapping and not the visual tab order.
			activeMainTabIndex = MainTabIndex(MainTabControl.SelectedTab.Name)
			With AnnexLibraries.EspritAddIn.Application.Configuration
				' Grouping of sub-elements is switched on whenever a tab is entered;
				' resetSubElementsMode records that this code turned it on, so the setting can be
				' put back later.
				If Not .AllowGroupingOfSubElements Then
					.AllowGroupingOfSubElements = True
					resetSubElementsMode = True
				End If
			End With
			' The tab-specific items are hidden first and each case then re-shows its own set; the
			' common items are not touched here, so each case passes its own value for them.
			DisableMenuItemsAvailable()

			Select Case activeMainTabIndex

				Case 0
					' Resetting the grid item re-syncs the explore grid with its object after the
					' tab was hidden; an empty grid is skipped.
					If ExploreDetailsGrid.SelectedObject IsNot Nothing Then ResetSelectedGridItem(ExploreDetailsGrid)
					SetFaceDataTypeBasedMenuItemsAvailable()
					SetCommonMenuItemsAvailable(True)

				Case 2
					' analysisNeedsRefresh is passed through, so the analysis view is rebuilt only
					' if it went stale while the tab was hidden.
					RefreshAnalysisVisualization(analysisNeedsRefresh)
					SetAnalysisMenuItemsAvailable()

				Case 3
					' If nothing changed, the cached evaluation visualization is re-added to the
					' visual attributes instead of being recomputed.
					If evaluationNeedsRefresh Then
						RefreshEvaluation()
					Else
						If evaluationVisualization IsNot Nothing Then
							visualAttributes.Add(evaluationVisualization)
						End If
					End If
					SetEvaluateMenuItemsAvailable()

				Case 4
					' When nothing changed while hidden, the cached face-color visualizations are
					' re-added; GroupSelected is then enabled only if that list holds at least one
					' entry.
					If faceColorsNeedsRefresh Then
						RefreshFaceColorsGrid()
					Else
						AddVisualizations(activeFaceColorsVisualization)
					End If
					SetFaceColorsItemsAvailable()
					GroupSelectedMenuItem.Enabled = activeFaceColorsVisualization.Any()

				Case 5
					' Three levels of work: a full rebuild of the matching faces, a rebuild of
					' only the details and visualization, or re-adding the cached visualization.
					If faceTypesNeedsRefresh Then
						RefreshFaceTypes()
					Else
						If faceTypesVisualizationNeedsRefresh Then
							RefreshFaceTypesDetailsAndVisualization()
						Else
							AddVisualizations(activeFaceTypesVisualization)
						End If
					End If
					SetFaceTypesItemsAvailable()
					GroupSelectedMenuItem.Enabled = activeFaceTypesVisualization.Any()

				Case 6
					' With no solid selected, any leftover row highlight is cleared so the grid
					' does not suggest a selection the group lacks.
					If lastSelectedSolid Is Nothing Then BodyTypesGrid.ClearSelection()
					SetCommonMenuItemsAvailable(True)
			End Select

			' Focus moves into the newly shown tab's first control, and the document is redrawn so
			' the re-added or removed visualizations appear.
			FormControlUtilities.SelectNextControl(Me.MainTabControl, True, False, True, True)
			document.Refresh()
		End Sub

		Private Sub OptionsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsMenuItem.Click, itemBrowserDialogOptionsMenuItem.Click
			' The control is disabled while the modal options dialog is open; handlers that test
			' Enabled, such as FaceTypeMatchingFaces_SelectedIndexChanged, skip their work
			' meanwhile.
			Enabled = False
			' The dialog is created once and reused, so its state carries over between openings.
			If optionsDialog Is Nothing Then optionsDialog = New OptionsDialog
			optionsDialog.BringToFront()
			optionsDialog.ShowDialog(Me)
			' After the dialog closes, the options are reloaded first, so the selected objects in
			' both property grids and the visualizations are refreshed with the new values.
			solidPropertyOptions.Refresh()
			TryRefreshSelectedObject(ExploreDetailsGrid.SelectedObject)
			If itemBrowserDialog IsNot Nothing Then TryRefreshSelectedObject(itemBrowserDialog.ItemProperties.SelectedObject)
			RefreshVisualizations()
			Enabled = True
		End Sub

		''' <summary>
		''' Only SolidEntityData objects are refreshed; null or any other type of object is ignored.
		''' </summary>
		Private Sub TryRefreshSelectedObject(ByVal selectedObject As Object)
			If selectedObject IsNot Nothing Then
				TryCast(selectedObject, SolidEntityData)?.Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)
			End If
		End Sub

		Private Sub Selector_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles AnalysisFaceSelector.DrawItem, EvaluateFaceSelector.DrawItem
			' Index is -1 when the combo draws with no item, for example while it is empty, so
			' nothing is drawn then.
			If e.Index >= 0 Then
				Dim sender_ As ComboBox = sender
				' Item text is drawn right-aligned in black; the background and focus rectangle
				' are not painted here.
				Using rightAligned As New StringFormat With {.Alignment = StringAlignment.Far}
					e.Graphics.DrawString(sender_.Items(e.Index).ToString, e.Font, Brushes.Black, e.Bounds, rightAligned)
				End Using
			End If
		End Sub

		Private Sub NumericUpDown_EnterOrMouseUp(sender As Object, e As EventArgs) Handles UPercent.Enter, UPercent.MouseUp, VPercent.Enter, VPercent.MouseUp
			' Selecting all on Enter and on MouseUp lets a typed value replace the whole number
			' whether the box is reached by keyboard or by mouse.
			FormControlUtilities.SelectAllText(CType(sender, NumericUpDown))
		End Sub

		Private Sub DisableMenuItemsAvailable()
			mnuAlignParentSolidToActivePlane.Available = False
			mnuCenterAxis.Available = False
			mnuCreateWallFeature.Available = False
			CreatePlaneMenuItem.Available = False
			GoToUVMenuItem.Available = False
			GridDirectionMenuItem.Available = False
			GroupSelectedMenuItem.Available = False
			SelectAllMenuItem.Available = False
			ToolStripSeparator0.Available = False
			ToolStripSeparator1.Available = False
		End Sub

		''' <summary>
		''' Shared by most tabs; the face-colors tab passes False, so those commands are hidden
		''' there.
		''' </summary>
		Private Sub SetCommonMenuItemsAvailable(ByVal available As Boolean)
			CreateBoundingBoxMenuItem.Available = available
			CreateBoundingSolidMenuItem.Available = available
			CreateFacingFeaturesMenuItem.Available = available
			ToolStripSeparator2.Available = available
			CenterViewMenuItem.Available = available
			FitViewMenuItem.Available = available
			mnuSmash.Available = available
		End Sub

		Private Sub SetAnalysisMenuItemsAvailable()
			ToolStripSeparator0.Available = True
			GridDirectionMenuItem.Available = True
			SetCommonMenuItemsAvailable(True)
		End Sub

		Private Sub SetEvaluateMenuItemsAvailable()
			mnuAlignParentSolidToActivePlane.Available = True
			ToolStripSeparator0.Available = True
			CreatePlaneMenuItem.Available = True
			GoToUVMenuItem.Available = True

			SetCommonMenuItemsAvailable(True)
		End Sub

		Private Sub SetFaceColorsItemsAvailable()
			GroupSelectedMenuItem.Available = True

			SetCommonMenuItemsAvailable(False)
		End Sub

		Private Sub SetFaceTypesItemsAvailable()
			ToolStripSeparator1.Available = True
			GroupSelectedMenuItem.Available = True
			SelectAllMenuItem.Available = True

			SetCommonMenuItemsAvailable(True)
		End Sub

#End Region

		Private Sub TextBox_ClickOrEnter(sender As Object, e As EventArgs) Handles UIncrementTextBox1.Click, UIncrementTextBox1.Enter, VIncrementTextBox1.Click, VIncrementTextBox1.Enter, UIncrementTextBox2.Click, UIncrementTextBox2.Enter, VIncrementTextBox2.Click, VIncrementTextBox2.Enter
			' This code enables selecting the entire TextBox content when the TextBox receives the focus directly or through a click event.
			Dim clickedTextBox As TextBox = sender
			' Selects all after pending mouse input is handled; a click on a box that already has focus
			' leaves the caret where the user put it.
			If Not TypeOf e Is MouseEventArgs Then clickedTextBox.BeginInvoke(New MethodInvoker(AddressOf clickedTextBox.SelectAll))
		End Sub

		''' <summary>
		''' The handler detaches itself on the first close, so each attachment yields a single call.
		''' Clearing _IgnoreGraphicsCollectionEvents resumes handling of graphics-collection changes
		''' that were being ignored.
		''' </summary>
		Private Sub boundingSolidDialog_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
			RemoveHandler boundingSolidDialog.FormClosed, AddressOf Me.boundingSolidDialog_FormClosed
			_IgnoreGraphicsCollectionEvents = False
		End Sub

#Region "ItemBrowserDialog"

		Private Sub itemBrowserDialogCenterAxisCreateFeature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itemBrowserDialogCenterAxisCreateFeature.Click
			' Axis commands apply only to faces; when the dialog shows any other kind of item, the
			' click does nothing.
			Dim faceData = TryCast(itemBrowserDialog.ItemProperties.SelectedObject, SolidFaceData)
			If faceData IsNot Nothing Then
				CenterAxisCreateFeature(faceData)
			End If
		End Sub

		Private Sub itemBrowserDialogCenterAxisCreateWorkPlaneOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itemBrowserDialogCenterAxisCreateWorkPlaneOnly.Click
			Dim faceData = TryCast(itemBrowserDialog.ItemProperties.SelectedObject, SolidFaceData)
			If faceData IsNot Nothing Then
				' The Boolean chooses whether a view is created with the work plane: False here
				' for the plane-only item, True in the next handler.
				CenterAxisCreatePlane(faceData, False)
			End If
		End Sub

		Private Sub itemBrowserDialogCenterAxisCreateWorkPlaneWithView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itemBrowserDialogCenterAxisCreateWorkPlaneWithView.Click
			Dim faceData = TryCast(itemBrowserDialog.ItemProperties.SelectedObject, SolidFaceData)
			If faceData IsNot Nothing Then
				CenterAxisCreatePlane(faceData, True)
			End If
		End Sub

		Private Sub itemBrowserDialogCenterAxisSmash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itemBrowserDialogCenterAxisSmash.Click
			Dim faceData = TryCast(itemBrowserDialog.ItemProperties.SelectedObject, SolidFaceData)
			If faceData IsNot Nothing Then
				CenterAxisSmash(faceData)
			End If
		End Sub

		Private Sub itemBrowserDialogCenterViewMenuItem_Click(sender As Object, e As EventArgs) Handles itemBrowserDialogCenterViewMenuItem.Click
			' View, bounding and smash commands pass the raw selected object on, so these helpers
			' receive whatever entity the dialog shows, not only faces.
			CenterView(itemBrowserDialog.ItemProperties.SelectedObject)
		End Sub

		Private Sub itemBrowserDialogCreateBoundingBoxMenuItem_Click(sender As Object, e As EventArgs) Handles itemBrowserDialogCreateBoundingBoxMenuItem.Click
			CreateBoundingBox(itemBrowserDialog.ItemProperties.SelectedObject)
		End Sub

		Private Sub itemBrowserDialogCreateBoundingSolidMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itemBrowserDialogCreateBoundingSolidMenuItem.Click
			CreateBoundingSolid(itemBrowserDialog.ItemProperties.SelectedObject)
		End Sub

		Private Sub itemBrowserDialogCreateFacingFeaturesAllExceptBottomMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itemBrowserDialogCreateFacingFeaturesAllExceptBottomMenuItem.Click
			CreateFacingFeatures(itemBrowserDialog.ItemProperties.SelectedObject, BoudingSolidData.FacingFeatureSides.AllExceptBottom)
		End Sub

		Private Sub itemBrowserDialogCreateFacingFeaturesAllSidesMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itemBrowserDialogCreateFacingFeaturesAllSidesMenuItem.Click
			CreateFacingFeatures(itemBrowserDialog.ItemProperties.SelectedObject, BoudingSolidData.FacingFeatureSides.AllSides)
		End Sub

		Private Sub itemBrowserDialogCreateFacingFeaturesTopOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itemBrowserDialogCreateFacingFeaturesTopOnly.Click
			CreateFacingFeatures(itemBrowserDialog.ItemProperties.SelectedObject, BoudingSolidData.FacingFeatureSides.TopOnly)
		End Sub

		Private Sub itemBrowserDialogCreateWallFeatureWithPlaneRotatedAboutX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itemBrowserDialogCreateWallFeatureWithPlaneRotatedAboutX.Click
			Dim faceData = TryCast(itemBrowserDialog.ItemProperties.SelectedObject, SolidFaceData)
			If faceData IsNot Nothing Then
				' True builds the wall feature with the plane rotated about X; the next handler
				' passes False for the Y rotation.
				CreateWallFeature(faceData, True)
			End If
		End Sub

		Private Sub itemBrowserDialogCreateWallFeatureWithPlaneRotatedAboutY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itemBrowserDialogCreateWallFeatureWithPlaneRotatedAboutY.Click
			Dim faceData = TryCast(itemBrowserDialog.ItemProperties.SelectedObject, SolidFaceData)
			If faceData IsNot Nothing Then
				CreateWallFeature(faceData, False)
			End If
		End Sub

		Private Sub itemBrowserDialogFitViewMenuItem_Click(sender As Object, e As EventArgs) Handles itemBrowserDialogFitViewMenuItem.Click
			FitView(itemBrowserDialog.ItemProperties.SelectedObject)
		End Sub

		Private Sub itemBrowserDialogSmashMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itemBrowserDialogSmashMenuItem.Click
			Smash(itemBrowserDialog.ItemProperties.SelectedObject)
		End Sub

		Private Sub itemBrowserDialog_ParentTagChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itemBrowserDialog.ParentTagChangeCommitted
			' The dialog's Tag holds the IBrowsableItemsInt32 being browsed; committing a new
			' parent regroups the document on that parent by its tag and its type code.
			Dim parentData As SolidEntityData = CType(itemBrowserDialog.Tag, IBrowsableItemsInt32).Parent
			SetGroup(parentData.Tag, CInt(parentData.Type))
		End Sub

		Private Sub itemBrowserDialog_SelectedGridItemChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles itemBrowserDialog.SelectedGridItemChanged
			' A grid listed in the set swallows exactly one event and is then removed, so the next
			' user change is forwarded again.
			If ignoreNextSelectedGridItemChanged.Contains(sender) Then
				ignoreNextSelectedGridItemChanged.Remove(sender)
			Else
				lastSelectedGridItemFrom = GridItemSource.ItemBrowserDialog
				' The source is recorded before forwarding, so SelectedGridItemChanged can tell
				' which grid the selection came from.
				SelectedGridItemChanged(e.NewSelection, False)
			End If
		End Sub

		Private Sub itemBrowserDialog_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles itemBrowserDialog.SelectedIndexChanged
			Dim browsableItems As IBrowsableItemsInt32 = itemBrowserDialog.Tag
			' ItemSelector lists entity tags, so SelectedItem is a tag. SelectedItemIndex is
			' stored one-based: SelectedIndex 0 is stored as 1.
			Dim itemTag As Integer = itemBrowserDialog.ItemSelector.SelectedItem
			browsableItems.SelectedItemIndex = itemBrowserDialog.ItemSelector.SelectedIndex + 1
			' Both face-only menus are disabled first; they end up enabled only for a face found
			' in the lookup, so loops, edges, vertices and failed lookups leave them off.
			itemBrowserDialogCenterAxisMenuItem.Enabled = False
			itemBrowserDialogCreateWallFeatureMenuItem.Enabled = False
			Dim parentData As SolidEntityData = browsableItems.Parent
			Select Case browsableItems.ItemType
				Case BrowseType.Face
					Dim face As SolidFace = Nothing
					Dim faceData As SolidFaceData = Nothing
					' A tag with no entry in the face data ends the handler before the explore
					' sub-element changes.
					If Not SolidEntitiesData.SolidFacesData.TryGetEntityData(itemTag, face, faceData) Then Return
					' A revolved face gets the center-axis commands; a face that is not revolved
					' but is planar gets the wall-feature commands; a face can never have both.
					If IsRevolved(faceData) Then
						itemBrowserDialogCenterAxisMenuItem.Enabled = True
					Else
						If SolidEntityUtilities.IsPlanar(face) Then
							itemBrowserDialogCreateWallFeatureMenuItem.Enabled = True
						End If
					End If

					SetExploreSubElement(face, faceData, parentData.Type)
				Case BrowseType.Loop
					Dim loopItem As SolidLoop = Nothing
					Dim loopData As SolidLoopData = Nothing
					If Not SolidEntitiesData.SolidLoopsData.TryGetEntityData(itemTag, loopItem, loopData) Then Return
					SetExploreSubElement(loopItem, loopData, parentData.Type)
				Case BrowseType.Edge
					Dim edge As SolidEdge = Nothing
					Dim edgeData As SolidEdgeData = Nothing
					If Not SolidEntitiesData.SolidEdgesData.TryGetEntityData(itemTag, edge, edgeData) Then Return
					SetExploreSubElement(edge, edgeData, parentData.Type)
				Case BrowseType.Vertex
					Dim vertex As SolidVertex = Nothing
					Dim vertexData As SolidVertexData = Nothing
					If Not SolidEntitiesData.SolidVerticesData.TryGetEntityData(itemTag, vertex, vertexData) Then Return
					SetExploreSubElement(vertex, vertexData, parentData.Type)
			End Select
		End Sub

		Private Sub itemBrowserDialog_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles itemBrowserDialog.VisibleChanged
			With itemBrowserDialog
				If Not .Visible Then
					' The document is redrawn only when explore visualizations were actually
					' removed.
					If RemoveExploreVisualizations() Then document.Refresh()
					' How the dialog was closed decides the group: Retry groups the item shown in
					' the selector, Cancel goes back to the last selected solid, and any other
					' result restores that solid only when the explore grid is showing a body.
					Select Case .DialogResult
						Case DialogResult.Retry
							Dim browsableItems As IBrowsableItemsInt32 = .Tag
							Dim itemTag As Integer = .ItemSelector.SelectedItem
							SetGroup(itemTag, browsableItems.ItemType)
						Case DialogResult.Cancel
							If lastSelectedSolid IsNot Nothing Then SetGroup(lastSelectedSolid)
						Case Else
							If TypeOf ExploreDetailsGrid.SelectedObject Is SolidBodyData AndAlso lastSelectedSolid IsNot Nothing Then SetGroup(lastSelectedSolid)
					End Select
					ResetSelectedGridItem(ExploreDetailsGrid)
				ElseIf lastSelectedSolid IsNot Nothing Then
					' While the dialog is shown, the group is cleared and the view goes to
					' wireframe; the flag makes the group-changed event from ClearGroup be skipped
					' once.
					ignoreNextGroupOnChanged = True
					ClearGroup()
					SetViewModeWireframe()
				End If
			End With
		End Sub
#End Region

#Region "BodyTypesTab"

		Private Sub BodyTypesGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles BodyTypesGrid.CellContentClick
			' Only clicks on data rows in the face-colors column act; the header row has index -1.
			If e.RowIndex < 0 OrElse e.ColumnIndex <> bodyTypesGridFaceColorsColumnIndex Then Return
			With BodyTypesGrid
				' Committing at once applies the cell's new value without waiting for the user to
				' leave the cell; 0 passes no error-context flags.
				.CommitEdit(CType(0, DataGridViewDataErrorContexts))
				.Refresh()
			End With
		End Sub

		Private Sub BodyTypesGrid_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles BodyTypesGrid.CellMouseDown
			If e.Button <> MouseButtons.Left OrElse e.RowIndex < 0 Then Return
			Dim selectedRows As DataGridViewSelectedRowCollection = BodyTypesGrid.SelectedRows
			' A left click re-arms selection handling unless it lands on the row that is already
			' the single selected row, so re-clicking that row does not regroup.
			If selectedRows.Count <> 1 OrElse selectedRows(0).Index <> e.RowIndex Then ignoreBodyTypesGridSelectionChanged = False
		End Sub

		Private Sub BodyTypesGrid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles BodyTypesGrid.RowsAdded
			' Rows are added or removed without a user click, so when the group is empty the
			' automatic selection is cleared to avoid a highlighted row with nothing grouped.
			If group Is Nothing OrElse group.Count = 0 Then BodyTypesGrid.ClearSelection()
		End Sub

		Private Sub BodyTypesGrid_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles BodyTypesGrid.RowsRemoved
			If group Is Nothing OrElse group.Count = 0 Then BodyTypesGrid.ClearSelection()
		End Sub

		Private Sub BodyTypesGrid_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BodyTypesGrid.SelectionChanged
			If ignoreBodyTypesGridSelectionChanged Then Return
			' The flag is set before any work, so later selection changes are ignored until
			' CellMouseDown clears it; only user clicks reach SetGroup.
			ignoreBodyTypesGridSelectionChanged = True

			Dim selectedRows As DataGridViewSelectedRowCollection = BodyTypesGrid.SelectedRows
			If selectedRows.Count = 0 Then Return
			Dim solidIndex As Integer = selectedRows(0).Index
			If solidIndex < 0 Then Return
			' The row index is used directly as an index into SolidBodiesData.Items, so grid rows
			' must stay in the same order as that list.
			Dim solidData As SolidBodyDataGeneral = SolidEntitiesData.SolidBodiesData.Items(solidIndex)

			Dim foundSolid As Solid = Nothing
			' A body whose tag no longer exists in the graphics collection is skipped without
			' changing the group.
			If GraphicsCollectionUtilities.SolidExists(solidData.Tag, foundSolid) Then SetGroup(foundSolid)
		End Sub

#End Region

#Region "FaceTypesTab"

		Private Sub FaceTypesBodySelector_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FaceTypesBodySelector.SelectionChangeCommitted
			' The group is cleared only when the chosen body differs from the body of the active
			' face selection; the list is rebuilt either way.
			If activeFaceSelection IsNot Nothing AndAlso activeFaceSelection.SolidBody.Tag <> CInt(FaceTypesBodySelector.SelectedItem) Then
				ClearGroup()
				FaceColorsBodySelector.SelectedItem = FaceTypesBodySelector.SelectedItem ' Keep Face Type body index in sync
			End If

			RefreshFaceTypes()
		End Sub

		Private Sub FaceTypeSelector_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FaceTypeSelector.SelectionChangeCommitted
			' As with the body selector, a different surface type clears the group before the
			' rebuild.
			If activeFaceSelection IsNot Nothing AndAlso activeFaceSelection.SolidSurface.SurfaceType <> DirectCast(FaceTypeSelector.SelectedValue, SolidSurfaceType) Then ClearGroup()

			RefreshFaceTypes()
		End Sub

		Private Sub FaceTypesFaceProperties_SelectedGridItemChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles FaceTypesFaceProperties.SelectedGridItemChanged
			' Events with no previous selection are dropped, so the first selection the grid makes
			' after getting a new object is not forwarded.
			If e.OldSelection Is Nothing Then Return
			If ignoreNextSelectedGridItemChanged.Contains(sender) Then
				ignoreNextSelectedGridItemChanged.Remove(sender)
			Else
				lastSelectedGridItemFrom = SolidPropertiesControl.GridItemSource.ExploreTab
				SelectedGridItemChanged(e.NewSelection)
			End If
		End Sub

		Private Sub Option_CheckedChanged(sender As Object, e As EventArgs) Handles OptionAllVisibleBodies.CheckedChanged, OptionOnBody.CheckedChanged
			' The flag is held while the face-colors options are set, so any handler that checks
			' it skips those mirrored changes; the body selector is usable only in single-body
			' mode.
			If ignoreCheckedChanged Then Return
			FaceTypesBodySelector.Enabled = OptionOnBody.Checked
			ignoreCheckedChanged = True
			OptionFaceColorsAllVisibleBodies.Checked = OptionAllVisibleBodies.Checked
			OptionFaceColorsOnBody.Checked = OptionOnBody.Checked
			ignoreCheckedChanged = False
			RefreshFaceTypes()
		End Sub

		Private Sub RefreshFaceTypes()
			' Off the face-types tab nothing happens and faceTypesNeedsRefresh stays as it was, so
			' the rebuild runs when the tab is next entered.
			If activeMainTabIndex <> 5 Then Return

			' The flag is cleared before the null check, so a missing surface type still counts as
			' refreshed.
			faceTypesNeedsRefresh = False

			If FaceTypeSelector.SelectedValue Is Nothing Then Return

			Dim surfaceType As SolidSurfaceType = DirectCast(FaceTypeSelector.SelectedValue, SolidSurfaceType)

			Dim faces As List(Of SolidFace) = Nothing
			Dim foundSolid As Solid = Nothing
			' In all-bodies mode, only bodies that still exist and sit on a visible layer
			' contribute faces; in single-body mode, a body that no longer exists gives an empty
			' list.
			If OptionAllVisibleBodies.Checked Then
				faces = New List(Of SolidFace)
				For Each bodyData As SolidBodyDataGeneral In SolidEntitiesData.SolidBodiesData.Items
					If GraphicsCollectionUtilities.SolidExists(bodyData.Tag, foundSolid) AndAlso foundSolid.Layer.Visible Then
						faces.AddRange(bodyData.GetSolidFacesByType(surfaceType))
					End If
				Next
			Else
				Dim bodyTag As Integer = FaceTypesBodySelector.SelectedItem
				If GraphicsCollectionUtilities.SolidExists(bodyTag, foundSolid) Then faces = SolidEntityUtilities.GetFacesByType(foundSolid.SolidBody, surfaceType) Else faces = New List(Of SolidFace)
			End If

			' The old face-type visualization is removed and the cached list emptied before the
			' new list is built, so the cache holds no stale entries.
			If RemoveVisualizations(activeFaceTypesVisualization, False) Then document.Refresh()
			activeFaceTypesVisualization.Clear()

			' Rebinding the list's DataSource and clearing its selection raise
			' SelectedIndexChanged; the flag makes that handler return early instead of rebuilding
			' mid-update.
			ignoreFaceTypeMatchingFacesSelectedIndexChanged = True
			If faces.Any Then
				' Faces are sorted by tag, so the list and the visual attributes share one
				' ascending order.
				faces = faces.OrderBy(Function(item) item.Tag).ToList

				allFaceTypeVisualAttributes = VisualAttributeUtilities.GetVisualAttributes(faces,
																  My.Settings.SubElementColor,
																  EspritConstants.espLineWeight.espLineWeight6,
																  EspritConstants.espLineType.espSolid,
																  False)
				' VB's ReDim takes an upper bound, so three faces give four flags, at indices 0 to
				' 3; an empty result gives one.
				ReDim faceTypeVisualizationEnabled(allFaceTypeVisualAttributes.Count)
				faceTypeMatchingFaceTags = faces.Select(Function(item) item.Tag).ToList
				FaceTypeMatchingFaces.DataSource = faceTypeMatchingFaceTags
				FaceTypeMatchingFaces.ClearSelected()
				' The previously chosen face stays selected only if its tag is still among the
				' matches; otherwise the list is left with no selection.
				If lastSelectedFaceTag.HasValue AndAlso faceTypeMatchingFaceTags.Contains(lastSelectedFaceTag.Value) Then
					FaceTypeMatchingFaces.SelectedItem = lastSelectedFaceTag.Value
				End If
			Else
				allFaceTypeVisualAttributes = Nothing
				ReDim faceTypeVisualizationEnabled(0)
				faceTypeMatchingFaceTags = Nothing
				FaceTypeMatchingFaces.DataSource = Nothing
			End If
			' In the pattern shown, type text Cylinder and four matches give "Cylinder Faces (4)".
			FaceTypesMatchingFacesGroup.Text = StringUtilities.SafeFormat(My.Resources.MatchingFacesOfTypeGroupText, "{0} Faces ({1})", FaceTypeSelector.Text, faces.Count)
			RefreshFaceTypesDetailsAndVisualization()
		End Sub

		Private Sub FaceTypeMatchingFaces_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FaceTypeMatchingFaces.SelectedIndexChanged
			If ignoreFaceTypeMatchingFacesSelectedIndexChanged Then Return
			' The visualization is marked stale first; while the control is disabled the rebuild
			' is skipped, and the flag makes the next activation of the face-types tab do it.
			faceTypesVisualizationNeedsRefresh = True
			If Enabled Then RefreshFaceTypesDetailsAndVisualization()
		End Sub

		''' <summary>
		''' Both the single and the multiple selection are cleared so no face stays in the grid, and
		''' the face-only commands are hidden because no face is shown.
		''' </summary>
		Private Sub ClearFaceTypesFaceProperties()
			FaceTypesFaceProperties.SelectedObject = Nothing
			FaceTypesFaceProperties.SelectedObjects = Nothing
			FaceTypesFaceDetailsGroup.Text = My.Resources.SelectFacesForTypeDetails
			mnuCenterAxis.Available = False
			mnuCreateWallFeature.Available = False
		End Sub

#End Region

	End Class
End Namespace
