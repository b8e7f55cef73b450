Partial Class MeasureControl

    Inherits UserControl

    Friend WithEvents Coordinates0 As PropertyGrid
    Friend WithEvents MeasureControlContextMenu As ContextMenuStrip
    Friend WithEvents ContextCreatePointAtFirstLocation As ToolStripMenuItem
    Friend WithEvents ContextCreatePointAtSecondLocation As ToolStripMenuItem
    Friend WithEvents ContextCreateSegmentOnMeasurement As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ContextGoToUVFirstFace As ToolStripMenuItem
    Friend WithEvents ContextGoToUV0_0_0 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV0_0_100 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV0_50_50 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV0_100_0 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV0_100_100 As ToolStripMenuItem
    Friend WithEvents ContextGoToUVSecondFace As ToolStripMenuItem
    Friend WithEvents ContextGoToUV1_0_0 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV1_0_100 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV1_50_50 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV1_100_0 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV1_100_100 As ToolStripMenuItem
    Friend WithEvents ContextGoToUVSeparator As ToolStripSeparator
    Friend WithEvents ContextGroupFirstElement As ToolStripMenuItem
    Friend WithEvents ContextGroupSecondElement As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ContextSmashFirstElement As ToolStripMenuItem
    Friend WithEvents ContextSmashSecondElement As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ContextClearHistory As ToolStripMenuItem
    Friend WithEvents ContextVisualizationVisibility As ToolStripMenuItem
    Friend WithEvents ContextLogTotalDistance As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ContextHelp As ToolStripMenuItem
    Friend WithEvents ContextOptions As ToolStripMenuItem
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents ModifyMenuButton As ToolStripDropDownButton
    Friend WithEvents GoToUVFirstFace As ToolStripMenuItem
    Friend WithEvents GoToUV0_0_0 As ToolStripMenuItem
    Friend WithEvents GoToUV0_0_100 As ToolStripMenuItem
    Friend WithEvents GoToUV0_50_50 As ToolStripMenuItem
    Friend WithEvents GoToUV0_100_0 As ToolStripMenuItem
    Friend WithEvents GoToUV0_100_100 As ToolStripMenuItem
    Friend WithEvents GoToUVSecondFace As ToolStripMenuItem
    Friend WithEvents GoToUV1_0_0 As ToolStripMenuItem
    Friend WithEvents GoToUV1_0_100 As ToolStripMenuItem
    Friend WithEvents GoToUV1_50_50 As ToolStripMenuItem

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the controls in a plain layout: the tool strip at the top; below it one column
    ''' with the first and second element groups (element box, item index, select button, and
    ''' the Length and Location groups), the total distance row and the details tabs with their
    ''' property grids. The context menu serves every control.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GetShorty = New Button()
        Me.TotalDistanceLabel = New Label()
        Me.ToolStrip1 = New ToolStrip()
        Me.CreateMenuButton = New ToolStripDropDownButton()
        Me.PlusMenuButton = New ToolStripDropDownButton()
        Me.ClearHistoryMenuItem = New ToolStripMenuItem()
        Me.LogTotalDistance = New ToolStripMenuItem()
        Me.ToolStripSeparator6 = New ToolStripSeparator()
        Me.HelpMenuItem = New ToolStripMenuItem()
        Me.OptionsMenuItem = New ToolStripMenuItem()
        Me.ToolStripSeparator9 = New ToolStripSeparator()
        Me.ModeButton = New ToolStripSplitButton()
        Me.Datum1Mode = New ToolStripMenuItem()
        Me.Datum2Mode = New ToolStripMenuItem()
        Me.QueueSelectionsMode = New ToolStripMenuItem()
        Me.ToolStripSeparator8 = New ToolStripSeparator()
        Me.ErrorProvider1 = New ErrorProvider(Me.components)
        Me.mnuEnablePropertyGridInteraction = New ToolStripMenuItem()
        Me.mnuContextEnablePropertyGridInteraction = New ToolStripMenuItem()
        Me.Coordinates0 = New PropertyGrid()
        Me.MeasureControlContextMenu = New ContextMenuStrip(Me.components)
        Me.ContextCreatePointAtFirstLocation = New ToolStripMenuItem()
        Me.ContextCreatePointAtSecondLocation = New ToolStripMenuItem()
        Me.ContextCreateSegmentOnMeasurement = New ToolStripMenuItem()
        Me.ToolStripSeparator1 = New ToolStripSeparator()
        Me.ContextGoToUVFirstFace = New ToolStripMenuItem()
        Me.ContextGoToUV0_0_0 = New ToolStripMenuItem()
        Me.ContextGoToUV0_0_100 = New ToolStripMenuItem()
        Me.ContextGoToUV0_50_50 = New ToolStripMenuItem()
        Me.ContextGoToUV0_100_0 = New ToolStripMenuItem()
        Me.ContextGoToUV0_100_100 = New ToolStripMenuItem()
        Me.ContextGoToUVSecondFace = New ToolStripMenuItem()
        Me.ContextGoToUV1_0_0 = New ToolStripMenuItem()
        Me.ContextGoToUV1_0_100 = New ToolStripMenuItem()
        Me.ContextGoToUV1_50_50 = New ToolStripMenuItem()
        Me.ContextGoToUV1_100_0 = New ToolStripMenuItem()
        Me.ContextGoToUV1_100_100 = New ToolStripMenuItem()
        Me.ContextGoToUVSeparator = New ToolStripSeparator()
        Me.ContextGroupFirstElement = New ToolStripMenuItem()
        Me.ContextGroupSecondElement = New ToolStripMenuItem()
        Me.ToolStripSeparator3 = New ToolStripSeparator()
        Me.ContextSmashFirstElement = New ToolStripMenuItem()
        Me.ContextSmashSecondElement = New ToolStripMenuItem()
        Me.ToolStripSeparator4 = New ToolStripSeparator()
        Me.ContextClearHistory = New ToolStripMenuItem()
        Me.ContextVisualizationVisibility = New ToolStripMenuItem()
        Me.ContextLogTotalDistance = New ToolStripMenuItem()
        Me.ToolStripSeparator5 = New ToolStripSeparator()
        Me.ContextHelp = New ToolStripMenuItem()
        Me.ContextOptions = New ToolStripMenuItem()
        Me.HelpProvider1 = New HelpProvider()
        Me.ModifyMenuButton = New ToolStripDropDownButton()
        Me.GoToUVFirstFace = New ToolStripMenuItem()
        Me.GoToUV0_0_0 = New ToolStripMenuItem()
        Me.GoToUV0_0_100 = New ToolStripMenuItem()
        Me.GoToUV0_50_50 = New ToolStripMenuItem()
        Me.GoToUV0_100_0 = New ToolStripMenuItem()
        Me.GoToUV0_100_100 = New ToolStripMenuItem()
        Me.GoToUVSecondFace = New ToolStripMenuItem()
        Me.GoToUV1_0_0 = New ToolStripMenuItem()
        Me.GoToUV1_0_100 = New ToolStripMenuItem()
        Me.GoToUV1_50_50 = New ToolStripMenuItem()
        Me.GoToUV1_100_0 = New ToolStripMenuItem()
        Me.GoToUV1_100_100 = New ToolStripMenuItem()
        Me.GoToUVSeparator = New ToolStripSeparator()
        Me.GroupFirstElement = New ToolStripMenuItem()
        Me.GroupSecondElement = New ToolStripMenuItem()
        Me.ToolStripSeparator7 = New ToolStripSeparator()
        Me.VisualizationVisibility = New ToolStripMenuItem()
        Me.SmashSecondElementItem = New ToolStripMenuItem()
        Me.SmashFirstElementItem = New ToolStripMenuItem()
        Me.ToolStripSeparator2 = New ToolStripSeparator()
        Me.CreateSegmentOnMeasurement = New ToolStripMenuItem()
        Me.CreatePointAtSecondLocation = New ToolStripMenuItem()
        Me.CreatePointAtFirstLocation = New ToolStripMenuItem()
        Me.Delta1Grid = New PropertyGrid()
        Me.Coordinates1 = New PropertyGrid()
        Me.TableLayoutPanelMain = New TableLayoutPanel()
        Me.TotalDistanceTextBox = New TextBox()
        Me.SecondElementGroup = New GroupBox()
        Me.TableLayoutPanelSecondElement = New TableLayoutPanel()
        Me.Element1 = New ComboBox()
        Me.SelectElement1 = New Button()
        Me.Element1Item = New NumericUpDown()
        Me.Element2Group1 = New GroupBox()
        Me.Length1 = New TextBox()
        Me.Element2Group2 = New GroupBox()
        Me.Snap1 = New ComboBox()
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.FirstElementGroup = New GroupBox()
        Me.TableLayoutPanelFirstElement = New TableLayoutPanel()
        Me.Element0 = New ComboBox()
        Me.SelectElement0 = New Button()
        Me.Element0Item = New NumericUpDown()
        Me.Element1Group1 = New GroupBox()
        Me.Length0 = New TextBox()
        Me.Element1Group2 = New GroupBox()
        Me.Snap0 = New ComboBox()
        Me.DetailsGroup = New GroupBox()
        Me.DetailsTabControl = New TabControl()
        Me.FirstLocationTab = New TabPage()
        Me.SecondLocationTab = New TabPage()
        Me.Delta1Tab = New TabPage()
        Me.Delta2Tab = New TabPage()
        Me.Delta2Grid = New PropertyGrid()
        Me.AnglesTab = New TabPage()
        Me.AnglesGrid = New PropertyGrid()
        Me.ToolStrip1.SuspendLayout()
        Me.MeasureControlContextMenu.SuspendLayout()
        Me.TableLayoutPanelMain.SuspendLayout()
        Me.FirstElementGroup.SuspendLayout()
        Me.TableLayoutPanelFirstElement.SuspendLayout()
        Me.SecondElementGroup.SuspendLayout()
        Me.TableLayoutPanelSecondElement.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        Me.DetailsTabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'Menu buttons and their items
        '
        Me.ModeButton.Name = "ModeButton" : Me.ModeButton.Text = "Mode"
        Me.Datum1Mode.Name = "Datum1Mode" : Me.Datum1Mode.Text = "Datum 1"
        Me.Datum2Mode.Name = "Datum2Mode" : Me.Datum2Mode.Text = "Datum 2"
        Me.QueueSelectionsMode.Name = "QueueSelectionsMode" : Me.QueueSelectionsMode.Text = "Queue"
        Me.ModeButton.DropDownItems.AddRange(New ToolStripItem() {Me.Datum1Mode, Me.Datum2Mode, Me.QueueSelectionsMode})
        Me.CreateMenuButton.Name = "CreateMenuButton" : Me.CreateMenuButton.Text = "Create"
        Me.CreatePointAtFirstLocation.Name = "CreatePointAtFirstLocation" : Me.CreatePointAtFirstLocation.Text = "Point at First Location"
        Me.CreatePointAtSecondLocation.Name = "CreatePointAtSecondLocation" : Me.CreatePointAtSecondLocation.Text = "Point at Second Location"
        Me.CreateSegmentOnMeasurement.Name = "CreateSegmentOnMeasurement" : Me.CreateSegmentOnMeasurement.Text = "Segment on Measurement"
        Me.CreateMenuButton.DropDownItems.AddRange(New ToolStripItem() {Me.CreatePointAtFirstLocation, Me.CreatePointAtSecondLocation, Me.CreateSegmentOnMeasurement})
        Me.ModifyMenuButton.Name = "ModifyMenuButton" : Me.ModifyMenuButton.Text = "Modify"
        Me.GoToUVFirstFace.Name = "GoToUVFirstFace" : Me.GoToUVFirstFace.Text = "Go to UV"
        Me.GoToUVSecondFace.Name = "GoToUVSecondFace" : Me.GoToUVSecondFace.Text = "Go to UV"
        SetGoToUVItems(Me.GoToUVFirstFace, Me.GoToUV0_0_0, Me.GoToUV0_0_100, Me.GoToUV0_50_50, Me.GoToUV0_100_0, Me.GoToUV0_100_100)
        SetGoToUVItems(Me.GoToUVSecondFace, Me.GoToUV1_0_0, Me.GoToUV1_0_100, Me.GoToUV1_50_50, Me.GoToUV1_100_0, Me.GoToUV1_100_100)
        Me.GroupFirstElement.Name = "GroupFirstElement" : Me.GroupFirstElement.Text = "Group First Element"
        Me.GroupSecondElement.Name = "GroupSecondElement" : Me.GroupSecondElement.Text = "Group Second Element"
        Me.SmashFirstElementItem.Name = "SmashFirstElementItem" : Me.SmashFirstElementItem.Text = "Smash First Element"
        Me.SmashSecondElementItem.Name = "SmashSecondElementItem" : Me.SmashSecondElementItem.Text = "Smash Second Element"
        Me.ModifyMenuButton.DropDownItems.AddRange(New ToolStripItem() {Me.GoToUVFirstFace, Me.GoToUVSecondFace, Me.GoToUVSeparator,
            Me.GroupFirstElement, Me.GroupSecondElement, Me.ToolStripSeparator7, Me.SmashFirstElementItem, Me.SmashSecondElementItem})
        Me.PlusMenuButton.Name = "PlusMenuButton" : Me.PlusMenuButton.Text = "More"
        Me.ClearHistoryMenuItem.Name = "ClearHistoryMenuItem" : Me.ClearHistoryMenuItem.Text = "Clear History"
        Me.VisualizationVisibility.Name = "VisualizationVisibility" : Me.VisualizationVisibility.Text = "Hide Visualization"
        Me.LogTotalDistance.Name = "LogTotalDistance" : Me.LogTotalDistance.Text = "Log Total Distance" : Me.LogTotalDistance.CheckOnClick = True
        Me.mnuEnablePropertyGridInteraction.Name = "mnuEnablePropertyGridInteraction" : Me.mnuEnablePropertyGridInteraction.Text = "Enable Property Grid Interaction"
        Me.HelpMenuItem.Name = "HelpMenuItem" : Me.HelpMenuItem.Text = "Help"
        Me.OptionsMenuItem.Name = "OptionsMenuItem" : Me.OptionsMenuItem.Text = "Options..."
        Me.PlusMenuButton.DropDownItems.AddRange(New ToolStripItem() {Me.ClearHistoryMenuItem, Me.ToolStripSeparator2, Me.VisualizationVisibility,
            Me.LogTotalDistance, Me.mnuEnablePropertyGridInteraction, Me.ToolStripSeparator6, Me.HelpMenuItem, Me.OptionsMenuItem})
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.GripStyle = ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ModeButton, Me.ToolStripSeparator8, Me.CreateMenuButton, Me.ToolStripSeparator9,
            Me.ModifyMenuButton, Me.PlusMenuButton})
        Me.ToolStrip1.Dock = DockStyle.Top
        Me.ToolStrip1.TabIndex = 0
        '
        'MeasureControlContextMenu
        '
        Me.MeasureControlContextMenu.Name = "MeasureControlContextMenu"
        Me.ContextCreatePointAtFirstLocation.Name = "ContextCreatePointAtFirstLocation" : Me.ContextCreatePointAtFirstLocation.Text = "Create Point at First Location"
        Me.ContextCreatePointAtSecondLocation.Name = "ContextCreatePointAtSecondLocation" : Me.ContextCreatePointAtSecondLocation.Text = "Create Point at Second Location"
        Me.ContextCreateSegmentOnMeasurement.Name = "ContextCreateSegmentOnMeasurement" : Me.ContextCreateSegmentOnMeasurement.Text = "Create Segment on Measurement"
        Me.ContextGoToUVFirstFace.Name = "ContextGoToUVFirstFace" : Me.ContextGoToUVFirstFace.Text = "Go to UV"
        Me.ContextGoToUVSecondFace.Name = "ContextGoToUVSecondFace" : Me.ContextGoToUVSecondFace.Text = "Go to UV"
        SetGoToUVItems(Me.ContextGoToUVFirstFace, Me.ContextGoToUV0_0_0, Me.ContextGoToUV0_0_100, Me.ContextGoToUV0_50_50, Me.ContextGoToUV0_100_0, Me.ContextGoToUV0_100_100)
        SetGoToUVItems(Me.ContextGoToUVSecondFace, Me.ContextGoToUV1_0_0, Me.ContextGoToUV1_0_100, Me.ContextGoToUV1_50_50, Me.ContextGoToUV1_100_0, Me.ContextGoToUV1_100_100)
        Me.ContextGroupFirstElement.Name = "ContextGroupFirstElement" : Me.ContextGroupFirstElement.Text = "Group First Element"
        Me.ContextGroupSecondElement.Name = "ContextGroupSecondElement" : Me.ContextGroupSecondElement.Text = "Group Second Element"
        Me.ContextSmashFirstElement.Name = "ContextSmashFirstElement" : Me.ContextSmashFirstElement.Text = "Smash First Element"
        Me.ContextSmashSecondElement.Name = "ContextSmashSecondElement" : Me.ContextSmashSecondElement.Text = "Smash Second Element"
        Me.ContextClearHistory.Name = "ContextClearHistory" : Me.ContextClearHistory.Text = "Clear History"
        Me.ContextVisualizationVisibility.Name = "ContextVisualizationVisibility" : Me.ContextVisualizationVisibility.Text = "Hide Visualization"
        Me.ContextLogTotalDistance.Name = "ContextLogTotalDistance" : Me.ContextLogTotalDistance.Text = "Log Total Distance" : Me.ContextLogTotalDistance.CheckOnClick = True
        Me.mnuContextEnablePropertyGridInteraction.Name = "mnuContextEnablePropertyGridInteraction" : Me.mnuContextEnablePropertyGridInteraction.Text = "Enable Property Grid Interaction"
        Me.ContextHelp.Name = "ContextHelp" : Me.ContextHelp.Text = "Help"
        Me.ContextOptions.Name = "ContextOptions" : Me.ContextOptions.Text = "Options..."
        Me.MeasureControlContextMenu.Items.AddRange(New ToolStripItem() {Me.ContextCreatePointAtFirstLocation, Me.ContextCreatePointAtSecondLocation,
            Me.ContextCreateSegmentOnMeasurement, Me.ToolStripSeparator1, Me.ContextGoToUVFirstFace, Me.ContextGoToUVSecondFace, Me.ContextGoToUVSeparator,
            Me.ContextGroupFirstElement, Me.ContextGroupSecondElement, Me.ToolStripSeparator3, Me.ContextSmashFirstElement, Me.ContextSmashSecondElement,
            Me.ToolStripSeparator4, Me.ContextClearHistory, Me.ContextVisualizationVisibility, Me.ContextLogTotalDistance,
            Me.mnuContextEnablePropertyGridInteraction, Me.ToolStripSeparator5, Me.ContextHelp, Me.ContextOptions})
        '
        'Element groups
        '
        SetElementGroup(Me.FirstElementGroup, "First Element", Me.TableLayoutPanelFirstElement, Me.Element0, Me.Element0Item, Me.SelectElement0,
                        Me.Element1Group1, Me.Length0, Me.Element1Group2, Me.Snap0, 1)
        SetElementGroup(Me.SecondElementGroup, "Second Element", Me.TableLayoutPanelSecondElement, Me.Element1, Me.Element1Item, Me.SelectElement1,
                        Me.Element2Group1, Me.Length1, Me.Element2Group2, Me.Snap1, 2)
        Me.Element0.Name = "Element0" : Me.Element1.Name = "Element1"
        Me.Element0Item.Name = "Element0Item" : Me.Element1Item.Name = "Element1Item"
        Me.SelectElement0.Name = "SelectElement0" : Me.SelectElement1.Name = "SelectElement1"
        Me.Length0.Name = "Length0" : Me.Length1.Name = "Length1"
        Me.Snap0.Name = "Snap0" : Me.Snap1.Name = "Snap1"
        Me.ToolTip1.SetToolTip(Me.SelectElement0, "Select the first element")
        Me.ToolTip1.SetToolTip(Me.SelectElement1, "Select the second element")
        '
        'Total distance and Get shortest
        '
        Me.TotalDistanceLabel.Name = "TotalDistanceLabel"
        Me.TotalDistanceLabel.Text = "Total Distance"
        Me.TotalDistanceLabel.AutoSize = True
        Me.TotalDistanceLabel.Anchor = AnchorStyles.Left
        Me.TotalDistanceTextBox.Name = "TotalDistanceTextBox"
        Me.TotalDistanceTextBox.ReadOnly = True
        Me.TotalDistanceTextBox.Dock = DockStyle.Fill
        Me.TotalDistanceTextBox.TabIndex = 3
        Me.GetShorty.Name = "GetShorty"
        Me.GetShorty.Text = "Get Shortest"
        Me.GetShorty.AutoSize = True
        Me.GetShorty.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.GetShorty, "Get the shortest distance between the two elements")
        '
        'Details: one tab and one property grid a tab
        '
        SetDetailsTab(Me.FirstLocationTab, "First Location", Me.Coordinates0)
        SetDetailsTab(Me.SecondLocationTab, "Second Location", Me.Coordinates1)
        SetDetailsTab(Me.Delta1Tab, "Delta 1", Me.Delta1Grid)
        SetDetailsTab(Me.Delta2Tab, "Delta 2", Me.Delta2Grid)
        SetDetailsTab(Me.AnglesTab, "Angles", Me.AnglesGrid)
        Me.FirstLocationTab.Name = "FirstLocationTab" : Me.SecondLocationTab.Name = "SecondLocationTab"
        Me.Delta1Tab.Name = "Delta1Tab" : Me.Delta2Tab.Name = "Delta2Tab" : Me.AnglesTab.Name = "AnglesTab"
        Me.Coordinates0.Name = "Coordinates0" : Me.Coordinates1.Name = "Coordinates1"
        Me.Delta1Grid.Name = "Delta1Grid" : Me.Delta2Grid.Name = "Delta2Grid" : Me.AnglesGrid.Name = "AnglesGrid"
        Me.DetailsTabControl.Name = "DetailsTabControl"
        Me.DetailsTabControl.TabPages.AddRange(New TabPage() {Me.FirstLocationTab, Me.SecondLocationTab, Me.Delta1Tab, Me.Delta2Tab, Me.AnglesTab})
        Me.DetailsTabControl.Dock = DockStyle.Fill
        Me.DetailsTabControl.SelectedIndex = 0
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.Text = "Details"
        Me.DetailsGroup.Dock = DockStyle.Fill
        Me.DetailsGroup.TabIndex = 5
        Me.DetailsGroup.Controls.Add(Me.DetailsTabControl)
        '
        'TableLayoutPanelMain: the element groups, the total distance row and the details
        '
        Me.TableLayoutPanelMain.Name = "TableLayoutPanelMain"
        Me.TableLayoutPanelMain.Dock = DockStyle.Fill
        Me.TableLayoutPanelMain.ColumnCount = 3
        Me.TableLayoutPanelMain.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        Me.TableLayoutPanelMain.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0!))
        Me.TableLayoutPanelMain.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        Me.TableLayoutPanelMain.RowCount = 4
        Me.TableLayoutPanelMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 96.0!))
        Me.TableLayoutPanelMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 96.0!))
        Me.TableLayoutPanelMain.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        Me.TableLayoutPanelMain.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        Me.TableLayoutPanelMain.Controls.Add(Me.FirstElementGroup, 0, 0)
        Me.TableLayoutPanelMain.SetColumnSpan(Me.FirstElementGroup, 3)
        Me.TableLayoutPanelMain.Controls.Add(Me.SecondElementGroup, 0, 1)
        Me.TableLayoutPanelMain.SetColumnSpan(Me.SecondElementGroup, 3)
        Me.TableLayoutPanelMain.Controls.Add(Me.TotalDistanceLabel, 0, 2)
        Me.TableLayoutPanelMain.Controls.Add(Me.TotalDistanceTextBox, 1, 2)
        Me.TableLayoutPanelMain.Controls.Add(Me.GetShorty, 2, 2)
        Me.TableLayoutPanelMain.Controls.Add(Me.DetailsGroup, 0, 3)
        Me.TableLayoutPanelMain.SetColumnSpan(Me.DetailsGroup, 3)
        Me.TableLayoutPanelMain.TabIndex = 1
        '
        'ErrorProvider1, HelpProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.HelpProvider1.SetShowHelp(Me, True)
        '
        'MeasureControl
        '
        Me.Name = "MeasureControl"
        Me.ContextMenuStrip = Me.MeasureControlContextMenu
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Size = New Size(320, 600)
        Me.Controls.Add(Me.TableLayoutPanelMain)
        Me.Controls.Add(Me.ToolStrip1)
        For Each control As Control In New Control() {Me.TableLayoutPanelMain, Me.FirstElementGroup, Me.SecondElementGroup, Me.DetailsGroup,
            Me.Coordinates0, Me.Coordinates1, Me.Delta1Grid, Me.Delta2Grid, Me.AnglesGrid}
            control.ContextMenuStrip = Me.MeasureControlContextMenu
        Next
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MeasureControlContextMenu.ResumeLayout(False)
        Me.TableLayoutPanelFirstElement.ResumeLayout(False)
        Me.FirstElementGroup.ResumeLayout(False)
        Me.TableLayoutPanelSecondElement.ResumeLayout(False)
        Me.SecondElementGroup.ResumeLayout(False)
        Me.DetailsTabControl.ResumeLayout(False)
        Me.DetailsGroup.ResumeLayout(False)
        Me.TableLayoutPanelMain.ResumeLayout(False)
        Me.TableLayoutPanelMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>The five Go to UV items of one face: U and V percent pairs.</summary>
    Private Shared Sub SetGoToUVItems(parent As ToolStripMenuItem, ParamArray items As ToolStripMenuItem())
        Dim texts As String() = {"0% / 0%", "0% / 100%", "50% / 50%", "100% / 0%", "100% / 100%"}
        For index As Integer = 0 To items.Length - 1
            items(index).Text = texts(index)
        Next
        parent.DropDownItems.AddRange(items)
    End Sub

    ''' <summary>
    ''' One element group: a 4 x 2 table with the element box (over three columns, or two with the
    ''' item index in the third) and the select button in the first row, and the Length and
    ''' Location groups in the second.
    ''' </summary>
    Private Sub SetElementGroup(group As GroupBox, caption As String, table As TableLayoutPanel, element As ComboBox,
                                itemIndex As NumericUpDown, selectButton As Button, lengthGroup As GroupBox, lengthBox As TextBox,
                                locationGroup As GroupBox, snapBox As ComboBox, tabIndex As Integer)
        group.Text = caption
        group.Dock = DockStyle.Fill
        group.TabIndex = tabIndex
        group.Name = caption.Replace(" ", "") & "Group"
        table.Name = "TableLayoutPanel" & caption.Replace(" ", "")
        table.Dock = DockStyle.Fill
        table.ColumnCount = 4
        table.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0!))
        table.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        table.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        table.RowCount = 2
        table.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        table.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        element.DropDownStyle = ComboBoxStyle.DropDownList
        element.Dock = DockStyle.Fill
        element.TabIndex = 0
        element.ContextMenuStrip = Me.MeasureControlContextMenu
        itemIndex.Minimum = 1
        itemIndex.Width = 56
        itemIndex.TabIndex = 1
        itemIndex.Visible = False
        selectButton.Text = "..."
        selectButton.AutoSize = True
        selectButton.TabIndex = 2
        lengthGroup.Text = "Length"
        lengthGroup.Dock = DockStyle.Fill
        lengthGroup.TabIndex = 3
        lengthGroup.Name = group.Name & "Length"
        lengthBox.ReadOnly = True
        lengthBox.Dock = DockStyle.Fill
        lengthBox.ContextMenuStrip = Me.MeasureControlContextMenu
        lengthGroup.Controls.Add(lengthBox)
        locationGroup.Text = "Location"
        locationGroup.Dock = DockStyle.Fill
        locationGroup.TabIndex = 4
        locationGroup.Name = group.Name & "Location"
        snapBox.Dock = DockStyle.Fill
        snapBox.Enabled = False
        snapBox.ContextMenuStrip = Me.MeasureControlContextMenu
        locationGroup.Controls.Add(snapBox)
        table.Controls.Add(element, 0, 0)
        table.SetColumnSpan(element, 3)
        table.Controls.Add(itemIndex, 2, 0)
        table.Controls.Add(lengthGroup, 0, 1)
        table.Controls.Add(locationGroup, 1, 1)
        table.SetColumnSpan(locationGroup, 2)
        table.Controls.Add(selectButton, 3, 0)
        group.Controls.Add(table)
    End Sub

    ''' <summary>One details tab holding one read-only-looking property grid that fills it.</summary>
    Private Shared Sub SetDetailsTab(tab As TabPage, caption As String, grid As PropertyGrid)
        tab.Text = caption
        tab.UseVisualStyleBackColor = True
        grid.Dock = DockStyle.Fill
        grid.HelpVisible = False
        grid.ToolbarVisible = False
        grid.PropertySort = PropertySort.Categorized
        tab.Controls.Add(grid)
    End Sub
End Class
