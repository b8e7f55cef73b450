Namespace CallaNia.EspritAddIns.SolidProperties
Partial Class SolidPropertiesControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents MainTabControl As TabControl
    Friend WithEvents ExploreTabPage As TabPage
    Friend WithEvents LayoutExploreTab As TableLayoutPanel
    Friend WithEvents ExploreDetailsGroup As GroupBox
    Friend WithEvents ExploreDetailsGrid As PropertyGrid
    Friend WithEvents AnalysisTabPage As TabPage
    Friend WithEvents LayoutAnalysisTab As TableLayoutPanel
    Friend WithEvents SmashNormalsButton As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents CurvatureGridGroup As GroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents SmashCurvesCheckBox As CheckBox
    Friend WithEvents CurvatureUVButton As Button
    Friend WithEvents CurvatureUButton As Button
    Friend WithEvents CurvatureVButton As Button
    Friend WithEvents SmashGridButton As Button
    Friend WithEvents VIncrementTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CurvaturePropertiesGroup As GroupBox
    Friend WithEvents CurvatureProperties As PropertyGrid
    Friend WithEvents UIncrementTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents LayoutAnalysisFaceSelection As TableLayoutPanel
    Friend WithEvents AnalysisFaceLabel As Label
    Friend WithEvents AnalysisFaceSelector As ComboBox
    Friend WithEvents DisplayNormalsCheckBox As CheckBox
    Friend WithEvents DisplayGridCheckBox As CheckBox
    Friend WithEvents EvaluateTabPage As TabPage
    Friend WithEvents LayoutEvaluateTab As TableLayoutPanel
    Friend WithEvents EvaluateUGroup As GroupBox
    Friend WithEvents LayoutEvaluateFaceU As TableLayoutPanel
    Friend WithEvents UPercent As NumericUpDown
    Friend WithEvents UIncrementTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents EvaluateVGroup As GroupBox
    Friend WithEvents LayoutEvaluateFaceV As TableLayoutPanel
    Friend WithEvents VPercent As NumericUpDown
    Friend WithEvents VIncrementTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents EvaluateDetailsGroup As GroupBox
    Friend WithEvents EvaluateDetailsGrid As PropertyGrid
    Friend WithEvents LayoutEvaluateFaceSelection As TableLayoutPanel
    Friend WithEvents EvaluateFaceLabel As Label
    Friend WithEvents EvaluateFaceSelector As ComboBox
    Friend WithEvents FaceTypesTabPage As TabPage
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents LayoutFaceTypesTab As TableLayoutPanel
End Class
End Namespace
