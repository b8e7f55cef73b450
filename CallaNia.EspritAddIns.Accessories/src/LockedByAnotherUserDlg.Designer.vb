Partial Class LockedByAnotherUserDlg
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LockedByAnotherUserDlg))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtInfo = New System.Windows.Forms.TextBox()
        Me.btnAllow = New System.Windows.Forms.Button()
        Me.btnDeny = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.txtInfo, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAllow, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDeny, 1, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'txtInfo
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtInfo, 2)
        resources.ApplyResources(Me.txtInfo, "txtInfo")
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ReadOnly = True
        '
        'btnAllow
        '
        resources.ApplyResources(Me.btnAllow, "btnAllow")
        Me.btnAllow.Name = "btnAllow"
        Me.btnAllow.UseVisualStyleBackColor = True
        '
        'btnDeny
        '
        resources.ApplyResources(Me.btnDeny, "btnDeny")
        Me.btnDeny.Name = "btnDeny"
        Me.btnDeny.UseVisualStyleBackColor = True
        '
        'LockedByAnotherUserDlg
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LockedByAnotherUserDlg"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtInfo As System.Windows.Forms.TextBox
    Friend WithEvents btnAllow As System.Windows.Forms.Button
    Friend WithEvents btnDeny As System.Windows.Forms.Button
End Class
