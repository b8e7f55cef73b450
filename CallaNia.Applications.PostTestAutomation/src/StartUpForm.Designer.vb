<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class StartUpForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StartUpForm))
        Me.OptionsButton = New System.Windows.Forms.Button()
        Me.ContextMenuForm = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowComparisonLogMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowWorkbooksManagerMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReselectMachinesToolsFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestConfigurationGroup = New System.Windows.Forms.GroupBox()
        Me.ShowConfigurationDetails = New System.Windows.Forms.Button()
        Me.SaveConfiguration = New System.Windows.Forms.Button()
        Me.OpenConfiguration = New System.Windows.Forms.Button()
        Me.TestConfigurationSelection = New System.Windows.Forms.ComboBox()
        Me.UpdateReportsButton = New System.Windows.Forms.Button()
        Me.CopyToBaselineButton = New System.Windows.Forms.Button()
        Me.MachineToolsList = New System.Windows.Forms.CheckedListBox()
        Me.ContextMenuCheckedList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EnableAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowComparisonLogMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowWorkbooksManagerMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachineToolsGroup = New System.Windows.Forms.GroupBox()
        Me.GenerateOutputButton = New System.Windows.Forms.Button()
        Me.CompareOutputButton = New System.Windows.Forms.Button()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.IncrementalBaselineCheckBox = New System.Windows.Forms.CheckBox()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ReselectMachinesToolsFolderMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuForm.SuspendLayout()
        Me.TestConfigurationGroup.SuspendLayout()
        Me.ContextMenuCheckedList.SuspendLayout()
        Me.MachineToolsGroup.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OptionsButton
        '
        resources.ApplyResources(Me.OptionsButton, "OptionsButton")
        Me.OptionsButton.ContextMenuStrip = Me.ContextMenuForm
        Me.OptionsButton.Name = "OptionsButton"
        Me.OptionsButton.UseVisualStyleBackColor = True
        '
        'ContextMenuForm
        '
        Me.ContextMenuForm.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowComparisonLogMenuItem, Me.ShowWorkbooksManagerMenuItem, Me.ToolStripSeparator4, Me.ReselectMachinesToolsFolderMenuItem})
        Me.ContextMenuForm.Name = "ContextMenuForm"
        resources.ApplyResources(Me.ContextMenuForm, "ContextMenuForm")
        '
        'ShowComparisonLogMenuItem
        '
        Me.ShowComparisonLogMenuItem.Name = "ShowComparisonLogMenuItem"
        resources.ApplyResources(Me.ShowComparisonLogMenuItem, "ShowComparisonLogMenuItem")
        '
        'ShowWorkbooksManagerMenuItem
        '
        Me.ShowWorkbooksManagerMenuItem.Name = "ShowWorkbooksManagerMenuItem"
        resources.ApplyResources(Me.ShowWorkbooksManagerMenuItem, "ShowWorkbooksManagerMenuItem")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'ReselectMachinesToolsFolderMenuItem
        '
        Me.ReselectMachinesToolsFolderMenuItem.Name = "ReselectMachinesToolsFolderMenuItem"
        resources.ApplyResources(Me.ReselectMachinesToolsFolderMenuItem, "ReselectMachinesToolsFolderMenuItem")
        '
        'TestConfigurationGroup
        '
        Me.TestConfigurationGroup.ContextMenuStrip = Me.ContextMenuForm
        Me.TestConfigurationGroup.Controls.Add(Me.ShowConfigurationDetails)
        Me.TestConfigurationGroup.Controls.Add(Me.SaveConfiguration)
        Me.TestConfigurationGroup.Controls.Add(Me.OpenConfiguration)
        Me.TestConfigurationGroup.Controls.Add(Me.TestConfigurationSelection)
        resources.ApplyResources(Me.TestConfigurationGroup, "TestConfigurationGroup")
        Me.TestConfigurationGroup.Name = "TestConfigurationGroup"
        Me.TestConfigurationGroup.TabStop = False
        '
        'ShowConfigurationDetails
        '
        resources.ApplyResources(Me.ShowConfigurationDetails, "ShowConfigurationDetails")
        Me.ShowConfigurationDetails.ContextMenuStrip = Me.ContextMenuForm
        Me.ShowConfigurationDetails.Name = "ShowConfigurationDetails"
        Me.ShowConfigurationDetails.UseVisualStyleBackColor = True
        '
        'SaveConfiguration
        '
        resources.ApplyResources(Me.SaveConfiguration, "SaveConfiguration")
        Me.SaveConfiguration.ContextMenuStrip = Me.ContextMenuForm
        Me.SaveConfiguration.Name = "SaveConfiguration"
        Me.SaveConfiguration.UseVisualStyleBackColor = True
        '
        'OpenConfiguration
        '
        Me.OpenConfiguration.ContextMenuStrip = Me.ContextMenuForm
        resources.ApplyResources(Me.OpenConfiguration, "OpenConfiguration")
        Me.OpenConfiguration.Name = "OpenConfiguration"
        Me.OpenConfiguration.UseVisualStyleBackColor = True
        '
        'TestConfigurationSelection
        '
        Me.TestConfigurationSelection.ContextMenuStrip = Me.ContextMenuForm
        Me.TestConfigurationSelection.FormattingEnabled = True
        resources.ApplyResources(Me.TestConfigurationSelection, "TestConfigurationSelection")
        Me.TestConfigurationSelection.Name = "TestConfigurationSelection"
        '
        'UpdateReportsButton
        '
        resources.ApplyResources(Me.UpdateReportsButton, "UpdateReportsButton")
        Me.UpdateReportsButton.ContextMenuStrip = Me.ContextMenuForm
        Me.UpdateReportsButton.Name = "UpdateReportsButton"
        Me.UpdateReportsButton.UseVisualStyleBackColor = True
        '
        'CopyToBaselineButton
        '
        resources.ApplyResources(Me.CopyToBaselineButton, "CopyToBaselineButton")
        Me.CopyToBaselineButton.ContextMenuStrip = Me.ContextMenuForm
        Me.CopyToBaselineButton.Name = "CopyToBaselineButton"
        Me.CopyToBaselineButton.UseVisualStyleBackColor = True
        '
        'MachineToolsList
        '
        Me.MachineToolsList.CheckOnClick = True
        Me.MachineToolsList.ContextMenuStrip = Me.ContextMenuCheckedList
        resources.ApplyResources(Me.MachineToolsList, "MachineToolsList")
        Me.MachineToolsList.FormattingEnabled = True
        Me.MachineToolsList.Name = "MachineToolsList"
        '
        'ContextMenuCheckedList
        '
        Me.ContextMenuCheckedList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableAll, Me.DisableAll, Me.ToolStripSeparator3, Me.OpenFolder, Me.ToolStripSeparator1, Me.ShowComparisonLogMenuItem1, Me.ShowWorkbooksManagerMenuItem1, Me.ToolStripSeparator2, Me.RefreshToolStripMenuItem, Me.ReselectMachinesToolsFolderMenuItem2})
        Me.ContextMenuCheckedList.Name = "ContextMenuCommon"
        resources.ApplyResources(Me.ContextMenuCheckedList, "ContextMenuCheckedList")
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'OpenFolder
        '
        Me.OpenFolder.Name = "OpenFolder"
        resources.ApplyResources(Me.OpenFolder, "OpenFolder")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ShowComparisonLogMenuItem1
        '
        Me.ShowComparisonLogMenuItem1.Name = "ShowComparisonLogMenuItem1"
        resources.ApplyResources(Me.ShowComparisonLogMenuItem1, "ShowComparisonLogMenuItem1")
        '
        'ShowWorkbooksManagerMenuItem1
        '
        Me.ShowWorkbooksManagerMenuItem1.Name = "ShowWorkbooksManagerMenuItem1"
        resources.ApplyResources(Me.ShowWorkbooksManagerMenuItem1, "ShowWorkbooksManagerMenuItem1")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        resources.ApplyResources(Me.RefreshToolStripMenuItem, "RefreshToolStripMenuItem")
        '
        'MachineToolsGroup
        '
        Me.MachineToolsGroup.Controls.Add(Me.MachineToolsList)
        resources.ApplyResources(Me.MachineToolsGroup, "MachineToolsGroup")
        Me.MachineToolsGroup.Name = "MachineToolsGroup"
        Me.TableLayoutPanel1.SetRowSpan(Me.MachineToolsGroup, 7)
        Me.MachineToolsGroup.TabStop = False
        '
        'GenerateOutputButton
        '
        resources.ApplyResources(Me.GenerateOutputButton, "GenerateOutputButton")
        Me.GenerateOutputButton.ContextMenuStrip = Me.ContextMenuForm
        Me.GenerateOutputButton.Name = "GenerateOutputButton"
        Me.GenerateOutputButton.UseVisualStyleBackColor = True
        '
        'CompareOutputButton
        '
        resources.ApplyResources(Me.CompareOutputButton, "CompareOutputButton")
        Me.CompareOutputButton.ContextMenuStrip = Me.ContextMenuForm
        Me.CompareOutputButton.Name = "CompareOutputButton"
        Me.CompareOutputButton.UseVisualStyleBackColor = True
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.MachineToolsGroup, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TestConfigurationGroup, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OptionsButton, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.UpdateReportsButton, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.CopyToBaselineButton, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.GenerateOutputButton, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CompareOutputButton, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.IncrementalBaselineCheckBox, 1, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'IncrementalBaselineCheckBox
        '
        resources.ApplyResources(Me.IncrementalBaselineCheckBox, "IncrementalBaselineCheckBox")
        Me.IncrementalBaselineCheckBox.Name = "IncrementalBaselineCheckBox"
        Me.IncrementalBaselineCheckBox.UseVisualStyleBackColor = True
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'ReselectMachinesToolsFolderMenuItem2
        '
        Me.ReselectMachinesToolsFolderMenuItem2.Name = "ReselectMachinesToolsFolderMenuItem2"
        resources.ApplyResources(Me.ReselectMachinesToolsFolderMenuItem2, "ReselectMachinesToolsFolderMenuItem2")
        '
        'StartUpForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.ContextMenuForm
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.KeyPreview = True
        Me.Name = "StartUpForm"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ContextMenuForm.ResumeLayout(False)
        Me.TestConfigurationGroup.ResumeLayout(False)
        Me.ContextMenuCheckedList.ResumeLayout(False)
        Me.MachineToolsGroup.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents OptionsButton As System.Windows.Forms.Button
    Friend WithEvents TestConfigurationGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ShowConfigurationDetails As System.Windows.Forms.Button
    Friend WithEvents SaveConfiguration As System.Windows.Forms.Button
    Friend WithEvents OpenConfiguration As System.Windows.Forms.Button
    Friend WithEvents TestConfigurationSelection As System.Windows.Forms.ComboBox
    Friend WithEvents UpdateReportsButton As System.Windows.Forms.Button
    Friend WithEvents CopyToBaselineButton As System.Windows.Forms.Button
    Friend WithEvents MachineToolsList As System.Windows.Forms.CheckedListBox
    Friend WithEvents MachineToolsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents GenerateOutputButton As System.Windows.Forms.Button
    Friend WithEvents CompareOutputButton As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ContextMenuCheckedList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EnableAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisableAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowWorkbooksManagerMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuForm As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowWorkbooksManagerMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents IncrementalBaselineCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ShowComparisonLogMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowComparisonLogMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ReselectMachinesToolsFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReselectMachinesToolsFolderMenuItem2 As System.Windows.Forms.ToolStripMenuItem
End Class
