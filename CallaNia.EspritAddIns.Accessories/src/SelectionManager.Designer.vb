<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectionManager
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectionManager))
        Me.lstSavedSelections = New System.Windows.Forms.ListBox()
        Me.ContextMenuSavedSelections = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuActivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAppend = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSortAscending = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSortDescending = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSortNumerically = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnReplace = New System.Windows.Forms.Button()
        Me.btnProperties = New System.Windows.Forms.Button()
        Me.btnRename = New System.Windows.Forms.Button()
        Me.chkMore = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnAppend = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.mnuCopyExpression = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuSavedSelections.SuspendLayout
        Me.TableLayoutPanel1.SuspendLayout
        Me.TableLayoutPanel2.SuspendLayout
        Me.SuspendLayout
        '
        'lstSavedSelections
        '
        Me.lstSavedSelections.CausesValidation = false
        Me.lstSavedSelections.ContextMenuStrip = Me.ContextMenuSavedSelections
        resources.ApplyResources(Me.lstSavedSelections, "lstSavedSelections")
        Me.lstSavedSelections.FormattingEnabled = true
        Me.lstSavedSelections.Name = "lstSavedSelections"
        Me.lstSavedSelections.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'ContextMenuSavedSelections
        '
        Me.ContextMenuSavedSelections.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuActivate, Me.mnuNew, Me.mnuAppend, Me.mnuDelete, Me.mnuRename, Me.mnuReplace, Me.ToolStripSeparator1, Me.mnuCopyExpression, Me.mnuProperties, Me.mnuSelectAll, Me.ToolStripSeparator2, Me.mnuSortAscending, Me.mnuSortDescending, Me.mnuSortNumerically, Me.ToolStripSeparator3, Me.mnuHelp})
        Me.ContextMenuSavedSelections.Name = "ContextMenuSavedSelections"
        resources.ApplyResources(Me.ContextMenuSavedSelections, "ContextMenuSavedSelections")
        '
        'mnuActivate
        '
        Me.mnuActivate.Name = "mnuActivate"
        resources.ApplyResources(Me.mnuActivate, "mnuActivate")
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        resources.ApplyResources(Me.mnuNew, "mnuNew")
        '
        'mnuAppend
        '
        Me.mnuAppend.Name = "mnuAppend"
        resources.ApplyResources(Me.mnuAppend, "mnuAppend")
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        resources.ApplyResources(Me.mnuDelete, "mnuDelete")
        '
        'mnuRename
        '
        Me.mnuRename.Name = "mnuRename"
        resources.ApplyResources(Me.mnuRename, "mnuRename")
        '
        'mnuReplace
        '
        Me.mnuReplace.Name = "mnuReplace"
        resources.ApplyResources(Me.mnuReplace, "mnuReplace")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuProperties
        '
        Me.mnuProperties.Name = "mnuProperties"
        resources.ApplyResources(Me.mnuProperties, "mnuProperties")
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        resources.ApplyResources(Me.mnuSelectAll, "mnuSelectAll")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'mnuSortAscending
        '
        Me.mnuSortAscending.CheckOnClick = true
        Me.mnuSortAscending.Name = "mnuSortAscending"
        resources.ApplyResources(Me.mnuSortAscending, "mnuSortAscending")
        '
        'mnuSortDescending
        '
        Me.mnuSortDescending.CheckOnClick = true
        Me.mnuSortDescending.Name = "mnuSortDescending"
        resources.ApplyResources(Me.mnuSortDescending, "mnuSortDescending")
        '
        'mnuSortNumerically
        '
        Me.mnuSortNumerically.CheckOnClick = true
        Me.mnuSortNumerically.Name = "mnuSortNumerically"
        resources.ApplyResources(Me.mnuSortNumerically, "mnuSortNumerically")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'btnActivate
        '
        resources.ApplyResources(Me.btnActivate, "btnActivate")
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.UseVisualStyleBackColor = true
        '
        'btnNew
        '
        resources.ApplyResources(Me.btnNew, "btnNew")
        Me.btnNew.Name = "btnNew"
        Me.btnNew.UseVisualStyleBackColor = true
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = true
        '
        'btnReplace
        '
        resources.ApplyResources(Me.btnReplace, "btnReplace")
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.UseVisualStyleBackColor = true
        '
        'btnProperties
        '
        resources.ApplyResources(Me.btnProperties, "btnProperties")
        Me.btnProperties.Name = "btnProperties"
        Me.btnProperties.UseVisualStyleBackColor = true
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Me.btnRename.Name = "btnRename"
        Me.btnRename.UseVisualStyleBackColor = true
        '
        'chkMore
        '
        resources.ApplyResources(Me.chkMore, "chkMore")
        Me.chkMore.Checked = true
        Me.chkMore.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMore.ContextMenuStrip = Me.ContextMenuSavedSelections
        Me.chkMore.Name = "chkMore"
        Me.chkMore.UseVisualStyleBackColor = true
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnAppend, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnProperties, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnReplace, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnRename, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnActivate, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNew, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDelete, 1, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnAppend
        '
        resources.ApplyResources(Me.btnAppend, "btnAppend")
        Me.btnAppend.Name = "btnAppend"
        Me.btnAppend.UseVisualStyleBackColor = true
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.ContextMenuStrip = Me.ContextMenuSavedSelections
        Me.TableLayoutPanel2.Controls.Add(Me.chkMore, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lstSavedSelections, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel1.SetRowSpan(Me.TableLayoutPanel2, 8)
        '
        'mnuCopyExpression
        '
        Me.mnuCopyExpression.Name = "mnuCopyExpression"
        resources.ApplyResources(Me.mnuCopyExpression, "mnuCopyExpression")
        '
        'SelectionManager
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "SelectionManager"
        Me.ShowInTaskbar = false
        Me.ContextMenuSavedSelections.ResumeLayout(false)
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        Me.TableLayoutPanel2.ResumeLayout(false)
        Me.TableLayoutPanel2.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents lstSavedSelections As System.Windows.Forms.ListBox
    Friend WithEvents btnActivate As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnReplace As System.Windows.Forms.Button
    Friend WithEvents btnProperties As System.Windows.Forms.Button
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents chkMore As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuSavedSelections As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuActivate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents mnuSortAscending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortDescending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSortNumerically As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAppend As System.Windows.Forms.Button
    Friend WithEvents mnuAppend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyExpression As ToolStripMenuItem
End Class
