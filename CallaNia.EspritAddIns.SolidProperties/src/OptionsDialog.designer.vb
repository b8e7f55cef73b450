Namespace CallaNia.EspritAddIns.SolidProperties
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsDialog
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionsDialog))
		Me.OptionsGrid = New System.Windows.Forms.PropertyGrid()
		Me.OptionsDialogContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ResetOptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.OptionsDialogContextMenu.SuspendLayout()
		Me.SuspendLayout()
		'
		'OptionsGrid
		'
		Me.OptionsGrid.ContextMenuStrip = Me.OptionsDialogContextMenu
		resources.ApplyResources(Me.OptionsGrid, "OptionsGrid")
		Me.OptionsGrid.LineColor = System.Drawing.SystemColors.Control
		Me.OptionsGrid.Name = "OptionsGrid"
		Me.OptionsGrid.ToolbarVisible = False
		'
		'OptionsDialogContextMenu
		'
		Me.OptionsDialogContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpMenuItem, Me.ResetOptionsMenuItem})
		Me.OptionsDialogContextMenu.Name = "ContextMenuStrip1"
		resources.ApplyResources(Me.OptionsDialogContextMenu, "OptionsDialogContextMenu")
		'
		'HelpMenuItem
		'
		Me.HelpMenuItem.Name = "HelpMenuItem"
		resources.ApplyResources(Me.HelpMenuItem, "HelpMenuItem")
		'
		'ResetOptionsMenuItem
		'
		Me.ResetOptionsMenuItem.Name = "ResetOptionsMenuItem"
		resources.ApplyResources(Me.ResetOptionsMenuItem, "ResetOptionsMenuItem")
		'
		'OptionsDialog
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ContextMenuStrip = Me.OptionsDialogContextMenu
		Me.Controls.Add(Me.OptionsGrid)
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "OptionsDialog"
		Me.ShowInTaskbar = False
		Me.OptionsDialogContextMenu.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents OptionsGrid As System.Windows.Forms.PropertyGrid
	Friend WithEvents OptionsDialogContextMenu As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents ResetOptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
