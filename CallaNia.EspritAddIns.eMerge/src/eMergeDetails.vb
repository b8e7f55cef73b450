' Shows the items of a merge package in one grid per tab, lets the user tick which items are
' selected, and shows the chosen row or rows read-only in a property grid. SetPackage binds each
' grid to its binding list and removes tabs whose list is empty. OnLoad restores window settings
' and attaches shared handlers to every grid. Each time the form becomes visible, all grids are
' flagged for layout and the active tab is recomputed. Column layouts are loaded lazily from an
' XML file, edited in a column chooser, and written back with the window settings. Every selection
' change raises SelectionChangeCommitted with the active binding list.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.Properties
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritConstants

Imports System.Windows.Forms

Public Class eMergeDetails
  ''' <summary>
  ''' Name of the checkbox column. It is the only column left editable by UpdateColumn, its header
  ''' is painted with the form icon, and UpdateGrid freezes it first.
  ''' </summary>
  Const columnNameSelected As String = "Selected"

  Public Event SelectionChangeCommitted As SelectionChangeCommittedEventHandler
  ''' <summary>
  ''' Shared by UpdateGrid, ShowColumnsChooser and UpdateColumn(column, maxDisplayIndex). UpdateGrid
  ''' overwrites it through TryGetValue, so it becomes Nothing after laying out a grid that has no
  ''' saved layout.
  ''' </summary>
  Dim activeColumnsInfo As ColumnsInfo
  ''' <summary>
  ''' Set by UpdateTabControl. The menu handlers and the cell click handler act on this grid and its
  ''' list, not on the event sender.
  ''' </summary>
  Dim activeDataGridView As DataGridView
  Dim activeDataSource As IBindingList
  Dim columnChooser As ColumnChooser
  ReadOnly columnsInfoFilePath As String = System.IO.Path.Combine(Connect.ConfigFolder, "ColumnsInfo.xml")
  ''' <summary>
  ''' Both flags are recomputed in UpdateTabControl. They choose the two-pass feature logic and the
  ''' explicit toggle in the click handler.
  ''' </summary>
  Dim featuresGridIsActive As Boolean
  Dim featuresOrOperationsGridIsActive As Boolean
  Dim _AllColumnsInfo As Dictionary(Of String, ColumnsInfo)
  Dim _DataGrids As Dictionary(Of TabPage, DataGridView)
  Dim eMergePackage As eMergePackage
  ''' <summary>
  ''' Grids whose layout is pending. SetGridNeedsUpdate sets every entry to True and UpdateGrid
  ''' clears it. UpdateTabControl indexes it directly, so an entry must exist for the active grid
  ''' before that call.
  ''' </summary>
  ReadOnly gridNeedsUpdate As New Dictionary(Of DataGridView, Boolean)
  ''' <summary>
  ''' Caches the first minimum width computed for each column, so later layouts reuse it instead of
  ''' remeasuring a width the user may have changed.
  ''' </summary>
  ReadOnly minimumColumnWidth As New Dictionary(Of DataGridViewColumn, Integer)

  ''' <summary>
  ''' Order matters: UpdateGrid gives these columns display indices 0, 1, 2… in this order and
  ''' freezes them. Names missing from a grid are skipped, so the indices stay contiguous.
  ''' </summary>
  ReadOnly frozenColumnNames() As String = {columnNameSelected, "Key", "Name", "ReferenceCount"}

  ''' <summary>
  '''   Gets all the grids that contain column layout
  ''' </summary>
  ''' <value>
  '''   A <see cref="Dictionary{TKey, TValue}"/> where the key is the name of the grid and the value is <see
  '''   cref="ColumnsInfo"/>.
  ''' </value>
  Private ReadOnly Property AllColumnsInfo As Dictionary(Of String, ColumnsInfo)
    Get
      ' Loaded once per form instance. A missing or unreadable file starts an empty set. Layout
      ' names in the file must be unique, since ToDictionary throws on a repeated key.
      If _AllColumnsInfo Is Nothing Then
        Dim columnsInfoList As List(Of ColumnsInfo) = Nothing

        If System.IO.File.Exists(columnsInfoFilePath) Then
          If SerializationUtilities.TryReadXml(columnsInfoFilePath, columnsInfoList) Then
            _AllColumnsInfo = columnsInfoList.ToDictionary(Function(item) item.Name)
          Else
            _AllColumnsInfo = New Dictionary(Of String, ColumnsInfo)
          End If
        Else
          _AllColumnsInfo = New Dictionary(Of String, ColumnsInfo)
        End If
      End If
      Return _AllColumnsInfo
    End Get
  End Property

  ''' <summary>
  '''   Maps the tab name to the data grid
  ''' </summary>
  ''' <value>
  '''   The key is a <see cref="TabPage"/> object. The value is the name of the <see cref="DataGridView"/>.
  ''' </value>
  ''' <remarks>
  '''   This property is only used to minimize the code in OnTabSelectChanged, by allowing the use of the sender (the
  '''   TabControl.SelectedTab object) as key to set the active DataGrid
  ''' </remarks>
  Private ReadOnly Property DataGrids As Dictionary(Of TabPage, DataGridView)
    Get
      ' Built once. A selected tab that is not a key here makes UpdateTabControl fall back to the
      ' selected page of FeatureTypeTabs.
      If _DataGrids Is Nothing Then
        _DataGrids = New Dictionary(Of TabPage, DataGridView) From
                     {
                         {AllFeaturesTab, FeaturesGrid}, {ChainsTab, FeatureChainGrid}, {DraftConicTab, DraftConicGrid},
                         {FeatureSetsTab, FeatureSetsGrid}, {FreeFormTab, FreeFormFeatureGrid}, {LayersTab, LayersGrid},
                         {OperationsTab, OperationsGrid}, {PtopTab, FeaturePtopGrid}, {RuledFeaturesTab, RuledFeatureGrid},
                         {SolidsTab, SolidsGrid}, {STLModelsTab, STLModelsGrid}, {ToolsTab, ToolsGrid},
                         {WorkCoordinatesTab, WorkCoordinatesGrid}, {WorkPlanesTab, WorkPlanesGrid}
                     }
        _DataGrids.Add(HolesFeaturesTabs, HolesFeaturesGrid)
        _DataGrids.Add(TurningFeatureChainsTab, TurningFeatureChainsGrid)
      End If
      Return _DataGrids
    End Get
  End Property

  ''' <summary>
  ''' Must run before the form is shown, because UpdateTabControl reads each grid's DataSource.
  ''' MakeBrowsable is called before any list is bound.
  ''' </summary>
  Friend Sub SetPackage(ByRef package As eMergePackage)
    eMergePackage = package
    With eMergePackage
      .MakeBrowsable()
      SetDataSource(LayersGrid, .BindingLayers)
      SetDataSource(OperationsGrid, .BindingOperations)
      SetDataSource(SolidsGrid, .BindingSolids)
      SetDataSource(STLModelsGrid, .BindingSTLModels)
      SetDataSource(ToolsGrid, .BindingTools)
      SetDataSource(WorkPlanesGrid, .BindingWorkPlanes)
      SetDataSource(WorkCoordinatesGrid, .BindingWorkCoordinates)
      ' When the package has no features at all, the whole FeaturesTab is removed and none of the
      ' feature grids is bound.
      If .BindingFeatures.Any Then
        SetDataSource(DraftConicGrid, .BindingDraftConicFeatures)
        SetDataSource(FeatureChainGrid, .BindingFeatureChains)
        SetDataSource(FeaturePtopGrid, .BindingFeaturePtops)
        SetDataSource(FeatureSetsGrid, .BindingFeatureSets)
        SetDataSource(FreeFormFeatureGrid, .BindingFreeFormFeatures)
        SetDataSource(RuledFeatureGrid, .BindingRuledFeatures)
        SetDataSource(FeaturesGrid, .BindingFeatures)
        SetDataSource(HolesFeaturesGrid, .BindingHolesFeatures)
        SetDataSource(TurningFeatureChainsGrid, .BindingTurningFeatureChains)
      Else
        MainTabs.Controls.Remove(FeaturesTab)
      End If
    End With
  End Sub

  ''' <summary>
  ''' The package collects the selection before settings are saved. A user close is cancelled and
  ''' the form is only hidden, so this instance and its state are reused. Any other close reason
  ''' disposes the column chooser.
  ''' </summary>
  Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
    MyBase.OnFormClosing(e)
    eMergePackage.GetSelected()
    SaveSettings()
    If e.CloseReason = CloseReason.UserClosing Then
      e.Cancel = True
      Hide()
    Else
      If columnChooser IsNot Nothing Then columnChooser.Dispose()
    End If
  End Sub

  ''' <summary>
  ''' The help topic is shown before Handled is set and the base method runs.
  ''' </summary>
  Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
    Connect.HelpManager.ShowHelpAt(Me, "CustomizeExportSelection", Nothing)
    hevent.Handled = True
    MyBase.OnHelpRequested(hevent)
  End Sub

  ''' <summary>
  ''' Handlers are attached to every mapped grid, including grids whose tab SetPackage removed.
  ''' </summary>
  Protected Overrides Sub OnLoad(e As EventArgs)
    MyBase.OnLoad(e)
    GetSettings()
    For Each grid As DataGridView In DataGrids.Values
      AddHandler grid.CellContentClick, AddressOf AllGrids_CellContentClick
      AddHandler grid.CellContentDoubleClick, AddressOf AllGrids_CellContentDoubleClick
      AddHandler grid.CellPainting, AddressOf AllGrids_CellPainting
      AddHandler grid.SelectionChanged, AddressOf AllGrids_SelectionChanged
      AddHandler grid.VisibleChanged, AddressOf AllGrids_VisibleChanged
    Next
  End Sub

  ''' <summary>
  ''' On each showing, every grid is flagged and visible grids are laid out at once. The active grid
  ''' is then taken from FeatureTypeTabs if it is visible, otherwise from MainTabs.
  ''' </summary>
  Protected Overrides Sub OnVisibleChanged(e As EventArgs)
    MyBase.OnVisibleChanged(e)
    If Visible Then
      SetGridNeedsUpdate()
      UpdateTabControl(If(FeatureTypeTabs.Visible, FeatureTypeTabs, MainTabs))
    End If
  End Sub

  Private Sub GetSettings()
    With My.Settings
      Me.Size = .DetailsDialogSize
      SplitContainer1.SplitterDistance = .DetailsDialogSplitterDistance
      FormUtilities.ValidateScreenLocation(Me, .DetailsDialogLocation)
      FormControlUtilities.MoveSplitterTo(ItemDetailsGrid, .ItemDetailsGridSplitterDistance)
    End With
  End Sub

  ''' <summary>
  ''' Chooser geometry is saved only if the chooser was ever created. The property grid label width
  ''' is saved only when it can be read. Column layouts are written as well.
  ''' </summary>
  Private Sub SaveSettings()
    With My.Settings
      If columnChooser IsNot Nothing Then
        .ColumnChooserLocation = columnChooser.Location
        .ColumnChooserSize = columnChooser.Size
        .ColumnChooserWindowState = columnChooser.WindowState
      End If
      SaveColumns()
      Dim labelWidth As Integer
      If FormControlUtilities.TryGetLabelWidth(ItemDetailsGrid, labelWidth) Then
        .ItemDetailsGridSplitterDistance = labelWidth
      End If
      .DetailsDialogLocation = Location
      .DetailsDialogSize = Size
      .DetailsDialogSplitterDistance = SplitContainer1.SplitterDistance
      .Save()
    End With
  End Sub

  ''' <summary>
  ''' The condition reduces to: the current cell is editable and the clicked column is Selected.
  ''' Header clicks (RowIndex −1) are ignored. Items with a nonzero ReferenceCount cannot be
  ''' toggled, so their edit is cancelled. For the features and operations grids, Selected is also
  ''' flipped directly after the commit.
  ''' </summary>
  Private Sub AllGrids_CellContentClick(ByVal sender As Object, e As DataGridViewCellEventArgs)
    If e.RowIndex >= 0 Then
      With activeDataGridView
        If Not (.CurrentCell.ReadOnly OrElse Not .Columns(e.ColumnIndex).Name = columnNameSelected) Then
          Dim mergeSelectable As IMergeSelectable = DirectCast(CType(.DataSource, IBindingList)(e.RowIndex), IMergeSelectable)

          If mergeSelectable.ReferenceCount = 0 Then
            .CommitEdit(CType(0, DataGridViewDataErrorContexts))
            If featuresOrOperationsGridIsActive Then
              mergeSelectable.Selected = Not mergeSelectable.Selected
            End If
            .Refresh()
            RaiseEvent SelectionChangeCommitted(activeDataSource, EventArgs.Empty)
          Else
            .CancelEdit()
          End If
        End If
      End With
    End If
  End Sub

  ''' <summary>
  ''' Routes the second click of a double click through the same toggle logic.
  ''' </summary>
  Private Sub AllGrids_CellContentDoubleClick(ByVal sender As Object, e As DataGridViewCellEventArgs)
    AllGrids_CellContentClick(sender, e)
  End Sub

  ''' <summary>
  ''' Replaces the header of the Selected column with the form icon, centered horizontally and 2 px
  ''' below the top. Example: a 60 px cell and a 32 px icon give an offset of (60 − 32) \ 2 = 14.
  ''' </summary>
  Private Sub AllGrids_CellPainting(ByVal sender As Object, e As DataGridViewCellPaintingEventArgs)
    With e
      If .RowIndex < 0 AndAlso CType(sender, DataGridView).Columns(.ColumnIndex).Name = columnNameSelected Then
        .PaintBackground(.ClipBounds, False)
        Dim iconBounds As Rectangle = .CellBounds
        iconBounds.Offset((iconBounds.Width - Me.Icon.Width) \ 2, 2)
        .Graphics.DrawIconUnstretched(Me.Icon, iconBounds)
        .Handled = True
      End If
    End With
  End Sub

  Private Sub AllGrids_SelectionChanged(ByVal sender As Object, e As EventArgs)
    SetSelectedObject(CType(sender, DataGridView))
  End Sub

  ''' <summary>
  ''' A grid that becomes visible is laid out only if it is flagged. Grids not yet in
  ''' gridNeedsUpdate are skipped.
  ''' </summary>
  Private Sub AllGrids_VisibleChanged(ByVal sender As Object, e As EventArgs)
    Dim grid As DataGridView = CType(sender, DataGridView)
    Dim needsUpdate As Boolean = False

    If grid.Visible AndAlso gridNeedsUpdate.TryGetValue(grid, needsUpdate) Then
      If needsUpdate Then UpdateGrid(grid)
    End If
  End Sub

  Private Sub ColumnsMenuItem_Click(ByVal sender As Object, e As EventArgs) Handles ColumnsMenuItem.Click
    ShowColumnsChooser()
  End Sub

  Private Sub CheckMenuItem_Click(ByVal sender As Object, e As EventArgs) Handles CheckMenuItem.Click
    SetSelected(True)
  End Sub

  Private Sub CheckAllMenuItem_Click(ByVal sender As Object, e As EventArgs) Handles CheckAllMenuItem.Click
    SetSelectedAll(True)
  End Sub

  Private Sub HelpMenuItem_Click(ByVal sender As Object, e As EventArgs) Handles HelpMenuItem.Click
    Connect.HelpManager.ShowHelpAt(Me, "CustomizeExportSelection", Nothing)
  End Sub

  Private Sub Tabs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FeatureTypeTabs.SelectedIndexChanged, MainTabs.SelectedIndexChanged
    UpdateTabControl(CType(sender, TabControl))
  End Sub

  Private Sub UncheckMenuItem_Click(ByVal sender As Object, e As EventArgs) Handles UncheckMenuItem.Click
    SetSelected(False)
  End Sub

  Private Sub UncheckAllMenuItem_Click(ByVal sender As Object, e As EventArgs) Handles UncheckAllMenuItem.Click
    SetSelectedAll(False)
  End Sub

  ''' <summary>
  ''' Saves every layout in AllColumnsInfo, including layouts that were loaded but never edited. The
  ''' data is serialized to a temporary file first and then copied over the config file only if that
  ''' temporary file exists.
  ''' </summary>
  Private Sub SaveColumns()
    If Not IO.Directory.Exists(Connect.ConfigFolder) Then IO.Directory.CreateDirectory(Connect.ConfigFolder)

    If IO.Directory.Exists(Connect.ConfigFolder) Then
      Dim columnsInfoList As List(Of ColumnsInfo) = AllColumnsInfo.Values.ToList
      Dim tempFileName As String = IO.Path.GetTempFileName()
      SerializationUtilities.SerializeDataContract(columnsInfoList, tempFileName)

      If IO.File.Exists(tempFileName) Then
        FileUtilities.TryOverwriteFile(tempFileName, columnsInfoFilePath)
      End If

    End If
  End Sub

  ''' <summary>
  ''' An empty list removes the grid's parent (its tab page) from that page's parent control, so the
  ''' tab disappears with it.
  ''' </summary>
  Private Sub SetDataSource(dataGridView As DataGridView, dataSource As IBindingList)
    If dataSource.Count > 0 Then
      dataGridView.DataSource = dataSource
    Else
      ' Remove the grid and the tab
      dataGridView.DataSource = Nothing
      With dataGridView.Parent
        .Parent.Controls.Remove(dataGridView.Parent)
      End With
    End If
  End Sub

  ''' <summary>
  ''' Grids that are visible are laid out now. The others wait for AllGrids_VisibleChanged or
  ''' UpdateTabControl.
  ''' </summary>
  Private Sub SetGridNeedsUpdate()
    For Each grid As DataGridView In DataGrids.Values
      If Not gridNeedsUpdate.ContainsKey(grid) Then
        gridNeedsUpdate.Add(grid, True)
      Else
        gridNeedsUpdate(grid) = True
      End If
      If grid.Visible Then UpdateGrid(grid)
    Next
  End Sub

  ''' <summary>
  ''' A cached value greater than 1 is reused. Otherwise the minimum is first lowered to 2 so header
  ''' autosizing can shrink the column, and two thirds of the resulting width is kept. Example: a
  ''' header width of 90 gives a minimum of 60, while a width of 3 or less gives 2.
  ''' </summary>
  Private Sub SetMinimumWidth(column As DataGridViewColumn)
    With column
      Dim minWidth As Integer
      If minimumColumnWidth.TryGetValue(column, minWidth) AndAlso minWidth > 1 Then
        .MinimumWidth = minWidth
      Else
        .MinimumWidth = 2
        .SortMode = DataGridViewColumnSortMode.NotSortable
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        .MinimumWidth = If(.Width > 3, (.Width * 2) \ 3, 2)
        minimumColumnWidth.Add(column, .MinimumWidth)
      End If
    End With
  End Sub

  ''' <summary>
  ''' Applies to the selected rows of the active grid and skips any item with a nonzero
  ''' ReferenceCount. On the features grid, features whose GraphicObjectType is 11 are set in a
  ''' first pass and all other features in a second, so that group is always changed first.
  ''' </summary>
  Private Sub SetSelected(selected As Boolean)
    If Not featuresGridIsActive Then
      For Each selectedRow As DataGridViewRow In activeDataGridView.SelectedRows
        Dim mergeSelectable As IMergeSelectable = DirectCast(activeDataSource(selectedRow.Index), IMergeSelectable)
        If mergeSelectable.ReferenceCount = 0 Then
          mergeSelectable.Selected = selected
        End If
      Next
      activeDataGridView.Refresh()
    Else
      For Each selectedRow As DataGridViewRow In activeDataGridView.SelectedRows
        Dim feature As IFeatureDataBase = DirectCast(activeDataSource(selectedRow.Index), IFeatureDataBase)
        If feature.GraphicObjectType = 11 AndAlso feature.ReferenceCount = 0 Then
          feature.Selected = selected
        End If
      Next

      For Each selectedRow As DataGridViewRow In activeDataGridView.SelectedRows
        Dim feature As IFeatureDataBase = DirectCast(activeDataSource(selectedRow.Index), IFeatureDataBase)
        If feature.GraphicObjectType <> 11 AndAlso feature.ReferenceCount = 0 Then
          feature.Selected = selected
        End If
      Next
      activeDataGridView.Refresh()
    End If
    RaiseEvent SelectionChangeCommitted(activeDataSource, EventArgs.Empty)
  End Sub

  ''' <summary>
  ''' Same rules as SetSelected, but applied to every row of the active grid.
  ''' </summary>
  Private Sub SetSelectedAll(selected As Boolean)
    If Not featuresGridIsActive Then
      For Each itemRow As DataGridViewRow In activeDataGridView.Rows
        Dim mergeSelectable As IMergeSelectable = DirectCast(activeDataSource(itemRow.Index), IMergeSelectable)
        If mergeSelectable.ReferenceCount = 0 Then
          mergeSelectable.Selected = selected
        End If
      Next
      activeDataGridView.Refresh()
    Else
      For Each itemRow As DataGridViewRow In activeDataGridView.Rows
        Dim feature As IFeatureDataBase = DirectCast(activeDataSource(itemRow.Index), IFeatureDataBase)
        If feature.GraphicObjectType = 11 AndAlso feature.ReferenceCount = 0 Then
          feature.Selected = selected
        End If
      Next

      For Each itemRow As DataGridViewRow In activeDataGridView.Rows
        Dim feature As IFeatureDataBase = DirectCast(activeDataSource(itemRow.Index), IFeatureDataBase)
        If feature.GraphicObjectType <> 11 AndAlso feature.ReferenceCount = 0 Then
          feature.Selected = selected
        End If
      Next
      activeDataGridView.Refresh()
    End If
    RaiseEvent SelectionChangeCommitted(activeDataSource, EventArgs.Empty)
  End Sub

  ''' <summary>
  ''' Each shown object gets a per-instance ReadOnly attribute so the property grid will not edit
  ''' it. One row uses SelectedObject, several rows use SelectedObjects, and no selection clears the
  ''' grid with Nothing.
  ''' </summary>
  Private Sub SetSelectedObject(dataGridView As DataGridView)
    Dim bindingList As IBindingList = CType(dataGridView.DataSource, IBindingList)
    If dataGridView.SelectedRows.Count = 1 Then
      Dim row As Integer = dataGridView.SelectedRows(0).Index
      Dim selectedObject As Object = bindingList(row)
      TypeDescriptor.AddAttributes(selectedObject, New ReadOnlyAttribute(True))
      ItemDetailsGrid.SelectedObject = selectedObject
    Else
      Dim selectedList As New List(Of Object)
      For Each selectedRow As DataGridViewRow In dataGridView.SelectedRows
        Dim selectedObject As Object = bindingList(selectedRow.Index)
        TypeDescriptor.AddAttributes(selectedObject, New ReadOnlyAttribute(True))
        selectedList.Add(selectedObject)
      Next
      ItemDetailsGrid.SelectedObjects = If(selectedList.Any(), selectedList.ToArray(), Nothing)
    End If
  End Sub

  ''' <summary>
  ''' Sorting is enabled here, after SetMinimumWidth may have disabled it on the first layout.
  ''' </summary>
  Private Sub ShowColumn(column As DataGridViewColumn)
    column.Visible = True
    With column
      .HeaderCell.Style.WrapMode = DataGridViewTriState.False
      .SortMode = DataGridViewColumnSortMode.Automatic
    End With
    UpdateColumn(column)
  End Sub

  ''' <summary>
  ''' Ensures that a layout entry exists for the active grid and that it has one entry per column,
  ''' keyed by column Name and seeded from the column's current state. The chooser is created once
  ''' and refreshed on later calls. After the modal dialog closes, the layout is re-applied to every
  ''' column and saved.
  ''' </summary>
  Private Sub ShowColumnsChooser()
    If Not AllColumnsInfo.TryGetValue(activeDataGridView.Name, activeColumnsInfo) Then
      activeColumnsInfo = New ColumnsInfo(activeDataGridView.Name)
      AllColumnsInfo.Add(activeColumnsInfo.Name, activeColumnsInfo)
    End If

    For Each column As DataGridViewColumn In activeDataGridView.Columns
      Dim info As ColumnInfo = Nothing
      With column
        If Not activeColumnsInfo.ColumnInfoDictionary.TryGetValue(.Name, info) Then
          info = New ColumnInfo(.Name, .DisplayIndex, .Visible, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
          activeColumnsInfo.ColumnInfoDictionary.Add(.Name, info)
        End If
      End With
    Next

    If columnChooser IsNot Nothing Then
      columnChooser.Refresh(activeColumnsInfo.ColumnInfoDictionary)
    Else
      columnChooser = New ColumnChooser(activeColumnsInfo.ColumnInfoDictionary)
      With My.Settings
        columnChooser.Size = .ColumnChooserSize
        FormUtilities.ValidateScreenLocation(columnChooser, .ColumnChooserLocation, .ColumnChooserWindowState)
      End With
    End If

    With columnChooser
      .BringToFront()
      .ShowDialog(Me)
    End With
    For Each column As DataGridViewColumn In activeDataGridView.Columns
      UpdateColumn(column, activeDataGridView.ColumnCount - 1)
    Next
    SaveSettings() ' need to save column info
  End Sub

  ''' <summary>
  ''' The saved display index is clamped to the last column. Example: a saved index of 12 in an
  ''' 8-column grid becomes 7. Columns with no entry under their DataPropertyName are left
  ''' unchanged.
  ''' </summary>
  Private Sub UpdateColumn(column As DataGridViewColumn, maxDisplayIndex As Integer)
    With column
      Dim info As ColumnInfo = Nothing
      If activeColumnsInfo.ColumnInfoDictionary.TryGetValue(.DataPropertyName, info) Then
        .DisplayIndex = If(info.DisplayIndex <= maxDisplayIndex, info.DisplayIndex, maxDisplayIndex)
        .HeaderText = info.HeaderText
        .Frozen = info.Frozen
        If info.Visible Then
          If info.Alignment <> DataGridViewContentAlignment.NotSet Then
            .DefaultCellStyle.Alignment = info.Alignment
          End If
          ShowColumn(column)
        Else
          .Visible = False
        End If
      End If
    End With
  End Sub

  ''' <summary>
  ''' Only the Selected column stays editable. A visible column is autosized to all cells to measure
  ''' it, then switched to a fixed, user-resizable width of that size.
  ''' </summary>
  Private Sub UpdateColumn(column As DataGridViewColumn)

    With column
      .HeaderCell.Style.WrapMode = DataGridViewTriState.False
      .ReadOnly = Not .Name = columnNameSelected
      If .Visible Then
        SetMinimumWidth(column)
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Dim columnWidth As Integer = .Width
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        .Resizable = DataGridViewTriState.True
        .Width = columnWidth
      End If
    End With
  End Sub

  ''' <summary>
  ''' Runs in three stages: base formatting for every column, then the saved layout if one exists,
  ''' then the frozen columns moved to the front.
  ''' </summary>
  Private Sub UpdateGrid(grid As DataGridView)
    Dim displayIndex As Integer
    With grid
      For i As Integer = 0 To .ColumnCount - 1
        UpdateColumn(.Columns(i))
      Next
      ' A saved layout of this grid is restored.
      If AllColumnsInfo.TryGetValue(.Name, activeColumnsInfo) Then
        For i As Integer = 0 To .ColumnCount - 1
          UpdateColumn(.Columns(i), .ColumnCount - 1)
        Next
      End If

      ' Example: a grid without a Key column gets Selected at 0, Name at 1 and ReferenceCount at
      ' 2.
      displayIndex = 0
      For Each columnName As String In frozenColumnNames
        If .Columns.Contains(columnName) Then
          With .Columns(columnName)
            .DisplayIndex = displayIndex
            .Frozen = True
            displayIndex += 1
          End With
        End If
      Next

      gridNeedsUpdate(grid) = False
      .Refresh()

    End With
  End Sub

  ''' <summary>
  ''' Sets the active grid, the two flags and the active list. The grid is laid out if it is
  ''' pending, and the property grid is refreshed for its current selection.
  ''' </summary>
  Private Sub UpdateTabControl(tabControl As TabControl)
    Dim selectedTab As TabPage = tabControl.TabPages(tabControl.SelectedIndex)
    If Not DataGrids.TryGetValue(selectedTab, activeDataGridView) Then
      activeDataGridView = DataGrids(FeatureTypeTabs.TabPages(FeatureTypeTabs.SelectedIndex))
    End If
    featuresGridIsActive = activeDataGridView Is FeaturesGrid
    featuresOrOperationsGridIsActive = featuresGridIsActive OrElse activeDataGridView Is OperationsGrid
    activeDataSource = CType(activeDataGridView.DataSource, IBindingList)
    If gridNeedsUpdate(activeDataGridView) Then UpdateGrid(activeDataGridView)
    SetSelectedObject(activeDataGridView)
  End Sub

  ''' <summary>
  ''' Handlers receive the active binding list as the sender.
  ''' </summary>
  Public Delegate Sub SelectionChangeCommittedEventHandler(sender As Object, e As EventArgs)
End Class
