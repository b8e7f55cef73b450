' Dialog for choosing which analysis parameter groups (curvature, normals, zebra) to import.
' Checkbox states are reloaded from application settings each time the form becomes visible and
' written back only when OK is pressed. Help requests go to the add-in's shared help manager.
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class AnalysisImportOptions

    ''' <summary>
    ''' Shows this form's help and marks the event handled before the base raises it to other
    ''' handlers.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Connect.HelpManager.ShowHelp(Me)
        hevent.Handled = True

        MyBase.OnHelpRequested(hevent)
    End Sub

    Private formManager As FormManager

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' Created only after the base load has run, binding this form to the application settings.
        formManager = New FormManager(Me, My.Settings, False)

    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        ' Reloading on each show drops checkbox edits left over from an earlier cancelled showing.
        If Me.Visible Then
            GetSettings()
        End If
        MyBase.OnVisibleChanged(e)
    End Sub


    Private Sub GetSettings()
        Dim settings As My.MySettings = My.Settings
        chkImportCurvatureParameters.Checked = settings.AnalysisImportOptionsCurvatureParameters
        chkImportPorcupineParameters.Checked = settings.AnalysisImportOptionsNormalsParameters
        chkImportZebraParameters.Checked = settings.AnalysisImportOptionsZebraParameters
        settings = Nothing
    End Sub

    Private Sub SaveSettings()
        Dim settings As My.MySettings = My.Settings
        settings.AnalysisImportOptionsCurvatureParameters = chkImportCurvatureParameters.Checked
        settings.AnalysisImportOptionsNormalsParameters = chkImportPorcupineParameters.Checked
        settings.AnalysisImportOptionsZebraParameters = chkImportZebraParameters.Checked
        settings.AnalysisImportOptionsDoNotShowDialog = chkDoNotShowAgain.Checked
        settings.Save()
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Sets the result first so a ShowDialog caller sees OK once the form closes.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        SaveSettings()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without saving, so the stored settings keep their previous values.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
