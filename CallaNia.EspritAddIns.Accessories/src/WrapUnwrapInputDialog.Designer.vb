<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WrapUnwrapInputDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WrapUnwrapInputDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtMaximumStep = New System.Windows.Forms.TextBox()
        Me.lblMaximumStep = New System.Windows.Forms.Label()
        Me.lblAxis = New System.Windows.Forms.Label()
        Me.lblDiameter = New System.Windows.Forms.Label()
        Me.txtDiameter = New System.Windows.Forms.TextBox()
        Me.lblTolerance = New System.Windows.Forms.Label()
        Me.txtTolerance = New System.Windows.Forms.TextBox()
        Me.cboAxis = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel2.SetColumnSpan(Me.TableLayoutPanel1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMaximumStep, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMaximumStep, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAxis, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDiameter, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDiameter, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTolerance, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTolerance, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cboAxis, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'txtMaximumStep
        '
        resources.ApplyResources(Me.txtMaximumStep, "txtMaximumStep")
        Me.txtMaximumStep.Name = "txtMaximumStep"
        '
        'lblMaximumStep
        '
        resources.ApplyResources(Me.lblMaximumStep, "lblMaximumStep")
        Me.lblMaximumStep.Name = "lblMaximumStep"
        '
        'lblAxis
        '
        resources.ApplyResources(Me.lblAxis, "lblAxis")
        Me.lblAxis.Name = "lblAxis"
        '
        'lblDiameter
        '
        resources.ApplyResources(Me.lblDiameter, "lblDiameter")
        Me.lblDiameter.Name = "lblDiameter"
        '
        'txtDiameter
        '
        resources.ApplyResources(Me.txtDiameter, "txtDiameter")
        Me.txtDiameter.Name = "txtDiameter"
        '
        'lblTolerance
        '
        resources.ApplyResources(Me.lblTolerance, "lblTolerance")
        Me.lblTolerance.Name = "lblTolerance"
        '
        'txtTolerance
        '
        resources.ApplyResources(Me.txtTolerance, "txtTolerance")
        Me.txtTolerance.Name = "txtTolerance"
        '
        'cboAxis
        '
        resources.ApplyResources(Me.cboAxis, "cboAxis")
        Me.cboAxis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAxis.FormattingEnabled = True
        Me.cboAxis.Name = "cboAxis"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancel, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnOK, 1, 2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'WrapUnwrapInputDialog
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WrapUnwrapInputDialog"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblAxis As System.Windows.Forms.Label
    Friend WithEvents lblDiameter As System.Windows.Forms.Label
    Friend WithEvents txtDiameter As System.Windows.Forms.TextBox
    Friend WithEvents lblTolerance As System.Windows.Forms.Label
    Friend WithEvents txtTolerance As System.Windows.Forms.TextBox
    Friend WithEvents cboAxis As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtMaximumStep As System.Windows.Forms.TextBox
    Friend WithEvents lblMaximumStep As System.Windows.Forms.Label
End Class
