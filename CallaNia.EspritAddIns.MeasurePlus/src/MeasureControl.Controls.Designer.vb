Imports System.Windows.Forms

Partial Public Class MeasureControl
    Inherits UserControl

    '''<summary>
    '''GoToUV1_100_0 control.
    '''</summary>
    Friend WithEvents GoToUV1_100_0 As ToolStripMenuItem

    '''<summary>
    '''GoToUV1_100_100 control.
    '''</summary>
    Friend WithEvents GoToUV1_100_100 As ToolStripMenuItem

    '''<summary>
    '''GoToUVSeparator control.
    '''</summary>
    Friend WithEvents GoToUVSeparator As ToolStripSeparator

    '''<summary>
    '''GroupFirstElement control.
    '''</summary>
    Friend WithEvents GroupFirstElement As ToolStripMenuItem

    '''<summary>
    '''GroupSecondElement control.
    '''</summary>
    Friend WithEvents GroupSecondElement As ToolStripMenuItem

    '''<summary>
    '''ToolStripSeparator7 control.
    '''</summary>
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator

    '''<summary>
    '''VisualizationVisibility control.
    '''</summary>
    Friend WithEvents VisualizationVisibility As ToolStripMenuItem

    '''<summary>
    '''SmashSecondElementItem control.
    '''</summary>
    Friend WithEvents SmashSecondElementItem As ToolStripMenuItem

    '''<summary>
    '''SmashFirstElementItem control.
    '''</summary>
    Friend WithEvents SmashFirstElementItem As ToolStripMenuItem

    '''<summary>
    '''ToolStripSeparator2 control.
    '''</summary>
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator

    '''<summary>
    '''CreateSegmentOnMeasurement control.
    '''</summary>
    Friend WithEvents CreateSegmentOnMeasurement As ToolStripMenuItem

    '''<summary>
    '''CreatePointAtSecondLocation control.
    '''</summary>
    Friend WithEvents CreatePointAtSecondLocation As ToolStripMenuItem

    '''<summary>
    '''CreatePointAtFirstLocation control.
    '''</summary>
    Friend WithEvents CreatePointAtFirstLocation As ToolStripMenuItem

    '''<summary>
    '''Delta1Grid control.
    '''</summary>
    Friend WithEvents Delta1Grid As PropertyGrid

    '''<summary>
    '''Coordinates1 control.
    '''</summary>
    Friend WithEvents Coordinates1 As PropertyGrid

    '''<summary>
    '''TableLayoutPanelMain control.
    '''</summary>
    Friend WithEvents TableLayoutPanelMain As TableLayoutPanel

    '''<summary>
    '''TotalDistanceTextBox control.
    '''</summary>
    Friend WithEvents TotalDistanceTextBox As TextBox

    '''<summary>
    '''SecondElementGroup control.
    '''</summary>
    Friend WithEvents SecondElementGroup As GroupBox

    '''<summary>
    '''TableLayoutPanelSecondElement control.
    '''</summary>
    Friend WithEvents TableLayoutPanelSecondElement As TableLayoutPanel

    '''<summary>
    '''Element1 control.
    '''</summary>
    Friend WithEvents Element1 As ComboBox

    '''<summary>
    '''SelectElement1 control.
    '''</summary>
    Friend WithEvents SelectElement1 As Button

    '''<summary>
    '''Element1Item control.
    '''</summary>
    Friend WithEvents Element1Item As NumericUpDown

    '''<summary>
    '''Element2Group1 control.
    '''</summary>
    Friend WithEvents Element2Group1 As GroupBox

    '''<summary>
    '''Length1 control.
    '''</summary>
    Friend WithEvents Length1 As TextBox

    '''<summary>
    '''Element2Group2 control.
    '''</summary>
    Friend WithEvents Element2Group2 As GroupBox

    '''<summary>
    '''Snap1 control.
    '''</summary>
    Friend WithEvents Snap1 As ComboBox

    '''<summary>
    '''ToolTip1 control.
    '''</summary>
    Friend WithEvents ToolTip1 As ToolTip

    '''<summary>
    '''FirstElementGroup control.
    '''</summary>
    Friend WithEvents FirstElementGroup As GroupBox

    '''<summary>
    '''TableLayoutPanelFirstElement control.
    '''</summary>
    Friend WithEvents TableLayoutPanelFirstElement As TableLayoutPanel

    '''<summary>
    '''Element0 control.
    '''</summary>
    Friend WithEvents Element0 As ComboBox

    '''<summary>
    '''SelectElement0 control.
    '''</summary>
    Friend WithEvents SelectElement0 As Button

    '''<summary>
    '''Element0Item control.
    '''</summary>
    Friend WithEvents Element0Item As NumericUpDown

    '''<summary>
    '''Element1Group1 control.
    '''</summary>
    Friend WithEvents Element1Group1 As GroupBox

    '''<summary>
    '''Length0 control.
    '''</summary>
    Friend WithEvents Length0 As TextBox

    '''<summary>
    '''Element1Group2 control.
    '''</summary>
    Friend WithEvents Element1Group2 As GroupBox

    '''<summary>
    '''Snap0 control.
    '''</summary>
    Friend WithEvents Snap0 As ComboBox

    '''<summary>
    '''DetailsGroup control.
    '''</summary>
    Friend WithEvents DetailsGroup As GroupBox

    '''<summary>
    '''DetailsTabControl control.
    '''</summary>
    Friend WithEvents DetailsTabControl As TabControl

    '''<summary>
    '''FirstLocationTab control.
    '''</summary>
    Friend WithEvents FirstLocationTab As TabPage

    '''<summary>
    '''SecondLocationTab control.
    '''</summary>
    Friend WithEvents SecondLocationTab As TabPage

    '''<summary>
    '''Delta1Tab control.
    '''</summary>
    Friend WithEvents Delta1Tab As TabPage

    '''<summary>
    '''Delta2Tab control.
    '''</summary>
    Friend WithEvents Delta2Tab As TabPage

    '''<summary>
    '''Delta2Grid control.
    '''</summary>
    Friend WithEvents Delta2Grid As PropertyGrid

    '''<summary>
    '''AnglesTab control.
    '''</summary>
    Friend WithEvents AnglesTab As TabPage

    '''<summary>
    '''AnglesGrid control.
    '''</summary>
    Friend WithEvents AnglesGrid As PropertyGrid
End Class
