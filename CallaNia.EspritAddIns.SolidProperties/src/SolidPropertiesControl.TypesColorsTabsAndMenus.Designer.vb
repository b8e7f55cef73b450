Namespace CallaNia.EspritAddIns.SolidProperties
Partial Class SolidPropertiesControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents FaceTypeSelector As System.Windows.Forms.ComboBox
    Friend WithEvents FaceTypesBodySelectionGroup As System.Windows.Forms.GroupBox
    Friend WithEvents LayoutFaceTypesBodySelection As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FaceTypesBodySelector As System.Windows.Forms.ComboBox
    Friend WithEvents OptionOnBody As System.Windows.Forms.RadioButton
    Friend WithEvents OptionAllVisibleBodies As System.Windows.Forms.RadioButton
    Friend WithEvents FaceTypesMatchingFacesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FaceTypeMatchingFaces As System.Windows.Forms.ListBox
    Friend WithEvents FaceTypesFaceDetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FaceTypesFaceProperties As System.Windows.Forms.PropertyGrid
    Friend WithEvents BodiesTabPage As System.Windows.Forms.TabPage
    Friend WithEvents LayoutBodiesTab As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BodyTypesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BodyTypesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents BodyDetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BodyDetailsGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents ItemBrowserDialogContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainControlContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CreatePlaneMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WorkPlaneOnlyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WithViewPlaneMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToUVMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToUV_0_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToUV_0_100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToUV_50_50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToUV_100_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToUV_100_100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupSelectedMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CenterViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FitViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents AlignTabPage As System.Windows.Forms.TabPage
    Friend WithEvents FaceColorsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents LayoutFaceColorsTab As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FaceColorsBodySelectionGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FaceColorsBodySelector As System.Windows.Forms.ComboBox
    Friend WithEvents OptionFaceColorsOnBody As System.Windows.Forms.RadioButton
    Friend WithEvents OptionFaceColorsAllVisibleBodies As System.Windows.Forms.RadioButton
End Class
End Namespace
