' Connects the solid-properties user control to the document's selection group, its tabs, its
' dialogs and its face history. Selection events from the group go through TrySetSelectedObject.
' That method sorts each pick into a face, loop, edge, vertex, body or nothing, and fills the
' explore, body and face views to match. The Clear methods undo this state in layers:
' ClearSelection calls ClearBodyAndFaceSelection, which calls ClearBodySelection and
' ClearFaceSelection. Tab activation, work-plane changes and tab switches close the item browser
' and bounding-solid dialogs and drop or redraw visualizations, so nothing drawn outlives the view
' that made it.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

Namespace CallaNia.EspritAddIns.SolidProperties
  Partial Public Class SolidPropertiesControl
    Inherits UserControl

    ''' <summary>
    ''' When set, OnDeactivateTab turns sub-element grouping back off in the application
    ''' configuration and then clears this flag, so the reset happens once.
    ''' </summary>
    Private resetSubElementsMode As Boolean = False
    Private solidPropertyOptions As SolidPropertyOptions = DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions
    ''' <summary>
    ''' Two wrap-around flags for the face selector: element 0 is set when Up is pressed on the
    ''' first entry, element 1 when Down is pressed on the last.
    ''' </summary>
    Private arrowKeyAtLimit(1) As Boolean
    ''' <summary>
    ''' Starts at -1 so no tab counts as active before the first tab change. The values 0, 5 and 6
    ''' tested below match the Explore, FaceTypes and Bodies entries of MainTabIndex.
    ''' </summary>
    Private activeMainTabIndex As Integer = -1
    Private ignoreBodyTypesGridSelectionChanged As Boolean = True
    Private analysisPoints As New List(Of EspritGeometryBase.IComPoint)
    Private analysisNormals As New List(Of EspritGeometryBase.IComVector)
    Private analysisSegments As New List(Of EspritGeometryBase.IComSegment)
    Private ignoreNextSelectedGridItemChanged As New List(Of Object)
    Private minimumColumnWidth As New Dictionary(Of String, Integer)

#Region "New Item Browser Dialog Code - used by Body Types Tab as well as Explore Tab"

    Private WithEvents itemBrowserDialogCreateWallFeatureMenuItem As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateWallFeatureWithPlaneRotatedAboutX As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateWallFeatureWithPlaneRotatedAboutY As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCenterViewMenuItem As ToolStripMenuItem
    Private WithEvents itemBrowserDialogFitViewMenuItem As ToolStripMenuItem

