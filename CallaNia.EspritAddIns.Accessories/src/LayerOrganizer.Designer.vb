<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayerOrganizer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LayerOrganizer))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.chkRenumber = New System.Windows.Forms.CheckBox()
        Me.dgvLayers = New System.Windows.Forms.DataGridView()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvLayers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnApply, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnMoveUp, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnMoveDown, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkRenumber, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dgvLayers, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnApply
        '
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.Name = "btnApply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        resources.ApplyResources(Me.btnMoveUp, "btnMoveUp")
        Me.btnMoveUp.Image = My.Resources.Resources.Up16x32
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        resources.ApplyResources(Me.btnMoveDown, "btnMoveDown")
        Me.btnMoveDown.Image = My.Resources.Resources.Down16x32
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'chkRenumber
        '
        resources.ApplyResources(Me.chkRenumber, "chkRenumber")
        Me.chkRenumber.Name = "chkRenumber"
        Me.chkRenumber.UseVisualStyleBackColor = True
        '
        'dgvLayers
        '
        Me.dgvLayers.AllowDrop = True
        Me.dgvLayers.AllowUserToAddRows = False
        Me.dgvLayers.AllowUserToDeleteRows = False
        Me.dgvLayers.AllowUserToResizeRows = False
        Me.dgvLayers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgvLayers, 3)
        resources.ApplyResources(Me.dgvLayers, "dgvLayers")
        Me.dgvLayers.Name = "dgvLayers"
        Me.dgvLayers.RowHeadersVisible = False
        Me.TableLayoutPanel1.SetRowSpan(Me.dgvLayers, 2)
        '
        'LayerOrganizer
        '
        Me.AcceptButton = Me.btnApply
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LayerOrganizer"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.dgvLayers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnApply As Button
    Friend WithEvents btnMoveUp As Button
    Friend WithEvents btnMoveDown As Button
    Friend WithEvents chkRenumber As CheckBox
    Friend WithEvents dgvLayers As DataGridView
End Class
