<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsertTechnologyManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InsertTechnologyManager))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ViewButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewEditInsertedTechnology = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewEditOperation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.grpTechnologyInsertions = New System.Windows.Forms.GroupBox()
        Me.dgvInsertions = New System.Windows.Forms.DataGridView()
        Me.grpInsertionType = New System.Windows.Forms.GroupBox()
        Me.cboInsertionType = New System.Windows.Forms.ComboBox()
        Me.grpOperation = New System.Windows.Forms.GroupBox()
        Me.cboOperation = New System.Windows.Forms.ComboBox()
        Me.grpProperties = New System.Windows.Forms.GroupBox()
        Me.pgProperties = New System.Windows.Forms.PropertyGrid()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEditInsertedTechnology = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditOperation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAccessoriesHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grpTechnologyInsertions.SuspendLayout()
        CType(Me.dgvInsertions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInsertionType.SuspendLayout()
        Me.grpOperation.SuspendLayout()
        Me.grpProperties.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainer1, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.SetColumnSpan(Me.SplitContainer1, 2)
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grpProperties)
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.StatusStrip1, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'StatusStrip1
        '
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
        Me.ViewButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.mnuShowDetails, Me.mnuReport, Me.ToolStripSeparator1, Me.mnuViewEditInsertedTechnology, Me.mnuViewEditOperation, Me.ToolStripSeparator4, Me.mnuViewHelp})
        resources.ApplyResources(Me.ViewButton, "ViewButton")
        Me.ViewButton.Name = "ViewButton"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'mnuShowDetails
        '
        Me.mnuShowDetails.CheckOnClick = True
        Me.mnuShowDetails.Name = "mnuShowDetails"
        resources.ApplyResources(Me.mnuShowDetails, "mnuShowDetails")
        '
        'mnuReport
        '
        Me.mnuReport.CheckOnClick = True
        Me.mnuReport.Name = "mnuReport"
        resources.ApplyResources(Me.mnuReport, "mnuReport")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuViewEditInsertedTechnology
        '
        Me.mnuViewEditInsertedTechnology.Name = "mnuViewEditInsertedTechnology"
        resources.ApplyResources(Me.mnuViewEditInsertedTechnology, "mnuViewEditInsertedTechnology")
        '
        'mnuViewEditOperation
        '
        Me.mnuViewEditOperation.Name = "mnuViewEditOperation"
        resources.ApplyResources(Me.mnuViewEditOperation, "mnuViewEditOperation")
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
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel3.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.grpTechnologyInsertions, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.grpInsertionType, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.grpOperation, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'grpTechnologyInsertions
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.grpTechnologyInsertions, 2)
        Me.grpTechnologyInsertions.Controls.Add(Me.dgvInsertions)
        resources.ApplyResources(Me.grpTechnologyInsertions, "grpTechnologyInsertions")
        Me.grpTechnologyInsertions.Name = "grpTechnologyInsertions"
        Me.grpTechnologyInsertions.TabStop = False
        '
        'dgvInsertions
        '
        Me.dgvInsertions.AllowUserToAddRows = False
        Me.dgvInsertions.AllowUserToDeleteRows = False
        Me.dgvInsertions.AllowUserToResizeRows = False
        Me.dgvInsertions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgvInsertions, "dgvInsertions")
        Me.dgvInsertions.MultiSelect = False
        Me.dgvInsertions.Name = "dgvInsertions"
        Me.dgvInsertions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'grpInsertionType
        '
        Me.grpInsertionType.Controls.Add(Me.cboInsertionType)
        resources.ApplyResources(Me.grpInsertionType, "grpInsertionType")
        Me.grpInsertionType.Name = "grpInsertionType"
        Me.grpInsertionType.TabStop = False
        '
        'cboInsertionType
        '
        resources.ApplyResources(Me.cboInsertionType, "cboInsertionType")
        Me.cboInsertionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInsertionType.FormattingEnabled = True
        Me.cboInsertionType.Name = "cboInsertionType"
        '
        'grpOperation
        '
        Me.grpOperation.Controls.Add(Me.cboOperation)
        resources.ApplyResources(Me.grpOperation, "grpOperation")
        Me.grpOperation.Name = "grpOperation"
        Me.grpOperation.TabStop = False
        '
        'cboOperation
        '
        resources.ApplyResources(Me.cboOperation, "cboOperation")
        Me.cboOperation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOperation.FormattingEnabled = True
        Me.cboOperation.Name = "cboOperation"
        '
        'grpProperties
        '
        Me.grpProperties.Controls.Add(Me.pgProperties)
        resources.ApplyResources(Me.grpProperties, "grpProperties")
        Me.grpProperties.Name = "grpProperties"
        Me.grpProperties.TabStop = False
        '
        'pgProperties
        '
        resources.ApplyResources(Me.pgProperties, "pgProperties")
        Me.pgProperties.Name = "pgProperties"
        Me.pgProperties.ToolbarVisible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditInsertedTechnology, Me.mnuEditOperation, Me.ToolStripSeparator3, Me.mnuAccessoriesHelp})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'mnuEditInsertedTechnology
        '
        Me.mnuEditInsertedTechnology.Name = "mnuEditInsertedTechnology"
        resources.ApplyResources(Me.mnuEditInsertedTechnology, "mnuEditInsertedTechnology")
        '
        'mnuEditOperation
        '
        Me.mnuEditOperation.Name = "mnuEditOperation"
        resources.ApplyResources(Me.mnuEditOperation, "mnuEditOperation")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'mnuAccessoriesHelp
        '
        Me.mnuAccessoriesHelp.Name = "mnuAccessoriesHelp"
        resources.ApplyResources(Me.mnuAccessoriesHelp, "mnuAccessoriesHelp")
        '
        'InsertTechnologyManager
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InsertTechnologyManager"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.grpTechnologyInsertions.ResumeLayout(False)
        CType(Me.dgvInsertions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInsertionType.ResumeLayout(False)
        Me.grpOperation.ResumeLayout(False)
        Me.grpProperties.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpOperation As System.Windows.Forms.GroupBox
    Friend WithEvents grpTechnologyInsertions As System.Windows.Forms.GroupBox
    Friend WithEvents cboOperation As System.Windows.Forms.ComboBox
    Friend WithEvents dgvInsertions As System.Windows.Forms.DataGridView
    Friend WithEvents grpInsertionType As System.Windows.Forms.GroupBox
    Friend WithEvents cboInsertionType As System.Windows.Forms.ComboBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents grpProperties As System.Windows.Forms.GroupBox
    Friend WithEvents pgProperties As System.Windows.Forms.PropertyGrid
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ViewButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewEditInsertedTechnology As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewEditOperation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEditInsertedTechnology As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditOperation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAccessoriesHelp As System.Windows.Forms.ToolStripMenuItem
End Class
