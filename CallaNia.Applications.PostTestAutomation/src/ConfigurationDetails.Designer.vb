<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigurationDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigurationDetails))
        Me.PartFilesGroup = New System.Windows.Forms.GroupBox()
        Me.PartFilesList = New System.Windows.Forms.CheckedListBox()
        Me.ContextMenuCommon = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EnableAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PostProcessorGroup = New System.Windows.Forms.GroupBox()
        Me.PostProcessorList = New System.Windows.Forms.CheckedListBox()
        Me.MachineToolSelectionGroup = New System.Windows.Forms.GroupBox()
        Me.MachineToolSelection = New System.Windows.Forms.ComboBox()
        Me.OutputTypesGroup = New System.Windows.Forms.GroupBox()
        Me.OutputTypesList = New System.Windows.Forms.CheckedListBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.PartFilesGroup.SuspendLayout()
        Me.ContextMenuCommon.SuspendLayout()
        Me.PostProcessorGroup.SuspendLayout()
        Me.MachineToolSelectionGroup.SuspendLayout()
        Me.OutputTypesGroup.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PartFilesGroup
        '
        resources.ApplyResources(Me.PartFilesGroup, "PartFilesGroup")
        Me.PartFilesGroup.Controls.Add(Me.PartFilesList)
        Me.PartFilesGroup.Name = "PartFilesGroup"
        Me.PartFilesGroup.TabStop = False
        '
        'PartFilesList
        '
        Me.PartFilesList.CheckOnClick = True
        Me.PartFilesList.ContextMenuStrip = Me.ContextMenuCommon
        resources.ApplyResources(Me.PartFilesList, "PartFilesList")
        Me.PartFilesList.FormattingEnabled = True
        Me.PartFilesList.Name = "PartFilesList"
        '
        'ContextMenuCommon
        '
        Me.ContextMenuCommon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableAll, Me.DisableAll, Me.OpenItem, Me.RefreshToolStripMenuItem})
        Me.ContextMenuCommon.Name = "ContextMenuCommon"
        resources.ApplyResources(Me.ContextMenuCommon, "ContextMenuCommon")
        '
        'EnableAll
        '
        Me.EnableAll.Name = "EnableAll"
        resources.ApplyResources(Me.EnableAll, "EnableAll")
        '
        'DisableAll
        '
        Me.DisableAll.Name = "DisableAll"
        resources.ApplyResources(Me.DisableAll, "DisableAll")
        '
        'OpenItem
        '
        Me.OpenItem.Name = "OpenItem"
        resources.ApplyResources(Me.OpenItem, "OpenItem")
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        resources.ApplyResources(Me.RefreshToolStripMenuItem, "RefreshToolStripMenuItem")
        '
        'PostProcessorGroup
        '
        resources.ApplyResources(Me.PostProcessorGroup, "PostProcessorGroup")
        Me.PostProcessorGroup.Controls.Add(Me.PostProcessorList)
        Me.PostProcessorGroup.Name = "PostProcessorGroup"
        Me.PostProcessorGroup.TabStop = False
        '
        'PostProcessorList
        '
        Me.PostProcessorList.CheckOnClick = True
        Me.PostProcessorList.ContextMenuStrip = Me.ContextMenuCommon
        resources.ApplyResources(Me.PostProcessorList, "PostProcessorList")
        Me.PostProcessorList.FormattingEnabled = True
        Me.PostProcessorList.Name = "PostProcessorList"
        '
        'MachineToolSelectionGroup
        '
        resources.ApplyResources(Me.MachineToolSelectionGroup, "MachineToolSelectionGroup")
        Me.MachineToolSelectionGroup.Controls.Add(Me.MachineToolSelection)
        Me.MachineToolSelectionGroup.Name = "MachineToolSelectionGroup"
        Me.MachineToolSelectionGroup.TabStop = False
        '
        'MachineToolSelection
        '
        resources.ApplyResources(Me.MachineToolSelection, "MachineToolSelection")
        Me.MachineToolSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MachineToolSelection.FormattingEnabled = True
        Me.MachineToolSelection.Name = "MachineToolSelection"
        '
        'OutputTypesGroup
        '
        resources.ApplyResources(Me.OutputTypesGroup, "OutputTypesGroup")
        Me.OutputTypesGroup.Controls.Add(Me.OutputTypesList)
        Me.OutputTypesGroup.Name = "OutputTypesGroup"
        Me.OutputTypesGroup.TabStop = False
        '
        'OutputTypesList
        '
        Me.OutputTypesList.CheckOnClick = True
        Me.OutputTypesList.ContextMenuStrip = Me.ContextMenuCommon
        resources.ApplyResources(Me.OutputTypesList, "OutputTypesList")
        Me.OutputTypesList.FormattingEnabled = True
        Me.OutputTypesList.Name = "OutputTypesList"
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.PartFilesGroup)
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.MachineToolSelectionGroup, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PostProcessorGroup, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.OutputTypesGroup, 0, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'ConfigurationDetails
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.KeyPreview = True
        Me.Name = "ConfigurationDetails"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.PartFilesGroup.ResumeLayout(False)
        Me.ContextMenuCommon.ResumeLayout(False)
        Me.PostProcessorGroup.ResumeLayout(False)
        Me.MachineToolSelectionGroup.ResumeLayout(False)
        Me.OutputTypesGroup.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PartFilesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents PartFilesList As System.Windows.Forms.CheckedListBox
    Friend WithEvents PostProcessorGroup As System.Windows.Forms.GroupBox
    Friend WithEvents PostProcessorList As System.Windows.Forms.CheckedListBox
    Friend WithEvents MachineToolSelectionGroup As System.Windows.Forms.GroupBox
    Friend WithEvents MachineToolSelection As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenuCommon As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EnableAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisableAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutputTypesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents OutputTypesList As System.Windows.Forms.CheckedListBox
    Friend WithEvents OpenItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
