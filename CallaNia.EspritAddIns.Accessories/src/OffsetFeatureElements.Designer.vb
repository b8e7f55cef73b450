<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OffsetFeatureElements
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OffsetFeatureElements))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.grpApplyOffset = New System.Windows.Forms.GroupBox()
        Me.cbxApplyOffset = New System.Windows.Forms.ComboBox()
        Me.grpFeatureElements = New System.Windows.Forms.GroupBox()
        Me.dgvFeatureElements = New System.Windows.Forms.DataGridView()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCenterSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFitSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpApplyOffset.SuspendLayout()
        Me.grpFeatureElements.SuspendLayout()
        CType(Me.dgvFeatureElements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.grpApplyOffset, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpFeatureElements, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnApply, 1, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'grpApplyOffset
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.grpApplyOffset, 3)
        Me.grpApplyOffset.Controls.Add(Me.cbxApplyOffset)
        resources.ApplyResources(Me.grpApplyOffset, "grpApplyOffset")
        Me.grpApplyOffset.Name = "grpApplyOffset"
        Me.grpApplyOffset.TabStop = False
        '
        'cbxApplyOffset
        '
        resources.ApplyResources(Me.cbxApplyOffset, "cbxApplyOffset")
        Me.cbxApplyOffset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxApplyOffset.FormattingEnabled = True
        Me.cbxApplyOffset.Name = "cbxApplyOffset"
        '
        'grpFeatureElements
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.grpFeatureElements, 3)
        Me.grpFeatureElements.Controls.Add(Me.dgvFeatureElements)
        resources.ApplyResources(Me.grpFeatureElements, "grpFeatureElements")
        Me.grpFeatureElements.Name = "grpFeatureElements"
        Me.grpFeatureElements.TabStop = False
        '
        'dgvFeatureElements
        '
        Me.dgvFeatureElements.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgvFeatureElements, "dgvFeatureElements")
        Me.dgvFeatureElements.Name = "dgvFeatureElements"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.Name = "btnApply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCenterSelection, Me.mnuFitSelection, Me.mnuHelp})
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
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'OffsetFeatureElements
        '
        Me.AcceptButton = Me.btnApply
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OffsetFeatureElements"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpApplyOffset.ResumeLayout(False)
        Me.grpFeatureElements.ResumeLayout(False)
        CType(Me.dgvFeatureElements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents grpApplyOffset As GroupBox
    Friend WithEvents cbxApplyOffset As ComboBox
    Friend WithEvents grpFeatureElements As GroupBox
    Friend WithEvents dgvFeatureElements As DataGridView
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnApply As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents mnuCenterSelection As ToolStripMenuItem
    Friend WithEvents mnuFitSelection As ToolStripMenuItem
    Friend WithEvents mnuHelp As ToolStripMenuItem
End Class
