<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class eMergeManager
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                details?.Dispose()
                components?.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SummaryLabel = New System.Windows.Forms.Label()
        Me.SummaryGrid = New System.Windows.Forms.PropertyGrid()
        Me.SelectAllCheckBox = New System.Windows.Forms.CheckBox()
        Me.CustomizeButton = New System.Windows.Forms.Button()
        Me.RebuildOperationsCheckBox = New System.Windows.Forms.CheckBox()
        Me.AlignToPlaneCheckBox = New System.Windows.Forms.CheckBox()
        Me.AcceptDialogButton = New System.Windows.Forms.Button()
        Me.CloseDialogButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'SummaryLabel
        '
        Me.SummaryLabel.Location = New System.Drawing.Point(8, 8)
        Me.SummaryLabel.Name = "SummaryLabel"
        Me.SummaryLabel.Size = New System.Drawing.Size(168, 18)
        '
        'SummaryGrid
        '
        Me.SummaryGrid.HelpVisible = False
        Me.SummaryGrid.Location = New System.Drawing.Point(8, 28)
        Me.SummaryGrid.Name = "SummaryGrid"
        Me.SummaryGrid.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.SummaryGrid.Size = New System.Drawing.Size(168, 190)
        Me.SummaryGrid.ToolbarVisible = False
        '
        'SelectAllCheckBox
        '
        Me.SelectAllCheckBox.Location = New System.Drawing.Point(8, 224)
        Me.SelectAllCheckBox.Name = "SelectAllCheckBox"
        Me.SelectAllCheckBox.Size = New System.Drawing.Size(168, 22)
        '
        'CustomizeButton
        '
        Me.CustomizeButton.Location = New System.Drawing.Point(8, 250)
        Me.CustomizeButton.Name = "CustomizeButton"
        Me.CustomizeButton.Size = New System.Drawing.Size(168, 25)
        '
        'RebuildOperationsCheckBox
        '
        Me.RebuildOperationsCheckBox.Location = New System.Drawing.Point(8, 280)
        Me.RebuildOperationsCheckBox.Name = "RebuildOperationsCheckBox"
        Me.RebuildOperationsCheckBox.Size = New System.Drawing.Size(168, 22)
        Me.RebuildOperationsCheckBox.Text = "Rebuild operations"
        '
        'AlignToPlaneCheckBox
        '
        Me.AlignToPlaneCheckBox.Location = New System.Drawing.Point(8, 304)
        Me.AlignToPlaneCheckBox.Name = "AlignToPlaneCheckBox"
        Me.AlignToPlaneCheckBox.Size = New System.Drawing.Size(168, 22)
        Me.AlignToPlaneCheckBox.Text = Global.CallaNia.EspritAddIns.eMerge.My.Resources.ActiveWorkPlaneDisplay
        '
        'AcceptDialogButton
        '
        Me.AcceptDialogButton.Location = New System.Drawing.Point(8, 332)
        Me.AcceptDialogButton.Name = "AcceptDialogButton"
        Me.AcceptDialogButton.Size = New System.Drawing.Size(76, 25)
        '
        'CloseDialogButton
        '
        Me.CloseDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseDialogButton.Location = New System.Drawing.Point(100, 332)
        Me.CloseDialogButton.Name = "CloseDialogButton"
        Me.CloseDialogButton.Size = New System.Drawing.Size(76, 25)
        Me.CloseDialogButton.Text = Global.CallaNia.EspritAddIns.eMerge.My.Resources.Close
        '
        'eMergeManager
        '
        Me.AcceptButton = Me.AcceptDialogButton
        Me.CancelButton = Me.CloseDialogButton
        Me.ClientSize = New System.Drawing.Size(184, 365)
        Me.Controls.Add(Me.SummaryLabel)
        Me.Controls.Add(Me.SummaryGrid)
        Me.Controls.Add(Me.SelectAllCheckBox)
        Me.Controls.Add(Me.CustomizeButton)
        Me.Controls.Add(Me.RebuildOperationsCheckBox)
        Me.Controls.Add(Me.AlignToPlaneCheckBox)
        Me.Controls.Add(Me.AcceptDialogButton)
        Me.Controls.Add(Me.CloseDialogButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "eMergeManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SummaryLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents SelectAllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CustomizeButton As System.Windows.Forms.Button
    Friend WithEvents RebuildOperationsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AlignToPlaneCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AcceptDialogButton As System.Windows.Forms.Button
    Friend WithEvents CloseDialogButton As System.Windows.Forms.Button
End Class
