<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TechnologyTypeGroupEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TechnologyTypeGroupEditor))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.AvailableTechnologyTypesGroup = New System.Windows.Forms.GroupBox()
        Me.AvailableTypesGrid = New System.Windows.Forms.DataGridView()
        Me.TechnologyTypeGridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SelectAllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncludedTechnologyTypesGroup = New System.Windows.Forms.GroupBox()
        Me.IncludedTypesGrid = New System.Windows.Forms.DataGridView()
        Me.FilterGroup = New System.Windows.Forms.GroupBox()
        Me.FilterSelection = New System.Windows.Forms.ComboBox()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.HideSettings = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.AvailableTechnologyTypesGroup.SuspendLayout()
        CType(Me.AvailableTypesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TechnologyTypeGridContextMenu.SuspendLayout()
        Me.IncludedTechnologyTypesGroup.SuspendLayout()
        CType(Me.IncludedTypesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FilterGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.RemoveButton, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.AvailableTechnologyTypesGroup, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.IncludedTechnologyTypesGroup, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FilterGroup, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.AddButton, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.HideSettings, 2, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'RemoveButton
        '
        resources.ApplyResources(Me.RemoveButton, "RemoveButton")
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'AvailableTechnologyTypesGroup
        '
        resources.ApplyResources(Me.AvailableTechnologyTypesGroup, "AvailableTechnologyTypesGroup")
        Me.AvailableTechnologyTypesGroup.Controls.Add(Me.AvailableTypesGrid)
        Me.AvailableTechnologyTypesGroup.Name = "AvailableTechnologyTypesGroup"
        Me.TableLayoutPanel1.SetRowSpan(Me.AvailableTechnologyTypesGroup, 2)
        Me.AvailableTechnologyTypesGroup.TabStop = False
        '
        'AvailableTypesGrid
        '
        Me.AvailableTypesGrid.AllowUserToAddRows = False
        Me.AvailableTypesGrid.AllowUserToDeleteRows = False
        Me.AvailableTypesGrid.AllowUserToResizeColumns = False
        Me.AvailableTypesGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.AvailableTypesGrid, "AvailableTypesGrid")
        Me.AvailableTypesGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.AvailableTypesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.AvailableTypesGrid.ColumnHeadersVisible = False
        Me.AvailableTypesGrid.ContextMenuStrip = Me.TechnologyTypeGridContextMenu
        Me.AvailableTypesGrid.Name = "AvailableTypesGrid"
        Me.AvailableTypesGrid.RowHeadersVisible = False
        Me.AvailableTypesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'TechnologyTypeGridContextMenu
        '
        Me.TechnologyTypeGridContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllMenuItem})
        Me.TechnologyTypeGridContextMenu.Name = "TechnologyTypeListContextMenu"
        resources.ApplyResources(Me.TechnologyTypeGridContextMenu, "TechnologyTypeGridContextMenu")
        '
        'SelectAllMenuItem
        '
        Me.SelectAllMenuItem.Name = "SelectAllMenuItem"
        resources.ApplyResources(Me.SelectAllMenuItem, "SelectAllMenuItem")
        '
        'IncludedTechnologyTypesGroup
        '
        resources.ApplyResources(Me.IncludedTechnologyTypesGroup, "IncludedTechnologyTypesGroup")
        Me.IncludedTechnologyTypesGroup.Controls.Add(Me.IncludedTypesGrid)
        Me.IncludedTechnologyTypesGroup.Name = "IncludedTechnologyTypesGroup"
        Me.TableLayoutPanel1.SetRowSpan(Me.IncludedTechnologyTypesGroup, 2)
        Me.IncludedTechnologyTypesGroup.TabStop = False
        '
        'IncludedTypesGrid
        '
        Me.IncludedTypesGrid.AllowUserToAddRows = False
        Me.IncludedTypesGrid.AllowUserToDeleteRows = False
        Me.IncludedTypesGrid.AllowUserToResizeColumns = False
        Me.IncludedTypesGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.IncludedTypesGrid, "IncludedTypesGrid")
        Me.IncludedTypesGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.IncludedTypesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.IncludedTypesGrid.ColumnHeadersVisible = False
        Me.IncludedTypesGrid.ContextMenuStrip = Me.TechnologyTypeGridContextMenu
        Me.IncludedTypesGrid.Name = "IncludedTypesGrid"
        Me.IncludedTypesGrid.RowHeadersVisible = False
        Me.IncludedTypesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'FilterGroup
        '
        resources.ApplyResources(Me.FilterGroup, "FilterGroup")
        Me.FilterGroup.Controls.Add(Me.FilterSelection)
        Me.FilterGroup.Name = "FilterGroup"
        Me.FilterGroup.TabStop = False
        '
        'FilterSelection
        '
        resources.ApplyResources(Me.FilterSelection, "FilterSelection")
        Me.FilterSelection.FormattingEnabled = True
        Me.FilterSelection.Name = "FilterSelection"
        '
        'AddButton
        '
        resources.ApplyResources(Me.AddButton, "AddButton")
        Me.AddButton.Name = "AddButton"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'HideSettings
        '
        resources.ApplyResources(Me.HideSettings, "HideSettings")
        Me.HideSettings.Name = "HideSettings"
        Me.HideSettings.UseVisualStyleBackColor = True
        '
        'TechnologyTypeGroupEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "TechnologyTypeGroupEditor"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.AvailableTechnologyTypesGroup.ResumeLayout(False)
        CType(Me.AvailableTypesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TechnologyTypeGridContextMenu.ResumeLayout(False)
        Me.IncludedTechnologyTypesGroup.ResumeLayout(False)
        CType(Me.IncludedTypesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FilterGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents FilterGroup As GroupBox
    Friend WithEvents AvailableTechnologyTypesGroup As GroupBox
    Friend WithEvents IncludedTechnologyTypesGroup As GroupBox
    Friend WithEvents AddButton As Button
    Friend WithEvents RemoveButton As Button
    Friend WithEvents FilterSelection As ComboBox
    Friend WithEvents HideSettings As CheckBox
    Friend WithEvents TechnologyTypeGridContextMenu As ContextMenuStrip
    Friend WithEvents SelectAllMenuItem As ToolStripMenuItem
    Friend WithEvents AvailableTypesGrid As DataGridView
    Friend WithEvents IncludedTypesGrid As DataGridView
End Class
