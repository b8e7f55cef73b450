<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FaceOpeningsRecognitionDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FaceOpeningsRecognitionDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.grpStartingFaces = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lstStartingFaces = New System.Windows.Forms.ListBox()
        Me.chkAddAsCheck = New System.Windows.Forms.CheckBox()
        Me.grpEndingFaces = New System.Windows.Forms.GroupBox()
        Me.lstEndingFaces = New System.Windows.Forms.ListBox()
        Me.chkMergeFaces = New System.Windows.Forms.CheckBox()
        Me.chkRecognizeHoles = New System.Windows.Forms.CheckBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpStartingFaces.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grpEndingFaces.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.grpStartingFaces, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpEndingFaces, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkMergeFaces, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkRecognizeHoles, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnHelp, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 1, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'grpStartingFaces
        '
        resources.ApplyResources(Me.grpStartingFaces, "grpStartingFaces")
        Me.TableLayoutPanel1.SetColumnSpan(Me.grpStartingFaces, 3)
        Me.grpStartingFaces.Controls.Add(Me.TableLayoutPanel2)
        Me.grpStartingFaces.Name = "grpStartingFaces"
        Me.grpStartingFaces.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.lstStartingFaces, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.chkAddAsCheck, 0, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'lstStartingFaces
        '
        resources.ApplyResources(Me.lstStartingFaces, "lstStartingFaces")
        Me.lstStartingFaces.FormattingEnabled = True
        Me.lstStartingFaces.Name = "lstStartingFaces"
        '
        'chkAddAsCheck
        '
        resources.ApplyResources(Me.chkAddAsCheck, "chkAddAsCheck")
        Me.chkAddAsCheck.Name = "chkAddAsCheck"
        Me.chkAddAsCheck.UseVisualStyleBackColor = True
        '
        'grpEndingFaces
        '
        resources.ApplyResources(Me.grpEndingFaces, "grpEndingFaces")
        Me.TableLayoutPanel1.SetColumnSpan(Me.grpEndingFaces, 3)
        Me.grpEndingFaces.Controls.Add(Me.lstEndingFaces)
        Me.grpEndingFaces.Name = "grpEndingFaces"
        Me.grpEndingFaces.TabStop = False
        '
        'lstEndingFaces
        '
        resources.ApplyResources(Me.lstEndingFaces, "lstEndingFaces")
        Me.lstEndingFaces.FormattingEnabled = True
        Me.lstEndingFaces.Name = "lstEndingFaces"
        '
        'chkMergeFaces
        '
        resources.ApplyResources(Me.chkMergeFaces, "chkMergeFaces")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkMergeFaces, 3)
        Me.chkMergeFaces.Name = "chkMergeFaces"
        Me.chkMergeFaces.UseVisualStyleBackColor = True
        '
        'chkRecognizeHoles
        '
        resources.ApplyResources(Me.chkRecognizeHoles, "chkRecognizeHoles")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkRecognizeHoles, 3)
        Me.chkRecognizeHoles.Name = "chkRecognizeHoles"
        Me.chkRecognizeHoles.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'FaceOpeningsRecognitionDialog
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FaceOpeningsRecognitionDialog"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grpStartingFaces.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.grpEndingFaces.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpStartingFaces As System.Windows.Forms.GroupBox
    Friend WithEvents grpEndingFaces As System.Windows.Forms.GroupBox
    Friend WithEvents lstStartingFaces As System.Windows.Forms.ListBox
    Friend WithEvents lstEndingFaces As System.Windows.Forms.ListBox
    Friend WithEvents chkMergeFaces As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecognizeHoles As System.Windows.Forms.CheckBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkAddAsCheck As System.Windows.Forms.CheckBox
End Class
