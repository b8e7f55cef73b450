<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkbooksManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkbooksManager))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.SaveWorkbook = New System.Windows.Forms.Button
        Me.CloseWorkbook = New System.Windows.Forms.Button
        Me.ComparisonReportList = New System.Windows.Forms.ListBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Discard = New System.Windows.Forms.Button
        Me.Accept = New System.Windows.Forms.Button
        Me.VerificationReportsList = New System.Windows.Forms.ListBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.SaveLog = New System.Windows.Forms.Button
        Me.CloseLog = New System.Windows.Forms.Button
        Me.LogWorkbooksList = New System.Windows.Forms.ListBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.MinimumSize = New System.Drawing.Size(185, 266)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.SaveWorkbook)
        Me.TabPage1.Controls.Add(Me.CloseWorkbook)
        Me.TabPage1.Controls.Add(Me.ComparisonReportList)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'SaveWorkbook
        '
        resources.ApplyResources(Me.SaveWorkbook, "SaveWorkbook")
        Me.SaveWorkbook.Name = "SaveWorkbook"
        Me.SaveWorkbook.UseVisualStyleBackColor = True
        '
        'CloseWorkbook
        '
        resources.ApplyResources(Me.CloseWorkbook, "CloseWorkbook")
        Me.CloseWorkbook.Name = "CloseWorkbook"
        Me.CloseWorkbook.UseVisualStyleBackColor = True
        '
        'ComparisonReportList
        '
        resources.ApplyResources(Me.ComparisonReportList, "ComparisonReportList")
        Me.ComparisonReportList.FormattingEnabled = True
        Me.ComparisonReportList.Name = "ComparisonReportList"
        Me.ComparisonReportList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Discard)
        Me.TabPage2.Controls.Add(Me.Accept)
        Me.TabPage2.Controls.Add(Me.VerificationReportsList)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Discard
        '
        resources.ApplyResources(Me.Discard, "Discard")
        Me.Discard.Name = "Discard"
        Me.Discard.UseVisualStyleBackColor = True
        '
        'Accept
        '
        resources.ApplyResources(Me.Accept, "Accept")
        Me.Accept.Name = "Accept"
        Me.Accept.UseVisualStyleBackColor = True
        '
        'VerificationReportsList
        '
        resources.ApplyResources(Me.VerificationReportsList, "VerificationReportsList")
        Me.VerificationReportsList.FormattingEnabled = True
        Me.VerificationReportsList.Name = "VerificationReportsList"
        Me.VerificationReportsList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.SaveLog)
        Me.TabPage3.Controls.Add(Me.CloseLog)
        Me.TabPage3.Controls.Add(Me.LogWorkbooksList)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'SaveLog
        '
        resources.ApplyResources(Me.SaveLog, "SaveLog")
        Me.SaveLog.Name = "SaveLog"
        Me.SaveLog.UseVisualStyleBackColor = True
        '
        'CloseLog
        '
        resources.ApplyResources(Me.CloseLog, "CloseLog")
        Me.CloseLog.Name = "CloseLog"
        Me.CloseLog.UseVisualStyleBackColor = True
        '
        'LogWorkbooksList
        '
        resources.ApplyResources(Me.LogWorkbooksList, "LogWorkbooksList")
        Me.LogWorkbooksList.FormattingEnabled = True
        Me.LogWorkbooksList.Name = "LogWorkbooksList"
        Me.LogWorkbooksList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'WorkbooksManager
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "WorkbooksManager"
        Me.ShowInTaskbar = False
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Discard As System.Windows.Forms.Button
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents VerificationReportsList As System.Windows.Forms.ListBox
    Friend WithEvents CloseWorkbook As System.Windows.Forms.Button
    Friend WithEvents ComparisonReportList As System.Windows.Forms.ListBox
    Friend WithEvents SaveWorkbook As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents SaveLog As System.Windows.Forms.Button
    Friend WithEvents CloseLog As System.Windows.Forms.Button
    Friend WithEvents LogWorkbooksList As System.Windows.Forms.ListBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
