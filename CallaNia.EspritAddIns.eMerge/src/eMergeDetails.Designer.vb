<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class eMergeDetails
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(eMergeDetails))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.FeaturesTab = New System.Windows.Forms.TabPage()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ColumnsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CheckMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckAllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UncheckMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UncheckAllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FeatureTypeTabs = New System.Windows.Forms.TabControl()
        Me.AllFeaturesTab = New System.Windows.Forms.TabPage()
        Me.FeaturesGrid = New System.Windows.Forms.DataGridView()
        Me.ChainsTab = New System.Windows.Forms.TabPage()
        Me.FeatureChainGrid = New System.Windows.Forms.DataGridView()
        Me.DraftConicTab = New System.Windows.Forms.TabPage()
        Me.DraftConicGrid = New System.Windows.Forms.DataGridView()
        Me.FreeFormTab = New System.Windows.Forms.TabPage()
        Me.FreeFormFeatureGrid = New System.Windows.Forms.DataGridView()
        Me.HolesFeaturesTabs = New System.Windows.Forms.TabPage()
        Me.HolesFeaturesGrid = New System.Windows.Forms.DataGridView()
        Me.PtopTab = New System.Windows.Forms.TabPage()
        Me.FeaturePtopGrid = New System.Windows.Forms.DataGridView()
        Me.RuledFeaturesTab = New System.Windows.Forms.TabPage()
        Me.RuledFeatureGrid = New System.Windows.Forms.DataGridView()
        Me.TurningFeatureChainsTab = New System.Windows.Forms.TabPage()
        Me.TurningFeatureChainsGrid = New System.Windows.Forms.DataGridView()
        Me.FeatureSetsTab = New System.Windows.Forms.TabPage()
        Me.FeatureSetsGrid = New System.Windows.Forms.DataGridView()
        Me.OperationsTab = New System.Windows.Forms.TabPage()
        Me.OperationsGrid = New System.Windows.Forms.DataGridView()
        Me.SolidsTab = New System.Windows.Forms.TabPage()
        Me.SolidsGrid = New System.Windows.Forms.DataGridView()
        Me.STLModelsTab = New System.Windows.Forms.TabPage()
        Me.STLModelsGrid = New System.Windows.Forms.DataGridView()
        Me.ToolsTab = New System.Windows.Forms.TabPage()
        Me.ToolsGrid = New System.Windows.Forms.DataGridView()
        Me.WorkCoordinatesTab = New System.Windows.Forms.TabPage()
        Me.WorkCoordinatesGrid = New System.Windows.Forms.DataGridView()
        Me.WorkPlanesTab = New System.Windows.Forms.TabPage()
        Me.WorkPlanesGrid = New System.Windows.Forms.DataGridView()
        Me.LayersTab = New System.Windows.Forms.TabPage()
        Me.LayersGrid = New System.Windows.Forms.DataGridView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ItemDetailsGroup = New System.Windows.Forms.GroupBox()
        Me.ItemDetailsGrid = New System.Windows.Forms.PropertyGrid()
        Me.MainTabs.SuspendLayout()
        Me.FeaturesTab.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.FeatureTypeTabs.SuspendLayout()
        Me.AllFeaturesTab.SuspendLayout()
        CType(Me.FeaturesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ChainsTab.SuspendLayout()
        CType(Me.FeatureChainGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DraftConicTab.SuspendLayout()
        CType(Me.DraftConicGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FreeFormTab.SuspendLayout()
        CType(Me.FreeFormFeatureGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HolesFeaturesTabs.SuspendLayout()
        CType(Me.HolesFeaturesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PtopTab.SuspendLayout()
        CType(Me.FeaturePtopGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RuledFeaturesTab.SuspendLayout()
        CType(Me.RuledFeatureGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TurningFeatureChainsTab.SuspendLayout()
        CType(Me.TurningFeatureChainsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FeatureSetsTab.SuspendLayout()
        CType(Me.FeatureSetsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OperationsTab.SuspendLayout()
        CType(Me.OperationsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SolidsTab.SuspendLayout()
        CType(Me.SolidsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.STLModelsTab.SuspendLayout()
        CType(Me.STLModelsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolsTab.SuspendLayout()
        CType(Me.ToolsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WorkCoordinatesTab.SuspendLayout()
        CType(Me.WorkCoordinatesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WorkPlanesTab.SuspendLayout()
        CType(Me.WorkPlanesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayersTab.SuspendLayout()
        CType(Me.LayersGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ItemDetailsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.FeaturesTab)
        Me.MainTabs.Controls.Add(Me.OperationsTab)
        Me.MainTabs.Controls.Add(Me.SolidsTab)
        Me.MainTabs.Controls.Add(Me.STLModelsTab)
        Me.MainTabs.Controls.Add(Me.ToolsTab)
        Me.MainTabs.Controls.Add(Me.WorkCoordinatesTab)
        Me.MainTabs.Controls.Add(Me.WorkPlanesTab)
        Me.MainTabs.Controls.Add(Me.LayersTab)
        resources.ApplyResources(Me.MainTabs, "MainTabs")
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.SelectedIndex = 0
        '
        'FeaturesTab
        '
        Me.FeaturesTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.FeaturesTab.Controls.Add(Me.FeatureTypeTabs)
        resources.ApplyResources(Me.FeaturesTab, "FeaturesTab")
        Me.FeaturesTab.Name = "FeaturesTab"
        Me.FeaturesTab.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ColumnsMenuItem, Me.ToolStripSeparator1, Me.CheckMenuItem, Me.CheckAllMenuItem, Me.UncheckMenuItem, Me.UncheckAllMenuItem, Me.ToolStripSeparator2, Me.HelpMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'ColumnsMenuItem
        '
        resources.ApplyResources(Me.ColumnsMenuItem, "ColumnsMenuItem")
        Me.ColumnsMenuItem.Name = "ColumnsMenuItem"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'CheckMenuItem
        '
        Me.CheckMenuItem.Name = "CheckMenuItem"
        resources.ApplyResources(Me.CheckMenuItem, "CheckMenuItem")
        '
        'CheckAllMenuItem
        '
        Me.CheckAllMenuItem.Name = "CheckAllMenuItem"
        resources.ApplyResources(Me.CheckAllMenuItem, "CheckAllMenuItem")
        '
        'UncheckMenuItem
        '
        Me.UncheckMenuItem.Name = "UncheckMenuItem"
        resources.ApplyResources(Me.UncheckMenuItem, "UncheckMenuItem")
        '
        'UncheckAllMenuItem
        '
        Me.UncheckAllMenuItem.Name = "UncheckAllMenuItem"
        resources.ApplyResources(Me.UncheckAllMenuItem, "UncheckAllMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = "HelpMenuItem"
        resources.ApplyResources(Me.HelpMenuItem, "HelpMenuItem")
        '
        'FeatureTypeTabs
        '
        Me.FeatureTypeTabs.ContextMenuStrip = Me.ContextMenuStrip1
        Me.FeatureTypeTabs.Controls.Add(Me.AllFeaturesTab)
        Me.FeatureTypeTabs.Controls.Add(Me.ChainsTab)
        Me.FeatureTypeTabs.Controls.Add(Me.DraftConicTab)
        Me.FeatureTypeTabs.Controls.Add(Me.FreeFormTab)
        Me.FeatureTypeTabs.Controls.Add(Me.HolesFeaturesTabs)
        Me.FeatureTypeTabs.Controls.Add(Me.PtopTab)
        Me.FeatureTypeTabs.Controls.Add(Me.RuledFeaturesTab)
        Me.FeatureTypeTabs.Controls.Add(Me.TurningFeatureChainsTab)
        Me.FeatureTypeTabs.Controls.Add(Me.FeatureSetsTab)
        resources.ApplyResources(Me.FeatureTypeTabs, "FeatureTypeTabs")
        Me.FeatureTypeTabs.Name = "FeatureTypeTabs"
        Me.FeatureTypeTabs.SelectedIndex = 0
        '
        'AllFeaturesTab
        '
        Me.AllFeaturesTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.AllFeaturesTab.Controls.Add(Me.FeaturesGrid)
        resources.ApplyResources(Me.AllFeaturesTab, "AllFeaturesTab")
        Me.AllFeaturesTab.Name = "AllFeaturesTab"
        Me.AllFeaturesTab.UseVisualStyleBackColor = True
        '
        'FeaturesGrid
        '
        Me.FeaturesGrid.AllowUserToAddRows = False
        Me.FeaturesGrid.AllowUserToDeleteRows = False
        Me.FeaturesGrid.AllowUserToOrderColumns = True
        Me.FeaturesGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Info
        Me.FeaturesGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.FeaturesGrid, "FeaturesGrid")
        Me.FeaturesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FeaturesGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.FeaturesGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.FeaturesGrid.Name = "FeaturesGrid"
        Me.FeaturesGrid.RowHeadersVisible = False
        Me.FeaturesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'ChainsTab
        '
        Me.ChainsTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ChainsTab.Controls.Add(Me.FeatureChainGrid)
        resources.ApplyResources(Me.ChainsTab, "ChainsTab")
        Me.ChainsTab.Name = "ChainsTab"
        Me.ChainsTab.UseVisualStyleBackColor = True
        '
        'FeatureChainGrid
        '
        Me.FeatureChainGrid.AllowUserToAddRows = False
        Me.FeatureChainGrid.AllowUserToDeleteRows = False
        Me.FeatureChainGrid.AllowUserToOrderColumns = True
        Me.FeatureChainGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.FeatureChainGrid, "FeatureChainGrid")
        Me.FeatureChainGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FeatureChainGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.FeatureChainGrid.Name = "FeatureChainGrid"
        Me.FeatureChainGrid.RowHeadersVisible = False
        Me.FeatureChainGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'DraftConicTab
        '
        Me.DraftConicTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DraftConicTab.Controls.Add(Me.DraftConicGrid)
        resources.ApplyResources(Me.DraftConicTab, "DraftConicTab")
        Me.DraftConicTab.Name = "DraftConicTab"
        Me.DraftConicTab.UseVisualStyleBackColor = True
        '
        'DraftConicGrid
        '
        Me.DraftConicGrid.AllowUserToAddRows = False
        Me.DraftConicGrid.AllowUserToDeleteRows = False
        Me.DraftConicGrid.AllowUserToOrderColumns = True
        Me.DraftConicGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.DraftConicGrid, "DraftConicGrid")
        Me.DraftConicGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DraftConicGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DraftConicGrid.Name = "DraftConicGrid"
        Me.DraftConicGrid.RowHeadersVisible = False
        Me.DraftConicGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'FreeFormTab
        '
        Me.FreeFormTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.FreeFormTab.Controls.Add(Me.FreeFormFeatureGrid)
        resources.ApplyResources(Me.FreeFormTab, "FreeFormTab")
        Me.FreeFormTab.Name = "FreeFormTab"
        Me.FreeFormTab.UseVisualStyleBackColor = True
        '
        'FreeFormFeatureGrid
        '
        Me.FreeFormFeatureGrid.AllowUserToAddRows = False
        Me.FreeFormFeatureGrid.AllowUserToDeleteRows = False
        Me.FreeFormFeatureGrid.AllowUserToOrderColumns = True
        Me.FreeFormFeatureGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.FreeFormFeatureGrid, "FreeFormFeatureGrid")
        Me.FreeFormFeatureGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FreeFormFeatureGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.FreeFormFeatureGrid.Name = "FreeFormFeatureGrid"
        Me.FreeFormFeatureGrid.RowHeadersVisible = False
        Me.FreeFormFeatureGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'HolesFeaturesTabs
        '
        Me.HolesFeaturesTabs.Controls.Add(Me.HolesFeaturesGrid)
        resources.ApplyResources(Me.HolesFeaturesTabs, "HolesFeaturesTabs")
        Me.HolesFeaturesTabs.Name = "HolesFeaturesTabs"
        Me.HolesFeaturesTabs.UseVisualStyleBackColor = True
        '
        'HolesFeaturesGrid
        '
        Me.HolesFeaturesGrid.AllowUserToAddRows = False
        Me.HolesFeaturesGrid.AllowUserToDeleteRows = False
        Me.HolesFeaturesGrid.AllowUserToOrderColumns = True
        Me.HolesFeaturesGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.HolesFeaturesGrid, "HolesFeaturesGrid")
        Me.HolesFeaturesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.HolesFeaturesGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.HolesFeaturesGrid.Name = "HolesFeaturesGrid"
        Me.HolesFeaturesGrid.RowHeadersVisible = False
        Me.HolesFeaturesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'PtopTab
        '
        Me.PtopTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.PtopTab.Controls.Add(Me.FeaturePtopGrid)
        resources.ApplyResources(Me.PtopTab, "PtopTab")
        Me.PtopTab.Name = "PtopTab"
        Me.PtopTab.UseVisualStyleBackColor = True
        '
        'FeaturePtopGrid
        '
        Me.FeaturePtopGrid.AllowUserToAddRows = False
        Me.FeaturePtopGrid.AllowUserToDeleteRows = False
        Me.FeaturePtopGrid.AllowUserToOrderColumns = True
        Me.FeaturePtopGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.FeaturePtopGrid, "FeaturePtopGrid")
        Me.FeaturePtopGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FeaturePtopGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.FeaturePtopGrid.Name = "FeaturePtopGrid"
        Me.FeaturePtopGrid.RowHeadersVisible = False
        Me.FeaturePtopGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'RuledFeaturesTab
        '
        Me.RuledFeaturesTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.RuledFeaturesTab.Controls.Add(Me.RuledFeatureGrid)
        resources.ApplyResources(Me.RuledFeaturesTab, "RuledFeaturesTab")
        Me.RuledFeaturesTab.Name = "RuledFeaturesTab"
        Me.RuledFeaturesTab.UseVisualStyleBackColor = True
        '
        'RuledFeatureGrid
        '
        Me.RuledFeatureGrid.AllowUserToAddRows = False
        Me.RuledFeatureGrid.AllowUserToDeleteRows = False
        Me.RuledFeatureGrid.AllowUserToOrderColumns = True
        Me.RuledFeatureGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.RuledFeatureGrid, "RuledFeatureGrid")
        Me.RuledFeatureGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RuledFeatureGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.RuledFeatureGrid.Name = "RuledFeatureGrid"
        Me.RuledFeatureGrid.RowHeadersVisible = False
        Me.RuledFeatureGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'TurningFeatureChainsTab
        '
        Me.TurningFeatureChainsTab.Controls.Add(Me.TurningFeatureChainsGrid)
        resources.ApplyResources(Me.TurningFeatureChainsTab, "TurningFeatureChainsTab")
        Me.TurningFeatureChainsTab.Name = "TurningFeatureChainsTab"
        Me.TurningFeatureChainsTab.UseVisualStyleBackColor = True
        '
        'TurningFeatureChainsGrid
        '
        Me.TurningFeatureChainsGrid.AllowUserToAddRows = False
        Me.TurningFeatureChainsGrid.AllowUserToDeleteRows = False
        Me.TurningFeatureChainsGrid.AllowUserToOrderColumns = True
        Me.TurningFeatureChainsGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.TurningFeatureChainsGrid, "TurningFeatureChainsGrid")
        Me.TurningFeatureChainsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TurningFeatureChainsGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TurningFeatureChainsGrid.Name = "TurningFeatureChainsGrid"
        Me.TurningFeatureChainsGrid.RowHeadersVisible = False
        Me.TurningFeatureChainsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'FeatureSetsTab
        '
        Me.FeatureSetsTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.FeatureSetsTab.Controls.Add(Me.FeatureSetsGrid)
        resources.ApplyResources(Me.FeatureSetsTab, "FeatureSetsTab")
        Me.FeatureSetsTab.Name = "FeatureSetsTab"
        Me.FeatureSetsTab.UseVisualStyleBackColor = True
        '
        'FeatureSetsGrid
        '
        Me.FeatureSetsGrid.AllowUserToAddRows = False
        Me.FeatureSetsGrid.AllowUserToDeleteRows = False
        Me.FeatureSetsGrid.AllowUserToOrderColumns = True
        Me.FeatureSetsGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.FeatureSetsGrid, "FeatureSetsGrid")
        Me.FeatureSetsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FeatureSetsGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.FeatureSetsGrid.Name = "FeatureSetsGrid"
        Me.FeatureSetsGrid.RowHeadersVisible = False
        Me.FeatureSetsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'OperationsTab
        '
        Me.OperationsTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.OperationsTab.Controls.Add(Me.OperationsGrid)
        resources.ApplyResources(Me.OperationsTab, "OperationsTab")
        Me.OperationsTab.Name = "OperationsTab"
        Me.OperationsTab.UseVisualStyleBackColor = True
        '
        'OperationsGrid
        '
        Me.OperationsGrid.AllowUserToAddRows = False
        Me.OperationsGrid.AllowUserToDeleteRows = False
        Me.OperationsGrid.AllowUserToOrderColumns = True
        Me.OperationsGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.OperationsGrid, "OperationsGrid")
        Me.OperationsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.OperationsGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.OperationsGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.OperationsGrid.Name = "OperationsGrid"
        Me.OperationsGrid.RowHeadersVisible = False
        Me.OperationsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'SolidsTab
        '
        Me.SolidsTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.SolidsTab.Controls.Add(Me.SolidsGrid)
        resources.ApplyResources(Me.SolidsTab, "SolidsTab")
        Me.SolidsTab.Name = "SolidsTab"
        Me.SolidsTab.UseVisualStyleBackColor = True
        '
        'SolidsGrid
        '
        Me.SolidsGrid.AllowUserToAddRows = False
        Me.SolidsGrid.AllowUserToDeleteRows = False
        Me.SolidsGrid.AllowUserToOrderColumns = True
        Me.SolidsGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.SolidsGrid, "SolidsGrid")
        Me.SolidsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SolidsGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.SolidsGrid.Name = "SolidsGrid"
        Me.SolidsGrid.RowHeadersVisible = False
        Me.SolidsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'STLModelsTab
        '
        Me.STLModelsTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.STLModelsTab.Controls.Add(Me.STLModelsGrid)
        resources.ApplyResources(Me.STLModelsTab, "STLModelsTab")
        Me.STLModelsTab.Name = "STLModelsTab"
        Me.STLModelsTab.UseVisualStyleBackColor = True
        '
        'STLModelsGrid
        '
        Me.STLModelsGrid.AllowUserToAddRows = False
        Me.STLModelsGrid.AllowUserToDeleteRows = False
        Me.STLModelsGrid.AllowUserToOrderColumns = True
        Me.STLModelsGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.STLModelsGrid, "STLModelsGrid")
        Me.STLModelsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.STLModelsGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.STLModelsGrid.Name = "STLModelsGrid"
        Me.STLModelsGrid.RowHeadersVisible = False
        Me.STLModelsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'ToolsTab
        '
        Me.ToolsTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ToolsTab.Controls.Add(Me.ToolsGrid)
        resources.ApplyResources(Me.ToolsTab, "ToolsTab")
        Me.ToolsTab.Name = "ToolsTab"
        Me.ToolsTab.UseVisualStyleBackColor = True
        '
        'ToolsGrid
        '
        Me.ToolsGrid.AllowUserToAddRows = False
        Me.ToolsGrid.AllowUserToDeleteRows = False
        Me.ToolsGrid.AllowUserToOrderColumns = True
        Me.ToolsGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.ToolsGrid, "ToolsGrid")
        Me.ToolsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ToolsGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ToolsGrid.Name = "ToolsGrid"
        Me.ToolsGrid.RowHeadersVisible = False
        Me.ToolsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'WorkCoordinatesTab
        '
        Me.WorkCoordinatesTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.WorkCoordinatesTab.Controls.Add(Me.WorkCoordinatesGrid)
        resources.ApplyResources(Me.WorkCoordinatesTab, "WorkCoordinatesTab")
        Me.WorkCoordinatesTab.Name = "WorkCoordinatesTab"
        Me.WorkCoordinatesTab.UseVisualStyleBackColor = True
        '
        'WorkCoordinatesGrid
        '
        Me.WorkCoordinatesGrid.AllowUserToAddRows = False
        Me.WorkCoordinatesGrid.AllowUserToDeleteRows = False
        Me.WorkCoordinatesGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.WorkCoordinatesGrid, "WorkCoordinatesGrid")
        Me.WorkCoordinatesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.WorkCoordinatesGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.WorkCoordinatesGrid.Name = "WorkCoordinatesGrid"
        Me.WorkCoordinatesGrid.RowHeadersVisible = False
        Me.WorkCoordinatesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'WorkPlanesTab
        '
        Me.WorkPlanesTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.WorkPlanesTab.Controls.Add(Me.WorkPlanesGrid)
        resources.ApplyResources(Me.WorkPlanesTab, "WorkPlanesTab")
        Me.WorkPlanesTab.Name = "WorkPlanesTab"
        Me.WorkPlanesTab.UseVisualStyleBackColor = True
        '
        'WorkPlanesGrid
        '
        Me.WorkPlanesGrid.AllowUserToAddRows = False
        Me.WorkPlanesGrid.AllowUserToDeleteRows = False
        Me.WorkPlanesGrid.AllowUserToOrderColumns = True
        Me.WorkPlanesGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.WorkPlanesGrid, "WorkPlanesGrid")
        Me.WorkPlanesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.WorkPlanesGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.WorkPlanesGrid.Name = "WorkPlanesGrid"
        Me.WorkPlanesGrid.RowHeadersVisible = False
        Me.WorkPlanesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'LayersTab
        '
        Me.LayersTab.ContextMenuStrip = Me.ContextMenuStrip1
        Me.LayersTab.Controls.Add(Me.LayersGrid)
        resources.ApplyResources(Me.LayersTab, "LayersTab")
        Me.LayersTab.Name = "LayersTab"
        Me.LayersTab.UseVisualStyleBackColor = True
        '
        'LayersGrid
        '
        Me.LayersGrid.AllowUserToAddRows = False
        Me.LayersGrid.AllowUserToDeleteRows = False
        Me.LayersGrid.AllowUserToOrderColumns = True
        Me.LayersGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.LayersGrid, "LayersGrid")
        Me.LayersGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LayersGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.LayersGrid.Name = "LayersGrid"
        Me.LayersGrid.RowHeadersVisible = False
        Me.LayersGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.MainTabs)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ItemDetailsGroup)
        '
        'ItemDetailsGroup
        '
        resources.ApplyResources(Me.ItemDetailsGroup, "ItemDetailsGroup")
        Me.ItemDetailsGroup.Controls.Add(Me.ItemDetailsGrid)
        Me.ItemDetailsGroup.Name = "ItemDetailsGroup"
        Me.ItemDetailsGroup.TabStop = False
        '
        'ItemDetailsGrid
        '
        resources.ApplyResources(Me.ItemDetailsGrid, "ItemDetailsGrid")
        Me.ItemDetailsGrid.LineColor = System.Drawing.SystemColors.Control
        Me.ItemDetailsGrid.Name = "ItemDetailsGrid"
        Me.ItemDetailsGrid.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.ItemDetailsGrid.ToolbarVisible = False
        '
        'eMergeDetails
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "eMergeDetails"
        Me.ShowInTaskbar = False
        Me.MainTabs.ResumeLayout(False)
        Me.FeaturesTab.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.FeatureTypeTabs.ResumeLayout(False)
        Me.AllFeaturesTab.ResumeLayout(False)
        CType(Me.FeaturesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ChainsTab.ResumeLayout(False)
        CType(Me.FeatureChainGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DraftConicTab.ResumeLayout(False)
        CType(Me.DraftConicGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FreeFormTab.ResumeLayout(False)
        CType(Me.FreeFormFeatureGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HolesFeaturesTabs.ResumeLayout(False)
        CType(Me.HolesFeaturesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PtopTab.ResumeLayout(False)
        CType(Me.FeaturePtopGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RuledFeaturesTab.ResumeLayout(False)
        CType(Me.RuledFeatureGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TurningFeatureChainsTab.ResumeLayout(False)
        CType(Me.TurningFeatureChainsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FeatureSetsTab.ResumeLayout(False)
        CType(Me.FeatureSetsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OperationsTab.ResumeLayout(False)
        CType(Me.OperationsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SolidsTab.ResumeLayout(False)
        CType(Me.SolidsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.STLModelsTab.ResumeLayout(False)
        CType(Me.STLModelsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolsTab.ResumeLayout(False)
        CType(Me.ToolsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WorkCoordinatesTab.ResumeLayout(False)
        CType(Me.WorkCoordinatesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WorkPlanesTab.ResumeLayout(False)
        CType(Me.WorkPlanesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayersTab.ResumeLayout(False)
        CType(Me.LayersGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ItemDetailsGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents OperationsTab As System.Windows.Forms.TabPage
    Friend WithEvents FeaturesTab As System.Windows.Forms.TabPage
    Friend WithEvents LayersTab As System.Windows.Forms.TabPage
    Friend WithEvents WorkCoordinatesTab As System.Windows.Forms.TabPage
    Friend WithEvents WorkPlanesTab As System.Windows.Forms.TabPage
    Friend WithEvents OperationsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents FeatureTypeTabs As System.Windows.Forms.TabControl
    Friend WithEvents AllFeaturesTab As System.Windows.Forms.TabPage
    Friend WithEvents DraftConicTab As System.Windows.Forms.TabPage
    Friend WithEvents ChainsTab As System.Windows.Forms.TabPage
    Friend WithEvents FreeFormTab As System.Windows.Forms.TabPage
    Friend WithEvents PtopTab As System.Windows.Forms.TabPage
    Friend WithEvents RuledFeaturesTab As System.Windows.Forms.TabPage
    Friend WithEvents FeatureSetsTab As System.Windows.Forms.TabPage
    Friend WithEvents SolidsTab As System.Windows.Forms.TabPage
    Friend WithEvents FeaturesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SolidsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents LayersGrid As System.Windows.Forms.DataGridView
    Friend WithEvents WorkCoordinatesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents WorkPlanesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents FeatureChainGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DraftConicGrid As System.Windows.Forms.DataGridView
    Friend WithEvents FreeFormFeatureGrid As System.Windows.Forms.DataGridView
    Friend WithEvents FeaturePtopGrid As System.Windows.Forms.DataGridView
    Friend WithEvents RuledFeatureGrid As System.Windows.Forms.DataGridView
    Friend WithEvents FeatureSetsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ToolsTab As System.Windows.Forms.TabPage
    Friend WithEvents ToolsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ItemDetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ItemDetailsGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents STLModelsTab As System.Windows.Forms.TabPage
    Friend WithEvents STLModelsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ColumnsMenuItem As ToolStripMenuItem
    Friend WithEvents CheckMenuItem As ToolStripMenuItem
    Friend WithEvents UncheckMenuItem As ToolStripMenuItem
    Friend WithEvents CheckAllMenuItem As ToolStripMenuItem
    Friend WithEvents UncheckAllMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HolesFeaturesTabs As System.Windows.Forms.TabPage
    Friend WithEvents TurningFeatureChainsTab As System.Windows.Forms.TabPage
    Friend WithEvents HolesFeaturesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TurningFeatureChainsGrid As System.Windows.Forms.DataGridView
End Class
