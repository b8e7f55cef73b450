Imports CallaNia.AnnexLibraries.EspritFieldMarshals

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AnalysisCurvatureInput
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnalysisCurvatureInput))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblMinimumRadius = New System.Windows.Forms.Label()
        Me.txtMinimumRadius = New System.Windows.Forms.TextBox()
        Me.lblMaximumRadius = New System.Windows.Forms.Label()
        Me.txtMaximumRadius = New System.Windows.Forms.TextBox()
        Me.lblBaseSteps = New System.Windows.Forms.Label()
        Me.txtBaseSteps = New System.Windows.Forms.TextBox()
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
        Me.TableLayoutPanel1.Controls.Add(Me.lblMinimumRadius, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMinimumRadius, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMaximumRadius, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMaximumRadius, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBaseSteps, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtBaseSteps, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblMinimumRadius
        '
        resources.ApplyResources(Me.lblMinimumRadius, "lblMinimumRadius")
        Me.lblMinimumRadius.Name = "lblMinimumRadius"
        '
        'txtMinimumRadius
        '
        resources.ApplyResources(Me.txtMinimumRadius, "txtMinimumRadius")
        Me.txtMinimumRadius.Name = "txtMinimumRadius"
        '
        'lblMaximumRadius
        '
        resources.ApplyResources(Me.lblMaximumRadius, "lblMaximumRadius")
        Me.lblMaximumRadius.Name = "lblMaximumRadius"
        '
        'txtMaximumRadius
        '
        resources.ApplyResources(Me.txtMaximumRadius, "txtMaximumRadius")
        Me.txtMaximumRadius.Name = "txtMaximumRadius"
        '
        'lblBaseSteps
        '
        resources.ApplyResources(Me.lblBaseSteps, "lblBaseSteps")
        Me.lblBaseSteps.Name = "lblBaseSteps"
        '
        'txtBaseSteps
        '
        resources.ApplyResources(Me.txtBaseSteps, "txtBaseSteps")
        Me.txtBaseSteps.Name = "txtBaseSteps"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnOK, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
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
        'AnalysisCurvatureInput
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnalysisCurvatureInput"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblMinimumRadius As Label
    Friend WithEvents txtMinimumRadius As TextBox
    Friend WithEvents lblMaximumRadius As Label
    Friend WithEvents txtMaximumRadius As TextBox
    Friend WithEvents lblBaseSteps As Label
    Friend WithEvents txtBaseSteps As TextBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
