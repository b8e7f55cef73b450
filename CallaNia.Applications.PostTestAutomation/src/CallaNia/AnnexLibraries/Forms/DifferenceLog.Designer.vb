Namespace CallaNia.AnnexLibraries.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DifferenceLog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DifferenceLog))
        Me.DifferenceGrid = New System.Windows.Forms.DataGridView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.FileComparisonsGroup = New System.Windows.Forms.GroupBox()
        Me.FileComparisonsGrid = New System.Windows.Forms.DataGridView()
        Me.ComparisonDifferencesGroup = New System.Windows.Forms.GroupBox()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.DifferenceGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.FileComparisonsGroup.SuspendLayout()
        CType(Me.FileComparisonsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ComparisonDifferencesGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'DifferenceGrid
        '
        Me.DifferenceGrid.AllowUserToAddRows = False
        Me.DifferenceGrid.AllowUserToDeleteRows = False
        Me.DifferenceGrid.AllowUserToResizeRows = False
        Me.DifferenceGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DifferenceGrid, "DifferenceGrid")
        Me.DifferenceGrid.MultiSelect = False
        Me.DifferenceGrid.Name = "DifferenceGrid"
        Me.DifferenceGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.FileComparisonsGroup)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ComparisonDifferencesGroup)
        '
        'FileComparisonsGroup
        '
        Me.FileComparisonsGroup.Controls.Add(Me.FileComparisonsGrid)
        resources.ApplyResources(Me.FileComparisonsGroup, "FileComparisonsGroup")
        Me.FileComparisonsGroup.Name = "FileComparisonsGroup"
        Me.FileComparisonsGroup.TabStop = False
        '
        'FileComparisonsGrid
        '
        Me.FileComparisonsGrid.AllowUserToAddRows = False
        Me.FileComparisonsGrid.AllowUserToDeleteRows = False
        Me.FileComparisonsGrid.AllowUserToResizeRows = False
        Me.FileComparisonsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.FileComparisonsGrid, "FileComparisonsGrid")
        Me.FileComparisonsGrid.Name = "FileComparisonsGrid"
        Me.FileComparisonsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'ComparisonDifferencesGroup
        '
        Me.ComparisonDifferencesGroup.Controls.Add(Me.DifferenceGrid)
        resources.ApplyResources(Me.ComparisonDifferencesGroup, "ComparisonDifferencesGroup")
        Me.ComparisonDifferencesGroup.Name = "ComparisonDifferencesGroup"
        Me.ComparisonDifferencesGroup.TabStop = False
        '
        'DifferenceLog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "DifferenceLog"
        CType(Me.DifferenceGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.FileComparisonsGroup.ResumeLayout(False)
        CType(Me.FileComparisonsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ComparisonDifferencesGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DifferenceGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents FileComparisonsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FileComparisonsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ComparisonDifferencesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
End Namespace
