Imports System.Windows.Forms

Namespace Applications.UltraPostCompiler

    ''' <summary>
    ''' A modal message with an OK button and a "do not show again" check box that the caller reads
    ''' after the dialog closes.
    ''' </summary>
    Public Class CheckedMessageBox
        Inherits Form

        Public ReadOnly chkDoNotShowAgain As New CheckBox With {.Text = "Do not show this message again", .AutoSize = True, .Dock = DockStyle.Bottom}
        Private ReadOnly lblMessage As New Label With {.AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(12)}
        Private ReadOnly btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}

        Public Sub New()
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterScreen
            Text = Process.GetCurrentProcess.ProcessName
            Controls.AddRange({lblMessage, chkDoNotShowAgain, btnOK})
            AcceptButton = btnOK
        End Sub

        ''' <summary>
        ''' Shows the message. The check box starts as isChecked and is shown only when
        ''' showCheckBox is True; a caption of Nothing keeps the program name.
        ''' </summary>
        Public Overloads Function ShowDialog(text As String, isChecked As Boolean, caption As String, showCheckBox As Boolean, owner As IWin32Window) As DialogResult
            lblMessage.Text = text
            chkDoNotShowAgain.Checked = isChecked
            chkDoNotShowAgain.Visible = showCheckBox
            If caption IsNot Nothing Then Me.Text = caption
            Return ShowDialog(owner)
        End Function

    End Class

End Namespace
