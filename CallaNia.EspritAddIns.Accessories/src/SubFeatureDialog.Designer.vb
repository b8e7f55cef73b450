<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SubFeatureDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SubFeatureDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCenterSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFitSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHolePtopOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHolePtopOrderAsSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHolePtopOrderMaintainOriginal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInvertSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpFeatureElements = New System.Windows.Forms.GroupBox()
        Me.dgvFeatureElements = New System.Windows.Forms.DataGridView()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.grpFeature = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cboFeature = New System.Windows.Forms.ComboBox()
        Me.chkAutoFit = New System.Windows.Forms.CheckBox()
        Me.grpFeatureType = New System.Windows.Forms.GroupBox()
        Me.cboFeatureType = New System.Windows.Forms.ComboBox()
        Me.chkReverse = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.grpFeatureElements.SuspendLayout()
        CType(Me.dgvFeatureElements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFeature.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grpFeatureType.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel1.Controls.Add(Me.grpFeatureElements, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnApply, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.grpFeature, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.grpFeatureType, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkReverse, 0, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCenterSelection, Me.mnuFitSelection, Me.mnuHolePtopOrder, Me.mnuInvertSelection, Me.ToolStripSeparator1, Me.mnuHelp})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'mnuCenterSelection
        '
        Me.mnuCenterSelection.Name = "mnuCenterSelection"
        resources.ApplyResources(Me.mnuCenterSelection, "mnuCenterSelection")
        '
        'mnuFitSelection
        '
        Me.mnuFitSelection.Name = "mnuFitSelection"
        resources.ApplyResources(Me.mnuFitSelection, "mnuFitSelection")
        '
        'mnuHolePtopOrder
        '
        Me.mnuHolePtopOrder.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHolePtopOrderAsSelected, Me.mnuHolePtopOrderMaintainOriginal})
        Me.mnuHolePtopOrder.Name = "mnuHolePtopOrder"
        resources.ApplyResources(Me.mnuHolePtopOrder, "mnuHolePtopOrder")
        '
        'mnuHolePtopOrderAsSelected
        '
        Me.mnuHolePtopOrderAsSelected.CheckOnClick = True
        Me.mnuHolePtopOrderAsSelected.Name = "mnuHolePtopOrderAsSelected"
        resources.ApplyResources(Me.mnuHolePtopOrderAsSelected, "mnuHolePtopOrderAsSelected")
        '
        'mnuHolePtopOrderMaintainOriginal
        '
        Me.mnuHolePtopOrderMaintainOriginal.CheckOnClick = True
        Me.mnuHolePtopOrderMaintainOriginal.Name = "mnuHolePtopOrderMaintainOriginal"
        resources.ApplyResources(Me.mnuHolePtopOrderMaintainOriginal, "mnuHolePtopOrderMaintainOriginal")
        '
        'mnuInvertSelection
        '
        Me.mnuInvertSelection.Name = "mnuInvertSelection"
        resources.ApplyResources(Me.mnuInvertSelection, "mnuInvertSelection")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'grpFeatureElements
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.grpFeatureElements, 3)
        Me.grpFeatureElements.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpFeatureElements.Controls.Add(Me.dgvFeatureElements)
        resources.ApplyResources(Me.grpFeatureElements, "grpFeatureElements")
        Me.grpFeatureElements.Name = "grpFeatureElements"
        Me.grpFeatureElements.TabStop = False
        '
        'dgvFeatureElements
        '
        Me.dgvFeatureElements.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFeatureElements.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.dgvFeatureElements, "dgvFeatureElements")
        Me.dgvFeatureElements.Name = "dgvFeatureElements"
        Me.dgvFeatureElements.RowHeadersVisible = False
        Me.dgvFeatureElements.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'btnCancel
        '
        Me.btnCancel.ContextMenuStrip = Me.ContextMenuStrip1
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.Name = "btnApply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'grpFeature
        '
        resources.ApplyResources(Me.grpFeature, "grpFeature")
        Me.TableLayoutPanel1.SetColumnSpan(Me.grpFeature, 3)
        Me.grpFeature.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpFeature.Controls.Add(Me.TableLayoutPanel2)
        Me.grpFeature.Name = "grpFeature"
        Me.grpFeature.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel2.Controls.Add(Me.cboFeature, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.chkAutoFit, 0, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'cboFeature
        '
        Me.cboFeature.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.cboFeature, "cboFeature")
        Me.cboFeature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFeature.FormattingEnabled = True
        Me.cboFeature.Name = "cboFeature"
        '
        'chkAutoFit
        '
        resources.ApplyResources(Me.chkAutoFit, "chkAutoFit")
        Me.chkAutoFit.ContextMenuStrip = Me.ContextMenuStrip1
        Me.chkAutoFit.Name = "chkAutoFit"
        Me.chkAutoFit.UseVisualStyleBackColor = True
        '
        'grpFeatureType
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.grpFeatureType, 3)
        Me.grpFeatureType.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpFeatureType.Controls.Add(Me.cboFeatureType)
        resources.ApplyResources(Me.grpFeatureType, "grpFeatureType")
        Me.grpFeatureType.Name = "grpFeatureType"
        Me.grpFeatureType.TabStop = False
        '
        'cboFeatureType
        '
        Me.cboFeatureType.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.cboFeatureType, "cboFeatureType")
        Me.cboFeatureType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFeatureType.FormattingEnabled = True
        Me.cboFeatureType.Name = "cboFeatureType"
        '
        'chkReverse
        '
        resources.ApplyResources(Me.chkReverse, "chkReverse")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkReverse, 3)
        Me.chkReverse.ContextMenuStrip = Me.ContextMenuStrip1
        Me.chkReverse.Name = "chkReverse"
        Me.chkReverse.UseVisualStyleBackColor = True
        '
        'SubFeatureDialog
        '
        Me.AcceptButton = Me.btnApply
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SubFeatureDialog"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.grpFeatureElements.ResumeLayout(False)
        CType(Me.dgvFeatureElements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFeature.ResumeLayout(False)
        Me.grpFeature.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.grpFeatureType.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpFeature As System.Windows.Forms.GroupBox
    Friend WithEvents cboFeature As System.Windows.Forms.ComboBox
    Friend WithEvents grpFeatureElements As System.Windows.Forms.GroupBox
    Friend WithEvents dgvFeatureElements As System.Windows.Forms.DataGridView
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents grpFeatureType As System.Windows.Forms.GroupBox
    Friend WithEvents cboFeatureType As System.Windows.Forms.ComboBox
    Friend WithEvents chkReverse As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkAutoFit As System.Windows.Forms.CheckBox
    Friend WithEvents mnuCenterSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFitSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHolePtopOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHolePtopOrderAsSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHolePtopOrderMaintainOriginal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInvertSelection As System.Windows.Forms.ToolStripMenuItem
End Class
