<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NCCodeEasy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NCCodeEasy))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.grpPostProcessor = New System.Windows.Forms.GroupBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.grpOutputType = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkStandard = New System.Windows.Forms.CheckBox()
        Me.chkLong = New System.Windows.Forms.CheckBox()
        Me.chkExtended = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpPostProcessor.SuspendLayout()
        Me.grpOutputType.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.grpPostProcessor, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpOutputType, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'grpPostProcessor
        '
        resources.ApplyResources(Me.grpPostProcessor, "grpPostProcessor")
        Me.grpPostProcessor.Controls.Add(Me.ComboBox1)
        Me.grpPostProcessor.Name = "grpPostProcessor"
        Me.grpPostProcessor.TabStop = False
        '
        'ComboBox1
        '
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Name = "ComboBox1"
        '
        'grpOutputType
        '
        resources.ApplyResources(Me.grpOutputType, "grpOutputType")
        Me.grpOutputType.Controls.Add(Me.TableLayoutPanel4)
        Me.grpOutputType.Name = "grpOutputType"
        Me.grpOutputType.TabStop = False
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.chkStandard, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.chkLong, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.chkExtended, 2, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'chkStandard
        '
        resources.ApplyResources(Me.chkStandard, "chkStandard")
        Me.chkStandard.Name = "chkStandard"
        Me.chkStandard.UseVisualStyleBackColor = True
        '
        'chkLong
        '
        resources.ApplyResources(Me.chkLong, "chkLong")
        Me.chkLong.Name = "chkLong"
        Me.chkLong.UseVisualStyleBackColor = True
        '
        'chkExtended
        '
        resources.ApplyResources(Me.chkExtended, "chkExtended")
        Me.chkExtended.Name = "chkExtended"
        Me.chkExtended.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.btnClose, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnApply, 1, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.Name = "btnApply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'NCCodeEasy
        '
        Me.AcceptButton = Me.btnApply
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NCCodeEasy"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grpPostProcessor.ResumeLayout(False)
        Me.grpOutputType.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents grpPostProcessor As GroupBox
    Friend WithEvents grpOutputType As GroupBox
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents chkStandard As CheckBox
    Friend WithEvents chkLong As CheckBox
    Friend WithEvents chkExtended As CheckBox
    Friend WithEvents btnClose As Button
    Friend WithEvents btnApply As Button
End Class
