''' <summary>
''' Presents the add-in's options as check boxes and radio buttons bound to My.Settings, along with
''' a property grid showing the display options object. Each time the dialog becomes visible,
''' GetSettings copies the stored values into the controls. Only the OK button runs SaveSettings,
''' which writes them back and persists them. Before overwriting five of the settings, SaveSettings
''' compares each stored value with its control and records the difference in a flag. Callers can
''' read these flags through the read-only properties after the dialog closes to decide whether the
''' change needs further action.
''' </summary>
Public Class OptionsDialog

  Private formManager As AnnexLibraries.UtilityAnnex.FormManager
  Private Declare Function DestroyIcon Lib "user32" (ByVal hIcon As IntPtr) As Boolean
  ''' <summary>
  ''' Each flag stays False until SaveSettings runs, and it keeps its last value if the dialog is
  ''' later cancelled on the same instance.
  ''' </summary>
  Private _DefaultFilenameToFirstCadFileImportedChanged As Boolean
  Private _EnableFreeFormFeatureCopierChanged As Boolean
  Private _EnableTurningInsertPulloutsChanged As Boolean
  Private _SaveAndRestoreGraphicsWindowsChanged As Boolean
  Private _ShowNotesEditorTabChanged As Boolean

#Region " Public Properties "

  Public ReadOnly Property DefaultFilenameToFirstCadFileImportedChanged() As Boolean
    Get
      Return _DefaultFilenameToFirstCadFileImportedChanged
    End Get
  End Property

  Public ReadOnly Property EnableFreeFormFeatureCopierChanged() As Boolean
    Get
      Return _EnableFreeFormFeatureCopierChanged
    End Get
  End Property

  Public ReadOnly Property EnableTurningInsertPulloutsChanged() As Boolean
    Get
      Return _EnableTurningInsertPulloutsChanged
    End Get
  End Property

  Public ReadOnly Property SaveAndRestoreGraphicsWindowsChanged() As Boolean
    Get
      Return _SaveAndRestoreGraphicsWindowsChanged
    End Get
  End Property

  Public ReadOnly Property ShowNotesEditorTabChanged() As Boolean
    Get
      Return _ShowNotesEditorTabChanged
    End Get
  End Property

#End Region

#Region " Protected Methods "

  ''' <summary>
  ''' F1 opens the same help topic as the Help button, and the event is marked handled before the
  ''' base call so the base handling sees it as already answered.
  ''' </summary>
  Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
    Connect.HelpManager.ShowHelpAt(Me, "AccessoriesOptionsDialog", Nothing)
    hevent.Handled = True
    MyBase.OnHelpRequested(hevent)
  End Sub

  Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
    MyBase.OnLoad(e)

    ' GetHicon creates an unmanaged icon handle that Icon.FromHandle does not own. The clone gives
    ' the form its own copy, which lets the handle be released with DestroyIcon straight away
    ' while the Using block disposes the bitmap.
    Using iconBitmap As System.Drawing.Bitmap = My.Resources.AccessoriesAddInOptions16
      Dim hIcon As IntPtr = iconBitmap.GetHicon
      Me.Icon = CType(Icon.FromHandle(hIcon).Clone(), Icon)
      If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
    End Using

    formManager = New AnnexLibraries.UtilityAnnex.FormManager(Me, My.Settings, False)

    Me.propDisplayOptions.SelectedObject = OptionsProvider.AccessoriesDisplayOptions

    ' These controls are hidden but are still loaded by GetSettings and written by SaveSettings,
    ' so their stored values pass through unchanged.
    Me.chkInvertPrinterFonts.Visible = False
    Me.TabControl1.TabPages.Remove(SimulationOptions)
    Me.chkSaveAndRestoreGraphicsWindows.Visible = False
    Me.chkShowCoolant.Visible = False
    Me.chkShowLengthCompRegisterMilling.Visible = False
    Me.cbxMakeNotesActiveAfterFileOpen.Visible = False
    Me.OptionStandardViewsFromActiveWorkPlane.Visible = False

    Me.chkDefaultFilename.Visible = True
    Me.chkDefaultToSameFolderAsCadFile.Visible = True
  End Sub

  ''' <summary>
  ''' Settings are reloaded every time the form is shown, so edits discarded with Cancel are
  ''' replaced by the stored values on the next showing.
  ''' </summary>
  Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
    If Me.Visible Then GetSettings()
    MyBase.OnVisibleChanged(e)
  End Sub

#End Region

#Region " Private Methods "

  Private Sub GetSettings()
    With My.Settings

      Me.TabControl1.SelectedIndex = .OptionsDialogSelectedTab

      Me.OptionEnableFreeFormFeatureCopier.Checked = .EnableFreeFormFeatureCopier
      Me.OptionLockOpenESPRITFile.Checked = .LockOpenEspritFile
      Me.OptionStandardViewsFromActiveWorkPlane.Checked = .StandardViewsFromActiveWorkPlane
      Me.chkAutoGroupOperationCopies.Checked = .AutoGroupOperationCopies
      Me.chkSaveAndRestoreGraphicsWindows.Checked = .OptionSaveAndRestoreGraphicsWindows

      Me.chkDefaultFilename.Checked = .DefaultFilenameToFirstCadFileImported
      Me.chkDefaultToSameFolderAsCadFile.Checked = .DefaultFilenameToSameFolderAsCadFile
      ' This is set after chkDefaultFilename because the CheckedChanged handler fires only when
      ' the value actually changes, so it would not catch a reload that leaves the box as it was.
      Me.chkDefaultToSameFolderAsCadFile.Enabled = Me.chkDefaultFilename.Checked

      ' If the stored direction is neither of these two values, both radio buttons end up
      ' unchecked.
      Me.DirectionCCW.Checked = (.DefaultClosedChainDirection = EspritConstants.espClockDirection.espCounterClockwise)
      Me.DirectionCW.Checked = (.DefaultClosedChainDirection = EspritConstants.espClockDirection.espClockwise)
      Me.ConfirmOldMethod.Checked = .PromptForOldAutoChainConfirmation

      Me.cbxShowMeasurePlusTab.Checked = .ProjectManagerShowMeasurePlusTab
      Me.cbxShowNotesEditor.Checked = .ProjectManagerShowNotesEditorTab
      Me.cbxShowSolidPropertiesTab.Checked = .ProjectManagerShowSolidPropertiesTab

      Me.chkEnableTurningInsertPullout.Checked = .EnableTurningInsertPullouts
      Me.chkAddBarcodeParametersToAllTools.Checked = .AddBarcodeParametersToAllTools

      Me.chkSplitFaceAutomation.Checked = .SplitFaceAutomationTNG

      Me.chkShowFeedUnit.Checked = .ShowFeedUnit
      Me.chkShowText.Checked = .ShowTextTab
      Me.chkShowAdvancedOperationProperties.Checked = .ShowAdvancedOperationProperties

      ' The minimum size is enlarged only when the resource culture is set and its LCID is 1031;
      ' any other culture keeps the designer size.
      If My.Resources.Culture IsNot Nothing AndAlso My.Resources.Culture.LCID = 1031 Then
        Me.MinimumSize = New System.Drawing.Size(400, 225)
      End If
    End With
  End Sub

  Private Sub SaveSettings()
    With My.Settings

      .OptionsDialogSelectedTab = Me.TabControl1.SelectedIndex

      ' Each changed flag has to be computed before its setting is assigned, because once the
      ' assignment is made the comparison would always give False. For example, a stored True with
      ' the box now unchecked yields True.
      _EnableFreeFormFeatureCopierChanged = (.EnableFreeFormFeatureCopier <> Me.OptionEnableFreeFormFeatureCopier.Checked)
      .EnableFreeFormFeatureCopier = Me.OptionEnableFreeFormFeatureCopier.Checked
      .LockOpenEspritFile = Me.OptionLockOpenESPRITFile.Checked
      .StandardViewsFromActiveWorkPlane = Me.OptionStandardViewsFromActiveWorkPlane.Checked

      .AutoGroupOperationCopies = Me.chkAutoGroupOperationCopies.Checked

      _SaveAndRestoreGraphicsWindowsChanged = (.OptionSaveAndRestoreGraphicsWindows <> Me.chkSaveAndRestoreGraphicsWindows.Checked)
      .OptionSaveAndRestoreGraphicsWindows = Me.chkSaveAndRestoreGraphicsWindows.Checked

      _DefaultFilenameToFirstCadFileImportedChanged = (.DefaultFilenameToFirstCadFileImported <> Me.chkDefaultFilename.Checked)
      .DefaultFilenameToFirstCadFileImported = Me.chkDefaultFilename.Checked
      .DefaultFilenameToSameFolderAsCadFile = Me.chkDefaultToSameFolderAsCadFile.Checked

      ' Any state other than DirectionCCW checked, including both buttons unchecked, is saved as
      ' clockwise.
      .DefaultClosedChainDirection = If(Me.DirectionCCW.Checked, EspritConstants.espClockDirection.espCounterClockwise, EspritConstants.espClockDirection.espClockwise)
      .PromptForOldAutoChainConfirmation = Me.ConfirmOldMethod.Checked

      .ProjectManagerShowMeasurePlusTab = Me.cbxShowMeasurePlusTab.Checked
      _ShowNotesEditorTabChanged = (.ProjectManagerShowNotesEditorTab <> Me.cbxShowNotesEditor.Checked)
      .ProjectManagerShowNotesEditorTab = Me.cbxShowNotesEditor.Checked
      .ProjectManagerShowSolidPropertiesTab = Me.cbxShowSolidPropertiesTab.Checked

      _EnableTurningInsertPulloutsChanged = (.EnableTurningInsertPullouts <> Me.chkEnableTurningInsertPullout.Checked)
      .EnableTurningInsertPullouts = Me.chkEnableTurningInsertPullout.Checked
      .AddBarcodeParametersToAllTools = Me.chkAddBarcodeParametersToAllTools.Checked

      .SplitFaceAutomationTNG = Me.chkSplitFaceAutomation.Checked

      .ShowFeedUnit = Me.chkShowFeedUnit.Checked
      .ShowTextTab = Me.chkShowText.Checked
      .ShowAdvancedOperationProperties = Me.chkShowAdvancedOperationProperties.Checked

      ' Until Save is called, the assignments above live only in memory.
      .Save()
    End With
  End Sub

  Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
    ' Settings and change flags are written before Close, so a caller reading the flags after the
    ' dialog closes sees this save.
    SaveSettings()

    Me.Close()
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
  End Sub

  Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
    ' Cancel skips SaveSettings, which leaves My.Settings and the change flags as they were.
    Me.Close()
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub ButtonHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
    Connect.HelpManager.ShowHelpAt(Me, "AccessoriesOptionsDialog", Nothing)
  End Sub

  Private Sub chkDefaultFilename_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDefaultFilename.CheckedChanged
    ' When disabled, the folder option keeps its checked state, and SaveSettings still stores it.
    Me.chkDefaultToSameFolderAsCadFile.Enabled = Me.chkDefaultFilename.Checked
  End Sub

  ''' <summary>
  ''' The handler stays attached even though OnLoad removes the SimulationOptions tab, and it
  ''' affects only the two mask controls.
  ''' </summary>
  Private Sub OptionEnableStationSolidSimulation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionEnableStationSolidSimulation.CheckedChanged
    SetMasksWithEnabled(OptionEnableStationSolidSimulation.Checked)
  End Sub

  Private Sub SetMasksWithEnabled(ByVal enabled As Boolean)
    Me.MaskWithLabel.Enabled = enabled
    Me.MaskWith.Enabled = enabled
  End Sub

#End Region

End Class
