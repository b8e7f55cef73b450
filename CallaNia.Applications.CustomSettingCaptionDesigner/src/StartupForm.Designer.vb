<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class StartupForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StartupForm))
        Me.TechnologyTypesGroup = New System.Windows.Forms.GroupBox()
        Me.CommonContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewSchemeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenSchemeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveSchemeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.NewGroupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditGroupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteGroupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameGroupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewTechnologyInch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewTechnologyMetric = New System.Windows.Forms.ToolStripMenuItem()
        Me.TechnologyTypesGrid = New System.Windows.Forms.DataGridView()
        Me.TechnologyTypeGroupBox = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.NewGroupButton = New System.Windows.Forms.Button()
        Me.EditGroupButton = New System.Windows.Forms.Button()
        Me.TechnologyTypeGroupSelection = New System.Windows.Forms.ComboBox()
        Me.CustomCaptionsGroup = New System.Windows.Forms.GroupBox()
        Me.CustomCaptionsGrid = New System.Windows.Forms.PropertyGrid()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.SaveAsButton = New System.Windows.Forms.Button()
        Me.LanguageSelection = New System.Windows.Forms.ComboBox()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.TechnologyTypesGroup.SuspendLayout()
        Me.CommonContextMenu.SuspendLayout()
        CType(Me.TechnologyTypesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TechnologyTypeGroupBox.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.CustomCaptionsGroup.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TechnologyTypesGroup
        '
        resources.ApplyResources(Me.TechnologyTypesGroup, "TechnologyTypesGroup")
        Me.TechnologyTypesGroup.ContextMenuStrip = Me.CommonContextMenu
        Me.TechnologyTypesGroup.Controls.Add(Me.TechnologyTypesGrid)
        Me.TechnologyTypesGroup.Name = "TechnologyTypesGroup"
        Me.TechnologyTypesGroup.TabStop = False
        '
        'CommonContextMenu
        '
        Me.CommonContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewSchemeMenuItem, Me.OpenSchemeMenuItem, Me.SaveSchemeMenuItem, Me.SaveAsMenuItem, Me.ToolStripSeparator2, Me.NewGroupMenuItem, Me.EditGroupMenuItem, Me.DeleteGroupMenuItem, Me.RenameGroupMenuItem, Me.ToolStripSeparator1, Me.ViewTechnologyInch, Me.ViewTechnologyMetric})
        Me.CommonContextMenu.Name = "TechnologyGroupContextMenu"
        resources.ApplyResources(Me.CommonContextMenu, "CommonContextMenu")
        '
        'NewSchemeMenuItem
        '
        Me.NewSchemeMenuItem.Name = "NewSchemeMenuItem"
        resources.ApplyResources(Me.NewSchemeMenuItem, "NewSchemeMenuItem")
        '
        'OpenSchemeMenuItem
        '
        Me.OpenSchemeMenuItem.Name = "OpenSchemeMenuItem"
        resources.ApplyResources(Me.OpenSchemeMenuItem, "OpenSchemeMenuItem")
        '
        'SaveSchemeMenuItem
        '
        Me.SaveSchemeMenuItem.Name = "SaveSchemeMenuItem"
        resources.ApplyResources(Me.SaveSchemeMenuItem, "SaveSchemeMenuItem")
        '
        'SaveAsMenuItem
        '
        Me.SaveAsMenuItem.Name = "SaveAsMenuItem"
        resources.ApplyResources(Me.SaveAsMenuItem, "SaveAsMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'NewGroupMenuItem
        '
        Me.NewGroupMenuItem.Name = "NewGroupMenuItem"
        resources.ApplyResources(Me.NewGroupMenuItem, "NewGroupMenuItem")
        '
        'EditGroupMenuItem
        '
        resources.ApplyResources(Me.EditGroupMenuItem, "EditGroupMenuItem")
        Me.EditGroupMenuItem.Name = "EditGroupMenuItem"
        '
        'DeleteGroupMenuItem
        '
        resources.ApplyResources(Me.DeleteGroupMenuItem, "DeleteGroupMenuItem")
        Me.DeleteGroupMenuItem.Name = "DeleteGroupMenuItem"
        '
        'RenameGroupMenuItem
        '
        resources.ApplyResources(Me.RenameGroupMenuItem, "RenameGroupMenuItem")
        Me.RenameGroupMenuItem.Name = "RenameGroupMenuItem"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ViewTechnologyInch
        '
        Me.ViewTechnologyInch.Name = "ViewTechnologyInch"
        resources.ApplyResources(Me.ViewTechnologyInch, "ViewTechnologyInch")
        '
        'ViewTechnologyMetric
        '
        Me.ViewTechnologyMetric.Name = "ViewTechnologyMetric"
        resources.ApplyResources(Me.ViewTechnologyMetric, "ViewTechnologyMetric")
        '
        'TechnologyTypesGrid
        '
        Me.TechnologyTypesGrid.AllowUserToAddRows = False
        Me.TechnologyTypesGrid.AllowUserToDeleteRows = False
        Me.TechnologyTypesGrid.AllowUserToResizeColumns = False
        Me.TechnologyTypesGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.TechnologyTypesGrid, "TechnologyTypesGrid")
        Me.TechnologyTypesGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.TechnologyTypesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TechnologyTypesGrid.ColumnHeadersVisible = False
        Me.TechnologyTypesGrid.ContextMenuStrip = Me.CommonContextMenu
        Me.TechnologyTypesGrid.MultiSelect = False
        Me.TechnologyTypesGrid.Name = "TechnologyTypesGrid"
        Me.TechnologyTypesGrid.RowHeadersVisible = False
        Me.TechnologyTypesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'TechnologyTypeGroupBox
        '
        resources.ApplyResources(Me.TechnologyTypeGroupBox, "TechnologyTypeGroupBox")
        Me.TechnologyTypeGroupBox.ContextMenuStrip = Me.CommonContextMenu
        Me.TechnologyTypeGroupBox.Controls.Add(Me.TableLayoutPanel3)
        Me.TechnologyTypeGroupBox.Name = "TechnologyTypeGroupBox"
        Me.TechnologyTypeGroupBox.TabStop = False
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.NewGroupButton, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.EditGroupButton, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TechnologyTypeGroupSelection, 0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.HelpProvider1.SetShowHelp(Me.TableLayoutPanel3, CType(resources.GetObject("TableLayoutPanel3.ShowHelp"), Boolean))
        '
        'NewGroupButton
        '
        resources.ApplyResources(Me.NewGroupButton, "NewGroupButton")
        Me.NewGroupButton.ContextMenuStrip = Me.CommonContextMenu
        Me.NewGroupButton.Name = "NewGroupButton"
        Me.HelpProvider1.SetShowHelp(Me.NewGroupButton, CType(resources.GetObject("NewGroupButton.ShowHelp"), Boolean))
        Me.NewGroupButton.UseVisualStyleBackColor = True
        '
        'EditGroupButton
        '
        resources.ApplyResources(Me.EditGroupButton, "EditGroupButton")
        Me.EditGroupButton.ContextMenuStrip = Me.CommonContextMenu
        Me.EditGroupButton.Name = "EditGroupButton"
        Me.HelpProvider1.SetShowHelp(Me.EditGroupButton, CType(resources.GetObject("EditGroupButton.ShowHelp"), Boolean))
        Me.EditGroupButton.UseVisualStyleBackColor = True
        '
        'TechnologyTypeGroupSelection
        '
        resources.ApplyResources(Me.TechnologyTypeGroupSelection, "TechnologyTypeGroupSelection")
        Me.TableLayoutPanel3.SetColumnSpan(Me.TechnologyTypeGroupSelection, 3)
        Me.TechnologyTypeGroupSelection.ContextMenuStrip = Me.CommonContextMenu
        Me.TechnologyTypeGroupSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TechnologyTypeGroupSelection.FormattingEnabled = True
        Me.TechnologyTypeGroupSelection.Name = "TechnologyTypeGroupSelection"
        Me.HelpProvider1.SetShowHelp(Me.TechnologyTypeGroupSelection, CType(resources.GetObject("TechnologyTypeGroupSelection.ShowHelp"), Boolean))
        '
        'CustomCaptionsGroup
        '
        resources.ApplyResources(Me.CustomCaptionsGroup, "CustomCaptionsGroup")
        Me.TableLayoutPanel2.SetColumnSpan(Me.CustomCaptionsGroup, 4)
        Me.CustomCaptionsGroup.ContextMenuStrip = Me.CommonContextMenu
        Me.CustomCaptionsGroup.Controls.Add(Me.CustomCaptionsGrid)
        Me.CustomCaptionsGroup.Name = "CustomCaptionsGroup"
        Me.CustomCaptionsGroup.TabStop = False
        '
        'CustomCaptionsGrid
        '
        resources.ApplyResources(Me.CustomCaptionsGrid, "CustomCaptionsGrid")
        Me.CustomCaptionsGrid.ContextMenuStrip = Me.CommonContextMenu
        Me.CustomCaptionsGrid.LineColor = System.Drawing.SystemColors.Control
        Me.CustomCaptionsGrid.Name = "CustomCaptionsGrid"
        Me.CustomCaptionsGrid.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.CustomCaptionsGrid.ToolbarVisible = False
        '
        'OpenButton
        '
        resources.ApplyResources(Me.OpenButton, "OpenButton")
        Me.OpenButton.ContextMenuStrip = Me.CommonContextMenu
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        resources.ApplyResources(Me.SaveButton, "SaveButton")
        Me.SaveButton.ContextMenuStrip = Me.CommonContextMenu
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.UseVisualStyleBackColor = True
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel2)
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.TechnologyTypeGroupBox, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TechnologyTypesGroup, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.ContextMenuStrip = Me.CommonContextMenu
        Me.TableLayoutPanel2.Controls.Add(Me.SaveAsButton, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.SaveButton, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.OpenButton, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.CustomCaptionsGroup, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.LanguageSelection, 0, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'SaveAsButton
        '
        resources.ApplyResources(Me.SaveAsButton, "SaveAsButton")
        Me.SaveAsButton.ContextMenuStrip = Me.CommonContextMenu
        Me.SaveAsButton.Name = "SaveAsButton"
        Me.HelpProvider1.SetShowHelp(Me.SaveAsButton, CType(resources.GetObject("SaveAsButton.ShowHelp"), Boolean))
        Me.SaveAsButton.UseVisualStyleBackColor = True
        '
        'LanguageSelection
        '
        resources.ApplyResources(Me.LanguageSelection, "LanguageSelection")
        Me.LanguageSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LanguageSelection.FormattingEnabled = True
        Me.LanguageSelection.Name = "LanguageSelection"
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'StartupForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.CommonContextMenu
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.KeyPreview = True
        Me.Name = "StartupForm"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.TechnologyTypesGroup.ResumeLayout(False)
        Me.CommonContextMenu.ResumeLayout(False)
        CType(Me.TechnologyTypesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TechnologyTypeGroupBox.ResumeLayout(False)
        Me.TechnologyTypeGroupBox.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.CustomCaptionsGroup.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CustomCaptionsGroup As GroupBox
    Friend WithEvents TechnologyTypesGroup As GroupBox
    Friend WithEvents TechnologyTypeGroupBox As GroupBox
    Friend WithEvents CustomCaptionsGrid As PropertyGrid
    Friend WithEvents OpenButton As Button
    Friend WithEvents SaveButton As Button
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents CommonContextMenu As ContextMenuStrip
    Friend WithEvents NewGroupMenuItem As ToolStripMenuItem
    Friend WithEvents EditGroupMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteGroupMenuItem As ToolStripMenuItem
    Friend WithEvents RenameGroupMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ViewTechnologyInch As ToolStripMenuItem
    Friend WithEvents ViewTechnologyMetric As ToolStripMenuItem
    Friend WithEvents NewSchemeMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents OpenSchemeMenuItem As ToolStripMenuItem
    Friend WithEvents SaveSchemeMenuItem As ToolStripMenuItem
    Friend WithEvents SaveAsMenuItem As ToolStripMenuItem
    Friend WithEvents TechnologyTypesGrid As DataGridView
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents LanguageSelection As ComboBox
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents NewGroupButton As Button
    Friend WithEvents EditGroupButton As Button
    Friend WithEvents TechnologyTypeGroupSelection As ComboBox
    Friend WithEvents SaveAsButton As Button
End Class
