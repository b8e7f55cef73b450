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
        Me.DirectionCW = New System.Windows.Forms.RadioButton()
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.GeneralOptions = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanelGeneral = New System.Windows.Forms.TableLayoutPanel()
        Me.OptionLockOpenESPRITFile = New System.Windows.Forms.CheckBox()
        Me.OptionStandardViewsFromActiveWorkPlane = New System.Windows.Forms.CheckBox()
        Me.OptionEnableFreeFormFeatureCopier = New System.Windows.Forms.CheckBox()
        Me.chkInvertPrinterFonts = New System.Windows.Forms.CheckBox()
        Me.chkAutoGroupOperationCopies = New System.Windows.Forms.CheckBox()
        Me.chkSaveAndRestoreGraphicsWindows = New System.Windows.Forms.CheckBox()
        Me.chkDefaultFilename = New System.Windows.Forms.CheckBox()
        Me.chkDefaultToSameFolderAsCadFile = New System.Windows.Forms.CheckBox()
        Me.AutoChainOptions = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanelAutoChain = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanelAutoChainDefaultDirection = New System.Windows.Forms.TableLayoutPanel()
        Me.DirectionCCW = New System.Windows.Forms.RadioButton()
        Me.ConfirmOldMethod = New System.Windows.Forms.CheckBox()
        Me.tabProjectManagerOptions = New System.Windows.Forms.TabPage()
        Me.tlpProjectManager = New System.Windows.Forms.TableLayoutPanel()
        Me.chkEnableTurningInsertPullout = New System.Windows.Forms.CheckBox()
        Me.cbxShowNotesEditor = New System.Windows.Forms.CheckBox()
        Me.cbxShowMeasurePlusTab = New System.Windows.Forms.CheckBox()
        Me.cbxShowSolidPropertiesTab = New System.Windows.Forms.CheckBox()
        Me.cbxMakeNotesActiveAfterFileOpen = New System.Windows.Forms.CheckBox()
        Me.chkAddBarcodeParametersToAllTools = New System.Windows.Forms.CheckBox()
        Me.SimulationOptions = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanelSimulation = New System.Windows.Forms.TableLayoutPanel()
        Me.optionLathePartFlipPauseSimulation = New System.Windows.Forms.CheckBox()
        Me.OptionEnableStationSolidSimulation = New System.Windows.Forms.CheckBox()
        Me.OptionEnableJawSpinner = New System.Windows.Forms.CheckBox()
        Me.OptionHideAddInToolbars = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.MaskWith = New System.Windows.Forms.ComboBox()
        Me.MaskWithLabel = New System.Windows.Forms.Label()
        Me.tabDisplay = New System.Windows.Forms.TabPage()
        Me.propDisplayOptions = New System.Windows.Forms.PropertyGrid()
        Me.tabAdvanced = New System.Windows.Forms.TabPage()
        Me.tlpAdvanced = New System.Windows.Forms.TableLayoutPanel()
        Me.chkShowCoolant = New System.Windows.Forms.CheckBox()
        Me.chkShowFeedUnit = New System.Windows.Forms.CheckBox()
        Me.chkShowAdvancedOperationProperties = New System.Windows.Forms.CheckBox()
        Me.chkShowText = New System.Windows.Forms.CheckBox()
        Me.chkShowLengthCompRegisterMilling = New System.Windows.Forms.CheckBox()
        Me.chkSplitFaceAutomation = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanelMain = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.GeneralOptions.SuspendLayout()
        Me.TableLayoutPanelGeneral.SuspendLayout()
        Me.AutoChainOptions.SuspendLayout()
        Me.TableLayoutPanelAutoChain.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanelAutoChainDefaultDirection.SuspendLayout()
        Me.tabProjectManagerOptions.SuspendLayout()
        Me.tlpProjectManager.SuspendLayout()
        Me.SimulationOptions.SuspendLayout()
        Me.TableLayoutPanelSimulation.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tabDisplay.SuspendLayout()
        Me.tabAdvanced.SuspendLayout()
        Me.tlpAdvanced.SuspendLayout()
        Me.TableLayoutPanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'DirectionCW
        '
        resources.ApplyResources(Me.DirectionCW, "DirectionCW")
        Me.DirectionCW.Name = "DirectionCW"
        Me.DirectionCW.TabStop = True
        Me.DirectionCW.UseVisualStyleBackColor = True
        '
        'ButtonHelp
        '
        resources.ApplyResources(Me.ButtonHelp, "ButtonHelp")
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TableLayoutPanelMain.SetColumnSpan(Me.TabControl1, 4)
        Me.TabControl1.Controls.Add(Me.GeneralOptions)
        Me.TabControl1.Controls.Add(Me.AutoChainOptions)
        Me.TabControl1.Controls.Add(Me.tabProjectManagerOptions)
        Me.TabControl1.Controls.Add(Me.SimulationOptions)
        Me.TabControl1.Controls.Add(Me.tabDisplay)
        Me.TabControl1.Controls.Add(Me.tabAdvanced)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        '
        'GeneralOptions
        '
        Me.GeneralOptions.Controls.Add(Me.TableLayoutPanelGeneral)
        resources.ApplyResources(Me.GeneralOptions, "GeneralOptions")
        Me.GeneralOptions.Name = "GeneralOptions"
        Me.GeneralOptions.UseVisualStyleBackColor = True
        '
        'TableLayoutPanelGeneral
        '
        resources.ApplyResources(Me.TableLayoutPanelGeneral, "TableLayoutPanelGeneral")
        Me.TableLayoutPanelGeneral.Controls.Add(Me.OptionLockOpenESPRITFile, 0, 0)
        Me.TableLayoutPanelGeneral.Controls.Add(Me.OptionStandardViewsFromActiveWorkPlane, 0, 1)
        Me.TableLayoutPanelGeneral.Controls.Add(Me.OptionEnableFreeFormFeatureCopier, 0, 2)
        Me.TableLayoutPanelGeneral.Controls.Add(Me.chkInvertPrinterFonts, 0, 3)
        Me.TableLayoutPanelGeneral.Controls.Add(Me.chkAutoGroupOperationCopies, 0, 4)
        Me.TableLayoutPanelGeneral.Controls.Add(Me.chkSaveAndRestoreGraphicsWindows, 0, 5)
        Me.TableLayoutPanelGeneral.Controls.Add(Me.chkDefaultFilename, 0, 6)
        Me.TableLayoutPanelGeneral.Controls.Add(Me.chkDefaultToSameFolderAsCadFile, 0, 7)
        Me.TableLayoutPanelGeneral.Name = "TableLayoutPanelGeneral"
        '
        'OptionLockOpenESPRITFile
        '
        resources.ApplyResources(Me.OptionLockOpenESPRITFile, "OptionLockOpenESPRITFile")
        Me.OptionLockOpenESPRITFile.Name = "OptionLockOpenESPRITFile"
        Me.OptionLockOpenESPRITFile.UseVisualStyleBackColor = True
        '
        'OptionStandardViewsFromActiveWorkPlane
        '
        resources.ApplyResources(Me.OptionStandardViewsFromActiveWorkPlane, "OptionStandardViewsFromActiveWorkPlane")
        Me.OptionStandardViewsFromActiveWorkPlane.Name = "OptionStandardViewsFromActiveWorkPlane"
        Me.OptionStandardViewsFromActiveWorkPlane.UseVisualStyleBackColor = True
        '
        'OptionEnableFreeFormFeatureCopier
        '
        resources.ApplyResources(Me.OptionEnableFreeFormFeatureCopier, "OptionEnableFreeFormFeatureCopier")
        Me.OptionEnableFreeFormFeatureCopier.Name = "OptionEnableFreeFormFeatureCopier"
        Me.OptionEnableFreeFormFeatureCopier.UseVisualStyleBackColor = True
        '
        'chkInvertPrinterFonts
        '
        resources.ApplyResources(Me.chkInvertPrinterFonts, "chkInvertPrinterFonts")
        Me.chkInvertPrinterFonts.Name = "chkInvertPrinterFonts"
        Me.chkInvertPrinterFonts.UseVisualStyleBackColor = True
        '
        'chkAutoGroupOperationCopies
        '
        resources.ApplyResources(Me.chkAutoGroupOperationCopies, "chkAutoGroupOperationCopies")
        Me.chkAutoGroupOperationCopies.Name = "chkAutoGroupOperationCopies"
        Me.chkAutoGroupOperationCopies.UseVisualStyleBackColor = True
        '
        'chkSaveAndRestoreGraphicsWindows
        '
        resources.ApplyResources(Me.chkSaveAndRestoreGraphicsWindows, "chkSaveAndRestoreGraphicsWindows")
        Me.chkSaveAndRestoreGraphicsWindows.Name = "chkSaveAndRestoreGraphicsWindows"
        Me.chkSaveAndRestoreGraphicsWindows.UseVisualStyleBackColor = True
        '
        'chkDefaultFilename
        '
        resources.ApplyResources(Me.chkDefaultFilename, "chkDefaultFilename")
        Me.chkDefaultFilename.Name = "chkDefaultFilename"
        Me.chkDefaultFilename.UseVisualStyleBackColor = True
        '
        'chkDefaultToSameFolderAsCadFile
        '
        resources.ApplyResources(Me.chkDefaultToSameFolderAsCadFile, "chkDefaultToSameFolderAsCadFile")
        Me.chkDefaultToSameFolderAsCadFile.Name = "chkDefaultToSameFolderAsCadFile"
        Me.chkDefaultToSameFolderAsCadFile.UseVisualStyleBackColor = True
        '
        'AutoChainOptions
        '
        Me.AutoChainOptions.Controls.Add(Me.TableLayoutPanelAutoChain)
        resources.ApplyResources(Me.AutoChainOptions, "AutoChainOptions")
        Me.AutoChainOptions.Name = "AutoChainOptions"
        Me.AutoChainOptions.UseVisualStyleBackColor = True
        '
        'TableLayoutPanelAutoChain
        '
        resources.ApplyResources(Me.TableLayoutPanelAutoChain, "TableLayoutPanelAutoChain")
        Me.TableLayoutPanelAutoChain.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanelAutoChain.Controls.Add(Me.ConfirmOldMethod, 0, 1)
        Me.TableLayoutPanelAutoChain.Name = "TableLayoutPanelAutoChain"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanelAutoChainDefaultDirection)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'TableLayoutPanelAutoChainDefaultDirection
        '
        resources.ApplyResources(Me.TableLayoutPanelAutoChainDefaultDirection, "TableLayoutPanelAutoChainDefaultDirection")
        Me.TableLayoutPanelAutoChainDefaultDirection.Controls.Add(Me.DirectionCCW, 0, 0)
        Me.TableLayoutPanelAutoChainDefaultDirection.Controls.Add(Me.DirectionCW, 1, 0)
        Me.TableLayoutPanelAutoChainDefaultDirection.Name = "TableLayoutPanelAutoChainDefaultDirection"
        '
        'DirectionCCW
        '
        resources.ApplyResources(Me.DirectionCCW, "DirectionCCW")
        Me.DirectionCCW.Name = "DirectionCCW"
        Me.DirectionCCW.TabStop = True
        Me.DirectionCCW.UseVisualStyleBackColor = True
        '
        'ConfirmOldMethod
        '
        resources.ApplyResources(Me.ConfirmOldMethod, "ConfirmOldMethod")
        Me.ConfirmOldMethod.Name = "ConfirmOldMethod"
        Me.ConfirmOldMethod.UseVisualStyleBackColor = True
        '
        'tabProjectManagerOptions
        '
        Me.tabProjectManagerOptions.Controls.Add(Me.tlpProjectManager)
        resources.ApplyResources(Me.tabProjectManagerOptions, "tabProjectManagerOptions")
        Me.tabProjectManagerOptions.Name = "tabProjectManagerOptions"
        Me.tabProjectManagerOptions.UseVisualStyleBackColor = True
        '
        'tlpProjectManager
        '
        resources.ApplyResources(Me.tlpProjectManager, "tlpProjectManager")
        Me.tlpProjectManager.Controls.Add(Me.chkEnableTurningInsertPullout, 0, 4)
        Me.tlpProjectManager.Controls.Add(Me.cbxShowNotesEditor, 0, 1)
        Me.tlpProjectManager.Controls.Add(Me.cbxShowMeasurePlusTab, 0, 0)
        Me.tlpProjectManager.Controls.Add(Me.cbxShowSolidPropertiesTab, 0, 3)
        Me.tlpProjectManager.Controls.Add(Me.cbxMakeNotesActiveAfterFileOpen, 0, 2)
        Me.tlpProjectManager.Controls.Add(Me.chkAddBarcodeParametersToAllTools, 0, 5)
        Me.tlpProjectManager.Name = "tlpProjectManager"
        '
        'chkEnableTurningInsertPullout
        '
        resources.ApplyResources(Me.chkEnableTurningInsertPullout, "chkEnableTurningInsertPullout")
        Me.chkEnableTurningInsertPullout.Name = "chkEnableTurningInsertPullout"
        Me.chkEnableTurningInsertPullout.UseVisualStyleBackColor = True
        '
        'cbxShowNotesEditor
        '
        resources.ApplyResources(Me.cbxShowNotesEditor, "cbxShowNotesEditor")
        Me.cbxShowNotesEditor.Name = "cbxShowNotesEditor"
        Me.cbxShowNotesEditor.UseVisualStyleBackColor = True
        '
        'cbxShowMeasurePlusTab
        '
        resources.ApplyResources(Me.cbxShowMeasurePlusTab, "cbxShowMeasurePlusTab")
        Me.cbxShowMeasurePlusTab.Name = "cbxShowMeasurePlusTab"
        Me.cbxShowMeasurePlusTab.UseVisualStyleBackColor = True
        '
        'cbxShowSolidPropertiesTab
        '
        resources.ApplyResources(Me.cbxShowSolidPropertiesTab, "cbxShowSolidPropertiesTab")
        Me.cbxShowSolidPropertiesTab.Name = "cbxShowSolidPropertiesTab"
        Me.cbxShowSolidPropertiesTab.UseVisualStyleBackColor = True
        '
        'cbxMakeNotesActiveAfterFileOpen
        '
        resources.ApplyResources(Me.cbxMakeNotesActiveAfterFileOpen, "cbxMakeNotesActiveAfterFileOpen")
        Me.cbxMakeNotesActiveAfterFileOpen.Name = "cbxMakeNotesActiveAfterFileOpen"
        Me.cbxMakeNotesActiveAfterFileOpen.UseVisualStyleBackColor = True
        '
        'chkAddBarcodeParametersToAllTools
        '
        resources.ApplyResources(Me.chkAddBarcodeParametersToAllTools, "chkAddBarcodeParametersToAllTools")
        Me.chkAddBarcodeParametersToAllTools.Name = "chkAddBarcodeParametersToAllTools"
        Me.chkAddBarcodeParametersToAllTools.UseVisualStyleBackColor = True
        '
        'SimulationOptions
        '
        Me.SimulationOptions.Controls.Add(Me.TableLayoutPanelSimulation)
        resources.ApplyResources(Me.SimulationOptions, "SimulationOptions")
        Me.SimulationOptions.Name = "SimulationOptions"
        Me.SimulationOptions.UseVisualStyleBackColor = True
        '
        'TableLayoutPanelSimulation
        '
        resources.ApplyResources(Me.TableLayoutPanelSimulation, "TableLayoutPanelSimulation")
        Me.TableLayoutPanelSimulation.Controls.Add(Me.optionLathePartFlipPauseSimulation, 0, 4)
        Me.TableLayoutPanelSimulation.Controls.Add(Me.OptionEnableStationSolidSimulation, 0, 0)
        Me.TableLayoutPanelSimulation.Controls.Add(Me.OptionEnableJawSpinner, 0, 2)
        Me.TableLayoutPanelSimulation.Controls.Add(Me.OptionHideAddInToolbars, 0, 3)
        Me.TableLayoutPanelSimulation.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.TableLayoutPanelSimulation.Name = "TableLayoutPanelSimulation"
        '
        'optionLathePartFlipPauseSimulation
        '
        resources.ApplyResources(Me.optionLathePartFlipPauseSimulation, "optionLathePartFlipPauseSimulation")
        Me.optionLathePartFlipPauseSimulation.Name = "optionLathePartFlipPauseSimulation"
        Me.optionLathePartFlipPauseSimulation.UseVisualStyleBackColor = True
        '
        'OptionEnableStationSolidSimulation
        '
        resources.ApplyResources(Me.OptionEnableStationSolidSimulation, "OptionEnableStationSolidSimulation")
        Me.OptionEnableStationSolidSimulation.Name = "OptionEnableStationSolidSimulation"
        Me.OptionEnableStationSolidSimulation.UseVisualStyleBackColor = True
        '
        'OptionEnableJawSpinner
        '
        resources.ApplyResources(Me.OptionEnableJawSpinner, "OptionEnableJawSpinner")
        Me.OptionEnableJawSpinner.Name = "OptionEnableJawSpinner"
        Me.OptionEnableJawSpinner.UseVisualStyleBackColor = True
        '
        'OptionHideAddInToolbars
        '
        resources.ApplyResources(Me.OptionHideAddInToolbars, "OptionHideAddInToolbars")
        Me.OptionHideAddInToolbars.Name = "OptionHideAddInToolbars"
        Me.OptionHideAddInToolbars.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.MaskWith, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.MaskWithLabel, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'MaskWith
        '
        resources.ApplyResources(Me.MaskWith, "MaskWith")
        Me.MaskWith.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MaskWith.FormattingEnabled = True
        Me.MaskWith.Name = "MaskWith"
        '
        'MaskWithLabel
        '
        resources.ApplyResources(Me.MaskWithLabel, "MaskWithLabel")
        Me.MaskWithLabel.Name = "MaskWithLabel"
        '
        'tabDisplay
        '
        Me.tabDisplay.Controls.Add(Me.propDisplayOptions)
        resources.ApplyResources(Me.tabDisplay, "tabDisplay")
        Me.tabDisplay.Name = "tabDisplay"
        Me.tabDisplay.UseVisualStyleBackColor = True
        '
        'propDisplayOptions
        '
        resources.ApplyResources(Me.propDisplayOptions, "propDisplayOptions")
        Me.propDisplayOptions.LineColor = System.Drawing.SystemColors.Control
        Me.propDisplayOptions.Name = "propDisplayOptions"
        Me.propDisplayOptions.ToolbarVisible = False
        '
        'tabAdvanced
        '
        Me.tabAdvanced.Controls.Add(Me.tlpAdvanced)
        resources.ApplyResources(Me.tabAdvanced, "tabAdvanced")
        Me.tabAdvanced.Name = "tabAdvanced"
        Me.tabAdvanced.UseVisualStyleBackColor = True
        '
        'tlpAdvanced
        '
        resources.ApplyResources(Me.tlpAdvanced, "tlpAdvanced")
        Me.tlpAdvanced.Controls.Add(Me.chkShowCoolant, 0, 0)
        Me.tlpAdvanced.Controls.Add(Me.chkShowFeedUnit, 0, 1)
        Me.tlpAdvanced.Controls.Add(Me.chkShowAdvancedOperationProperties, 0, 4)
        Me.tlpAdvanced.Controls.Add(Me.chkShowText, 0, 3)
        Me.tlpAdvanced.Controls.Add(Me.chkShowLengthCompRegisterMilling, 0, 2)
        Me.tlpAdvanced.Controls.Add(Me.chkSplitFaceAutomation, 0, 5)
        Me.tlpAdvanced.Name = "tlpAdvanced"
        '
        'chkShowCoolant
        '
        resources.ApplyResources(Me.chkShowCoolant, "chkShowCoolant")
        Me.chkShowCoolant.Name = "chkShowCoolant"
        Me.chkShowCoolant.UseVisualStyleBackColor = True
        '
        'chkShowFeedUnit
        '
        resources.ApplyResources(Me.chkShowFeedUnit, "chkShowFeedUnit")
        Me.chkShowFeedUnit.Name = "chkShowFeedUnit"
        Me.chkShowFeedUnit.UseVisualStyleBackColor = True
        '
        'chkShowAdvancedOperationProperties
        '
        resources.ApplyResources(Me.chkShowAdvancedOperationProperties, "chkShowAdvancedOperationProperties")
        Me.chkShowAdvancedOperationProperties.Name = "chkShowAdvancedOperationProperties"
        Me.chkShowAdvancedOperationProperties.UseVisualStyleBackColor = True
        '
        'chkShowText
        '
        resources.ApplyResources(Me.chkShowText, "chkShowText")
        Me.chkShowText.Name = "chkShowText"
        Me.chkShowText.UseVisualStyleBackColor = True
        '
        'chkShowLengthCompRegisterMilling
        '
        resources.ApplyResources(Me.chkShowLengthCompRegisterMilling, "chkShowLengthCompRegisterMilling")
        Me.chkShowLengthCompRegisterMilling.Name = "chkShowLengthCompRegisterMilling"
        Me.chkShowLengthCompRegisterMilling.UseVisualStyleBackColor = True
        '
        'chkSplitFaceAutomation
        '
        resources.ApplyResources(Me.chkSplitFaceAutomation, "chkSplitFaceAutomation")
        Me.chkSplitFaceAutomation.Name = "chkSplitFaceAutomation"
        Me.chkSplitFaceAutomation.UseVisualStyleBackColor = True
        '
        'TableLayoutPanelMain
        '
        resources.ApplyResources(Me.TableLayoutPanelMain, "TableLayoutPanelMain")
        Me.TableLayoutPanelMain.Controls.Add(Me.TabControl1, 0, 0)
        Me.TableLayoutPanelMain.Controls.Add(Me.ButtonOK, 1, 1)
        Me.TableLayoutPanelMain.Controls.Add(Me.ButtonCancel, 2, 1)
        Me.TableLayoutPanelMain.Controls.Add(Me.ButtonHelp, 3, 1)
        Me.TableLayoutPanelMain.Name = "TableLayoutPanelMain"
        '
        'ButtonOK
        '
        resources.ApplyResources(Me.ButtonOK, "ButtonOK")
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'OptionsDialog
        '
        Me.AcceptButton = Me.ButtonOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.Controls.Add(Me.TableLayoutPanelMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsDialog"
        Me.ShowInTaskbar = False
        Me.TabControl1.ResumeLayout(False)
        Me.GeneralOptions.ResumeLayout(False)
        Me.GeneralOptions.PerformLayout()
        Me.TableLayoutPanelGeneral.ResumeLayout(False)
        Me.TableLayoutPanelGeneral.PerformLayout()
        Me.AutoChainOptions.ResumeLayout(False)
        Me.AutoChainOptions.PerformLayout()
        Me.TableLayoutPanelAutoChain.ResumeLayout(False)
        Me.TableLayoutPanelAutoChain.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanelAutoChainDefaultDirection.ResumeLayout(False)
        Me.TableLayoutPanelAutoChainDefaultDirection.PerformLayout()
        Me.tabProjectManagerOptions.ResumeLayout(False)
        Me.tlpProjectManager.ResumeLayout(False)
        Me.tlpProjectManager.PerformLayout()
        Me.SimulationOptions.ResumeLayout(False)
        Me.SimulationOptions.PerformLayout()
        Me.TableLayoutPanelSimulation.ResumeLayout(False)
        Me.TableLayoutPanelSimulation.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.tabDisplay.ResumeLayout(False)
        Me.tabAdvanced.ResumeLayout(False)
        Me.tlpAdvanced.ResumeLayout(False)
        Me.tlpAdvanced.PerformLayout()
        Me.TableLayoutPanelMain.ResumeLayout(False)
        Me.TableLayoutPanelMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents AutoChainOptions As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanelAutoChain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanelAutoChainDefaultDirection As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DirectionCCW As System.Windows.Forms.RadioButton
    Friend WithEvents DirectionCW As System.Windows.Forms.RadioButton
    Friend WithEvents ConfirmOldMethod As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanelMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents GeneralOptions As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanelGeneral As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OptionLockOpenESPRITFile As System.Windows.Forms.CheckBox
    Friend WithEvents OptionStandardViewsFromActiveWorkPlane As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonHelp As System.Windows.Forms.Button
    Friend WithEvents OptionEnableFreeFormFeatureCopier As System.Windows.Forms.CheckBox
    Friend WithEvents SimulationOptions As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanelSimulation As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OptionEnableStationSolidSimulation As System.Windows.Forms.CheckBox
    Friend WithEvents OptionEnableJawSpinner As System.Windows.Forms.CheckBox
    Friend WithEvents OptionHideAddInToolbars As System.Windows.Forms.CheckBox
    Friend WithEvents MaskWith As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MaskWithLabel As System.Windows.Forms.Label
    Friend WithEvents optionLathePartFlipPauseSimulation As System.Windows.Forms.CheckBox
    Friend WithEvents tabProjectManagerOptions As System.Windows.Forms.TabPage
    Friend WithEvents tlpProjectManager As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cbxShowNotesEditor As System.Windows.Forms.CheckBox
    Friend WithEvents cbxShowMeasurePlusTab As System.Windows.Forms.CheckBox
    Friend WithEvents cbxShowSolidPropertiesTab As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableTurningInsertPullout As System.Windows.Forms.CheckBox
    Friend WithEvents tabAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents tlpAdvanced As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabDisplay As System.Windows.Forms.TabPage
    Friend WithEvents propDisplayOptions As System.Windows.Forms.PropertyGrid
    Friend WithEvents chkInvertPrinterFonts As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoGroupOperationCopies As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowCoolant As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowFeedUnit As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowAdvancedOperationProperties As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowText As System.Windows.Forms.CheckBox
    Friend WithEvents cbxMakeNotesActiveAfterFileOpen As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaveAndRestoreGraphicsWindows As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowLengthCompRegisterMilling As System.Windows.Forms.CheckBox
    Friend WithEvents chkSplitFaceAutomation As System.Windows.Forms.CheckBox
    Friend WithEvents chkDefaultFilename As System.Windows.Forms.CheckBox
    Friend WithEvents chkDefaultToSameFolderAsCadFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkAddBarcodeParametersToAllTools As System.Windows.Forms.CheckBox
End Class
