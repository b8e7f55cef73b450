<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RenumberToolsDialog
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
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(RenumberToolsDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.grpRenumberingByTurret = New System.Windows.Forms.GroupBox()
        Me.cboRenumberingByTurret = New System.Windows.Forms.ComboBox()
        Me.dgvTools = New System.Windows.Forms.DataGridView()
        Me.grpSetOffsetRegisters = New System.Windows.Forms.GroupBox()
        Me.cboSetOffsetRegisters = New System.Windows.Forms.ComboBox()
        Me.chkAutomaticRenumbering = New System.Windows.Forms.CheckBox()
        Me.chkShowReminder = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grpRenumberingByTurret.SuspendLayout()
        CType(Me.dgvTools, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSetOffsetRegisters.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.grpRenumberingByTurret, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.dgvTools, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.grpSetOffsetRegisters, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.chkAutomaticRenumbering, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkShowReminder, 0, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnClose, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnApply, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancel, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnHelp, 3, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.Name = "btnApply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'grpRenumberingByTurret
        '
        Me.grpRenumberingByTurret.Controls.Add(Me.cboRenumberingByTurret)
        resources.ApplyResources(Me.grpRenumberingByTurret, "grpRenumberingByTurret")
        Me.grpRenumberingByTurret.Name = "grpRenumberingByTurret"
        Me.grpRenumberingByTurret.TabStop = False
        '
        'cboRenumberingByTurret
        '
        resources.ApplyResources(Me.cboRenumberingByTurret, "cboRenumberingByTurret")
        Me.cboRenumberingByTurret.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRenumberingByTurret.FormattingEnabled = True
        Me.cboRenumberingByTurret.Name = "cboRenumberingByTurret"
        '
        'dgvTools
        '
        Me.dgvTools.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgvTools, "dgvTools")
        Me.dgvTools.Name = "dgvTools"
        '
        'grpSetOffsetRegisters
        '
        Me.grpSetOffsetRegisters.Controls.Add(Me.cboSetOffsetRegisters)
        resources.ApplyResources(Me.grpSetOffsetRegisters, "grpSetOffsetRegisters")
        Me.grpSetOffsetRegisters.Name = "grpSetOffsetRegisters"
        Me.grpSetOffsetRegisters.TabStop = False
        '
        'cboSetOffsetRegisters
        '
        resources.ApplyResources(Me.cboSetOffsetRegisters, "cboSetOffsetRegisters")
        Me.cboSetOffsetRegisters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSetOffsetRegisters.FormattingEnabled = True
        Me.cboSetOffsetRegisters.Name = "cboSetOffsetRegisters"
        '
        'chkAutomaticRenumbering
        '
        resources.ApplyResources(Me.chkAutomaticRenumbering, "chkAutomaticRenumbering")
        Me.chkAutomaticRenumbering.Name = "chkAutomaticRenumbering"
        Me.chkAutomaticRenumbering.UseVisualStyleBackColor = True
        '
        'chkShowReminder
        '
        resources.ApplyResources(Me.chkShowReminder, "chkShowReminder")
        Me.chkShowReminder.Name = "chkShowReminder"
        Me.chkShowReminder.UseVisualStyleBackColor = True
        '
        'RenumberToolsDialog
        '
        Me.AcceptButton = Me.btnApply
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RenumberToolsDialog"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.grpRenumberingByTurret.ResumeLayout(False)
        CType(Me.dgvTools, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSetOffsetRegisters.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents grpRenumberingByTurret As GroupBox
    Friend WithEvents cboRenumberingByTurret As ComboBox
    Friend WithEvents dgvTools As DataGridView
    Friend WithEvents grpSetOffsetRegisters As GroupBox
    Friend WithEvents cboSetOffsetRegisters As ComboBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents btnApply As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnHelp As Button
    Friend WithEvents chkAutomaticRenumbering As CheckBox
    Friend WithEvents chkShowReminder As CheckBox
    Friend WithEvents btnClose As Button
End Class
