<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GapCheckDisplay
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GapCheckDisplay))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnTryModify = New System.Windows.Forms.Button()
        Me.grpGapTolerance = New System.Windows.Forms.GroupBox()
        Me.txtGapTolerance = New System.Windows.Forms.TextBox()
        Me.grpGaps = New System.Windows.Forms.GroupBox()
        Me.dgvGaps = New System.Windows.Forms.DataGridView()
        Me.btnTryIntersect = New System.Windows.Forms.Button()
        Me.btnUndo = New System.Windows.Forms.Button()
        Me.btnTryIntersectAll = New System.Windows.Forms.Button()
        Me.btnTryModifyAll = New System.Windows.Forms.Button()
        Me.btnUndoAll = New System.Windows.Forms.Button()
        Me.grpIgnoreUnder = New System.Windows.Forms.GroupBox()
        Me.txtIgnoreUnder = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpGapTolerance.SuspendLayout()
        Me.grpGaps.SuspendLayout()
        CType(Me.dgvGaps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpIgnoreUnder.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnTryModify, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.grpGapTolerance, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpGaps, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnTryIntersect, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnUndo, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnTryIntersectAll, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnTryModifyAll, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnUndoAll, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.grpIgnoreUnder, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnTryModify
        '
        resources.ApplyResources(Me.btnTryModify, "btnTryModify")
        Me.btnTryModify.Name = "btnTryModify"
        Me.btnTryModify.UseVisualStyleBackColor = True
        '
        'grpGapTolerance
        '
        resources.ApplyResources(Me.grpGapTolerance, "grpGapTolerance")
        Me.grpGapTolerance.Controls.Add(Me.txtGapTolerance)
        Me.grpGapTolerance.Name = "grpGapTolerance"
        Me.grpGapTolerance.TabStop = False
        '
        'txtGapTolerance
        '
        resources.ApplyResources(Me.txtGapTolerance, "txtGapTolerance")
        Me.txtGapTolerance.Name = "txtGapTolerance"
        '
        'grpGaps
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.grpGaps, 2)
        Me.grpGaps.Controls.Add(Me.dgvGaps)
        resources.ApplyResources(Me.grpGaps, "grpGaps")
        Me.grpGaps.Name = "grpGaps"
        Me.grpGaps.TabStop = False
        '
        'dgvGaps
        '
        Me.dgvGaps.AllowUserToAddRows = False
        Me.dgvGaps.AllowUserToDeleteRows = False
        Me.dgvGaps.AllowUserToResizeRows = False
        Me.dgvGaps.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgvGaps, "dgvGaps")
        Me.dgvGaps.MultiSelect = False
        Me.dgvGaps.Name = "dgvGaps"
        Me.dgvGaps.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'btnTryIntersect
        '
        resources.ApplyResources(Me.btnTryIntersect, "btnTryIntersect")
        Me.btnTryIntersect.Name = "btnTryIntersect"
        Me.btnTryIntersect.UseVisualStyleBackColor = True
        '
        'btnUndo
        '
        resources.ApplyResources(Me.btnUndo, "btnUndo")
        Me.btnUndo.Name = "btnUndo"
        Me.btnUndo.UseVisualStyleBackColor = True
        '
        'btnTryIntersectAll
        '
        resources.ApplyResources(Me.btnTryIntersectAll, "btnTryIntersectAll")
        Me.btnTryIntersectAll.Name = "btnTryIntersectAll"
        Me.btnTryIntersectAll.UseVisualStyleBackColor = True
        '
        'btnTryModifyAll
        '
        resources.ApplyResources(Me.btnTryModifyAll, "btnTryModifyAll")
        Me.btnTryModifyAll.Name = "btnTryModifyAll"
        Me.btnTryModifyAll.UseVisualStyleBackColor = True
        '
        'btnUndoAll
        '
        resources.ApplyResources(Me.btnUndoAll, "btnUndoAll")
        Me.btnUndoAll.Name = "btnUndoAll"
        Me.btnUndoAll.UseVisualStyleBackColor = True
        '
        'grpIgnoreUnder
        '
        resources.ApplyResources(Me.grpIgnoreUnder, "grpIgnoreUnder")
        Me.grpIgnoreUnder.Controls.Add(Me.txtIgnoreUnder)
        Me.grpIgnoreUnder.Name = "grpIgnoreUnder"
        Me.grpIgnoreUnder.TabStop = False
        '
        'txtIgnoreUnder
        '
        resources.ApplyResources(Me.txtIgnoreUnder, "txtIgnoreUnder")
        Me.txtIgnoreUnder.Name = "txtIgnoreUnder"
        '
        'GapCheckDisplay
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GapCheckDisplay"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grpGapTolerance.ResumeLayout(False)
        Me.grpGapTolerance.PerformLayout()
        Me.grpGaps.ResumeLayout(False)
        CType(Me.dgvGaps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpIgnoreUnder.ResumeLayout(False)
        Me.grpIgnoreUnder.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents grpGapTolerance As GroupBox
    Friend WithEvents txtGapTolerance As TextBox
    Friend WithEvents grpGaps As GroupBox
    Friend WithEvents dgvGaps As DataGridView
    Friend WithEvents btnTryIntersect As Button
    Friend WithEvents btnTryModify As Button
    Friend WithEvents btnUndo As Button
    Friend WithEvents btnTryIntersectAll As Button
    Friend WithEvents btnTryModifyAll As Button
    Friend WithEvents btnUndoAll As Button
    Friend WithEvents grpIgnoreUnder As GroupBox
    Friend WithEvents txtIgnoreUnder As TextBox
End Class
