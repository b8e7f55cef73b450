<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectionAssistant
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectionAssistant))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopyExpression = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearchLevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearchLevelIncrease = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearchLevelDecrease = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpBaseElement = New System.Windows.Forms.GroupBox()
        Me.cboBaseElement = New System.Windows.Forms.ComboBox()
        Me.grpFilter = New System.Windows.Forms.GroupBox()
        Me.cboFilter = New System.Windows.Forms.ComboBox()
        Me.grpNearbyElements = New System.Windows.Forms.GroupBox()
        Me.dgvResults = New System.Windows.Forms.DataGridView()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.grpBaseElement.SuspendLayout()
        Me.grpFilter.SuspendLayout()
        Me.grpNearbyElements.SuspendLayout()
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel1.Controls.Add(Me.grpBaseElement, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpFilter, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.grpNearbyElements, 0, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyExpression, Me.mnuSearchLevel, Me.ToolStripSeparator1, Me.mnuHelp})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'mnuCopyExpression
        '
        Me.mnuCopyExpression.Name = "mnuCopyExpression"
        resources.ApplyResources(Me.mnuCopyExpression, "mnuCopyExpression")
        '
        'mnuSearchLevel
        '
        Me.mnuSearchLevel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSearchLevelIncrease, Me.mnuSearchLevelDecrease})
        Me.mnuSearchLevel.Name = "mnuSearchLevel"
        resources.ApplyResources(Me.mnuSearchLevel, "mnuSearchLevel")
        '
        'mnuSearchLevelIncrease
        '
        Me.mnuSearchLevelIncrease.Name = "mnuSearchLevelIncrease"
        resources.ApplyResources(Me.mnuSearchLevelIncrease, "mnuSearchLevelIncrease")
        '
        'mnuSearchLevelDecrease
        '
        Me.mnuSearchLevelDecrease.Name = "mnuSearchLevelDecrease"
        resources.ApplyResources(Me.mnuSearchLevelDecrease, "mnuSearchLevelDecrease")
        '
        'grpBaseElement
        '
        Me.grpBaseElement.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpBaseElement.Controls.Add(Me.cboBaseElement)
        resources.ApplyResources(Me.grpBaseElement, "grpBaseElement")
        Me.grpBaseElement.Name = "grpBaseElement"
        Me.grpBaseElement.TabStop = False
        '
        'cboBaseElement
        '
        Me.cboBaseElement.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.cboBaseElement, "cboBaseElement")
        Me.cboBaseElement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseElement.FormattingEnabled = True
        Me.cboBaseElement.Name = "cboBaseElement"
        '
        'grpFilter
        '
        Me.grpFilter.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpFilter.Controls.Add(Me.cboFilter)
        resources.ApplyResources(Me.grpFilter, "grpFilter")
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.TabStop = False
        '
        'cboFilter
        '
        Me.cboFilter.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.cboFilter, "cboFilter")
        Me.cboFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter.FormattingEnabled = True
        Me.cboFilter.Name = "cboFilter"
        '
        'grpNearbyElements
        '
        resources.ApplyResources(Me.grpNearbyElements, "grpNearbyElements")
        Me.grpNearbyElements.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpNearbyElements.Controls.Add(Me.dgvResults)
        Me.grpNearbyElements.Name = "grpNearbyElements"
        Me.grpNearbyElements.TabStop = False
        '
        'dgvResults
        '
        Me.dgvResults.AllowUserToAddRows = False
        Me.dgvResults.AllowUserToDeleteRows = False
        Me.dgvResults.AllowUserToResizeColumns = False
        Me.dgvResults.AllowUserToResizeRows = False
        Me.dgvResults.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResults.ColumnHeadersVisible = False
        Me.dgvResults.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.dgvResults, "dgvResults")
        Me.dgvResults.Name = "dgvResults"
        Me.dgvResults.RowHeadersVisible = False
        Me.dgvResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'SelectionAssistant
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectionAssistant"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.grpBaseElement.ResumeLayout(False)
        Me.grpFilter.ResumeLayout(False)
        Me.grpNearbyElements.ResumeLayout(False)
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpBaseElement As System.Windows.Forms.GroupBox
    Friend WithEvents grpFilter As System.Windows.Forms.GroupBox
    Friend WithEvents grpNearbyElements As System.Windows.Forms.GroupBox
    Friend WithEvents cboBaseElement As ComboBox
    Friend WithEvents cboFilter As ComboBox
    Friend WithEvents dgvResults As DataGridView
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents mnuSearchLevel As ToolStripMenuItem
    Friend WithEvents mnuSearchLevelIncrease As ToolStripMenuItem
    Friend WithEvents mnuSearchLevelDecrease As ToolStripMenuItem
    Friend WithEvents mnuCopyExpression As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuHelp As ToolStripMenuItem
End Class
