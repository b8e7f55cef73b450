<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomToolPlotter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomToolPlotter))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpCustomToolType = New System.Windows.Forms.GroupBox()
        Me.cboCustomToolType = New System.Windows.Forms.ComboBox()
        Me.grpCustomTools = New System.Windows.Forms.GroupBox()
        Me.dgvCustomTools = New System.Windows.Forms.DataGridView()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.chkShowPreview = New System.Windows.Forms.CheckBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.chkSeparateLayer = New System.Windows.Forms.CheckBox()
        Me.chkPlotHolderShank = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.grpCustomToolType.SuspendLayout()
        Me.grpCustomTools.SuspendLayout()
        CType(Me.dgvCustomTools, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel1.Controls.Add(Me.grpCustomToolType, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpCustomTools, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkSeparateLayer, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkPlotHolderShank, 1, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectAll, Me.mnuHelp})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        resources.ApplyResources(Me.mnuSelectAll, "mnuSelectAll")
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'grpCustomToolType
        '
        Me.grpCustomToolType.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpCustomToolType.Controls.Add(Me.cboCustomToolType)
        resources.ApplyResources(Me.grpCustomToolType, "grpCustomToolType")
        Me.grpCustomToolType.Name = "grpCustomToolType"
        Me.TableLayoutPanel1.SetRowSpan(Me.grpCustomToolType, 2)
        Me.grpCustomToolType.TabStop = False
        '
        'cboCustomToolType
        '
        Me.cboCustomToolType.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.cboCustomToolType, "cboCustomToolType")
        Me.cboCustomToolType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCustomToolType.FormattingEnabled = True
        Me.cboCustomToolType.Name = "cboCustomToolType"
        '
        'grpCustomTools
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.grpCustomTools, 2)
        Me.grpCustomTools.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpCustomTools.Controls.Add(Me.dgvCustomTools)
        resources.ApplyResources(Me.grpCustomTools, "grpCustomTools")
        Me.grpCustomTools.Name = "grpCustomTools"
        Me.grpCustomTools.TabStop = False
        '
        'dgvCustomTools
        '
        Me.dgvCustomTools.AllowUserToAddRows = False
        Me.dgvCustomTools.AllowUserToDeleteRows = False
        Me.dgvCustomTools.AllowUserToOrderColumns = True
        Me.dgvCustomTools.AllowUserToResizeRows = False
        Me.dgvCustomTools.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCustomTools.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.dgvCustomTools, "dgvCustomTools")
        Me.dgvCustomTools.Name = "dgvCustomTools"
        Me.dgvCustomTools.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel2.Controls.Add(Me.btnApply, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.chkShowPreview, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnHelp, 3, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'btnApply
        '
        Me.btnApply.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.Name = "btnApply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'chkShowPreview
        '
        resources.ApplyResources(Me.chkShowPreview, "chkShowPreview")
        Me.chkShowPreview.ContextMenuStrip = Me.ContextMenuStrip1
        Me.chkShowPreview.Name = "chkShowPreview"
        Me.chkShowPreview.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'chkSeparateLayer
        '
        resources.ApplyResources(Me.chkSeparateLayer, "chkSeparateLayer")
        Me.chkSeparateLayer.ContextMenuStrip = Me.ContextMenuStrip1
        Me.chkSeparateLayer.Name = "chkSeparateLayer"
        Me.chkSeparateLayer.UseVisualStyleBackColor = True
        '
        'chkPlotHolderShank
        '
        resources.ApplyResources(Me.chkPlotHolderShank, "chkPlotHolderShank")
        Me.chkPlotHolderShank.ContextMenuStrip = Me.ContextMenuStrip1
        Me.chkPlotHolderShank.Name = "chkPlotHolderShank"
        Me.chkPlotHolderShank.UseVisualStyleBackColor = True
        '
        'CustomToolPlotter
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomToolPlotter"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.grpCustomToolType.ResumeLayout(False)
        Me.grpCustomTools.ResumeLayout(False)
        CType(Me.dgvCustomTools, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpCustomToolType As System.Windows.Forms.GroupBox
    Friend WithEvents grpCustomTools As System.Windows.Forms.GroupBox
    Friend WithEvents dgvCustomTools As System.Windows.Forms.DataGridView
    Friend WithEvents cboCustomToolType As System.Windows.Forms.ComboBox
    Friend WithEvents chkSeparateLayer As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlotHolderShank As System.Windows.Forms.CheckBox
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents chkShowPreview As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnHelp As System.Windows.Forms.Button
End Class
