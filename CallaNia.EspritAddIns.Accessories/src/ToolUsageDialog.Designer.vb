<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ToolUsageDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ToolUsageDialog))
        Me.grpOperations = New System.Windows.Forms.GroupBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEditOperation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveUnusedTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSelectAllOperations = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUndoLastReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAccessoriesHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgvOperations = New System.Windows.Forms.DataGridView()
        Me.grpTools = New System.Windows.Forms.GroupBox()
        Me.dgvTools = New System.Windows.Forms.DataGridView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.grpOperations.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.dgvOperations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTools.SuspendLayout()
        CType(Me.dgvTools, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpOperations
        '
        Me.grpOperations.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpOperations.Controls.Add(Me.dgvOperations)
        resources.ApplyResources(Me.grpOperations, "grpOperations")
        Me.grpOperations.Name = "grpOperations"
        Me.grpOperations.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditOperation, Me.mnuEditTool, Me.ToolStripSeparator1, Me.mnuSelectAllOperations, Me.mnuResetSelected, Me.mnuUndoLastReset, Me.ToolStripSeparator2, Me.mnuRemoveUnusedTools, Me.ToolStripSeparator3, Me.mnuAccessoriesHelp})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'mnuEditOperation
        '
        Me.mnuEditOperation.Name = "mnuEditOperation"
        resources.ApplyResources(Me.mnuEditOperation, "mnuEditOperation")
        '
        'mnuEditTool
        '
        Me.mnuEditTool.Name = "mnuEditTool"
        resources.ApplyResources(Me.mnuEditTool, "mnuEditTool")
        '
        'mnuRemoveUnusedTools
        '
        Me.mnuRemoveUnusedTools.Name = "mnuRemoveUnusedTools"
        resources.ApplyResources(Me.mnuRemoveUnusedTools, "mnuRemoveUnusedTools")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuSelectAllOperations
        '
        Me.mnuSelectAllOperations.Name = "mnuSelectAllOperations"
        resources.ApplyResources(Me.mnuSelectAllOperations, "mnuSelectAllOperations")
        '
        'mnuResetSelected
        '
        Me.mnuResetSelected.Name = "mnuResetSelected"
        resources.ApplyResources(Me.mnuResetSelected, "mnuResetSelected")
        '
        'mnuUndoLastReset
        '
        Me.mnuUndoLastReset.Name = "mnuUndoLastReset"
        resources.ApplyResources(Me.mnuUndoLastReset, "mnuUndoLastReset")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'mnuAccessoriesHelp
        '
        Me.mnuAccessoriesHelp.Name = "mnuAccessoriesHelp"
        resources.ApplyResources(Me.mnuAccessoriesHelp, "mnuAccessoriesHelp")
        '
        'dgvOperations
        '
        Me.dgvOperations.AllowUserToAddRows = False
        Me.dgvOperations.AllowUserToDeleteRows = False
        Me.dgvOperations.AllowUserToResizeRows = False
        Me.dgvOperations.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOperations.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.dgvOperations, "dgvOperations")
        Me.dgvOperations.Name = "dgvOperations"
        Me.dgvOperations.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'grpTools
        '
        Me.grpTools.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpTools.Controls.Add(Me.dgvTools)
        resources.ApplyResources(Me.grpTools, "grpTools")
        Me.grpTools.Name = "grpTools"
        Me.grpTools.TabStop = False
        '
        'dgvTools
        '
        Me.dgvTools.AllowUserToAddRows = False
        Me.dgvTools.AllowUserToDeleteRows = False
        Me.dgvTools.AllowUserToResizeRows = False
        Me.dgvTools.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTools.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.dgvTools, "dgvTools")
        Me.dgvTools.MultiSelect = False
        Me.dgvTools.Name = "dgvTools"
        Me.dgvTools.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'SplitContainer1
        '
        Me.SplitContainer1.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.grpTools)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grpOperations)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'ToolUsageDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.SplitContainer1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ToolUsageDialog"
        Me.ShowInTaskbar = False
        Me.grpOperations.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.dgvOperations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTools.ResumeLayout(False)
        CType(Me.dgvTools, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpTools As System.Windows.Forms.GroupBox
    Friend WithEvents dgvTools As System.Windows.Forms.DataGridView
    Friend WithEvents grpOperations As System.Windows.Forms.GroupBox
    Friend WithEvents dgvOperations As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEditOperation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents mnuEditTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectAllOperations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAccessoriesHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResetSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUndoLastReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRemoveUnusedTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
End Class
