' Lets the user edit the program's options and colors, keeping shared option variables, the form's
' controls and My.Settings in step. Each CheckedChanged handler writes its control's state
' straight into a shared variable and updates which dependent controls are enabled. GetSettings
' pushes those variables back into the controls, and GetColors copies the stored colors onto the
' color buttons. On close, SaveSettings copies the variables and the button colors into
' My.Settings and saves them. Only after that do PostTestUtilities and VerificationSheetUtilities
' reapply their colors, so they read the newly saved values.
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class OptionsDialog
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        GetSettings()
        ' Colors are loaded here only; the VisibleChanged reload calls GetSettings alone, so on a
        ' reused instance the buttons keep whatever colors they held when the dialog last closed.
        GetColors()
        Me.Icon = My.Resources.Options
        ' RemoveAt(2) drops the third tab page by position, so inserting or reordering pages in
        ' the designer changes which page this hides.
        If Not My.Settings.EnableZaldaNoGroupFunctions Then
            TabControl1.TabPages.RemoveAt(2)
        End If
    End Sub

    ''' <summary>
    ''' Every close saves and applies the settings. A dialog shown with ShowDialog is only hidden
    ''' when it closes, so the instance is reused, and VisibleChanged then reloads the controls.
    ''' </summary>
    Private Sub OptionsDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Hiding first raises VisibleChanged with Visible False, which does not reload the
        ' controls, so the save that follows reads the values as the user left them.
        Me.Hide()
        SaveSettings()
        PostTestUtilities.SetComparisonColors()
        VerificationSheetUtilities.SetHeaderColors()
    End Sub

    Private Sub OptionsDialog_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' A reload on every show discards control states that were never written back.
        If Me.Visible = True Then
            GetSettings()
        End If
    End Sub

    ''' <summary>
    ''' Assigning Checked raises the matching CheckedChanged handler only when the value actually
    ''' changes, and that handler writes the shared variable and recomputes Enabled states. Lines
    ''' such as 48 and 58 therefore set dependent states directly, covering the case where no event
    ''' fires.
    ''' </summary>
    Private Sub GetSettings()
        OptionBackup.Checked = BackupBeforeOverwrite
        OptionResave.Checked = ResaveRebuiltFiles
        OptionRebuildAlways.Checked = RebuildAlways
        OptionRebuildOlderFileVersionsOnly.Checked = RebuildOlderFileVersions
        ' No variable is read for this choice; it is derived. If RebuildAlways and
        ' RebuildOlderFileVersions are both False, then Never is checked. If either is True, Never
        ' is cleared.
        OptionRebuildNever.Checked = (Not RebuildAlways) AndAlso (Not RebuildOlderFileVersions)
        OptionSkip.Checked = SkipFilesWithRebuildErrors
        OptionForceCLFile.Checked = ForceCLFileUpdate
        chkDebugMode.Checked = DebugMode
        OptionLogMachineToolsSkipped.Checked = LogMachineToolsSkipped
        OptionLogPartFilesSkipped.Checked = LogPartFilesSkipped
        OptionLogPostProcessorsSkipped.Checked = LogPostProcessorsSkipped
        OptionOpenLogInExcel.Checked = OpenLogInExcel
        OptionAutomaticallyCloseLogViewer.Checked = AutomaticallyCloseLogViewer
        OptionAutomaticallyCloseLogViewer.Enabled = OpenLogInExcel
        OptionDisplayLineNumbers.Checked = DisplayLineNumbers
        OptionIgnoreBlankLines.Checked = IgnoreBlankLines
        OptionIncludeColumnForComments.Checked = IncludeColumnForComments
        OptionPerOutputFile.Checked = WorksheetPerOutputFile
        OptionPerPartFile.Checked = Not WorksheetPerOutputFile
        OptionSortByPartFile.Checked = SortByPartFile
        OptionSortByPostProcessor.Checked = Not SortByPartFile
        OptionAlignNNumbers.Checked = AlignNNumbers
        OptionHighlightNNumbers.Checked = HighlightNNumbers
        ' The color button is shown only when highlighting is both available (Enabled, which
        ' follows AlignNNumbers) and chosen.
        HighlightNColorButton.Visible = OptionHighlightNNumbers.Enabled AndAlso OptionHighlightNNumbers.Checked
        ' The saved location is passed together with the form itself. The size and window state
        ' saved in SaveSettings are not read back here.
        FormUtilities.ValidateScreenLocation(Me, My.Settings.OptionsDialogLocation)
    End Sub

    ''' <summary>
    ''' Friend, so code elsewhere in the assembly can persist the options too. Most values come from
    ''' the shared variables the handlers keep current, but the two N-number options and every color
    ''' come from the controls themselves.
    ''' </summary>
    Friend Sub SaveSettings()
        ' Store dialog location and size.
        With My.Settings
            .OptionsDialogSize = New Size(Me.Width, Me.Height)
            .OptionsDialogLocation = New Point(Me.Left, Me.Top)
            .OptionsDialogWindowState = Me.WindowState
            .BackupBeforeOverwrite = BackupBeforeOverwrite
            .RebuildAlways = RebuildAlways
            .RebuildOlderFileVersions = RebuildOlderFileVersions
            .ResaveRebuiltFiles = ResaveRebuiltFiles
            .SkipFilesWithRebuildErrors = SkipFilesWithRebuildErrors
            .ForceCLFileUpdate = ForceCLFileUpdate
            .DebugMode = DebugMode
            .LogMachineToolsSkipped = LogMachineToolsSkipped
            .LogPartFilesSkipped = LogPartFilesSkipped
            .LogPostProcessorsSkipped = LogPostProcessorsSkipped
            .OpenLogInExcel = OpenLogInExcel
            .AutomaticallyCloseLogViewer = AutomaticallyCloseLogViewer
            ' Comparison colors exist only on the buttons until this point, so a color picked
            ' through ColorButton_Click is persisted only when this method runs.
            .LineCosmeticChangeColor = Color1Button.BackColor
            .LineAddedColor = Color2Button.BackColor
            .LineDeletedColor = Color3Button.BackColor
            .LinesSwappedColor = Color4Button.BackColor
            .SingleLineModifiedColor = Color5Button.BackColor
            .SectionModifiedColor = Color6Button.BackColor
            .FeedSpeedChangeColor = Color7Button.BackColor
            .DisplayLineNumbers = DisplayLineNumbers
            .IgnoreBlankLines = IgnoreBlankLines
            .IncludeColumnForComments = IncludeColumnForComments
            .WorksheetPerOutputFile = WorksheetPerOutputFile
            .SortByPartFile = SortByPartFile
            .AlignNNumbers = OptionAlignNNumbers.Checked
            .HeaderColor1 = HeaderColor1Button.BackColor
            .HeaderColor2 = HeaderColor2Button.BackColor
            .HighlightColor = HighlightNColorButton.BackColor
            .HighlightNNumbers = OptionHighlightNNumbers.Checked
            ' Without Save the assignments above would last only for the current session.
            .Save()
        End With
    End Sub

    Private Sub OptionRebuildAlways_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionRebuildAlways.CheckedChanged
        RebuildAlways = OptionRebuildAlways.Checked
        RebuildOptionChanged()
    End Sub

    Private Sub OptionRebuildNever_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionRebuildNever.CheckedChanged
        RebuildNever = OptionRebuildNever.Checked
        RebuildOptionChanged()
    End Sub

    Private Sub OptionRebuildOlderFileVersionOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionRebuildOlderFileVersionsOnly.CheckedChanged
        RebuildOlderFileVersions = OptionRebuildOlderFileVersionsOnly.Checked
        RebuildOptionChanged()
    End Sub

    ''' <summary>
    ''' Shared by all three rebuild handlers. When RebuildNever is True, Resave, Skip and Backup are
    ''' disabled. Backup also needs ResaveRebuiltFiles. ForceCLFile is disabled only when
    ''' RebuildAlways is True, so it stays usable under both Never and Older-versions-only.
    ''' </summary>
    Private Sub RebuildOptionChanged()
        OptionResave.Enabled = Not RebuildNever
        OptionSkip.Enabled = Not RebuildNever
        OptionBackup.Enabled = Not RebuildNever AndAlso ResaveRebuiltFiles
        OptionForceCLFile.Enabled = Not RebuildAlways
    End Sub

    Private Sub OptionForceCLFile_CheckedChanged(sender As Object, e As EventArgs) Handles OptionForceCLFile.CheckedChanged
        ForceCLFileUpdate = OptionForceCLFile.Checked
    End Sub

    Private Sub OptionResave_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionResave.CheckedChanged
        ResaveRebuiltFiles = OptionResave.Checked
        ' Repeats the Backup rule from RebuildOptionChanged, because toggling Resave alone does
        ' not run that method.
        OptionBackup.Enabled = Not RebuildNever AndAlso ResaveRebuiltFiles
    End Sub

    Private Sub OptionSkip_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionSkip.CheckedChanged
        SkipFilesWithRebuildErrors = OptionSkip.Checked
    End Sub

    Private Sub OptionBackup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionBackup.CheckedChanged
        BackupBeforeOverwrite = OptionBackup.Checked
    End Sub

    Private Sub OptionLogMachineToolsSkipped_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionLogMachineToolsSkipped.CheckedChanged
        LogMachineToolsSkipped = OptionLogMachineToolsSkipped.Checked
    End Sub

    Private Sub OptionLogPartFilesSkipped_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionLogPartFilesSkipped.CheckedChanged
        LogPartFilesSkipped = OptionLogPartFilesSkipped.Checked
    End Sub

    Private Sub OptionLogPostProcessorsSkipped_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionLogPostProcessorsSkipped.CheckedChanged
        LogPostProcessorsSkipped = OptionLogPostProcessorsSkipped.Checked
    End Sub

    Private Sub OptionOpenLogInExcel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionOpenLogInExcel.CheckedChanged
        OpenLogInExcel = OptionOpenLogInExcel.Checked
        ' The auto-close choice keeps its checked value while disabled; only its Enabled state
        ' follows this option.
        OptionAutomaticallyCloseLogViewer.Enabled = OpenLogInExcel
    End Sub

    Private Sub OptionAutomaticallyCloseLogViewer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionAutomaticallyCloseLogViewer.CheckedChanged
        AutomaticallyCloseLogViewer = OptionAutomaticallyCloseLogViewer.Checked
    End Sub

    Private Sub chkDebugMode_CheckedChanged(sender As Object, e As EventArgs) Handles chkDebugMode.CheckedChanged
        DebugMode = chkDebugMode.Checked
    End Sub

    ''' <summary>
    ''' One handler serves the seven comparison buttons and the highlight button. The button's
    ''' BackColor is the only place the selection is held until SaveSettings copies it to
    ''' My.Settings.
    ''' </summary>
    Private Sub ColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Color1Button.Click, Color2Button.Click, Color3Button.Click, Color4Button.Click, Color5Button.Click, Color6Button.Click, Color7Button.Click, HighlightNColorButton.Click
        ' Update selected color
        With DirectCast(sender, Button)
            ColorUtilities.TryGetColor(.BackColor)
        End With
    End Sub

    Private Sub OptionDisplayLineNumbers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionDisplayLineNumbers.CheckedChanged
        DisplayLineNumbers = OptionDisplayLineNumbers.Checked
    End Sub

    Private Sub OptionIgnoreBlankLines_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionIgnoreBlankLines.CheckedChanged
        IgnoreBlankLines = OptionIgnoreBlankLines.Checked
    End Sub

    Private Sub OptionIncludeColumnForComments_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionIncludeColumnForComments.CheckedChanged
        IncludeColumnForComments = OptionIncludeColumnForComments.Checked
    End Sub

    Private Sub ResetComparisonColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetComparisonColors.Click
        ' Restore default colors and update labels.
        If MessageBox.Show(Me, My.Resources.ConfirmPrompt, My.Resources.ResetToInstallationDefaults, MessageBoxButtons.OKCancel) = DialogResult.OK Then
            ' Defaults go into My.Settings without calling Save. GetColors then copies them onto
            ' the buttons, and SaveSettings writes those button colors back on close.
            With My.Settings
                .LineCosmeticChangeColor = System.Drawing.Color.White
                .LineAddedColor = System.Drawing.Color.Lime
                .LineDeletedColor = System.Drawing.Color.Red
                .LinesSwappedColor = System.Drawing.Color.Silver
                .SingleLineModifiedColor = System.Drawing.Color.DarkOrange
                .SectionModifiedColor = System.Drawing.Color.Orange
                .FeedSpeedChangeColor = System.Drawing.Color.Cyan
            End With
            GetColors()
        End If
    End Sub

    ''' <summary>
    ''' Wired to both choices of the pair, but it always reads OptionPerOutputFile. Whichever button
    ''' raises the event, the stored value is True only when per-output-file is the checked one.
    ''' </summary>
    Private Sub OptionPerOutputFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionPerPartFile.CheckedChanged, OptionPerOutputFile.CheckedChanged
        Main.WorksheetPerOutputFile = OptionPerOutputFile.Checked
    End Sub

    Private Sub OptionSortByPartFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionSortByPartFile.CheckedChanged, OptionSortByPostProcessor.CheckedChanged
        ' Same pattern as above: both sort choices raise this handler, but only
        ' OptionSortByPartFile decides the value.
        Main.SortByPartFile = OptionSortByPartFile.Checked
    End Sub

    Private Sub OptionAlignNNumbers_CheckedChanged(sender As Object, e As EventArgs) Handles OptionAlignNNumbers.CheckedChanged
        AlignNNumbers = OptionAlignNNumbers.Checked
        ' Highlighting depends on alignment. Unchecking Align disables Highlight and, through the
        ' next line, hides the color button, even if Highlight stays checked.
        OptionHighlightNNumbers.Enabled = OptionAlignNNumbers.Checked
        HighlightNColorButton.Visible = OptionHighlightNNumbers.Enabled AndAlso OptionHighlightNNumbers.Checked
    End Sub

    Private Sub OptionHighlightNNumbers_CheckedChanged(sender As Object, e As EventArgs) Handles OptionHighlightNNumbers.CheckedChanged
        HighlightNNumbers = OptionHighlightNNumbers.Checked
        HighlightNColorButton.Visible = OptionHighlightNNumbers.Checked
    End Sub

    Private Sub HeaderColor1Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeaderColor1Button.Click
        ' Display dialog box allowing user to select new color
        With DirectCast(sender, Button)
            ' The comparison below runs only when TryGetColor reports True, with the button
            ' already showing the new color. The value is written to My.Settings straight away but
            ' is not saved to disk until SaveSettings.
            If ColorUtilities.TryGetColor(.BackColor) Then
                ' Make sure user has selected different colors for the two cells
                If HeaderColor1Button.BackColor <> HeaderColor2Button.BackColor Then
                    ' Update color used in setting the header in each Excel worksheet
                    My.Settings.HeaderColor1 = HeaderColor1Button.BackColor
                Else
                    ' Restore previous color
                    HeaderColor1Button.BackColor = My.Settings.HeaderColor1
                    MessageBox.Show(Me, My.Resources.ColorError1)
                End If
            End If
        End With
    End Sub

    Private Sub HeaderColor2Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeaderColor2Button.Click
        ' Display dialog box allowing user to select new color
        With DirectCast(sender, Button)
            ' Mirror of HeaderColor1Button_Click: the two header colors must differ, and a match
            ' restores this button from My.Settings.HeaderColor2.
            If ColorUtilities.TryGetColor(.BackColor) Then
                ' Make sure user has selected different colors for the two cells
                If HeaderColor2Button.BackColor <> HeaderColor1Button.BackColor Then
                    ' Update color used in setting the header in each Excel worksheet
                    My.Settings.HeaderColor2 = HeaderColor2Button.BackColor
                Else
                    ' Restore previous color
                    HeaderColor2Button.BackColor = My.Settings.HeaderColor2
                    MessageBox.Show(Me, My.Resources.ColorError2)
                End If
            End If
        End With
    End Sub

    Private Sub ResetReportColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetReportColors.Click
        ' Restore default colors and update labels.
        If MessageBox.Show(Me, My.Resources.ConfirmPrompt, My.Resources.ResetToInstallationDefaults, MessageBoxButtons.OKCancel) = DialogResult.OK Then
            With My.Settings
                .HeaderColor1 = System.Drawing.Color.Green
                .HeaderColor2 = System.Drawing.Color.Gold
                .HighlightColor = System.Drawing.Color.Fuchsia
            End With
            GetColors()
        End If
    End Sub

    ''' <summary>
    ''' Copies colors from My.Settings onto the buttons. It is called at construction and after each
    ''' reset, and it overwrites any unsaved picks made on the buttons.
    ''' </summary>
    Private Sub GetColors()
        ' Display current comparison and report colors
        With My.Settings
            Color1Button.BackColor = .LineCosmeticChangeColor
            Color2Button.BackColor = .LineAddedColor
            Color3Button.BackColor = .LineDeletedColor
            Color4Button.BackColor = .LinesSwappedColor
            Color5Button.BackColor = .SingleLineModifiedColor
            Color6Button.BackColor = .SectionModifiedColor
            Color7Button.BackColor = .FeedSpeedChangeColor
            HeaderColor1Button.BackColor = .HeaderColor1
            HeaderColor2Button.BackColor = .HeaderColor2
            HighlightNColorButton.BackColor = .HighlightColor
        End With
    End Sub

End Class
