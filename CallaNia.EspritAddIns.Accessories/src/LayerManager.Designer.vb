<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayerManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LayerManager))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.treeLayers = New System.Windows.Forms.TreeView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuActivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewLayerGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAccessoriesHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAddGroup = New System.Windows.Forms.ToolStripButton()
        Me.btnAddNew = New System.Windows.Forms.ToolStripButton()
        Me.btnRename = New System.Windows.Forms.ToolStripButton()
        Me.btnDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuViewElementsOnLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewAccessoriesHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpElementsOn = New System.Windows.Forms.GroupBox()
        Me.treeElementsOnLayer = New System.Windows.Forms.TreeView()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.grpElementsOn.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grpElementsOn)
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.treeLayers, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip1, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'treeLayers
        '
        Me.treeLayers.AllowDrop = True
        Me.treeLayers.CheckBoxes = True
        Me.treeLayers.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.treeLayers, "treeLayers")
        Me.treeLayers.LabelEdit = True
        Me.treeLayers.Name = "treeLayers"
        Me.treeLayers.ShowRootLines = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuActivate, Me.mnuNewLayerGroup, Me.mnuNewLayer, Me.ToolStripSeparator3, Me.mnuDelete, Me.mnuRename, Me.ToolStripSeparator2, Me.mnuAccessoriesHelp})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'mnuActivate
        '
        Me.mnuActivate.Name = "mnuActivate"
        resources.ApplyResources(Me.mnuActivate, "mnuActivate")
        '
        'mnuNewLayerGroup
        '
        Me.mnuNewLayerGroup.Image = My.Resources.Resources.AddFolder
        Me.mnuNewLayerGroup.Name = "mnuNewLayerGroup"
        resources.ApplyResources(Me.mnuNewLayerGroup, "mnuNewLayerGroup")
        '
        'mnuNewLayer
        '
        Me.mnuNewLayer.Image = My.Resources.Resources.Add
        Me.mnuNewLayer.Name = "mnuNewLayer"
        resources.ApplyResources(Me.mnuNewLayer, "mnuNewLayer")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'mnuDelete
        '
        Me.mnuDelete.Image = My.Resources.Resources.Delete
        Me.mnuDelete.Name = "mnuDelete"
        resources.ApplyResources(Me.mnuDelete, "mnuDelete")
        '
        'mnuRename
        '
        Me.mnuRename.Image = My.Resources.Resources.Rename
        Me.mnuRename.Name = "mnuRename"
        resources.ApplyResources(Me.mnuRename, "mnuRename")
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
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAddGroup, Me.btnAddNew, Me.btnRename, Me.btnDelete, Me.ToolStripDropDownButton1})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'btnAddGroup
        '
        Me.btnAddGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddGroup.Image = My.Resources.Resources.AddFolder
        resources.ApplyResources(Me.btnAddGroup, "btnAddGroup")
        Me.btnAddGroup.Name = "btnAddGroup"
        '
        'btnAddNew
        '
        Me.btnAddNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddNew.Image = My.Resources.Resources.Add
        resources.ApplyResources(Me.btnAddNew, "btnAddNew")
        Me.btnAddNew.Name = "btnAddNew"
        '
        'btnRename
        '
        Me.btnRename.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRename.Image = My.Resources.Resources.Rename
        resources.ApplyResources(Me.btnRename, "btnRename")
        Me.btnRename.Name = "btnRename"
        '
        'btnDelete
        '
        Me.btnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDelete.Image = My.Resources.Resources.Delete
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewElementsOnLayer, Me.ToolStripSeparator1, Me.mnuViewAccessoriesHelp})
        resources.ApplyResources(Me.ToolStripDropDownButton1, "ToolStripDropDownButton1")
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        '
        'mnuViewElementsOnLayer
        '
        Me.mnuViewElementsOnLayer.CheckOnClick = True
        Me.mnuViewElementsOnLayer.Name = "mnuViewElementsOnLayer"
        resources.ApplyResources(Me.mnuViewElementsOnLayer, "mnuViewElementsOnLayer")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuViewAccessoriesHelp
        '
        Me.mnuViewAccessoriesHelp.Name = "mnuViewAccessoriesHelp"
        resources.ApplyResources(Me.mnuViewAccessoriesHelp, "mnuViewAccessoriesHelp")
        '
        'grpElementsOn
        '
        Me.grpElementsOn.Controls.Add(Me.treeElementsOnLayer)
        resources.ApplyResources(Me.grpElementsOn, "grpElementsOn")
        Me.grpElementsOn.Name = "grpElementsOn"
        Me.grpElementsOn.TabStop = False
        '
        'treeElementsOnLayer
        '
        resources.ApplyResources(Me.treeElementsOnLayer, "treeElementsOnLayer")
        Me.treeElementsOnLayer.Name = "treeElementsOnLayer"
        '
        'LayerManager
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LayerManager"
        Me.ShowInTaskbar = False
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpElementsOn.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents treeLayers As System.Windows.Forms.TreeView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAddNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnRename As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuNewLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuActivate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpElementsOn As System.Windows.Forms.GroupBox
    Friend WithEvents treeElementsOnLayer As System.Windows.Forms.TreeView
    Friend WithEvents ToolStripDropDownButton1 As ToolStripDropDownButton
    Friend WithEvents mnuViewElementsOnLayer As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuViewAccessoriesHelp As ToolStripMenuItem
    Friend WithEvents mnuNewLayerGroup As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents mnuAccessoriesHelp As ToolStripMenuItem
    Friend WithEvents btnAddGroup As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
End Class
