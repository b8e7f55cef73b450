<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnalysisImportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnalysisImportOptions))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkImportCurvatureParameters = New System.Windows.Forms.CheckBox()
        Me.chkDoNotShowAgain = New System.Windows.Forms.CheckBox()
        Me.chkImportZebraParameters = New System.Windows.Forms.CheckBox()
        Me.chkImportPorcupineParameters = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.chkImportCurvatureParameters, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDoNotShowAgain, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkImportZebraParameters, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.chkImportPorcupineParameters, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'chkImportCurvatureParameters
        '
        resources.ApplyResources(Me.chkImportCurvatureParameters, "chkImportCurvatureParameters")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkImportCurvatureParameters, 3)
        Me.chkImportCurvatureParameters.Name = "chkImportCurvatureParameters"
        Me.chkImportCurvatureParameters.UseVisualStyleBackColor = True
        '
        'chkDoNotShowAgain
        '
        resources.ApplyResources(Me.chkDoNotShowAgain, "chkDoNotShowAgain")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkDoNotShowAgain, 3)
        Me.chkDoNotShowAgain.Name = "chkDoNotShowAgain"
        Me.chkDoNotShowAgain.UseVisualStyleBackColor = True
        '
        'chkImportZebraParameters
        '
        resources.ApplyResources(Me.chkImportZebraParameters, "chkImportZebraParameters")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkImportZebraParameters, 3)
        Me.chkImportZebraParameters.Name = "chkImportZebraParameters"
        Me.chkImportZebraParameters.UseVisualStyleBackColor = True
        '
        'chkImportPorcupineParameters
        '
        resources.ApplyResources(Me.chkImportPorcupineParameters, "chkImportPorcupineParameters")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkImportPorcupineParameters, 3)
        Me.chkImportPorcupineParameters.Name = "chkImportPorcupineParameters"
        Me.chkImportPorcupineParameters.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'AnalysisImportOptions
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnalysisImportOptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkImportCurvatureParameters As System.Windows.Forms.CheckBox
    Friend WithEvents chkDoNotShowAgain As System.Windows.Forms.CheckBox
    Friend WithEvents chkImportZebraParameters As System.Windows.Forms.CheckBox
    Friend WithEvents chkImportPorcupineParameters As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
