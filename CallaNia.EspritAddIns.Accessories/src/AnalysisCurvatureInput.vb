' Dialog that collects curvature analysis limits: a minimum radius, a maximum radius, and a third
' box holding either a base or a step count. The caller binds it to a CurvatureInputData through
' SetDataBindings and can disable the minimum radius with SetMinimumRadiusEnabled. It then reads
' DialogResult, which the OK and Cancel buttons set before closing. Help requests go to the shared
' help manager.
Partial Public Class AnalysisCurvatureInput

    Private formManager As AnnexLibraries.UtilityAnnex.FormManager

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)

        Connect.HelpManager.ShowHelp(Me)

        ' Indicate that the help event was handled.
        hevent.Handled = True

        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Created after the base load, so handlers of the Load event run before the form manager
        ' exists; it is given the form and the application settings.
        formManager = New AnnexLibraries.UtilityAnnex.FormManager(Me, My.Settings, False)
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub textBox_ClickOrEnter(sender As Object, e As EventArgs) Handles txtMinimumRadius.Enter, txtMinimumRadius.Click, txtMaximumRadius.Enter, txtMaximumRadius.Click, txtBaseSteps.Enter, txtBaseSteps.Click
        With DirectCast(sender, TextBox)
            ' Selects all only when focus arrives, after pending mouse input is handled, so clicking
            ' inside a box that already has focus places the caret.
            If Not TypeOf e Is MouseEventArgs Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))
        End With
    End Sub

    Friend Sub SetDataBindings(data As AnalysisAccessories.CurvatureInputData, Optional logInput As Boolean = False)

        ' We always need a MinimumRadius for later comparison.
        DisplayOptionsFormatter.BindDouble(txtMinimumRadius, data, NameOf(data.MinimumRadius))
        DisplayOptionsFormatter.BindDouble(txtMaximumRadius, data, NameOf(data.MaximumRadius), False)

        ' The same text box edits the Double Base when logInput is True and the Integer
        ' NumberOfSteps otherwise, so the caller's choice decides which property of data it
        ' changes.
        If logInput Then
            DisplayOptionsFormatter.BindDouble(txtBaseSteps, data, NameOf(data.Base), False)
        Else
            DisplayOptionsFormatter.BindInteger(txtBaseSteps, data, NameOf(data.NumberOfSteps))
        End If
    End Sub

    Friend Sub SetMinimumRadiusEnabled(enabed As Boolean)
        lblMinimumRadius.Enabled = enabed
        txtMinimumRadius.Enabled = enabed
    End Sub

End Class
