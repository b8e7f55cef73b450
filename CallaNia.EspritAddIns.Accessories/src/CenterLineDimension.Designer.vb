Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CenterLineDimension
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
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CenterLineDimension))
        Me.grpOutsideDimensions = New System.Windows.Forms.GroupBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuHideShowDialogPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblExtension = New System.Windows.Forms.Label()
        Me.txtExtension = New System.Windows.Forms.TextBox()
        Me.grpInsideDimensions = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCrossHairRadius = New System.Windows.Forms.Label()
        Me.txtCrossHairRadius = New System.Windows.Forms.TextBox()
        Me.lblGapDistance = New System.Windows.Forms.Label()
        Me.txtGapDistance = New System.Windows.Forms.TextBox()
        Me.lblInsideRadius = New System.Windows.Forms.Label()
        Me.txtInsideRadius = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtPrompt = New System.Windows.Forms.TextBox()
        Me.grpOutsideDimensions.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.grpInsideDimensions.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpOutsideDimensions
        '
        resources.ApplyResources(Me.grpOutsideDimensions, "grpOutsideDimensions")
        Me.grpOutsideDimensions.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpOutsideDimensions.Controls.Add(Me.TableLayoutPanel3)
        Me.grpOutsideDimensions.Name = "grpOutsideDimensions"
        Me.grpOutsideDimensions.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHideShowDialogPicture, Me.mnuHelp})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'mnuHideShowDialogPicture
        '
        Me.mnuHideShowDialogPicture.Name = "mnuHideShowDialogPicture"
        resources.ApplyResources(Me.mnuHideShowDialogPicture, "mnuHideShowDialogPicture")
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel3.Controls.Add(Me.lblExtension, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txtExtension, 1, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'lblExtension
        '
        resources.ApplyResources(Me.lblExtension, "lblExtension")
        Me.lblExtension.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblExtension.Name = "lblExtension"
        '
        'txtExtension
        '
        resources.ApplyResources(Me.txtExtension, "txtExtension")
        Me.txtExtension.Name = "txtExtension"
        '
        'grpInsideDimensions
        '
        resources.ApplyResources(Me.grpInsideDimensions, "grpInsideDimensions")
        Me.grpInsideDimensions.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpInsideDimensions.Controls.Add(Me.TableLayoutPanel2)
        Me.grpInsideDimensions.Name = "grpInsideDimensions"
        Me.grpInsideDimensions.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel2.Controls.Add(Me.lblCrossHairRadius, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtCrossHairRadius, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblGapDistance, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtGapDistance, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblInsideRadius, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.txtInsideRadius, 1, 2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'lblCrossHairRadius
        '
        resources.ApplyResources(Me.lblCrossHairRadius, "lblCrossHairRadius")
        Me.lblCrossHairRadius.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblCrossHairRadius.Name = "lblCrossHairRadius"
        '
        'txtCrossHairRadius
        '
        resources.ApplyResources(Me.txtCrossHairRadius, "txtCrossHairRadius")
        Me.txtCrossHairRadius.Name = "txtCrossHairRadius"
        '
        'lblGapDistance
        '
        resources.ApplyResources(Me.lblGapDistance, "lblGapDistance")
        Me.lblGapDistance.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblGapDistance.Name = "lblGapDistance"
        '
        'txtGapDistance
        '
        resources.ApplyResources(Me.txtGapDistance, "txtGapDistance")
        Me.txtGapDistance.Name = "txtGapDistance"
        '
        'lblInsideRadius
        '
        resources.ApplyResources(Me.lblInsideRadius, "lblInsideRadius")
        Me.lblInsideRadius.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblInsideRadius.Name = "lblInsideRadius"
        '
        'txtInsideRadius
        '
        resources.ApplyResources(Me.txtInsideRadius, "txtInsideRadius")
        Me.txtInsideRadius.Name = "txtInsideRadius"
        '
        'PictureBox1
        '
        Me.PictureBox1.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = My.Resources.CenterLineDimension0
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpInsideDimensions, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.grpOutsideDimensions, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPrompt, 0, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'txtPrompt
        '
        Me.txtPrompt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPrompt.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.txtPrompt, "txtPrompt")
        Me.txtPrompt.Name = "txtPrompt"
        Me.txtPrompt.ReadOnly = True
        Me.txtPrompt.TabStop = False
        '
        'CenterLineDimension
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CenterLineDimension"
        Me.ShowInTaskbar = False
        Me.grpOutsideDimensions.ResumeLayout(False)
        Me.grpOutsideDimensions.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.grpInsideDimensions.ResumeLayout(False)
        Me.grpInsideDimensions.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpOutsideDimensions As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblExtension As System.Windows.Forms.Label
    Friend WithEvents txtExtension As System.Windows.Forms.TextBox
    Friend WithEvents grpInsideDimensions As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblCrossHairRadius As System.Windows.Forms.Label
    Friend WithEvents txtCrossHairRadius As System.Windows.Forms.TextBox
    Friend WithEvents lblGapDistance As System.Windows.Forms.Label
    Friend WithEvents txtGapDistance As System.Windows.Forms.TextBox
    Friend WithEvents lblInsideRadius As System.Windows.Forms.Label
    Friend WithEvents txtInsideRadius As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtPrompt As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuHideShowDialogPicture As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
End Class