#End Region

    Private WithEvents itemBrowserDialogHelpMenuItem As ToolStripMenuItem
    Private WithEvents itemBrowserDialogOptionsMenuItem As ToolStripMenuItem
    Private WithEvents itemBrowserDialogSmashMenuItem As ToolStripMenuItem

    ' This dictionary makes sure that the assignment of constant values to tab page names, matches what is hard-wired
    ' in SolidPropertiesControl.Designer.vb - it also insures against accidentally using the wrong constant:
    Private ReadOnly Property MainTabIndex() As Dictionary(Of String, Integer)
      Get
        ' Built on first use rather than in a field initializer, because field initializers run
        ' before InitializeComponent has created the tab pages whose names are read here.
        If _MainTabIndex Is Nothing Then
          _MainTabIndex = New Dictionary(Of String, Integer) From {
            {AlignTabPage.Name, 1},
            {AnalysisTabPage.Name, 2},
            {BodiesTabPage.Name, 6},
            {EvaluateTabPage.Name, 3},
            {ExploreTabPage.Name, 0},
            {FaceColorsTabPage.Name, 4},
            {FaceTypesTabPage.Name, 5}
          }
        End If
        Return _MainTabIndex
      End Get
    End Property

    Public ReadOnly Property SolidEntitiesData As SolidEntitiesData

    Public ReadOnly Property IgnoreGraphicsCollectionEvents As Boolean

    Public Sub New(document As Esprit.Document)
      InitializeComponent()
      SetBodyTypeDescriptor()
      SetSolidEntityDescriptors()
      SetSurfaceTypeDescriptor()
      FaceTypeSelector.DisplayMember = "Value"
      FaceTypeSelector.ValueMember = "Key"
      FaceTypeSelector.DataSource = SolidSurfaceData.SurfaceTypeDescriptor.ToList()
      SplitContainer1.Panel2MinSize = 110
      ' AlignTabPage is taken out of the tab control here, so it is not shown even though
      ' MainTabIndex still gives its name an index.
      MainTabControl.Controls.Remove(AlignTabPage)
      AddSolidsPane(document, True)
      ' Saved settings are applied after the solids pane is added. Both option pairs come from the
      ' one all-visible-bodies setting, so each body option is always the opposite of its
      ' all-visible option.
      With My.Settings
        DisplayGridCheckBox.Checked = .DisplayGrid
        DisplayNormalsCheckBox.Checked = .DisplayNormals
        FaceTypeSelector.SelectedIndex = .FaceTypeSelectedIndex
        MainTabControl.SelectedIndex = .SelectedTabIndex
        OptionAllVisibleBodies.Checked = .OptionAllVisibleBodiesChecked
        OptionFaceColorsAllVisibleBodies.Checked = .OptionAllVisibleBodiesChecked
        OptionOnBody.Checked = Not .OptionAllVisibleBodiesChecked
        OptionFaceColorsOnBody.Checked = OptionOnBody.Checked
        SmashCurvesCheckBox.Checked = .SmashCurves
      End With
      ' Each U and V percent is bound to the same option property in two text boxes, so an edit on
      ' one tab appears on the other. The spinner increments take their starting values from the
      ' options once, here.
      SetDataBindings(UIncrementTextBox1, solidPropertyOptions, "UIncrementPercent")
      SetDataBindings(VIncrementTextBox1, solidPropertyOptions, "VIncrementPercent")
      SetDataBindings(UIncrementTextBox2, solidPropertyOptions, "UIncrementPercent")
      SetDataBindings(VIncrementTextBox2, solidPropertyOptions, "VIncrementPercent")
      UPercent.Increment = solidPropertyOptions.UIncrementPercent
      VPercent.Increment = solidPropertyOptions.VIncrementPercent
    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
      ' The help topic is the name of the SolidTabPages member whose value equals the active tab
      ' index.
      Dim helpTopic As String = CType(activeMainTabIndex, SolidTabPages).ToString()
      Connect.HelpManager.ShowHelpAt(Me, helpTopic, Nothing)
      ' The event is marked handled before the base call, so that call sees it as already handled.
      hevent.Handled = True
      MyBase.OnHelpRequested(hevent)
    End Sub

    Friend Sub OnActivateTab()
      Me.Enabled = True
      ' Enables the control before running the tab handler directly.
      ' MainTabControl_SelectedIndexChanged ignores tab changes while the control is disabled.
      OnMainTabsSelectedIndexChanged()
    End Sub

    Friend Sub OnDeactivateTab()
      ' Leaving the tab closes both dialogs and removes every visualization, so nothing drawn by
      ' this pane stays in the document.
      If BoundingSolidDialogVisible() Then
        boundingSolidDialog.Close()
      End If
      If ItemBrowserDialogVisible() Then
        itemBrowserDialog.Close()
      End If
      RemoveVisualizations()
      If resetSubElementsMode Then
        EspritAddIn.Application.Configuration.AllowGroupingOfSubElements = False
        resetSubElementsMode = False
      End If
    End Sub

    Private Sub OnActiveWorkCoordinateChanged()
      With document
      End With
    End Sub

    Friend Sub OnActiveWorkPlaneChanged()
      ' The bounding-box reference is moved to the new plane first. The grid item that last drove
      ' the selection is then re-run so its visualizations are rebuilt against that plane.
      BoundingBoxData.SetReferenceMatrix(document.ActivePlane)
      Dim hasItemVisualization As Boolean = pointItemVisualization IsNot Nothing OrElse vectorItemVisualization IsNot Nothing
      If ItemBrowserDialogVisible() Then
        If boundingBoxVisualization.Any() OrElse hasItemVisualization Then
          ' Only the item browser's grid is re-run, and only when it was the last source of the
          ' selected grid item; its grid is refreshed in any case so plane-dependent values are
          ' read again.
          If itemBrowserDialog.ItemProperties.SelectedGridItem IsNot Nothing AndAlso lastSelectedGridItemFrom = GridItemSource.ItemBrowserDialog Then
            SelectedGridItemChanged(itemBrowserDialog.ItemProperties.SelectedGridItem, False)
          End If
        End If
        itemBrowserDialog.ItemProperties.Refresh()
      End If
      ' The Explore tab (0) re-runs its grid item when a bounding box or item visualization
      ' exists. The FaceTypes tab (5) re-runs only when an item visualization exists.
      If (boundingBoxVisualization.Any() OrElse hasItemVisualization) AndAlso activeMainTabIndex = 0 AndAlso lastSelectedGridItemFrom = GridItemSource.ExploreTab AndAlso ExploreDetailsGrid.SelectedGridItem IsNot Nothing Then
        SelectedGridItemChanged(ExploreDetailsGrid.SelectedGridItem, False)
      ElseIf hasItemVisualization AndAlso activeMainTabIndex = 5 AndAlso lastSelectedGridItemFrom = GridItemSource.FaceTypesTab AndAlso FaceTypesFaceProperties.SelectedGridItem IsNot Nothing Then
        SelectedGridItemChanged(FaceTypesFaceProperties.SelectedGridItem)
      End If
      ' An open bounding-solid dialog cannot be moved to the new plane, so it is closed and
      ' rebuilt from the object shown in the explore grid.
      If Not FormUtilities.IsNullOrDisposingOrDisposed(boundingSolidDialog) Then
        boundingSolidDialog.Close()
        If ExploreDetailsGrid.SelectedObject IsNot Nothing Then
          CreateBoundingSolid(ExploreDetailsGrid.SelectedObject)
        End If
      End If
      Select Case activeMainTabIndex
        Case 0, 6
          ' On the Explore and Bodies tabs, a group holding one item is re-selected so its data is
          ' read against the new plane. The group is indexed from one, so group(1) is its only
          ' member.
          If group.Count = 1 Then
            TrySetSelectedObject(group(1), Nothing)
          End If
      End Select
    End Sub

    Friend Sub OnSystemUnitChanged()
      solidPropertyOptions.ActiveSystemUnit = document.SystemUnit
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
      MyBase.OnVisibleChanged(e)
      If Me.Visible Then
        Try
          ' A saved splitter distance that does not fit the control's current size or the panel
          ' minimums makes this setter throw. The empty Catch keeps the current layout in that
          ' case.
          SplitContainer1.SplitterDistance = My.Settings.SplitterDistance
        Catch ex As Exception
        End Try
      End If
    End Sub

    ''' <summary>
    ''' Full reset: body and face views, explore grid and title, explore visualizations and view
    ''' mode.
    ''' </summary>
    Private Sub ClearSelection()
      ClearBodyAndFaceSelection()
      SetCommonMenuItemsEnabled(False, CType(2000, EspritSolids.SolidEntityType))
      ExploreDetailsGrid.SelectedObject = Nothing
      ExploreDetailsGroup.Text = My.Resources.SelectSolidOrSubElementToExplore
      RemoveExploreVisualizations()
      ResetViewMode()
    End Sub

    Private Sub ClearBodyAndFaceSelection()
      ClearBodySelection()
      ClearFaceSelection()
    End Sub

    Private Sub ClearBodySelection()
      BodyTypesGrid.ClearSelection()
      BodyDetailsGrid.SelectedObject = Nothing
      BodyDetailsGroup.Text = My.Resources.SelectBody
    End Sub

    Private Sub ClearFaceSelection()
      activeFaceData = Nothing
      activeFaceSelection = Nothing
      activeFaceSelectionColor = Nothing
      lastSelectedFaceTag = Nothing
      FaceColorsGrid.ClearSelection()
      ' Each removal helper returns whether it removed anything, and the document is refreshed
      ' only then.
      If RemoveVisualizations(activeFaceColorsVisualization, True) Then
        document.Refresh()
      End If
      FaceTypeMatchingFaces.ClearSelected()
      FaceTypesFaceProperties.SelectedObject = Nothing
      FaceTypesFaceProperties.SelectedObjects = Nothing
      FaceTypesFaceDetailsGroup.Text = My.Resources.SelectFacesForTypeDetails
      If faceTypeVisualizationEnabled IsNot Nothing Then
        ' Resets every per-type visualization flag to False but keeps the array and its length.
        Array.Clear(faceTypeVisualizationEnabled, 0, faceTypeVisualizationEnabled.Length)
      End If
      If RemoveVisualizations(activeFaceTypesVisualization, True) Then
        document.Refresh()
      End If
      EvaluateFaceLabel.Text = My.Resources.SelectFace
      EvaluateFaceSelector.SelectedItem = Nothing
      EvaluateDetailsGrid.SelectedObject = Nothing
      EvaluateDetailsGroup.Text = My.Resources.SelectFaceToEvaluate
      If RemoveVisualization(evaluationVisualization, True) Then
        document.Refresh()
      End If
      UPercent.Enabled = False
      VPercent.Enabled = False
      AnalysisFaceLabel.Text = My.Resources.SelectFace
      AnalysisFaceSelector.SelectedItem = Nothing
      CurvatureProperties.SelectedObject = Nothing
      ' Or rather than OrElse, so both removals always run even when the first already returns
      ' True.
      If RemoveVisualization(analysisOriginVisualization, True) Or RemoveVisualizations(analysisVisualization, False) Then
        document.Refresh()
      End If
      analysisVisualizationVisible = False
      CurvatureUButton.Enabled = False
      CurvatureUVButton.Enabled = False
      CurvatureVButton.Enabled = False
      DisplayGridCheckBox.Enabled = False
      DisplayNormalsCheckBox.Enabled = False
      SmashGridButton.Enabled = False
      SmashNormalsButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs on key down, before the combo box moves its selection. It notes whether the selection
    ''' is already at the first or last history entry.
    ''' </summary>
    Private Sub FaceSelectorKeyDown(faceSelector As ComboBox, keyCode As Keys)
      Select Case keyCode
        Case Keys.Up
          arrowKeyAtLimit(0) = faceSelector.SelectedIndex = 0
        Case Keys.Down
          arrowKeyAtLimit(1) = faceSelector.SelectedIndex = faceSelectionHistory.Count - 1
      End Select
    End Sub

    ''' <summary>
    ''' On key up, a recorded limit wraps the selection to the other end. For example, with four
    ''' history entries and index 0 selected, Up moves to index 3; with index 3 selected, Down moves
    ''' to index 0.
    ''' </summary>
    Private Sub FaceSelectorKeyUp(faceSelector As ComboBox, keyCode As Keys)
      Select Case keyCode
        Case Keys.Up
          If arrowKeyAtLimit(0) Then
            arrowKeyAtLimit(0) = False
            If faceSelectionHistory.Count > 0 Then
              faceSelector.SelectedIndex = faceSelectionHistory.Count - 1
            End If
            SetFaceSelection(faceSelector)
          End If
        Case Keys.Down
          If arrowKeyAtLimit(1) Then
            arrowKeyAtLimit(1) = False
            If faceSelectionHistory.Count > 0 Then
              faceSelector.SelectedIndex = 0
            End If
            SetFaceSelection(faceSelector)
          End If
      End Select
    End Sub

    ''' <summary>
    ''' A non-null DigitizeInformation marks an interactive pick. That clears the remembered solid
    ''' and closes both dialogs before the new object is shown.
    ''' </summary>
    Private Sub group_OnAdd(ByRef objects As Array, digitizedInfo As Object)
      groupOnChangeTriggeredByRemove = False
      If CType(digitizedInfo, Esprit.DigitizeInformation) IsNot Nothing Then
        lastSelectedSolid = Nothing
        If BoundingSolidDialogVisible() Then
          boundingSolidDialog.Close()
        End If
        If ItemBrowserDialogVisible() Then
          itemBrowserDialog.Close()
        End If
      End If
      ' Only a group of exactly one item updates the views. The event's array is indexed from
      ' zero, unlike the group itself.
      If Not ignoreGroupEvents AndAlso group.Count = 1 Then
        TrySetSelectedObject(objects.GetValue(0), digitizedInfo)
      End If
    End Sub

    Private Sub group_OnChanged()
      ' One-shot suppression: the first change after the flag is set is swallowed and the flag is
      ' cleared.
      If ignoreNextGroupOnChanged Then
        ignoreNextGroupOnChanged = False
        Return
      End If
      If Not ignoreGroupEvents Then
        If group.Count = 1 Then
          ' After a removal leaves one item in the group, that item is selected again;
          ' groupOnChangeTriggeredByRemove is set in group_OnRemove.
          If groupOnChangeTriggeredByRemove Then
            TrySetSelectedObject(group(1), Nothing)
            groupOnChangeTriggeredByRemove = False
          End If
          If ExploreDetailsGrid.SelectedObject IsNot Nothing Then
            ResetSelectedGridItem(ExploreDetailsGrid)
          End If
        Else
          ' With zero or several items there is no single object to show, so the explore
          ' selection, the remembered solid and both dialogs are all dropped.
          If ExploreDetailsGrid.SelectedObject IsNot Nothing Then
            ClearSelection()
          End If
          lastSelectedSolid = Nothing
          If BoundingSolidDialogVisible() Then
            boundingSolidDialog.Close()
          End If
          If ItemBrowserDialogVisible() Then
            itemBrowserDialog.Close()
          End If
        End If
      End If
    End Sub

    Private Sub group_OnRemove(ByRef Objects As Array)
      ' While graphics-collection events are being ignored and a change is pending suppression,
      ' the removed objects are put back into the group, undoing the removal. The cast needs the
      ' event array to be an Object array.
      If IgnoreGraphicsCollectionEvents AndAlso ignoreNextGroupOnChanged Then
        DirectCast(Objects, Object()).ToList().ForEach(Sub(item) group.Add(item))
        Return
      End If
      If Not ignoreGroupEvents Then
        groupOnChangeTriggeredByRemove = True
      End If
    End Sub

    Private Sub mnuCenterAxisCreateFeature_Click(sender As Object, e As EventArgs) Handles mnuCenterAxisCreateFeature.Click
      ' The face menu commands all act on activeFaceData, which is only set while a face is
      ' selected.
      CenterAxisCreateFeature(activeFaceData)
    End Sub

    Private Sub mnuCenterAxisCreatePlaneWorkPlaneOnly_Click(sender As Object, e As EventArgs) Handles mnuCenterAxisCreatePlaneWorkPlaneOnly.Click
      CenterAxisCreatePlane(activeFaceData, False)
    End Sub

    Private Sub mnuCenterAxisCreatePlaneWithViewPlane_Click(sender As Object, e As EventArgs) Handles mnuCenterAxisCreatePlaneWithViewPlane.Click
      CenterAxisCreatePlane(activeFaceData, True)
    End Sub

    Private Sub mnuCenterAxisSmash_Click(sender As Object, e As EventArgs) Handles mnuCenterAxisSmash.Click
      CenterAxisSmash(activeFaceData)
    End Sub

    Private Sub mnuSmash_Click(sender As Object, e As EventArgs) Handles mnuSmash.Click
      Smash(ExploreDetailsGrid.SelectedObject)
    End Sub

    Private Sub mnuWithPlaneRotatedAboutX_Click(sender As Object, e As EventArgs) Handles mnuWithPlaneRotatedAboutX.Click
      ' True builds the wall feature with the plane rotated about X, False about Y.
      CreateWallFeature(activeFaceData, True)
    End Sub

    Private Sub mnuWithPlaneRotatedAboutY_Click(sender As Object, e As EventArgs) Handles mnuWithPlaneRotatedAboutY.Click
      CreateWallFeature(activeFaceData, False)
    End Sub

    Private Sub TrySetSelectedObject(selectedObject As Object, Optional digitizedInfo As Object = Nothing)
      ' Both face-specific menus are hidden at the start of every call, whatever gets selected.
      mnuCenterAxis.Available = False
      mnuCreateWallFeature.Available = False
      Dim solidBody As EspritSolids.SolidBody = Nothing
      Dim solidEntity As EspritSolids.SolidEntity = TryCast(selectedObject, EspritSolids.SolidEntity)
      If solidEntity IsNot Nothing Then
        ' Entities with a solid-body parent set both body selectors to that body's tag. Entities
        ' with no such parent clear everything.
        If SolidEntityUtilities.HasSolidBodyParent(solidEntity, solidBody) Then
          SetSelection(FaceColorsBodySelector, solidBody.Tag)
          SetSelection(FaceTypesBodySelector, solidBody.Tag)
          Select Case solidEntity.Type
            Case CType(2003, EspritSolids.SolidEntityType)
            ' The entity in this case is cast to SolidFace. It replaces the body selection, and
            ' face colors are flagged for refresh when there was no previous face color or the
            ' color has changed.
            Case CType(2002, EspritSolids.SolidEntityType)
              ClearBodySelection()
              activeFaceSelection = DirectCast(solidEntity, EspritSolids.SolidFace)
              activeFaceData = Me.SolidEntitiesData.SolidFacesData.GetData(activeFaceSelection)
              If Not activeFaceSelectionColor.HasValue OrElse activeFaceData.General.Color <> activeFaceSelectionColor.Value Then
                faceColorsNeedsRefresh = True
              End If
              activeFaceSelectionColor = activeFaceData.General.Color
              SetFaceDataTypeBasedMenuItemsAvailable()
              SetExploreObject(activeFaceSelection, activeFaceData)
              ' An interactive pick moves an existing tag to the end of the history, but only when
              ' the history has more than one entry; a new tag is added. The picked U and V
              ' percents become the face selection, with V flipped when the face runs against its
              ' surface, so 0.3 becomes 0.7.
              If digitizedInfo IsNot Nothing Then
                With faceSelectionHistory
                  If .Contains(activeFaceData.Tag) Then
                    If .Count > 1 Then
                      .Remove(activeFaceData.Tag)
                      .Add(activeFaceData.Tag)
                    End If
                  Else
                    AddTagToFaceSelectionHistory(activeFaceData.Tag)
                  End If
                End With
                With CType(digitizedInfo, Esprit.DigitizeInformation)
                  SetFaceSelection(.DigitizedSurfacePercentU, If(activeFaceData.SameSenseAsSurface, .DigitizedSurfacePercentV, 1.0 - .DigitizedSurfacePercentV))
                End With
              Else
                ' Without a pick position, the tag is added only if new and the selection is
                ' placed at the middle of the face, 0.5 by 0.5.
                If Not faceSelectionHistory.Contains(activeFaceData.Tag) Then
                  AddTagToFaceSelectionHistory(activeFaceData.Tag)
                End If
                SetFaceSelection(0.5, 0.5)
              End If
            Case CType(2004, EspritSolids.SolidEntityType)
              ClearBodyAndFaceSelection()
              Dim solidLoop As EspritSolids.SolidLoop = DirectCast(solidEntity, EspritSolids.SolidLoop)
              Dim loopData As SolidLoopData = Me.SolidEntitiesData.SolidLoopsData.GetData(solidLoop)
              SetExploreObject(solidLoop, loopData)
            Case CType(2005, EspritSolids.SolidEntityType)
              ClearBodyAndFaceSelection()
              Dim solidEdge As EspritSolids.SolidEdge = DirectCast(solidEntity, EspritSolids.SolidEdge)
              Dim edgeData As SolidEdgeData = Me.SolidEntitiesData.SolidEdgesData.GetData(solidEdge)
              SetExploreObject(solidEdge, edgeData)
            Case CType(2010, EspritSolids.SolidEntityType)
              ClearBodyAndFaceSelection()
              Dim solidVertex As EspritSolids.SolidVertex = DirectCast(solidEntity, EspritSolids.SolidVertex)
              Dim vertexData As SolidVertexData = Me.SolidEntitiesData.SolidVerticesData.GetData(solidVertex)
              SetExploreObject(solidVertex, vertexData)
          End Select
        Else
          ClearSelection()
        End If
      Else
        ' A whole solid clears the face views, is remembered as lastSelectedSolid and drives the
        ' body selection. Any other object clears everything.
        Dim solid As Esprit.Solid = TryCast(selectedObject, Esprit.Solid)
        If solid IsNot Nothing Then
          ClearFaceSelection()
          lastSelectedSolid = solid
          SetBodySelection(solid)
        Else
          ClearSelection()
        End If
      End If
    End Sub

    ''' <summary>
    ''' Handles the pane's help item and the item browser's help item, both opening the
    ''' options-dialog topic.
    ''' </summary>
    Private Sub HelpMenuItem_Click(sender As Object, e As EventArgs) Handles HelpMenuItem.Click, itemBrowserDialogHelpMenuItem.Click
      Connect.HelpManager.ShowHelpAt(Me, "OptionsDialog", Nothing)
    End Sub

    Private Sub MainTabControl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MainTabControl.SelectedIndexChanged
      ' Only an enabled control reacts to tab changes. Before running the new tab's handler, it
      ' closes the item browser and removes visualizations from the old tab.
      If Me.Enabled Then
        If ItemBrowserDialogVisible() Then
          itemBrowserDialog.Close()
        End If
        RemoveVisualizations()
        OnMainTabsSelectedIndexChanged()
      End If
    End Sub

  End Class
End Namespace
