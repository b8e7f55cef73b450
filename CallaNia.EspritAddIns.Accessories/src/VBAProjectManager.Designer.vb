<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VBAProjectManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VBAProjectManager))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.grpListSelection = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cboComponentType = New System.Windows.Forms.ComboBox()
        Me.cboComponentFilter = New System.Windows.Forms.ComboBox()
        Me.grpGlobalProject = New System.Windows.Forms.GroupBox()
        Me.lstGlobalProject = New System.Windows.Forms.ListBox()
        Me.mnuProjectListBoxContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpLocalProject = New System.Windows.Forms.GroupBox()
        Me.lstLocalProject = New System.Windows.Forms.ListBox()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpListSelection.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grpGlobalProject.SuspendLayout()
        Me.mnuProjectListBoxContext.SuspendLayout()
        Me.grpLocalProject.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.grpListSelection, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpGlobalProject, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.grpLocalProject, 1, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'grpListSelection
        '
        resources.ApplyResources(Me.grpListSelection, "grpListSelection")
        Me.TableLayoutPanel1.SetColumnSpan(Me.grpListSelection, 2)
        Me.grpListSelection.Controls.Add(Me.TableLayoutPanel2)
        Me.grpListSelection.Name = "grpListSelection"
        Me.grpListSelection.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.cboComponentType, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cboComponentFilter, 1, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'cboComponentType
        '
        resources.ApplyResources(Me.cboComponentType, "cboComponentType")
        Me.cboComponentType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboComponentType.FormattingEnabled = True
        Me.cboComponentType.Name = "cboComponentType"
        '
        'cboComponentFilter
        '
        resources.ApplyResources(Me.cboComponentFilter, "cboComponentFilter")
        Me.cboComponentFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboComponentFilter.FormattingEnabled = True
        Me.cboComponentFilter.Name = "cboComponentFilter"
        '
        'grpGlobalProject
        '
        Me.grpGlobalProject.Controls.Add(Me.lstGlobalProject)
        resources.ApplyResources(Me.grpGlobalProject, "grpGlobalProject")
        Me.grpGlobalProject.Name = "grpGlobalProject"
        Me.grpGlobalProject.TabStop = False
        '
        'lstGlobalProject
        '
        Me.lstGlobalProject.ContextMenuStrip = Me.mnuProjectListBoxContext
        resources.ApplyResources(Me.lstGlobalProject, "lstGlobalProject")
        Me.lstGlobalProject.FormattingEnabled = True
        Me.lstGlobalProject.Name = "lstGlobalProject"
        Me.lstGlobalProject.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstGlobalProject.Sorted = True
        '
        'mnuProjectListBoxContext
        '
        Me.mnuProjectListBoxContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopy, Me.mnuDelete, Me.mnuExport, Me.mnuProperties, Me.mnuRefresh, Me.mnuSelectAll, Me.ToolStripSeparator1, Me.mnuHelp})
        Me.mnuProjectListBoxContext.Name = "mnuContext"
        resources.ApplyResources(Me.mnuProjectListBoxContext, "mnuProjectListBoxContext")
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        resources.ApplyResources(Me.mnuCopy, "mnuCopy")
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        resources.ApplyResources(Me.mnuDelete, "mnuDelete")
        '
        'mnuExport
        '
        Me.mnuExport.Name = "mnuExport"
        resources.ApplyResources(Me.mnuExport, "mnuExport")
        '
        'mnuProperties
        '
        Me.mnuProperties.Name = "mnuProperties"
        resources.ApplyResources(Me.mnuProperties, "mnuProperties")
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        resources.ApplyResources(Me.mnuRefresh, "mnuRefresh")
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        resources.ApplyResources(Me.mnuSelectAll, "mnuSelectAll")
        '
        'grpLocalProject
        '
        Me.grpLocalProject.Controls.Add(Me.lstLocalProject)
        resources.ApplyResources(Me.grpLocalProject, "grpLocalProject")
        Me.grpLocalProject.Name = "grpLocalProject"
        Me.grpLocalProject.TabStop = False
        '
        'lstLocalProject
        '
        Me.lstLocalProject.ContextMenuStrip = Me.mnuProjectListBoxContext
        resources.ApplyResources(Me.lstLocalProject, "lstLocalProject")
        Me.lstLocalProject.FormattingEnabled = True
        Me.lstLocalProject.Name = "lstLocalProject"
        Me.lstLocalProject.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstLocalProject.Sorted = True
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
        'VBAProjectManager
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VBAProjectManager"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grpListSelection.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.grpGlobalProject.ResumeLayout(False)
        Me.mnuProjectListBoxContext.ResumeLayout(False)
        Me.grpLocalProject.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents grpListSelection As GroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents grpGlobalProject As GroupBox
    Friend WithEvents grpLocalProject As GroupBox
    Friend WithEvents cboComponentType As ComboBox
    Friend WithEvents cboComponentFilter As ComboBox
    Friend WithEvents lstGlobalProject As ListBox
    Friend WithEvents lstLocalProject As ListBox
    Friend WithEvents mnuProjectListBoxContext As ContextMenuStrip
    Friend WithEvents mnuCopy As ToolStripMenuItem
    Friend WithEvents mnuDelete As ToolStripMenuItem
    Friend WithEvents mnuExport As ToolStripMenuItem
    Friend WithEvents mnuProperties As ToolStripMenuItem
    Friend WithEvents mnuRefresh As ToolStripMenuItem
    Friend WithEvents mnuSelectAll As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuHelp As ToolStripMenuItem
End Class
