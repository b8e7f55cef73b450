<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LogViewer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LogViewer))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PostProcessorLogGroup = New System.Windows.Forms.GroupBox()
        Me.PostProcessorLogGrid = New System.Windows.Forms.DataGridView()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.PartFileLogGroup = New System.Windows.Forms.GroupBox()
        Me.PartFileLogGrid = New System.Windows.Forms.DataGridView()
        Me.OutputFilesLogGroup = New System.Windows.Forms.GroupBox()
        Me.GenerateOutputLogGrid = New System.Windows.Forms.DataGridView()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.PostProcessorLogGroup.SuspendLayout()
        CType(Me.PostProcessorLogGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.PartFileLogGroup.SuspendLayout()
        CType(Me.PartFileLogGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OutputFilesLogGroup.SuspendLayout()
        CType(Me.GenerateOutputLogGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.PostProcessorLogGroup)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        '
        'PostProcessorLogGroup
        '
        Me.PostProcessorLogGroup.Controls.Add(Me.PostProcessorLogGrid)
        resources.ApplyResources(Me.PostProcessorLogGroup, "PostProcessorLogGroup")
        Me.PostProcessorLogGroup.Name = "PostProcessorLogGroup"
        Me.PostProcessorLogGroup.TabStop = False
        '
        'PostProcessorLogGrid
        '
        Me.PostProcessorLogGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.PostProcessorLogGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.PostProcessorLogGrid, "PostProcessorLogGrid")
        Me.PostProcessorLogGrid.Name = "PostProcessorLogGrid"
        Me.PostProcessorLogGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.PartFileLogGroup)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.OutputFilesLogGroup)
        '
        'PartFileLogGroup
        '
        Me.PartFileLogGroup.Controls.Add(Me.PartFileLogGrid)
        resources.ApplyResources(Me.PartFileLogGroup, "PartFileLogGroup")
        Me.PartFileLogGroup.Name = "PartFileLogGroup"
        Me.PartFileLogGroup.TabStop = False
        '
        'PartFileLogGrid
        '
        Me.PartFileLogGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.PartFileLogGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.PartFileLogGrid, "PartFileLogGrid")
        Me.PartFileLogGrid.Name = "PartFileLogGrid"
        Me.PartFileLogGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'OutputFilesLogGroup
        '
        Me.OutputFilesLogGroup.Controls.Add(Me.GenerateOutputLogGrid)
        resources.ApplyResources(Me.OutputFilesLogGroup, "OutputFilesLogGroup")
        Me.OutputFilesLogGroup.Name = "OutputFilesLogGroup"
        Me.OutputFilesLogGroup.TabStop = False
        '
        'GenerateOutputLogGrid
        '
        Me.GenerateOutputLogGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.GenerateOutputLogGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.GenerateOutputLogGrid, "GenerateOutputLogGrid")
        Me.GenerateOutputLogGrid.Name = "GenerateOutputLogGrid"
        Me.GenerateOutputLogGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'LogViewer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.KeyPreview = True
        Me.Name = "LogViewer"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.PostProcessorLogGroup.ResumeLayout(False)
        CType(Me.PostProcessorLogGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.PartFileLogGroup.ResumeLayout(False)
        CType(Me.PartFileLogGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OutputFilesLogGroup.ResumeLayout(False)
        CType(Me.GenerateOutputLogGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents PostProcessorLogGroup As GroupBox
    Friend WithEvents PostProcessorLogGrid As DataGridView
    Friend WithEvents PartFileLogGroup As GroupBox
    Friend WithEvents PartFileLogGrid As DataGridView
    Friend WithEvents OutputFilesLogGroup As GroupBox
    Friend WithEvents GenerateOutputLogGrid As DataGridView
    Friend WithEvents HelpProvider1 As HelpProvider
End Class
