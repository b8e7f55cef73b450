<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DDHoleDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DDHoleDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuHideShowDialogPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtPrompt = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblFeatureType = New System.Windows.Forms.Label()
        Me.lblDiameter = New System.Windows.Forms.Label()
        Me.txtDiameter = New System.Windows.Forms.TextBox()
        Me.lblFlatOffset = New System.Windows.Forms.Label()
        Me.txtFlatOffset = New System.Windows.Forms.TextBox()
        Me.lblFlatAngle = New System.Windows.Forms.Label()
        Me.txtFlatAngle = New System.Windows.Forms.TextBox()
        Me.lblDepth = New System.Windows.Forms.Label()
        Me.txtDepth = New System.Windows.Forms.TextBox()
        Me.lblLandDepth = New System.Windows.Forms.Label()
        Me.txtLandDepth = New System.Windows.Forms.TextBox()
        Me.lblDraftAngle = New System.Windows.Forms.Label()
        Me.txtDraftAngle = New System.Windows.Forms.TextBox()
        Me.cboFeatureType = New System.Windows.Forms.ComboBox()
        Me.lblDirection = New System.Windows.Forms.Label()
        Me.cboDirection = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel1.Controls.Add(Me.txtPrompt, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFeatureType, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDiameter, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDiameter, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFlatOffset, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFlatOffset, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFlatAngle, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFlatAngle, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDepth, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDepth, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLandDepth, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLandDepth, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDraftAngle, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDraftAngle, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.cboFeatureType, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDirection, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cboDirection, 1, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHideShowDialogPicture, Me.mnuUndo, Me.mnuHelp})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'mnuHideShowDialogPicture
        '
        Me.mnuHideShowDialogPicture.Name = "mnuHideShowDialogPicture"
        resources.ApplyResources(Me.mnuHideShowDialogPicture, "mnuHideShowDialogPicture")
        '
        'mnuUndo
        '
        Me.mnuUndo.Name = "mnuUndo"
        resources.ApplyResources(Me.mnuUndo, "mnuUndo")
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'txtPrompt
        '
        Me.txtPrompt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtPrompt, 2)
        Me.txtPrompt.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.txtPrompt, "txtPrompt")
        Me.txtPrompt.Name = "txtPrompt"
        Me.txtPrompt.ReadOnly = True
        Me.txtPrompt.TabStop = False
        '
        'PictureBox1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.PictureBox1, 2)
        Me.PictureBox1.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'lblFeatureType
        '
        resources.ApplyResources(Me.lblFeatureType, "lblFeatureType")
        Me.lblFeatureType.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblFeatureType.Name = "lblFeatureType"
        '
        'lblDiameter
        '
        resources.ApplyResources(Me.lblDiameter, "lblDiameter")
        Me.lblDiameter.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblDiameter.Name = "lblDiameter"
        '
        'txtDiameter
        '
        resources.ApplyResources(Me.txtDiameter, "txtDiameter")
        Me.txtDiameter.Name = "txtDiameter"
        '
        'lblFlatOffset
        '
        resources.ApplyResources(Me.lblFlatOffset, "lblFlatOffset")
        Me.lblFlatOffset.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblFlatOffset.Name = "lblFlatOffset"
        '
        'txtFlatOffset
        '
        resources.ApplyResources(Me.txtFlatOffset, "txtFlatOffset")
        Me.txtFlatOffset.Name = "txtFlatOffset"
        '
        'lblFlatAngle
        '
        resources.ApplyResources(Me.lblFlatAngle, "lblFlatAngle")
        Me.lblFlatAngle.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblFlatAngle.Name = "lblFlatAngle"
        '
        'txtFlatAngle
        '
        resources.ApplyResources(Me.txtFlatAngle, "txtFlatAngle")
        Me.txtFlatAngle.Name = "txtFlatAngle"
        '
        'lblDepth
        '
        resources.ApplyResources(Me.lblDepth, "lblDepth")
        Me.lblDepth.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblDepth.Name = "lblDepth"
        '
        'txtDepth
        '
        resources.ApplyResources(Me.txtDepth, "txtDepth")
        Me.txtDepth.Name = "txtDepth"
        '
        'lblLandDepth
        '
        resources.ApplyResources(Me.lblLandDepth, "lblLandDepth")
        Me.lblLandDepth.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblLandDepth.Name = "lblLandDepth"
        '
        'txtLandDepth
        '
        resources.ApplyResources(Me.txtLandDepth, "txtLandDepth")
        Me.txtLandDepth.Name = "txtLandDepth"
        '
        'lblDraftAngle
        '
        resources.ApplyResources(Me.lblDraftAngle, "lblDraftAngle")
        Me.lblDraftAngle.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblDraftAngle.Name = "lblDraftAngle"
        '
        'txtDraftAngle
        '
        resources.ApplyResources(Me.txtDraftAngle, "txtDraftAngle")
        Me.txtDraftAngle.Name = "txtDraftAngle"
        '
        'cboFeatureType
        '
        Me.cboFeatureType.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.cboFeatureType, "cboFeatureType")
        Me.cboFeatureType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFeatureType.FormattingEnabled = True
        Me.cboFeatureType.Name = "cboFeatureType"
        '
        'lblDirection
        '
        resources.ApplyResources(Me.lblDirection, "lblDirection")
        Me.lblDirection.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblDirection.Name = "lblDirection"
        '
        'cboDirection
        '
        Me.cboDirection.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.cboDirection, "cboDirection")
        Me.cboDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDirection.FormattingEnabled = True
        Me.cboDirection.Name = "cboDirection"
        '
        'DDHoleDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DDHoleDialog"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblFeatureType As System.Windows.Forms.Label
    Friend WithEvents lblDiameter As System.Windows.Forms.Label
    Friend WithEvents txtDiameter As System.Windows.Forms.TextBox
    Friend WithEvents lblFlatOffset As System.Windows.Forms.Label
    Friend WithEvents txtFlatOffset As System.Windows.Forms.TextBox
    Friend WithEvents lblFlatAngle As System.Windows.Forms.Label
    Friend WithEvents txtFlatAngle As System.Windows.Forms.TextBox
    Friend WithEvents lblDepth As System.Windows.Forms.Label
    Friend WithEvents txtDepth As System.Windows.Forms.TextBox
    Friend WithEvents lblLandDepth As System.Windows.Forms.Label
    Friend WithEvents txtLandDepth As System.Windows.Forms.TextBox
    Friend WithEvents lblDraftAngle As System.Windows.Forms.Label
    Friend WithEvents txtDraftAngle As System.Windows.Forms.TextBox
    Friend WithEvents cboFeatureType As System.Windows.Forms.ComboBox
    Friend WithEvents lblDirection As System.Windows.Forms.Label
    Friend WithEvents cboDirection As System.Windows.Forms.ComboBox
    Friend WithEvents txtPrompt As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuHideShowDialogPicture As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
End Class
