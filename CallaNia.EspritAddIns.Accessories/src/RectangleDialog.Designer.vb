<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RectangleDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RectangleDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuHideShowDialogPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtPrompt = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblFeatureType = New System.Windows.Forms.Label()
        Me.lblLength = New System.Windows.Forms.Label()
        Me.txtLength = New System.Windows.Forms.TextBox()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.lblAngle = New System.Windows.Forms.Label()
        Me.txtAngle = New System.Windows.Forms.TextBox()
        Me.lblDepth = New System.Windows.Forms.Label()
        Me.txtDepth = New System.Windows.Forms.TextBox()
        Me.lblLandDepth = New System.Windows.Forms.Label()
        Me.txtLandDepth = New System.Windows.Forms.TextBox()
        Me.lblDraftAngle = New System.Windows.Forms.Label()
        Me.txtDraftAngle = New System.Windows.Forms.TextBox()
        Me.cboFeatureType = New System.Windows.Forms.ComboBox()
        Me.lblDirection = New System.Windows.Forms.Label()
        Me.cboDirection = New System.Windows.Forms.ComboBox()
        Me.lblFilletRadius = New System.Windows.Forms.Label()
        Me.txtFilletRadius = New System.Windows.Forms.TextBox()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel1.Controls.Add(Me.txtPrompt, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFeatureType, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLength, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLength, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblHeight, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtHeight, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAngle, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtAngle, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDepth, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDepth, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLandDepth, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLandDepth, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDraftAngle, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDraftAngle, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.cboFeatureType, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDirection, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cboDirection, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFilletRadius, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFilletRadius, 1, 6)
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
        'lblLength
        '
        resources.ApplyResources(Me.lblLength, "lblLength")
        Me.lblLength.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblLength.Name = "lblLength"
        '
        'txtLength
        '
        Me.txtLength.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.txtLength, "txtLength")
        Me.txtLength.Name = "txtLength"
        '
        'lblHeight
        '
        resources.ApplyResources(Me.lblHeight, "lblHeight")
        Me.lblHeight.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblHeight.Name = "lblHeight"
        '
        'txtHeight
        '
        Me.txtHeight.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.txtHeight, "txtHeight")
        Me.txtHeight.Name = "txtHeight"
        '
        'lblAngle
        '
        resources.ApplyResources(Me.lblAngle, "lblAngle")
        Me.lblAngle.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblAngle.Name = "lblAngle"
        '
        'txtAngle
        '
        Me.txtAngle.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.txtAngle, "txtAngle")
        Me.txtAngle.Name = "txtAngle"
        '
        'lblDepth
        '
        resources.ApplyResources(Me.lblDepth, "lblDepth")
        Me.lblDepth.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblDepth.Name = "lblDepth"
        '
        'txtDepth
        '
        Me.txtDepth.ContextMenuStrip = Me.ContextMenuStrip1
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
        Me.txtLandDepth.ContextMenuStrip = Me.ContextMenuStrip1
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
        Me.txtDraftAngle.ContextMenuStrip = Me.ContextMenuStrip1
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
        'lblFilletRadius
        '
        resources.ApplyResources(Me.lblFilletRadius, "lblFilletRadius")
        Me.lblFilletRadius.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblFilletRadius.Name = "lblFilletRadius"
        '
        'txtFilletRadius
        '
        Me.txtFilletRadius.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.txtFilletRadius, "txtFilletRadius")
        Me.txtFilletRadius.Name = "txtFilletRadius"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'RectangleDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RectangleDialog"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblFeatureType As Label
    Friend WithEvents lblLength As Label
    Friend WithEvents txtLength As TextBox
    Friend WithEvents lblHeight As Label
    Friend WithEvents txtHeight As TextBox
    Friend WithEvents lblAngle As Label
    Friend WithEvents txtAngle As TextBox
    Friend WithEvents lblDepth As Label
    Friend WithEvents txtDepth As TextBox
    Friend WithEvents lblLandDepth As Label
    Friend WithEvents txtLandDepth As TextBox
    Friend WithEvents lblDraftAngle As Label
    Friend WithEvents txtDraftAngle As TextBox
    Friend WithEvents cboFeatureType As ComboBox
    Friend WithEvents lblDirection As Label
    Friend WithEvents cboDirection As ComboBox
    Friend WithEvents lblFilletRadius As Label
    Friend WithEvents txtFilletRadius As TextBox
    Friend WithEvents txtPrompt As TextBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents mnuHideShowDialogPicture As ToolStripMenuItem
    Friend WithEvents mnuUndo As ToolStripMenuItem
    Friend WithEvents mnuHelp As ToolStripMenuItem
End Class
