<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionsDialog))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ProgressLogGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.OptionAutomaticallyCloseLogViewer = New System.Windows.Forms.CheckBox()
        Me.OptionLogMachineToolsSkipped = New System.Windows.Forms.CheckBox()
        Me.OptionOpenLogInExcel = New System.Windows.Forms.CheckBox()
        Me.OptionLogPartFilesSkipped = New System.Windows.Forms.CheckBox()
        Me.OptionLogPostProcessorsSkipped = New System.Windows.Forms.CheckBox()
        Me.OptionForceCLFile = New System.Windows.Forms.CheckBox()
        Me.OptionBackup = New System.Windows.Forms.CheckBox()
        Me.OptionSkip = New System.Windows.Forms.CheckBox()
        Me.OptionResave = New System.Windows.Forms.CheckBox()
        Me.RebuildGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OptionRebuildOlderFileVersionsOnly = New System.Windows.Forms.RadioButton()
        Me.OptionRebuildAlways = New System.Windows.Forms.RadioButton()
        Me.OptionRebuildNever = New System.Windows.Forms.RadioButton()
        Me.chkDebugMode = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.grpComparisonSorting = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.OptionSortByPostProcessor = New System.Windows.Forms.RadioButton()
        Me.OptionSortByPartFile = New System.Windows.Forms.RadioButton()
        Me.OptionIncludeColumnForComments = New System.Windows.Forms.CheckBox()
        Me.grpComparisonColors = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.ResetComparisonColors = New System.Windows.Forms.Button()
        Me.Color1Button = New System.Windows.Forms.Button()
        Me.Color4Button = New System.Windows.Forms.Button()
        Me.Color7Button = New System.Windows.Forms.Button()
        Me.Color5Button = New System.Windows.Forms.Button()
        Me.Color2Button = New System.Windows.Forms.Button()
        Me.Color3Button = New System.Windows.Forms.Button()
        Me.Color6Button = New System.Windows.Forms.Button()
        Me.OptionIgnoreBlankLines = New System.Windows.Forms.CheckBox()
        Me.OptionDisplayLineNumbers = New System.Windows.Forms.CheckBox()
        Me.DetailsGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.OptionPerPartFile = New System.Windows.Forms.RadioButton()
        Me.OptionPerOutputFile = New System.Windows.Forms.RadioButton()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.OptionHighlightNNumbers = New System.Windows.Forms.CheckBox()
        Me.OptionAlignNNumbers = New System.Windows.Forms.CheckBox()
        Me.grpVerificationColors = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.ResetReportColors = New System.Windows.Forms.Button()
        Me.HeaderColor1Button = New System.Windows.Forms.Button()
        Me.HighlightNColorButton = New System.Windows.Forms.Button()
        Me.HeaderColor2Button = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.ProgressLogGroup.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.RebuildGroup.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.grpComparisonSorting.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.grpComparisonColors.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.grpVerificationColors.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.ProgressLogGroup, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.OptionForceCLFile, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.OptionBackup, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.OptionSkip, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.OptionResave, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.RebuildGroup, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.chkDebugMode, 0, 6)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'ProgressLogGroup
        '
        Me.ProgressLogGroup.Controls.Add(Me.TableLayoutPanel3)
        resources.ApplyResources(Me.ProgressLogGroup, "ProgressLogGroup")
        Me.ProgressLogGroup.Name = "ProgressLogGroup"
        Me.ProgressLogGroup.TabStop = False
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.OptionAutomaticallyCloseLogViewer, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.OptionLogMachineToolsSkipped, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.OptionOpenLogInExcel, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.OptionLogPartFilesSkipped, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.OptionLogPostProcessorsSkipped, 0, 2)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'OptionAutomaticallyCloseLogViewer
        '
        resources.ApplyResources(Me.OptionAutomaticallyCloseLogViewer, "OptionAutomaticallyCloseLogViewer")
        Me.OptionAutomaticallyCloseLogViewer.Name = "OptionAutomaticallyCloseLogViewer"
        Me.OptionAutomaticallyCloseLogViewer.UseVisualStyleBackColor = True
        '
        'OptionLogMachineToolsSkipped
        '
        resources.ApplyResources(Me.OptionLogMachineToolsSkipped, "OptionLogMachineToolsSkipped")
        Me.OptionLogMachineToolsSkipped.Name = "OptionLogMachineToolsSkipped"
        Me.OptionLogMachineToolsSkipped.UseVisualStyleBackColor = True
        '
        'OptionOpenLogInExcel
        '
        resources.ApplyResources(Me.OptionOpenLogInExcel, "OptionOpenLogInExcel")
        Me.OptionOpenLogInExcel.Name = "OptionOpenLogInExcel"
        Me.OptionOpenLogInExcel.UseVisualStyleBackColor = True
        '
        'OptionLogPartFilesSkipped
        '
        resources.ApplyResources(Me.OptionLogPartFilesSkipped, "OptionLogPartFilesSkipped")
        Me.OptionLogPartFilesSkipped.Name = "OptionLogPartFilesSkipped"
        Me.OptionLogPartFilesSkipped.UseVisualStyleBackColor = True
        '
        'OptionLogPostProcessorsSkipped
        '
        resources.ApplyResources(Me.OptionLogPostProcessorsSkipped, "OptionLogPostProcessorsSkipped")
        Me.OptionLogPostProcessorsSkipped.Name = "OptionLogPostProcessorsSkipped"
        Me.OptionLogPostProcessorsSkipped.UseVisualStyleBackColor = True
        '
        'OptionForceCLFile
        '
        resources.ApplyResources(Me.OptionForceCLFile, "OptionForceCLFile")
        Me.OptionForceCLFile.Name = "OptionForceCLFile"
        Me.OptionForceCLFile.UseVisualStyleBackColor = True
        '
        'OptionBackup
        '
        resources.ApplyResources(Me.OptionBackup, "OptionBackup")
        Me.OptionBackup.Name = "OptionBackup"
        Me.OptionBackup.UseVisualStyleBackColor = True
        '
        'OptionSkip
        '
        resources.ApplyResources(Me.OptionSkip, "OptionSkip")
        Me.OptionSkip.Name = "OptionSkip"
        Me.OptionSkip.UseVisualStyleBackColor = True
        '
        'OptionResave
        '
        resources.ApplyResources(Me.OptionResave, "OptionResave")
        Me.OptionResave.Name = "OptionResave"
        Me.OptionResave.UseVisualStyleBackColor = True
        '
        'RebuildGroup
        '
        Me.RebuildGroup.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.RebuildGroup, "RebuildGroup")
        Me.RebuildGroup.Name = "RebuildGroup"
        Me.RebuildGroup.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OptionRebuildOlderFileVersionsOnly, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OptionRebuildAlways, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OptionRebuildNever, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'OptionRebuildOlderFileVersionsOnly
        '
        resources.ApplyResources(Me.OptionRebuildOlderFileVersionsOnly, "OptionRebuildOlderFileVersionsOnly")
        Me.OptionRebuildOlderFileVersionsOnly.Name = "OptionRebuildOlderFileVersionsOnly"
        Me.OptionRebuildOlderFileVersionsOnly.TabStop = True
        Me.OptionRebuildOlderFileVersionsOnly.UseVisualStyleBackColor = True
        '
        'OptionRebuildAlways
        '
        resources.ApplyResources(Me.OptionRebuildAlways, "OptionRebuildAlways")
        Me.OptionRebuildAlways.Name = "OptionRebuildAlways"
        Me.OptionRebuildAlways.TabStop = True
        Me.OptionRebuildAlways.UseVisualStyleBackColor = True
        '
        'OptionRebuildNever
        '
        resources.ApplyResources(Me.OptionRebuildNever, "OptionRebuildNever")
        Me.OptionRebuildNever.Name = "OptionRebuildNever"
        Me.OptionRebuildNever.TabStop = True
        Me.OptionRebuildNever.UseVisualStyleBackColor = True
        '
        'chkDebugMode
        '
        resources.ApplyResources(Me.chkDebugMode, "chkDebugMode")
        Me.chkDebugMode.Name = "chkDebugMode"
        Me.chkDebugMode.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TableLayoutPanel7)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel7
        '
        resources.ApplyResources(Me.TableLayoutPanel7, "TableLayoutPanel7")
        Me.TableLayoutPanel7.Controls.Add(Me.grpComparisonSorting, 0, 5)
        Me.TableLayoutPanel7.Controls.Add(Me.OptionIncludeColumnForComments, 0, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.grpComparisonColors, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.OptionIgnoreBlankLines, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.OptionDisplayLineNumbers, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.DetailsGroup, 0, 4)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        '
        'grpComparisonSorting
        '
        Me.grpComparisonSorting.Controls.Add(Me.TableLayoutPanel6)
        resources.ApplyResources(Me.grpComparisonSorting, "grpComparisonSorting")
        Me.grpComparisonSorting.Name = "grpComparisonSorting"
        Me.grpComparisonSorting.TabStop = False
        '
        'TableLayoutPanel6
        '
        resources.ApplyResources(Me.TableLayoutPanel6, "TableLayoutPanel6")
        Me.TableLayoutPanel6.Controls.Add(Me.OptionSortByPostProcessor, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.OptionSortByPartFile, 0, 0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        '
        'OptionSortByPostProcessor
        '
        resources.ApplyResources(Me.OptionSortByPostProcessor, "OptionSortByPostProcessor")
        Me.OptionSortByPostProcessor.Name = "OptionSortByPostProcessor"
        Me.OptionSortByPostProcessor.TabStop = True
        Me.OptionSortByPostProcessor.UseVisualStyleBackColor = True
        '
        'OptionSortByPartFile
        '
        resources.ApplyResources(Me.OptionSortByPartFile, "OptionSortByPartFile")
        Me.OptionSortByPartFile.Name = "OptionSortByPartFile"
        Me.OptionSortByPartFile.TabStop = True
        Me.OptionSortByPartFile.UseVisualStyleBackColor = True
        '
        'OptionIncludeColumnForComments
        '
        resources.ApplyResources(Me.OptionIncludeColumnForComments, "OptionIncludeColumnForComments")
        Me.OptionIncludeColumnForComments.Name = "OptionIncludeColumnForComments"
        Me.OptionIncludeColumnForComments.UseVisualStyleBackColor = True
        '
        'grpComparisonColors
        '
        Me.grpComparisonColors.Controls.Add(Me.TableLayoutPanel4)
        resources.ApplyResources(Me.grpComparisonColors, "grpComparisonColors")
        Me.grpComparisonColors.Name = "grpComparisonColors"
        Me.grpComparisonColors.TabStop = False
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.ResetComparisonColors, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Color1Button, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Color4Button, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Color7Button, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Color5Button, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Color2Button, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Color3Button, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Color6Button, 1, 1)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'ResetComparisonColors
        '
        resources.ApplyResources(Me.ResetComparisonColors, "ResetComparisonColors")
        Me.ResetComparisonColors.Name = "ResetComparisonColors"
        Me.ResetComparisonColors.UseVisualStyleBackColor = True
        '
        'Color1Button
        '
        resources.ApplyResources(Me.Color1Button, "Color1Button")
        Me.Color1Button.Name = "Color1Button"
        Me.Color1Button.UseVisualStyleBackColor = True
        '
        'Color4Button
        '
        resources.ApplyResources(Me.Color4Button, "Color4Button")
        Me.Color4Button.Name = "Color4Button"
        Me.Color4Button.UseVisualStyleBackColor = True
        '
        'Color7Button
        '
        resources.ApplyResources(Me.Color7Button, "Color7Button")
        Me.Color7Button.Name = "Color7Button"
        Me.Color7Button.UseVisualStyleBackColor = True
        '
        'Color5Button
        '
        resources.ApplyResources(Me.Color5Button, "Color5Button")
        Me.Color5Button.Name = "Color5Button"
        Me.Color5Button.UseVisualStyleBackColor = True
        '
        'Color2Button
        '
        resources.ApplyResources(Me.Color2Button, "Color2Button")
        Me.Color2Button.Name = "Color2Button"
        Me.Color2Button.UseVisualStyleBackColor = True
        '
        'Color3Button
        '
        resources.ApplyResources(Me.Color3Button, "Color3Button")
        Me.Color3Button.Name = "Color3Button"
        Me.Color3Button.UseVisualStyleBackColor = True
        '
        'Color6Button
        '
        resources.ApplyResources(Me.Color6Button, "Color6Button")
        Me.Color6Button.Name = "Color6Button"
        Me.Color6Button.UseVisualStyleBackColor = True
        '
        'OptionIgnoreBlankLines
        '
        resources.ApplyResources(Me.OptionIgnoreBlankLines, "OptionIgnoreBlankLines")
        Me.OptionIgnoreBlankLines.Name = "OptionIgnoreBlankLines"
        Me.OptionIgnoreBlankLines.UseVisualStyleBackColor = True
        '
        'OptionDisplayLineNumbers
        '
        resources.ApplyResources(Me.OptionDisplayLineNumbers, "OptionDisplayLineNumbers")
        Me.OptionDisplayLineNumbers.Name = "OptionDisplayLineNumbers"
        Me.OptionDisplayLineNumbers.UseVisualStyleBackColor = True
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Controls.Add(Me.TableLayoutPanel5)
        resources.ApplyResources(Me.DetailsGroup, "DetailsGroup")
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.TabStop = False
        '
        'TableLayoutPanel5
        '
        resources.ApplyResources(Me.TableLayoutPanel5, "TableLayoutPanel5")
        Me.TableLayoutPanel5.Controls.Add(Me.OptionPerPartFile, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.OptionPerOutputFile, 0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        '
        'OptionPerPartFile
        '
        resources.ApplyResources(Me.OptionPerPartFile, "OptionPerPartFile")
        Me.OptionPerPartFile.Name = "OptionPerPartFile"
        Me.OptionPerPartFile.TabStop = True
        Me.OptionPerPartFile.UseVisualStyleBackColor = True
        '
        'OptionPerOutputFile
        '
        resources.ApplyResources(Me.OptionPerOutputFile, "OptionPerOutputFile")
        Me.OptionPerOutputFile.Name = "OptionPerOutputFile"
        Me.OptionPerOutputFile.TabStop = True
        Me.OptionPerOutputFile.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TableLayoutPanel9)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel9
        '
        resources.ApplyResources(Me.TableLayoutPanel9, "TableLayoutPanel9")
        Me.TableLayoutPanel9.Controls.Add(Me.OptionHighlightNNumbers, 0, 2)
        Me.TableLayoutPanel9.Controls.Add(Me.OptionAlignNNumbers, 0, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.grpVerificationColors, 0, 0)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        '
        'OptionHighlightNNumbers
        '
        resources.ApplyResources(Me.OptionHighlightNNumbers, "OptionHighlightNNumbers")
        Me.OptionHighlightNNumbers.Name = "OptionHighlightNNumbers"
        Me.OptionHighlightNNumbers.UseVisualStyleBackColor = True
        '
        'OptionAlignNNumbers
        '
        resources.ApplyResources(Me.OptionAlignNNumbers, "OptionAlignNNumbers")
        Me.OptionAlignNNumbers.Name = "OptionAlignNNumbers"
        Me.OptionAlignNNumbers.UseVisualStyleBackColor = True
        '
        'grpVerificationColors
        '
        Me.grpVerificationColors.Controls.Add(Me.TableLayoutPanel8)
        resources.ApplyResources(Me.grpVerificationColors, "grpVerificationColors")
        Me.grpVerificationColors.Name = "grpVerificationColors"
        Me.grpVerificationColors.TabStop = False
        '
        'TableLayoutPanel8
        '
        resources.ApplyResources(Me.TableLayoutPanel8, "TableLayoutPanel8")
        Me.TableLayoutPanel8.Controls.Add(Me.ResetReportColors, 1, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.HeaderColor1Button, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.HighlightNColorButton, 0, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.HeaderColor2Button, 1, 0)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        '
        'ResetReportColors
        '
        resources.ApplyResources(Me.ResetReportColors, "ResetReportColors")
        Me.ResetReportColors.Name = "ResetReportColors"
        Me.ResetReportColors.UseVisualStyleBackColor = True
        '
        'HeaderColor1Button
        '
        resources.ApplyResources(Me.HeaderColor1Button, "HeaderColor1Button")
        Me.HeaderColor1Button.Name = "HeaderColor1Button"
        Me.HeaderColor1Button.UseVisualStyleBackColor = True
        '
        'HighlightNColorButton
        '
        resources.ApplyResources(Me.HighlightNColorButton, "HighlightNColorButton")
        Me.HighlightNColorButton.Name = "HighlightNColorButton"
        Me.HighlightNColorButton.UseVisualStyleBackColor = True
        '
        'HeaderColor2Button
        '
        resources.ApplyResources(Me.HeaderColor2Button, "HeaderColor2Button")
        Me.HeaderColor2Button.Name = "HeaderColor2Button"
        Me.HeaderColor2Button.UseVisualStyleBackColor = True
        '
        'OptionsDialog
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsDialog"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowInTaskbar = False
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ProgressLogGroup.ResumeLayout(False)
        Me.ProgressLogGroup.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.RebuildGroup.ResumeLayout(False)
        Me.RebuildGroup.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.grpComparisonSorting.ResumeLayout(False)
        Me.grpComparisonSorting.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.grpComparisonColors.ResumeLayout(False)
        Me.grpComparisonColors.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.DetailsGroup.ResumeLayout(False)
        Me.DetailsGroup.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        Me.grpVerificationColors.ResumeLayout(False)
        Me.grpVerificationColors.PerformLayout()
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents OptionSkip As System.Windows.Forms.CheckBox
    Friend WithEvents OptionBackup As System.Windows.Forms.CheckBox
    Friend WithEvents OptionResave As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents grpComparisonColors As System.Windows.Forms.GroupBox
    Friend WithEvents Color7Button As System.Windows.Forms.Button
    Friend WithEvents Color4Button As System.Windows.Forms.Button
    Friend WithEvents Color6Button As System.Windows.Forms.Button
    Friend WithEvents Color3Button As System.Windows.Forms.Button
    Friend WithEvents Color2Button As System.Windows.Forms.Button
    Friend WithEvents Color1Button As System.Windows.Forms.Button
    Friend WithEvents ResetComparisonColors As System.Windows.Forms.Button
    Friend WithEvents Color5Button As System.Windows.Forms.Button
    Friend WithEvents OptionDisplayLineNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents OptionAlignNNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents OptionHighlightNNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents grpVerificationColors As System.Windows.Forms.GroupBox
    Friend WithEvents HeaderColor2Button As System.Windows.Forms.Button
    Friend WithEvents HeaderColor1Button As System.Windows.Forms.Button
    Friend WithEvents HighlightNColorButton As System.Windows.Forms.Button
    Friend WithEvents ResetReportColors As System.Windows.Forms.Button
    Friend WithEvents ProgressLogGroup As System.Windows.Forms.GroupBox
    Friend WithEvents OptionLogMachineToolsSkipped As System.Windows.Forms.CheckBox
    Friend WithEvents OptionLogPostProcessorsSkipped As System.Windows.Forms.CheckBox
    Friend WithEvents OptionLogPartFilesSkipped As System.Windows.Forms.CheckBox
    Friend WithEvents OptionOpenLogInExcel As System.Windows.Forms.CheckBox
    Friend WithEvents OptionAutomaticallyCloseLogViewer As System.Windows.Forms.CheckBox
    Friend WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents OptionPerPartFile As System.Windows.Forms.RadioButton
    Friend WithEvents OptionPerOutputFile As System.Windows.Forms.RadioButton
    Friend WithEvents RebuildGroup As System.Windows.Forms.GroupBox
    Friend WithEvents OptionRebuildAlways As System.Windows.Forms.RadioButton
    Friend WithEvents OptionRebuildNever As System.Windows.Forms.RadioButton
    Friend WithEvents OptionRebuildOlderFileVersionsOnly As System.Windows.Forms.RadioButton
    Friend WithEvents grpComparisonSorting As System.Windows.Forms.GroupBox
    Friend WithEvents OptionSortByPartFile As System.Windows.Forms.RadioButton
    Friend WithEvents OptionSortByPostProcessor As System.Windows.Forms.RadioButton
    Friend WithEvents OptionIgnoreBlankLines As System.Windows.Forms.CheckBox
    Friend WithEvents OptionIncludeColumnForComments As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents OptionForceCLFile As CheckBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents chkDebugMode As CheckBox
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel8 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel9 As TableLayoutPanel
End Class
