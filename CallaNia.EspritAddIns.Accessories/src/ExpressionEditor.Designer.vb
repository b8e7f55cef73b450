<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExpressionEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExpressionEditor))
        Me.btnReset = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEditExpression = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditOperation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAccessoriesHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsGroup = New System.Windows.Forms.GroupBox()
        Me.pgDetails = New System.Windows.Forms.PropertyGrid()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnEditOperation = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ViewButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuShowDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIncludeEmptyExpressions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEditExpression = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.grpDisplayItem = New System.Windows.Forms.GroupBox()
        Me.cboDisplayItem = New System.Windows.Forms.ComboBox()
        Me.grpDisplayMode = New System.Windows.Forms.GroupBox()
        Me.cboDisplayMode = New System.Windows.Forms.ComboBox()
        Me.grpParameters = New System.Windows.Forms.GroupBox()
        Me.dgvExpressions = New System.Windows.Forms.DataGridView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grpDisplayItem.SuspendLayout()
        Me.grpDisplayMode.SuspendLayout()
        Me.grpParameters.SuspendLayout()
        CType(Me.dgvExpressions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnReset
        '
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.ContextMenuStrip = Me.ContextMenuStrip1
        Me.btnReset.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnReset.Name = "btnReset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditExpression, Me.mnuEditOperation, Me.ToolStripSeparator1, Me.mnuAccessoriesHelp})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'mnuEditExpression
        '
        Me.mnuEditExpression.Name = "mnuEditExpression"
        resources.ApplyResources(Me.mnuEditExpression, "mnuEditExpression")
        '
        'mnuEditOperation
        '
        Me.mnuEditOperation.Name = "mnuEditOperation"
        resources.ApplyResources(Me.mnuEditOperation, "mnuEditOperation")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuAccessoriesHelp
        '
        Me.mnuAccessoriesHelp.Name = "mnuAccessoriesHelp"
        resources.ApplyResources(Me.mnuAccessoriesHelp, "mnuAccessoriesHelp")
        '
        'DetailsGroup
        '
        Me.DetailsGroup.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DetailsGroup.Controls.Add(Me.pgDetails)
        resources.ApplyResources(Me.DetailsGroup, "DetailsGroup")
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.TabStop = False
        '
        'pgDetails
        '
        Me.pgDetails.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.pgDetails, "pgDetails")
        Me.pgDetails.LineColor = System.Drawing.SystemColors.Control
        Me.pgDetails.Name = "pgDetails"
        Me.pgDetails.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.pgDetails.ToolbarVisible = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel1.Controls.Add(Me.btnEditOperation, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnApply, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnReset, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.StatusStrip1, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnEditExpression, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnEditOperation
        '
        resources.ApplyResources(Me.btnEditOperation, "btnEditOperation")
        Me.btnEditOperation.ContextMenuStrip = Me.ContextMenuStrip1
        Me.btnEditOperation.Name = "btnEditOperation"
        Me.btnEditOperation.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.ContextMenuStrip = Me.ContextMenuStrip1
        Me.btnApply.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnApply.Name = "btnApply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.ViewButton})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.SizingGrip = False
        '
        'lblStatus
        '
        Me.lblStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblStatus.BorderStyle = System.Windows.Forms.Border3DStyle.Bump
        Me.lblStatus.Name = "lblStatus"
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.Spring = True
        '
        'ViewButton
        '
        Me.ViewButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ViewButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowDetails, Me.mnuIncludeEmptyExpressions, Me.mnuReport, Me.ToolStripSeparator4, Me.mnuViewHelp})
        resources.ApplyResources(Me.ViewButton, "ViewButton")
        Me.ViewButton.Name = "ViewButton"
        '
        'mnuShowDetails
        '
        Me.mnuShowDetails.CheckOnClick = True
        Me.mnuShowDetails.Name = "mnuShowDetails"
        resources.ApplyResources(Me.mnuShowDetails, "mnuShowDetails")
        '
        'mnuIncludeEmptyExpressions
        '
        Me.mnuIncludeEmptyExpressions.CheckOnClick = True
        Me.mnuIncludeEmptyExpressions.Name = "mnuIncludeEmptyExpressions"
        resources.ApplyResources(Me.mnuIncludeEmptyExpressions, "mnuIncludeEmptyExpressions")
        '
        'mnuReport
        '
        Me.mnuReport.CheckOnClick = True
        Me.mnuReport.Name = "mnuReport"
        resources.ApplyResources(Me.mnuReport, "mnuReport")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'mnuViewHelp
        '
        Me.mnuViewHelp.Name = "mnuViewHelp"
        resources.ApplyResources(Me.mnuViewHelp, "mnuViewHelp")
        '
        'btnEditExpression
        '
        resources.ApplyResources(Me.btnEditExpression, "btnEditExpression")
        Me.btnEditExpression.ContextMenuStrip = Me.ContextMenuStrip1
        Me.btnEditExpression.Name = "btnEditExpression"
        Me.btnEditExpression.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 5)
        Me.TableLayoutPanel2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel2.Controls.Add(Me.grpDisplayItem, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.grpDisplayMode, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.grpParameters, 0, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'grpDisplayItem
        '
        Me.grpDisplayItem.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpDisplayItem.Controls.Add(Me.cboDisplayItem)
        resources.ApplyResources(Me.grpDisplayItem, "grpDisplayItem")
        Me.grpDisplayItem.Name = "grpDisplayItem"
        Me.grpDisplayItem.TabStop = False
        '
        'cboDisplayItem
        '
        Me.cboDisplayItem.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.cboDisplayItem, "cboDisplayItem")
        Me.cboDisplayItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDisplayItem.FormattingEnabled = True
        Me.cboDisplayItem.Name = "cboDisplayItem"
        '
        'grpDisplayMode
        '
        Me.grpDisplayMode.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpDisplayMode.Controls.Add(Me.cboDisplayMode)
        resources.ApplyResources(Me.grpDisplayMode, "grpDisplayMode")
        Me.grpDisplayMode.Name = "grpDisplayMode"
        Me.grpDisplayMode.TabStop = False
        '
        'cboDisplayMode
        '
        Me.cboDisplayMode.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.cboDisplayMode, "cboDisplayMode")
        Me.cboDisplayMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDisplayMode.FormattingEnabled = True
        Me.cboDisplayMode.Name = "cboDisplayMode"
        '
        'grpParameters
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.grpParameters, 2)
        Me.grpParameters.Controls.Add(Me.dgvExpressions)
        resources.ApplyResources(Me.grpParameters, "grpParameters")
        Me.grpParameters.Name = "grpParameters"
        Me.grpParameters.TabStop = False
        '
        'dgvExpressions
        '
        Me.dgvExpressions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExpressions.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.dgvExpressions, "dgvExpressions")
        Me.dgvExpressions.Name = "dgvExpressions"
        Me.dgvExpressions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        '
        'SplitContainer1
        '
        Me.SplitContainer1.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DetailsGroup)
        '
        'ExpressionEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnReset
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.SplitContainer1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExpressionEditor"
        Me.ShowInTaskbar = False
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.DetailsGroup.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.grpDisplayItem.ResumeLayout(False)
        Me.grpDisplayMode.ResumeLayout(False)
        Me.grpParameters.ResumeLayout(False)
        CType(Me.dgvExpressions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents pgDetails As System.Windows.Forms.PropertyGrid
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents grpDisplayItem As System.Windows.Forms.GroupBox
    Friend WithEvents cboDisplayItem As System.Windows.Forms.ComboBox
    Friend WithEvents grpDisplayMode As System.Windows.Forms.GroupBox
    Friend WithEvents cboDisplayMode As System.Windows.Forms.ComboBox
    Friend WithEvents dgvExpressions As System.Windows.Forms.DataGridView
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ViewButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuShowDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuViewHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuIncludeEmptyExpressions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAccessoriesHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnEditExpression As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpParameters As System.Windows.Forms.GroupBox
    Friend WithEvents btnEditOperation As System.Windows.Forms.Button
    Friend WithEvents mnuEditExpression As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditOperation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
