Namespace CallaNia.EspritAddIns.SolidProperties
Partial Class SolidPropertiesControl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SolidPropertiesControl))
        Me.MainTabControl = New System.Windows.Forms.TabControl
        Me.ExploreTabPage = New System.Windows.Forms.TabPage
        Me.LayoutExploreTab = New System.Windows.Forms.TableLayoutPanel
        Me.ExploreDetailsGroup = New System.Windows.Forms.GroupBox
        Me.ExploreDetailsGrid = New System.Windows.Forms.PropertyGrid
        Me.AnalysisTabPage = New System.Windows.Forms.TabPage
        Me.LayoutAnalysisTab = New System.Windows.Forms.TableLayoutPanel
        Me.SmashNormalsButton = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.CurvatureGridGroup = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.SmashCurvesCheckBox = New System.Windows.Forms.CheckBox
        Me.CurvatureUVButton = New System.Windows.Forms.Button
        Me.CurvatureUButton = New System.Windows.Forms.Button
        Me.CurvatureVButton = New System.Windows.Forms.Button
        Me.SmashGridButton = New System.Windows.Forms.Button
        Me.VIncrementTextBox2 = New System.Windows.Forms.TextBox
        Me.CurvaturePropertiesGroup = New System.Windows.Forms.GroupBox
        Me.CurvatureProperties = New System.Windows.Forms.PropertyGrid
        Me.UIncrementTextBox2 = New System.Windows.Forms.TextBox
        Me.LayoutAnalysisFaceSelection = New System.Windows.Forms.TableLayoutPanel
        Me.AnalysisFaceLabel = New System.Windows.Forms.Label
        Me.AnalysisFaceSelector = New System.Windows.Forms.ComboBox
        Me.DisplayNormalsCheckBox = New System.Windows.Forms.CheckBox
        Me.DisplayGridCheckBox = New System.Windows.Forms.CheckBox
        Me.EvaluateTabPage = New System.Windows.Forms.TabPage
        Me.LayoutEvaluateTab = New System.Windows.Forms.TableLayoutPanel
        Me.EvaluateUGroup = New System.Windows.Forms.GroupBox
        Me.LayoutEvaluateFaceU = New System.Windows.Forms.TableLayoutPanel
        Me.UPercent = New System.Windows.Forms.NumericUpDown
        Me.UIncrementTextBox1 = New System.Windows.Forms.TextBox
        Me.EvaluateVGroup = New System.Windows.Forms.GroupBox
        Me.LayoutEvaluateFaceV = New System.Windows.Forms.TableLayoutPanel
        Me.VPercent = New System.Windows.Forms.NumericUpDown
        Me.VIncrementTextBox1 = New System.Windows.Forms.TextBox
        Me.EvaluateDetailsGroup = New System.Windows.Forms.GroupBox
        Me.EvaluateDetailsGrid = New System.Windows.Forms.PropertyGrid
        Me.LayoutEvaluateFaceSelection = New System.Windows.Forms.TableLayoutPanel
        Me.EvaluateFaceLabel = New System.Windows.Forms.Label
        Me.EvaluateFaceSelector = New System.Windows.Forms.ComboBox
        Me.FaceColorsTabPage = New System.Windows.Forms.TabPage
        Me.LayoutFaceColorsTab = New System.Windows.Forms.TableLayoutPanel
        Me.MainControlContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAlignParentSolidToActivePlane = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCenterAxis = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCenterAxisCreateFeature = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCenterAxisCreatePlane = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCenterAxisCreatePlaneWorkPlaneOnly = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCenterAxisCreatePlaneWithViewPlane = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCenterAxisSmash = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateBoundingBoxMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateBoundingSolidMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateFacingFeaturesMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCreateFacingFeaturesAllSides = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCreateFacingFeaturesAllExcepBottom = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCreateFacingFeaturesTopOnly = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCreateWallFeature = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWithPlaneRotatedAboutX = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWithPlaneRotatedAboutY = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSmash = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator0 = New System.Windows.Forms.ToolStripSeparator
        Me.CreatePlaneMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WorkPlaneOnlyMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WithViewPlaneMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GoToUVMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GoToUV_0_0 = New System.Windows.Forms.ToolStripMenuItem
        Me.GoToUV_0_100 = New System.Windows.Forms.ToolStripMenuItem
        Me.GoToUV_50_50 = New System.Windows.Forms.ToolStripMenuItem
        Me.GoToUV_100_0 = New System.Windows.Forms.ToolStripMenuItem
        Me.GoToUV_100_100 = New System.Windows.Forms.ToolStripMenuItem
        Me.GridDirectionMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UGridDirectionMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VGridDirectionMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UVGridDirectionMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.GroupSelectedMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.CenterViewMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FitViewMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FaceColorsBodySelectionGroup = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.FaceColorsBodySelector = New System.Windows.Forms.ComboBox
        Me.OptionFaceColorsOnBody = New System.Windows.Forms.RadioButton
        Me.OptionFaceColorsAllVisibleBodies = New System.Windows.Forms.RadioButton
        Me.FaceColorsGrid = New System.Windows.Forms.DataGridView
        Me.FaceTypesTabPage = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.LayoutFaceTypesTab = New System.Windows.Forms.TableLayoutPanel
        Me.Label7 = New System.Windows.Forms.Label
        Me.FaceTypeSelector = New System.Windows.Forms.ComboBox
        Me.FaceTypesBodySelectionGroup = New System.Windows.Forms.GroupBox
        Me.LayoutFaceTypesBodySelection = New System.Windows.Forms.TableLayoutPanel
        Me.FaceTypesBodySelector = New System.Windows.Forms.ComboBox
        Me.OptionOnBody = New System.Windows.Forms.RadioButton
        Me.OptionAllVisibleBodies = New System.Windows.Forms.RadioButton
        Me.FaceTypesMatchingFacesGroup = New System.Windows.Forms.GroupBox
        Me.FaceTypeMatchingFaces = New System.Windows.Forms.ListBox
        Me.FaceTypesFaceDetailsGroup = New System.Windows.Forms.GroupBox
        Me.FaceTypesFaceProperties = New System.Windows.Forms.PropertyGrid
        Me.BodiesTabPage = New System.Windows.Forms.TabPage
        Me.LayoutBodiesTab = New System.Windows.Forms.TableLayoutPanel
        Me.BodyTypesGroup = New System.Windows.Forms.GroupBox
        Me.BodyTypesGrid = New System.Windows.Forms.DataGridView
        Me.BodyDetailsGroup = New System.Windows.Forms.GroupBox
        Me.BodyDetailsGrid = New System.Windows.Forms.PropertyGrid
        Me.AlignTabPage = New System.Windows.Forms.TabPage
        Me.ItemBrowserDialogContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.MainTabControl.SuspendLayout()
        Me.ExploreTabPage.SuspendLayout()
        Me.LayoutExploreTab.SuspendLayout()
        Me.ExploreDetailsGroup.SuspendLayout()
        Me.AnalysisTabPage.SuspendLayout()
        Me.LayoutAnalysisTab.SuspendLayout()
        Me.CurvatureGridGroup.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.CurvaturePropertiesGroup.SuspendLayout()
        Me.LayoutAnalysisFaceSelection.SuspendLayout()
        Me.EvaluateTabPage.SuspendLayout()
        Me.LayoutEvaluateTab.SuspendLayout()
        Me.EvaluateUGroup.SuspendLayout()
        Me.LayoutEvaluateFaceU.SuspendLayout()
        CType(Me.UPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EvaluateVGroup.SuspendLayout()
        Me.LayoutEvaluateFaceV.SuspendLayout()
        CType(Me.VPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EvaluateDetailsGroup.SuspendLayout()
        Me.LayoutEvaluateFaceSelection.SuspendLayout()
        Me.FaceColorsTabPage.SuspendLayout()
        Me.LayoutFaceColorsTab.SuspendLayout()
        Me.MainControlContextMenu.SuspendLayout()
        Me.FaceColorsBodySelectionGroup.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.FaceColorsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FaceTypesTabPage.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.LayoutFaceTypesTab.SuspendLayout()
        Me.FaceTypesBodySelectionGroup.SuspendLayout()
        Me.LayoutFaceTypesBodySelection.SuspendLayout()
        Me.FaceTypesMatchingFacesGroup.SuspendLayout()
        Me.FaceTypesFaceDetailsGroup.SuspendLayout()
        Me.BodiesTabPage.SuspendLayout()
        Me.LayoutBodiesTab.SuspendLayout()
        Me.BodyTypesGroup.SuspendLayout()
        CType(Me.BodyTypesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BodyDetailsGroup.SuspendLayout()
        Me.ItemBrowserDialogContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.ExploreTabPage)
        Me.MainTabControl.Controls.Add(Me.AnalysisTabPage)
        Me.MainTabControl.Controls.Add(Me.EvaluateTabPage)
        Me.MainTabControl.Controls.Add(Me.FaceColorsTabPage)
        Me.MainTabControl.Controls.Add(Me.FaceTypesTabPage)
        Me.MainTabControl.Controls.Add(Me.BodiesTabPage)
        Me.MainTabControl.Controls.Add(Me.AlignTabPage)
        resources.ApplyResources(Me.MainTabControl, "MainTabControl")
        Me.MainTabControl.HotTrack = True
        Me.MainTabControl.Multiline = True
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        '
        'ExploreTabPage
        '
        Me.ExploreTabPage.Controls.Add(Me.LayoutExploreTab)
        resources.ApplyResources(Me.ExploreTabPage, "ExploreTabPage")
        Me.ExploreTabPage.Name = "ExploreTabPage"
        Me.ExploreTabPage.UseVisualStyleBackColor = True
        '
        'LayoutExploreTab
        '
        resources.ApplyResources(Me.LayoutExploreTab, "LayoutExploreTab")
        Me.LayoutExploreTab.Controls.Add(Me.ExploreDetailsGroup, 0, 0)
        Me.LayoutExploreTab.Name = "LayoutExploreTab"
        Me.LayoutExploreTab.SetColumnSpan(Me.ExploreDetailsGroup, 2)
        '
        'ExploreDetailsGroup
        '
        Me.ExploreDetailsGroup.Controls.Add(Me.ExploreDetailsGrid)
        resources.ApplyResources(Me.ExploreDetailsGroup, "ExploreDetailsGroup")
        Me.ExploreDetailsGroup.Name = "ExploreDetailsGroup"
        Me.ExploreDetailsGroup.TabStop = False
        '
        'ExploreDetailsGrid
        '
        resources.ApplyResources(Me.ExploreDetailsGrid, "ExploreDetailsGrid")
        Me.ExploreDetailsGrid.LineColor = System.Drawing.SystemColors.Control
        Me.ExploreDetailsGrid.Name = "ExploreDetailsGrid"
        Me.ExploreDetailsGrid.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.ExploreDetailsGrid.TabStop = False
        Me.ExploreDetailsGrid.ToolbarVisible = False
        '
        'AnalysisTabPage
        '
        Me.AnalysisTabPage.Controls.Add(Me.LayoutAnalysisTab)
        resources.ApplyResources(Me.AnalysisTabPage, "AnalysisTabPage")
        Me.AnalysisTabPage.Name = "AnalysisTabPage"
        Me.AnalysisTabPage.UseVisualStyleBackColor = True
        '
        'LayoutAnalysisTab
        '
        resources.ApplyResources(Me.LayoutAnalysisTab, "LayoutAnalysisTab")
        Me.LayoutAnalysisTab.Controls.Add(Me.SmashNormalsButton, 1, 3)
        Me.LayoutAnalysisTab.Controls.Add(Me.Label9, 0, 1)
        Me.LayoutAnalysisTab.Controls.Add(Me.CurvatureGridGroup, 0, 4)
        Me.LayoutAnalysisTab.Controls.Add(Me.SmashGridButton, 1, 2)
        Me.LayoutAnalysisTab.Controls.Add(Me.VIncrementTextBox2, 2, 1)
        Me.LayoutAnalysisTab.Controls.Add(Me.CurvaturePropertiesGroup, 0, 5)
        Me.LayoutAnalysisTab.Controls.Add(Me.UIncrementTextBox2, 1, 1)
        Me.LayoutAnalysisTab.Controls.Add(Me.LayoutAnalysisFaceSelection, 0, 0)
        Me.LayoutAnalysisTab.Controls.Add(Me.DisplayNormalsCheckBox, 0, 3)
        Me.LayoutAnalysisTab.Controls.Add(Me.DisplayGridCheckBox, 0, 2)
        Me.LayoutAnalysisTab.Name = "LayoutAnalysisTab"
        '
        'SmashNormalsButton
        '
        resources.ApplyResources(Me.SmashNormalsButton, "SmashNormalsButton")
        Me.LayoutAnalysisTab.SetColumnSpan(Me.SmashNormalsButton, 2)
        Me.SmashNormalsButton.Name = "SmashNormalsButton"
        Me.SmashNormalsButton.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'CurvatureGridGroup
        '
        resources.ApplyResources(Me.CurvatureGridGroup, "CurvatureGridGroup")
        Me.LayoutAnalysisTab.SetColumnSpan(Me.CurvatureGridGroup, 3)
        Me.CurvatureGridGroup.Controls.Add(Me.TableLayoutPanel2)
        Me.CurvatureGridGroup.Name = "CurvatureGridGroup"
        Me.CurvatureGridGroup.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.SmashCurvesCheckBox, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.CurvatureUVButton, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.CurvatureUButton, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.CurvatureVButton, 2, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'SmashCurvesCheckBox
        '
        resources.ApplyResources(Me.SmashCurvesCheckBox, "SmashCurvesCheckBox")
        Me.SmashCurvesCheckBox.Name = "SmashCurvesCheckBox"
        Me.SmashCurvesCheckBox.UseVisualStyleBackColor = True
        '
        'CurvatureUVButton
        '
        resources.ApplyResources(Me.CurvatureUVButton, "CurvatureUVButton")
        Me.CurvatureUVButton.Name = "CurvatureUVButton"
        Me.CurvatureUVButton.UseVisualStyleBackColor = True
        '
        'CurvatureUButton
        '
        resources.ApplyResources(Me.CurvatureUButton, "CurvatureUButton")
        Me.CurvatureUButton.Name = "CurvatureUButton"
        Me.CurvatureUButton.UseVisualStyleBackColor = True
        '
        'CurvatureVButton
        '
        resources.ApplyResources(Me.CurvatureVButton, "CurvatureVButton")
        Me.CurvatureVButton.Name = "CurvatureVButton"
        Me.CurvatureVButton.UseVisualStyleBackColor = True
        '
        'SmashGridButton
        '
        resources.ApplyResources(Me.SmashGridButton, "SmashGridButton")
        Me.LayoutAnalysisTab.SetColumnSpan(Me.SmashGridButton, 2)
        Me.SmashGridButton.Name = "SmashGridButton"
        Me.SmashGridButton.UseVisualStyleBackColor = True
        '
        'VIncrementTextBox2
        '
        resources.ApplyResources(Me.VIncrementTextBox2, "VIncrementTextBox2")
        Me.VIncrementTextBox2.Name = "VIncrementTextBox2"
        '
        'CurvaturePropertiesGroup
        '
        Me.LayoutAnalysisTab.SetColumnSpan(Me.CurvaturePropertiesGroup, 3)
        Me.CurvaturePropertiesGroup.Controls.Add(Me.CurvatureProperties)
        resources.ApplyResources(Me.CurvaturePropertiesGroup, "CurvaturePropertiesGroup")
        Me.CurvaturePropertiesGroup.Name = "CurvaturePropertiesGroup"
        Me.CurvaturePropertiesGroup.TabStop = False
        '
        'CurvatureProperties
        '
        resources.ApplyResources(Me.CurvatureProperties, "CurvatureProperties")
        Me.CurvatureProperties.LineColor = System.Drawing.SystemColors.Control
        Me.CurvatureProperties.Name = "CurvatureProperties"
        Me.CurvatureProperties.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.CurvatureProperties.TabStop = False
        Me.CurvatureProperties.ToolbarVisible = False
        '
        'UIncrementTextBox2
        '
        resources.ApplyResources(Me.UIncrementTextBox2, "UIncrementTextBox2")
        Me.UIncrementTextBox2.Name = "UIncrementTextBox2"
        '
        'LayoutAnalysisFaceSelection
        '
        resources.ApplyResources(Me.LayoutAnalysisFaceSelection, "LayoutAnalysisFaceSelection")
        Me.LayoutAnalysisTab.SetColumnSpan(Me.LayoutAnalysisFaceSelection, 3)
        Me.LayoutAnalysisFaceSelection.Controls.Add(Me.AnalysisFaceLabel, 0, 0)
        Me.LayoutAnalysisFaceSelection.Controls.Add(Me.AnalysisFaceSelector, 1, 0)
        Me.LayoutAnalysisFaceSelection.Name = "LayoutAnalysisFaceSelection"
        '
        'AnalysisFaceLabel
        '
        resources.ApplyResources(Me.AnalysisFaceLabel, "AnalysisFaceLabel")
        Me.AnalysisFaceLabel.Name = "AnalysisFaceLabel"
        '
        'AnalysisFaceSelector
        '
        resources.ApplyResources(Me.AnalysisFaceSelector, "AnalysisFaceSelector")
        Me.AnalysisFaceSelector.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.AnalysisFaceSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AnalysisFaceSelector.FormattingEnabled = True
        Me.AnalysisFaceSelector.Name = "AnalysisFaceSelector"
        '
        'DisplayNormalsCheckBox
        '
        resources.ApplyResources(Me.DisplayNormalsCheckBox, "DisplayNormalsCheckBox")
        Me.DisplayNormalsCheckBox.Name = "DisplayNormalsCheckBox"
        Me.DisplayNormalsCheckBox.UseVisualStyleBackColor = True
        '
        'DisplayGridCheckBox
        '
        resources.ApplyResources(Me.DisplayGridCheckBox, "DisplayGridCheckBox")
        Me.DisplayGridCheckBox.Name = "DisplayGridCheckBox"
        Me.DisplayGridCheckBox.UseVisualStyleBackColor = True
        '
        'EvaluateTabPage
        '
        Me.EvaluateTabPage.Controls.Add(Me.LayoutEvaluateTab)
        resources.ApplyResources(Me.EvaluateTabPage, "EvaluateTabPage")
        Me.EvaluateTabPage.Name = "EvaluateTabPage"
        Me.EvaluateTabPage.UseVisualStyleBackColor = True
        '
        'LayoutEvaluateTab
        '
        resources.ApplyResources(Me.LayoutEvaluateTab, "LayoutEvaluateTab")
        Me.LayoutEvaluateTab.Controls.Add(Me.EvaluateUGroup, 0, 1)
        Me.LayoutEvaluateTab.Controls.Add(Me.EvaluateVGroup, 1, 1)
        Me.LayoutEvaluateTab.Controls.Add(Me.EvaluateDetailsGroup, 0, 2)
        Me.LayoutEvaluateTab.Controls.Add(Me.LayoutEvaluateFaceSelection, 0, 0)
        Me.LayoutEvaluateTab.Name = "LayoutEvaluateTab"
        '
        'EvaluateUGroup
        '
        resources.ApplyResources(Me.EvaluateUGroup, "EvaluateUGroup")
        Me.EvaluateUGroup.Controls.Add(Me.LayoutEvaluateFaceU)
        Me.EvaluateUGroup.Name = "EvaluateUGroup"
        Me.EvaluateUGroup.TabStop = False
        '
        'LayoutEvaluateFaceU
        '
        resources.ApplyResources(Me.LayoutEvaluateFaceU, "LayoutEvaluateFaceU")
        Me.LayoutEvaluateFaceU.Controls.Add(Me.UPercent, 1, 0)
        Me.LayoutEvaluateFaceU.Controls.Add(Me.UIncrementTextBox1, 0, 0)
        Me.LayoutEvaluateFaceU.Name = "LayoutEvaluateFaceU"
        '
        'UPercent
        '
        resources.ApplyResources(Me.UPercent, "UPercent")
        Me.UPercent.Name = "UPercent"
        '
        'UIncrementTextBox1
        '
        resources.ApplyResources(Me.UIncrementTextBox1, "UIncrementTextBox1")
        Me.UIncrementTextBox1.Name = "UIncrementTextBox1"
        '
        'EvaluateVGroup
        '
        resources.ApplyResources(Me.EvaluateVGroup, "EvaluateVGroup")
        Me.EvaluateVGroup.Controls.Add(Me.LayoutEvaluateFaceV)
        Me.EvaluateVGroup.Name = "EvaluateVGroup"
        Me.EvaluateVGroup.TabStop = False
        '
        'LayoutEvaluateFaceV
        '
        resources.ApplyResources(Me.LayoutEvaluateFaceV, "LayoutEvaluateFaceV")
        Me.LayoutEvaluateFaceV.Controls.Add(Me.VPercent, 1, 0)
        Me.LayoutEvaluateFaceV.Controls.Add(Me.VIncrementTextBox1, 0, 0)
        Me.LayoutEvaluateFaceV.Name = "LayoutEvaluateFaceV"
        '
        'VPercent
        '
        resources.ApplyResources(Me.VPercent, "VPercent")
        Me.VPercent.Name = "VPercent"
        '
        'VIncrementTextBox1
        '
        resources.ApplyResources(Me.VIncrementTextBox1, "VIncrementTextBox1")
        Me.VIncrementTextBox1.Name = "VIncrementTextBox1"
        '
        'EvaluateDetailsGroup
        '
        Me.LayoutEvaluateTab.SetColumnSpan(Me.EvaluateDetailsGroup, 2)
        Me.EvaluateDetailsGroup.Controls.Add(Me.EvaluateDetailsGrid)
        resources.ApplyResources(Me.EvaluateDetailsGroup, "EvaluateDetailsGroup")
        Me.EvaluateDetailsGroup.Name = "EvaluateDetailsGroup"
        Me.EvaluateDetailsGroup.TabStop = False
        '
        'EvaluateDetailsGrid
        '
        resources.ApplyResources(Me.EvaluateDetailsGrid, "EvaluateDetailsGrid")
        Me.EvaluateDetailsGrid.LineColor = System.Drawing.SystemColors.Control
        Me.EvaluateDetailsGrid.Name = "EvaluateDetailsGrid"
        Me.EvaluateDetailsGrid.TabStop = False
        Me.EvaluateDetailsGrid.ToolbarVisible = False
        '
        'LayoutEvaluateFaceSelection
        '
        resources.ApplyResources(Me.LayoutEvaluateFaceSelection, "LayoutEvaluateFaceSelection")
        Me.LayoutEvaluateTab.SetColumnSpan(Me.LayoutEvaluateFaceSelection, 2)
        Me.LayoutEvaluateFaceSelection.Controls.Add(Me.EvaluateFaceLabel, 0, 0)
        Me.LayoutEvaluateFaceSelection.Controls.Add(Me.EvaluateFaceSelector, 1, 0)
        Me.LayoutEvaluateFaceSelection.Name = "LayoutEvaluateFaceSelection"
        '
        'EvaluateFaceLabel
        '
        resources.ApplyResources(Me.EvaluateFaceLabel, "EvaluateFaceLabel")
        Me.EvaluateFaceLabel.Name = "EvaluateFaceLabel"
        '
        'EvaluateFaceSelector
        '
        resources.ApplyResources(Me.EvaluateFaceSelector, "EvaluateFaceSelector")
        Me.EvaluateFaceSelector.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.EvaluateFaceSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EvaluateFaceSelector.FormattingEnabled = True
        Me.EvaluateFaceSelector.Name = "EvaluateFaceSelector"
        '
        'FaceColorsTabPage
        '
        Me.FaceColorsTabPage.Controls.Add(Me.LayoutFaceColorsTab)
        resources.ApplyResources(Me.FaceColorsTabPage, "FaceColorsTabPage")
        Me.FaceColorsTabPage.Name = "FaceColorsTabPage"
        Me.FaceColorsTabPage.UseVisualStyleBackColor = True
        '
        'LayoutFaceColorsTab
        '
        resources.ApplyResources(Me.LayoutFaceColorsTab, "LayoutFaceColorsTab")
        Me.LayoutFaceColorsTab.ContextMenuStrip = Me.MainControlContextMenu
        Me.LayoutFaceColorsTab.Controls.Add(Me.FaceColorsBodySelectionGroup, 0, 0)
        Me.LayoutFaceColorsTab.Controls.Add(Me.FaceColorsGrid, 0, 1)
        Me.LayoutFaceColorsTab.Name = "LayoutFaceColorsTab"
        '
        'MainControlContextMenu
        '
        Me.MainControlContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAlignParentSolidToActivePlane, Me.mnuCenterAxis, Me.CreateBoundingBoxMenuItem, Me.CreateBoundingSolidMenuItem, Me.CreateFacingFeaturesMenuItem, Me.mnuCreateWallFeature, Me.mnuSmash, Me.ToolStripSeparator0, Me.CreatePlaneMenuItem, Me.GoToUVMenuItem, Me.GridDirectionMenuItem, Me.ToolStripSeparator1, Me.GroupSelectedMenuItem, Me.SelectAllMenuItem, Me.ToolStripSeparator2, Me.CenterViewMenuItem, Me.FitViewMenuItem, Me.ToolStripSeparator3, Me.HelpMenuItem, Me.OptionsMenuItem})
        Me.MainControlContextMenu.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.MainControlContextMenu, "MainControlContextMenu")
        '
        'mnuAlignParentSolidToActivePlane
        '
        Me.mnuAlignParentSolidToActivePlane.Name = "mnuAlignParentSolidToActivePlane"
        resources.ApplyResources(Me.mnuAlignParentSolidToActivePlane, "mnuAlignParentSolidToActivePlane")
        '
        'mnuCenterAxis
        '
        Me.mnuCenterAxis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCenterAxisCreateFeature, Me.mnuCenterAxisCreatePlane, Me.mnuCenterAxisSmash})
        Me.mnuCenterAxis.Name = "mnuCenterAxis"
        resources.ApplyResources(Me.mnuCenterAxis, "mnuCenterAxis")
        '
        'mnuCenterAxisCreateFeature
        '
        Me.mnuCenterAxisCreateFeature.Name = "mnuCenterAxisCreateFeature"
        resources.ApplyResources(Me.mnuCenterAxisCreateFeature, "mnuCenterAxisCreateFeature")
        '
        'mnuCenterAxisCreatePlane
        '
        Me.mnuCenterAxisCreatePlane.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCenterAxisCreatePlaneWorkPlaneOnly, Me.mnuCenterAxisCreatePlaneWithViewPlane})
        Me.mnuCenterAxisCreatePlane.Name = "mnuCenterAxisCreatePlane"
        resources.ApplyResources(Me.mnuCenterAxisCreatePlane, "mnuCenterAxisCreatePlane")
        '
        'mnuCenterAxisCreatePlaneWorkPlaneOnly
        '
        Me.mnuCenterAxisCreatePlaneWorkPlaneOnly.Name = "mnuCenterAxisCreatePlaneWorkPlaneOnly"
        resources.ApplyResources(Me.mnuCenterAxisCreatePlaneWorkPlaneOnly, "mnuCenterAxisCreatePlaneWorkPlaneOnly")
        '
        'mnuCenterAxisCreatePlaneWithViewPlane
        '
        Me.mnuCenterAxisCreatePlaneWithViewPlane.Name = "mnuCenterAxisCreatePlaneWithViewPlane"
        resources.ApplyResources(Me.mnuCenterAxisCreatePlaneWithViewPlane, "mnuCenterAxisCreatePlaneWithViewPlane")
        '
        'mnuCenterAxisSmash
        '
        Me.mnuCenterAxisSmash.Name = "mnuCenterAxisSmash"
        resources.ApplyResources(Me.mnuCenterAxisSmash, "mnuCenterAxisSmash")
        '
        'CreateBoundingBoxMenuItem
        '
        Me.CreateBoundingBoxMenuItem.Name = "CreateBoundingBoxMenuItem"
        resources.ApplyResources(Me.CreateBoundingBoxMenuItem, "CreateBoundingBoxMenuItem")
        '
        'CreateBoundingSolidMenuItem
        '
        Me.CreateBoundingSolidMenuItem.Name = "CreateBoundingSolidMenuItem"
        resources.ApplyResources(Me.CreateBoundingSolidMenuItem, "CreateBoundingSolidMenuItem")
        '
        'CreateFacingFeaturesMenuItem
        '
        Me.CreateFacingFeaturesMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCreateFacingFeaturesAllSides, Me.mnuCreateFacingFeaturesAllExcepBottom, Me.mnuCreateFacingFeaturesTopOnly})
        Me.CreateFacingFeaturesMenuItem.Name = "CreateFacingFeaturesMenuItem"
        resources.ApplyResources(Me.CreateFacingFeaturesMenuItem, "CreateFacingFeaturesMenuItem")
        '
        'mnuCreateFacingFeaturesAllSides
        '
        Me.mnuCreateFacingFeaturesAllSides.Name = "mnuCreateFacingFeaturesAllSides"
        resources.ApplyResources(Me.mnuCreateFacingFeaturesAllSides, "mnuCreateFacingFeaturesAllSides")
        '
        'mnuCreateFacingFeaturesAllExcepBottom
        '
        Me.mnuCreateFacingFeaturesAllExcepBottom.Name = "mnuCreateFacingFeaturesAllExcepBottom"
        resources.ApplyResources(Me.mnuCreateFacingFeaturesAllExcepBottom, "mnuCreateFacingFeaturesAllExcepBottom")
        '
        'mnuCreateFacingFeaturesTopOnly
        '
        Me.mnuCreateFacingFeaturesTopOnly.Name = "mnuCreateFacingFeaturesTopOnly"
        resources.ApplyResources(Me.mnuCreateFacingFeaturesTopOnly, "mnuCreateFacingFeaturesTopOnly")
        '
        'mnuCreateWallFeature
        '
        Me.mnuCreateWallFeature.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWithPlaneRotatedAboutX, Me.mnuWithPlaneRotatedAboutY})
        Me.mnuCreateWallFeature.Name = "mnuCreateWallFeature"
        resources.ApplyResources(Me.mnuCreateWallFeature, "mnuCreateWallFeature")
        '
        'mnuWithPlaneRotatedAboutX
        '
        Me.mnuWithPlaneRotatedAboutX.Name = "mnuWithPlaneRotatedAboutX"
        resources.ApplyResources(Me.mnuWithPlaneRotatedAboutX, "mnuWithPlaneRotatedAboutX")
        '
        'mnuWithPlaneRotatedAboutY
        '
        Me.mnuWithPlaneRotatedAboutY.Name = "mnuWithPlaneRotatedAboutY"
        resources.ApplyResources(Me.mnuWithPlaneRotatedAboutY, "mnuWithPlaneRotatedAboutY")
        '
        'mnuSmash
        '
        Me.mnuSmash.Name = "mnuSmash"
        resources.ApplyResources(Me.mnuSmash, "mnuSmash")
        '
        'ToolStripSeparator0
        '
        Me.ToolStripSeparator0.Name = "ToolStripSeparator0"
        resources.ApplyResources(Me.ToolStripSeparator0, "ToolStripSeparator0")
        '
        'CreatePlaneMenuItem
        '
        Me.CreatePlaneMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WorkPlaneOnlyMenuItem, Me.WithViewPlaneMenuItem})
        Me.CreatePlaneMenuItem.Name = "CreatePlaneMenuItem"
        resources.ApplyResources(Me.CreatePlaneMenuItem, "CreatePlaneMenuItem")
        '
        'WorkPlaneOnlyMenuItem
        '
        Me.WorkPlaneOnlyMenuItem.Name = "WorkPlaneOnlyMenuItem"
        resources.ApplyResources(Me.WorkPlaneOnlyMenuItem, "WorkPlaneOnlyMenuItem")
        '
        'WithViewPlaneMenuItem
        '
        Me.WithViewPlaneMenuItem.Name = "WithViewPlaneMenuItem"
        resources.ApplyResources(Me.WithViewPlaneMenuItem, "WithViewPlaneMenuItem")
        '
        'GoToUVMenuItem
        '
        Me.GoToUVMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GoToUV_0_0, Me.GoToUV_0_100, Me.GoToUV_50_50, Me.GoToUV_100_0, Me.GoToUV_100_100})
        Me.GoToUVMenuItem.Name = "GoToUVMenuItem"
        resources.ApplyResources(Me.GoToUVMenuItem, "GoToUVMenuItem")
        '
        'GoToUV_0_0
        '
        Me.GoToUV_0_0.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.GoToUV_0_0.Name = "GoToUV_0_0"
        resources.ApplyResources(Me.GoToUV_0_0, "GoToUV_0_0")
        '
        'GoToUV_0_100
        '
        Me.GoToUV_0_100.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.GoToUV_0_100.Name = "GoToUV_0_100"
        resources.ApplyResources(Me.GoToUV_0_100, "GoToUV_0_100")
        '
        'GoToUV_50_50
        '
        Me.GoToUV_50_50.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.GoToUV_50_50.Name = "GoToUV_50_50"
        resources.ApplyResources(Me.GoToUV_50_50, "GoToUV_50_50")
        '
        'GoToUV_100_0
        '
        Me.GoToUV_100_0.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.GoToUV_100_0.Name = "GoToUV_100_0"
        resources.ApplyResources(Me.GoToUV_100_0, "GoToUV_100_0")
        '
        'GoToUV_100_100
        '
        Me.GoToUV_100_100.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.GoToUV_100_100.Name = "GoToUV_100_100"
        resources.ApplyResources(Me.GoToUV_100_100, "GoToUV_100_100")
        '
        'GridDirectionMenuItem
        '
        Me.GridDirectionMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UGridDirectionMenuItem, Me.VGridDirectionMenuItem, Me.UVGridDirectionMenuItem})
        Me.GridDirectionMenuItem.Name = "GridDirectionMenuItem"
        resources.ApplyResources(Me.GridDirectionMenuItem, "GridDirectionMenuItem")
        '
        'UGridDirectionMenuItem
        '
        Me.UGridDirectionMenuItem.CheckOnClick = True
        Me.UGridDirectionMenuItem.Name = "UGridDirectionMenuItem"
        resources.ApplyResources(Me.UGridDirectionMenuItem, "UGridDirectionMenuItem")
        '
        'VGridDirectionMenuItem
        '
        Me.VGridDirectionMenuItem.CheckOnClick = True
        Me.VGridDirectionMenuItem.Name = "VGridDirectionMenuItem"
        resources.ApplyResources(Me.VGridDirectionMenuItem, "VGridDirectionMenuItem")
        '
        'UVGridDirectionMenuItem
        '
        Me.UVGridDirectionMenuItem.Checked = True
        Me.UVGridDirectionMenuItem.CheckOnClick = True
        Me.UVGridDirectionMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UVGridDirectionMenuItem.Name = "UVGridDirectionMenuItem"
        resources.ApplyResources(Me.UVGridDirectionMenuItem, "UVGridDirectionMenuItem")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'GroupSelectedMenuItem
        '
        Me.GroupSelectedMenuItem.Name = "GroupSelectedMenuItem"
        resources.ApplyResources(Me.GroupSelectedMenuItem, "GroupSelectedMenuItem")
        '
        'SelectAllMenuItem
        '
        Me.SelectAllMenuItem.Name = "SelectAllMenuItem"
        resources.ApplyResources(Me.SelectAllMenuItem, "SelectAllMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'CenterViewMenuItem
        '
        Me.CenterViewMenuItem.Name = "CenterViewMenuItem"
        resources.ApplyResources(Me.CenterViewMenuItem, "CenterViewMenuItem")
        '
        'FitViewMenuItem
        '
        Me.FitViewMenuItem.Name = "FitViewMenuItem"
        resources.ApplyResources(Me.FitViewMenuItem, "FitViewMenuItem")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = "HelpMenuItem"
        resources.ApplyResources(Me.HelpMenuItem, "HelpMenuItem")
        '
        'OptionsMenuItem
        '
        Me.OptionsMenuItem.Name = "OptionsMenuItem"
        resources.ApplyResources(Me.OptionsMenuItem, "OptionsMenuItem")
        '
        'FaceColorsBodySelectionGroup
        '
        resources.ApplyResources(Me.FaceColorsBodySelectionGroup, "FaceColorsBodySelectionGroup")
        Me.LayoutFaceColorsTab.SetColumnSpan(Me.FaceColorsBodySelectionGroup, 2)
        Me.FaceColorsBodySelectionGroup.ContextMenuStrip = Me.MainControlContextMenu
        Me.FaceColorsBodySelectionGroup.Controls.Add(Me.TableLayoutPanel1)
        Me.FaceColorsBodySelectionGroup.Name = "FaceColorsBodySelectionGroup"
        Me.FaceColorsBodySelectionGroup.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.ContextMenuStrip = Me.MainControlContextMenu
        Me.TableLayoutPanel1.Controls.Add(Me.FaceColorsBodySelector, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OptionFaceColorsOnBody, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OptionFaceColorsAllVisibleBodies, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'FaceColorsBodySelector
        '
        Me.FaceColorsBodySelector.ContextMenuStrip = Me.MainControlContextMenu
        resources.ApplyResources(Me.FaceColorsBodySelector, "FaceColorsBodySelector")
        Me.FaceColorsBodySelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FaceColorsBodySelector.FormattingEnabled = True
        Me.FaceColorsBodySelector.Name = "FaceColorsBodySelector"
        '
        'OptionFaceColorsOnBody
        '
        resources.ApplyResources(Me.OptionFaceColorsOnBody, "OptionFaceColorsOnBody")
        Me.OptionFaceColorsOnBody.ContextMenuStrip = Me.MainControlContextMenu
        Me.OptionFaceColorsOnBody.Name = "OptionFaceColorsOnBody"
        Me.OptionFaceColorsOnBody.TabStop = True
        Me.OptionFaceColorsOnBody.UseVisualStyleBackColor = True
        '
        'OptionFaceColorsAllVisibleBodies
        '
        resources.ApplyResources(Me.OptionFaceColorsAllVisibleBodies, "OptionFaceColorsAllVisibleBodies")
        Me.OptionFaceColorsAllVisibleBodies.ContextMenuStrip = Me.MainControlContextMenu
        Me.OptionFaceColorsAllVisibleBodies.Name = "OptionFaceColorsAllVisibleBodies"
        Me.OptionFaceColorsAllVisibleBodies.TabStop = True
        Me.OptionFaceColorsAllVisibleBodies.UseVisualStyleBackColor = True
        '
        'FaceColorsGrid
        '
        Me.FaceColorsGrid.AllowUserToAddRows = False
        Me.FaceColorsGrid.AllowUserToDeleteRows = False
        Me.FaceColorsGrid.AllowUserToResizeRows = False
        Me.FaceColorsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FaceColorsGrid.ContextMenuStrip = Me.MainControlContextMenu
        resources.ApplyResources(Me.FaceColorsGrid, "FaceColorsGrid")
        Me.FaceColorsGrid.Name = "FaceColorsGrid"
        Me.FaceColorsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        '
        'FaceTypesTabPage
        '
        Me.FaceTypesTabPage.Controls.Add(Me.SplitContainer1)
        resources.ApplyResources(Me.FaceTypesTabPage, "FaceTypesTabPage")
        Me.FaceTypesTabPage.Name = "FaceTypesTabPage"
        Me.FaceTypesTabPage.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.LayoutFaceTypesTab)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.FaceTypesFaceDetailsGroup)
        '
        'LayoutFaceTypesTab
        '
        resources.ApplyResources(Me.LayoutFaceTypesTab, "LayoutFaceTypesTab")
        Me.LayoutFaceTypesTab.Controls.Add(Me.Label7, 0, 0)
        Me.LayoutFaceTypesTab.Controls.Add(Me.FaceTypeSelector, 1, 0)
        Me.LayoutFaceTypesTab.Controls.Add(Me.FaceTypesBodySelectionGroup, 0, 1)
        Me.LayoutFaceTypesTab.Controls.Add(Me.FaceTypesMatchingFacesGroup, 0, 2)
        Me.LayoutFaceTypesTab.Name = "LayoutFaceTypesTab"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'FaceTypeSelector
        '
        resources.ApplyResources(Me.FaceTypeSelector, "FaceTypeSelector")
        Me.FaceTypeSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FaceTypeSelector.FormattingEnabled = True
        Me.FaceTypeSelector.Name = "FaceTypeSelector"
        '
        'FaceTypesBodySelectionGroup
        '
        resources.ApplyResources(Me.FaceTypesBodySelectionGroup, "FaceTypesBodySelectionGroup")
        Me.LayoutFaceTypesTab.SetColumnSpan(Me.FaceTypesBodySelectionGroup, 2)
        Me.FaceTypesBodySelectionGroup.Controls.Add(Me.LayoutFaceTypesBodySelection)
        Me.FaceTypesBodySelectionGroup.Name = "FaceTypesBodySelectionGroup"
        Me.FaceTypesBodySelectionGroup.TabStop = False
        '
        'LayoutFaceTypesBodySelection
        '
        resources.ApplyResources(Me.LayoutFaceTypesBodySelection, "LayoutFaceTypesBodySelection")
        Me.LayoutFaceTypesBodySelection.Controls.Add(Me.FaceTypesBodySelector, 0, 0)
        Me.LayoutFaceTypesBodySelection.Controls.Add(Me.OptionOnBody, 0, 0)
        Me.LayoutFaceTypesBodySelection.Controls.Add(Me.OptionAllVisibleBodies, 0, 0)
        Me.LayoutFaceTypesBodySelection.Name = "LayoutFaceTypesBodySelection"
        '
        'FaceTypesBodySelector
        '
        resources.ApplyResources(Me.FaceTypesBodySelector, "FaceTypesBodySelector")
        Me.FaceTypesBodySelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FaceTypesBodySelector.FormattingEnabled = True
        Me.FaceTypesBodySelector.Name = "FaceTypesBodySelector"
        '
        'OptionOnBody
        '
        resources.ApplyResources(Me.OptionOnBody, "OptionOnBody")
        Me.OptionOnBody.Name = "OptionOnBody"
        Me.OptionOnBody.TabStop = True
        Me.OptionOnBody.UseVisualStyleBackColor = True
        '
        'OptionAllVisibleBodies
        '
        resources.ApplyResources(Me.OptionAllVisibleBodies, "OptionAllVisibleBodies")
        Me.OptionAllVisibleBodies.Name = "OptionAllVisibleBodies"
        Me.OptionAllVisibleBodies.TabStop = True
        Me.OptionAllVisibleBodies.UseVisualStyleBackColor = True
        '
        'FaceTypesMatchingFacesGroup
        '
        Me.LayoutFaceTypesTab.SetColumnSpan(Me.FaceTypesMatchingFacesGroup, 2)
        Me.FaceTypesMatchingFacesGroup.Controls.Add(Me.FaceTypeMatchingFaces)
        resources.ApplyResources(Me.FaceTypesMatchingFacesGroup, "FaceTypesMatchingFacesGroup")
        Me.FaceTypesMatchingFacesGroup.Name = "FaceTypesMatchingFacesGroup"
        Me.FaceTypesMatchingFacesGroup.TabStop = False
        '
        'FaceTypeMatchingFaces
        '
        resources.ApplyResources(Me.FaceTypeMatchingFaces, "FaceTypeMatchingFaces")
        Me.FaceTypeMatchingFaces.FormattingEnabled = True
        Me.FaceTypeMatchingFaces.MultiColumn = True
        Me.FaceTypeMatchingFaces.Name = "FaceTypeMatchingFaces"
        Me.FaceTypeMatchingFaces.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'FaceTypesFaceDetailsGroup
        '
        Me.FaceTypesFaceDetailsGroup.Controls.Add(Me.FaceTypesFaceProperties)
        resources.ApplyResources(Me.FaceTypesFaceDetailsGroup, "FaceTypesFaceDetailsGroup")
        Me.FaceTypesFaceDetailsGroup.Name = "FaceTypesFaceDetailsGroup"
        Me.FaceTypesFaceDetailsGroup.TabStop = False
        '
        'FaceTypesFaceProperties
        '
        resources.ApplyResources(Me.FaceTypesFaceProperties, "FaceTypesFaceProperties")
        Me.FaceTypesFaceProperties.LineColor = System.Drawing.SystemColors.Control
        Me.FaceTypesFaceProperties.Name = "FaceTypesFaceProperties"
        Me.FaceTypesFaceProperties.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.FaceTypesFaceProperties.TabStop = False
        Me.FaceTypesFaceProperties.ToolbarVisible = False
        '
        'BodiesTabPage
        '
        Me.BodiesTabPage.Controls.Add(Me.LayoutBodiesTab)
        resources.ApplyResources(Me.BodiesTabPage, "BodiesTabPage")
        Me.BodiesTabPage.Name = "BodiesTabPage"
        Me.BodiesTabPage.UseVisualStyleBackColor = True
        '
        'LayoutBodiesTab
        '
        resources.ApplyResources(Me.LayoutBodiesTab, "LayoutBodiesTab")
        Me.LayoutBodiesTab.Controls.Add(Me.BodyTypesGroup, 0, 0)
        Me.LayoutBodiesTab.Controls.Add(Me.BodyDetailsGroup, 0, 1)
        Me.LayoutBodiesTab.Name = "LayoutBodiesTab"
        '
        'BodyTypesGroup
        '
        Me.BodyTypesGroup.Controls.Add(Me.BodyTypesGrid)
        resources.ApplyResources(Me.BodyTypesGroup, "BodyTypesGroup")
        Me.BodyTypesGroup.Name = "BodyTypesGroup"
        Me.BodyTypesGroup.TabStop = False
        '
        'BodyTypesGrid
        '
        Me.BodyTypesGrid.AllowUserToAddRows = False
        Me.BodyTypesGrid.AllowUserToDeleteRows = False
        Me.BodyTypesGrid.AllowUserToResizeRows = False
        Me.BodyTypesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.BodyTypesGrid, "BodyTypesGrid")
        Me.BodyTypesGrid.MultiSelect = False
        Me.BodyTypesGrid.Name = "BodyTypesGrid"
        Me.BodyTypesGrid.RowHeadersVisible = False
        Me.BodyTypesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'BodyDetailsGroup
        '
        Me.BodyDetailsGroup.Controls.Add(Me.BodyDetailsGrid)
        resources.ApplyResources(Me.BodyDetailsGroup, "BodyDetailsGroup")
        Me.BodyDetailsGroup.Name = "BodyDetailsGroup"
        Me.BodyDetailsGroup.TabStop = False
        '
        'BodyDetailsGrid
        '
        resources.ApplyResources(Me.BodyDetailsGrid, "BodyDetailsGrid")
        Me.BodyDetailsGrid.LineColor = System.Drawing.SystemColors.Control
        Me.BodyDetailsGrid.Name = "BodyDetailsGrid"
        Me.BodyDetailsGrid.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.BodyDetailsGrid.TabStop = False
        Me.BodyDetailsGrid.ToolbarVisible = False
        '
        'AlignTabPage
        '
        resources.ApplyResources(Me.AlignTabPage, "AlignTabPage")
        Me.AlignTabPage.Name = "AlignTabPage"
        Me.AlignTabPage.UseVisualStyleBackColor = True
        '
        'ItemBrowserDialogContextMenu
        '
        Me.ItemBrowserDialogContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ItemBrowserDialogContextMenu.Name = "ItemBrowserDialogContextMenu"
        resources.ApplyResources(Me.ItemBrowserDialogContextMenu, "ItemBrowserDialogContextMenu")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'SolidPropertiesControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.MainControlContextMenu
        Me.Controls.Add(Me.MainTabControl)
        Me.Name = "SolidPropertiesControl"
        Me.MainTabControl.ResumeLayout(False)
        Me.ExploreTabPage.ResumeLayout(False)
        Me.ExploreTabPage.PerformLayout()
        Me.LayoutExploreTab.ResumeLayout(False)
        Me.ExploreDetailsGroup.ResumeLayout(False)
        Me.AnalysisTabPage.ResumeLayout(False)
        Me.AnalysisTabPage.PerformLayout()
        Me.LayoutAnalysisTab.ResumeLayout(False)
        Me.LayoutAnalysisTab.PerformLayout()
        Me.CurvatureGridGroup.ResumeLayout(False)
        Me.CurvatureGridGroup.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.CurvaturePropertiesGroup.ResumeLayout(False)
        Me.LayoutAnalysisFaceSelection.ResumeLayout(False)
        Me.LayoutAnalysisFaceSelection.PerformLayout()
        Me.EvaluateTabPage.ResumeLayout(False)
        Me.EvaluateTabPage.PerformLayout()
        Me.LayoutEvaluateTab.ResumeLayout(False)
        Me.LayoutEvaluateTab.PerformLayout()
        Me.EvaluateUGroup.ResumeLayout(False)
        Me.EvaluateUGroup.PerformLayout()
        Me.LayoutEvaluateFaceU.ResumeLayout(False)
        Me.LayoutEvaluateFaceU.PerformLayout()
        CType(Me.UPercent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EvaluateVGroup.ResumeLayout(False)
        Me.EvaluateVGroup.PerformLayout()
        Me.LayoutEvaluateFaceV.ResumeLayout(False)
        Me.LayoutEvaluateFaceV.PerformLayout()
        CType(Me.VPercent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EvaluateDetailsGroup.ResumeLayout(False)
        Me.LayoutEvaluateFaceSelection.ResumeLayout(False)
        Me.LayoutEvaluateFaceSelection.PerformLayout()
        Me.FaceColorsTabPage.ResumeLayout(False)
        Me.LayoutFaceColorsTab.ResumeLayout(False)
        Me.LayoutFaceColorsTab.PerformLayout()
        Me.MainControlContextMenu.ResumeLayout(False)
        Me.FaceColorsBodySelectionGroup.ResumeLayout(False)
        Me.FaceColorsBodySelectionGroup.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.FaceColorsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FaceTypesTabPage.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.LayoutFaceTypesTab.ResumeLayout(False)
        Me.LayoutFaceTypesTab.PerformLayout()
        Me.FaceTypesBodySelectionGroup.ResumeLayout(False)
        Me.FaceTypesBodySelectionGroup.PerformLayout()
        Me.LayoutFaceTypesBodySelection.ResumeLayout(False)
        Me.LayoutFaceTypesBodySelection.PerformLayout()
        Me.FaceTypesMatchingFacesGroup.ResumeLayout(False)
        Me.FaceTypesFaceDetailsGroup.ResumeLayout(False)
        Me.BodiesTabPage.ResumeLayout(False)
        Me.BodiesTabPage.PerformLayout()
        Me.LayoutBodiesTab.ResumeLayout(False)
        Me.BodyTypesGroup.ResumeLayout(False)
        CType(Me.BodyTypesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BodyDetailsGroup.ResumeLayout(False)
        Me.ItemBrowserDialogContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
