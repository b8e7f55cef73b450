<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class GridTranslation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GridTranslation))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDirection1 = New System.Windows.Forms.Label()
        Me.lblDirection2 = New System.Windows.Forms.Label()
        Me.lblNumber = New System.Windows.Forms.Label()
        Me.txtNumber1 = New System.Windows.Forms.TextBox()
        Me.txtNumber2 = New System.Windows.Forms.TextBox()
        Me.lblDistance = New System.Windows.Forms.Label()
        Me.txtDistance1 = New System.Windows.Forms.TextBox()
        Me.txtDistance2 = New System.Windows.Forms.TextBox()
        Me.lblAngle = New System.Windows.Forms.Label()
        Me.txtAngle1 = New System.Windows.Forms.TextBox()
        Me.txtAngle2 = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.lblDirection1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDirection2, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNumber, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtNumber1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtNumber2, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDistance, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDistance1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDistance2, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAngle, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtAngle1, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtAngle2, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblDirection1
        '
        resources.ApplyResources(Me.lblDirection1, "lblDirection1")
        Me.lblDirection1.Name = "lblDirection1"
        '
        'lblDirection2
        '
        resources.ApplyResources(Me.lblDirection2, "lblDirection2")
        Me.lblDirection2.Name = "lblDirection2"
        '
        'lblNumber
        '
        resources.ApplyResources(Me.lblNumber, "lblNumber")
        Me.lblNumber.Name = "lblNumber"
        '
        'txtNumber1
        '
        resources.ApplyResources(Me.txtNumber1, "txtNumber1")
        Me.txtNumber1.Name = "txtNumber1"
        '
        'txtNumber2
        '
        resources.ApplyResources(Me.txtNumber2, "txtNumber2")
        Me.txtNumber2.Name = "txtNumber2"
        '
        'lblDistance
        '
        resources.ApplyResources(Me.lblDistance, "lblDistance")
        Me.lblDistance.Name = "lblDistance"
        '
        'txtDistance1
        '
        resources.ApplyResources(Me.txtDistance1, "txtDistance1")
        Me.txtDistance1.Name = "txtDistance1"
        '
        'txtDistance2
        '
        resources.ApplyResources(Me.txtDistance2, "txtDistance2")
        Me.txtDistance2.Name = "txtDistance2"
        '
        'lblAngle
        '
        resources.ApplyResources(Me.lblAngle, "lblAngle")
        Me.lblAngle.Name = "lblAngle"
        '
        'txtAngle1
        '
        resources.ApplyResources(Me.txtAngle1, "txtAngle1")
        Me.txtAngle1.Name = "txtAngle1"
        '
        'txtAngle2
        '
        resources.ApplyResources(Me.txtAngle2, "txtAngle2")
        Me.txtAngle2.Name = "txtAngle2"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.btnOK, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GridTranslation
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GridTranslation"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblDirection1 As Label
    Friend WithEvents lblDirection2 As Label
    Friend WithEvents lblNumber As Label
    Friend WithEvents txtNumber1 As TextBox
    Friend WithEvents txtNumber2 As TextBox
    Friend WithEvents lblDistance As Label
    Friend WithEvents txtDistance1 As TextBox
    Friend WithEvents txtDistance2 As TextBox
    Friend WithEvents lblAngle As Label
    Friend WithEvents txtAngle1 As TextBox
    Friend WithEvents txtAngle2 As TextBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
