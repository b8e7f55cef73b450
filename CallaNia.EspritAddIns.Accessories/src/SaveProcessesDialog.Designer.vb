<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveProcessesDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SaveProcessesDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.grpProcesses = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkIncludeParentProcesses = New System.Windows.Forms.CheckBox()
        Me.chkCreateConversions = New System.Windows.Forms.CheckBox()
        Me.grpSaveToFolder = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkAddSuffix = New System.Windows.Forms.CheckBox()
        Me.txtSuffix = New System.Windows.Forms.TextBox()
        Me.txtFolderPath = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.chkOpenFolder = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grpProcesses.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.grpSaveToFolder.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.grpProcesses, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpSaveToFolder, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.btnOK, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancel, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnHelp, 3, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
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
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'grpProcesses
        '
        resources.ApplyResources(Me.grpProcesses, "grpProcesses")
        Me.grpProcesses.Controls.Add(Me.TableLayoutPanel3)
        Me.grpProcesses.Name = "grpProcesses"
        Me.grpProcesses.TabStop = False
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.chkIncludeParentProcesses, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.chkCreateConversions, 0, 1)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'chkIncludeParentProcesses
        '
        resources.ApplyResources(Me.chkIncludeParentProcesses, "chkIncludeParentProcesses")
        Me.chkIncludeParentProcesses.Name = "chkIncludeParentProcesses"
        Me.chkIncludeParentProcesses.UseVisualStyleBackColor = True
        '
        'chkCreateConversions
        '
        resources.ApplyResources(Me.chkCreateConversions, "chkCreateConversions")
        Me.chkCreateConversions.Name = "chkCreateConversions"
        Me.chkCreateConversions.UseVisualStyleBackColor = True
        '
        'grpSaveToFolder
        '
        resources.ApplyResources(Me.grpSaveToFolder, "grpSaveToFolder")
        Me.grpSaveToFolder.Controls.Add(Me.TableLayoutPanel4)
        Me.grpSaveToFolder.Name = "grpSaveToFolder"
        Me.grpSaveToFolder.TabStop = False
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.chkAddSuffix, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.txtSuffix, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.txtFolderPath, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.btnBrowse, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.chkOpenFolder, 0, 2)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'chkAddSuffix
        '
        resources.ApplyResources(Me.chkAddSuffix, "chkAddSuffix")
        Me.chkAddSuffix.Name = "chkAddSuffix"
        Me.chkAddSuffix.UseVisualStyleBackColor = True
        '
        'txtSuffix
        '
        Me.TableLayoutPanel4.SetColumnSpan(Me.txtSuffix, 2)
        resources.ApplyResources(Me.txtSuffix, "txtSuffix")
        Me.txtSuffix.Name = "txtSuffix"
        '
        'txtFolderPath
        '
        Me.TableLayoutPanel4.SetColumnSpan(Me.txtFolderPath, 2)
        resources.ApplyResources(Me.txtFolderPath, "txtFolderPath")
        Me.txtFolderPath.Name = "txtFolderPath"
        Me.txtFolderPath.ReadOnly = True
        '
        'btnBrowse
        '
        resources.ApplyResources(Me.btnBrowse, "btnBrowse")
        Me.btnBrowse.Image = My.Resources.Resources.BrowseFolder
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'chkOpenFolder
        '
        resources.ApplyResources(Me.chkOpenFolder, "chkOpenFolder")
        Me.TableLayoutPanel4.SetColumnSpan(Me.chkOpenFolder, 3)
        Me.chkOpenFolder.Name = "chkOpenFolder"
        Me.chkOpenFolder.UseVisualStyleBackColor = True
        '
        'SaveProcessesDialog
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SaveProcessesDialog"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.grpProcesses.ResumeLayout(False)
        Me.grpProcesses.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.grpSaveToFolder.ResumeLayout(False)
        Me.grpSaveToFolder.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents grpProcesses As GroupBox
    Friend WithEvents grpSaveToFolder As GroupBox
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents chkIncludeParentProcesses As CheckBox
    Friend WithEvents chkCreateConversions As CheckBox
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents chkAddSuffix As CheckBox
    Friend WithEvents txtSuffix As TextBox
    Friend WithEvents txtFolderPath As TextBox
    Friend WithEvents btnBrowse As Button
    Friend WithEvents chkOpenFolder As CheckBox
    Friend WithEvents btnHelp As Button
End Class
