<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PolygonDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PolygonDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuHideShowDialogPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtPrompt = New System.Windows.Forms.TextBox()
        Me.lblDirection = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblFeatureType = New System.Windows.Forms.Label()
        Me.lblNumberOfSides = New System.Windows.Forms.Label()
        Me.txtNumberOfSides = New System.Windows.Forms.TextBox()
        Me.lblSideLength = New System.Windows.Forms.Label()
        Me.txtSideLength = New System.Windows.Forms.TextBox()
        Me.lblStartAngle = New System.Windows.Forms.Label()
        Me.txtSideAngle = New System.Windows.Forms.TextBox()
        Me.lblDepth = New System.Windows.Forms.Label()
        Me.txtDepth = New System.Windows.Forms.TextBox()
        Me.lblLandDepth = New System.Windows.Forms.Label()
        Me.txtLandDepth = New System.Windows.Forms.TextBox()
        Me.lblDraftAngle = New System.Windows.Forms.Label()
        Me.txtDraftAngle = New System.Windows.Forms.TextBox()
        Me.cboFeatureType = New System.Windows.Forms.ComboBox()
        Me.lblStartPointType = New System.Windows.Forms.Label()
        Me.cboStartPointType = New System.Windows.Forms.ComboBox()
        Me.lblFilletRadius = New System.Windows.Forms.Label()
        Me.txtFilletRadius = New System.Windows.Forms.TextBox()
        Me.cboDirection = New System.Windows.Forms.ComboBox()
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
        Me.TableLayoutPanel1.Controls.Add(Me.txtPrompt, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDirection, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFeatureType, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNumberOfSides, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtNumberOfSides, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSideLength, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSideLength, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStartAngle, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSideAngle, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDepth, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDepth, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLandDepth, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLandDepth, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDraftAngle, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDraftAngle, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.cboFeatureType, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStartPointType, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.cboStartPointType, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFilletRadius, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFilletRadius, 1, 7)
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
        'lblDirection
        '
        resources.ApplyResources(Me.lblDirection, "lblDirection")
        Me.lblDirection.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblDirection.Name = "lblDirection"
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
        'lblNumberOfSides
        '
        resources.ApplyResources(Me.lblNumberOfSides, "lblNumberOfSides")
        Me.lblNumberOfSides.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblNumberOfSides.Name = "lblNumberOfSides"
        '
        'txtNumberOfSides
        '
        Me.txtNumberOfSides.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.txtNumberOfSides, "txtNumberOfSides")
        Me.txtNumberOfSides.Name = "txtNumberOfSides"
        '
        'lblSideLength
        '
        resources.ApplyResources(Me.lblSideLength, "lblSideLength")
        Me.lblSideLength.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblSideLength.Name = "lblSideLength"
        '
        'txtSideLength
        '
        Me.txtSideLength.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.txtSideLength, "txtSideLength")
        Me.txtSideLength.Name = "txtSideLength"
        '
        'lblStartAngle
        '
        resources.ApplyResources(Me.lblStartAngle, "lblStartAngle")
        Me.lblStartAngle.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblStartAngle.Name = "lblStartAngle"
        '
        'txtSideAngle
        '
        Me.txtSideAngle.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.txtSideAngle, "txtSideAngle")
        Me.txtSideAngle.Name = "txtSideAngle"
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
        'lblStartPointType
        '
        resources.ApplyResources(Me.lblStartPointType, "lblStartPointType")
        Me.lblStartPointType.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblStartPointType.Name = "lblStartPointType"
        '
        'cboStartPointType
        '
        Me.cboStartPointType.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.cboStartPointType, "cboStartPointType")
        Me.cboStartPointType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStartPointType.FormattingEnabled = True
        Me.cboStartPointType.Name = "cboStartPointType"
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
        'cboDirection
        '
        Me.cboDirection.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.cboDirection, "cboDirection")
        Me.cboDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDirection.FormattingEnabled = True
        Me.cboDirection.Name = "cboDirection"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'PolygonDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PolygonDialog"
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
    Friend WithEvents lblNumberOfSides As System.Windows.Forms.Label
    Friend WithEvents txtNumberOfSides As System.Windows.Forms.TextBox
    Friend WithEvents lblSideLength As System.Windows.Forms.Label
    Friend WithEvents txtSideLength As System.Windows.Forms.TextBox
    Friend WithEvents lblStartAngle As System.Windows.Forms.Label
    Friend WithEvents txtSideAngle As System.Windows.Forms.TextBox
    Friend WithEvents lblDepth As System.Windows.Forms.Label
    Friend WithEvents txtDepth As System.Windows.Forms.TextBox
    Friend WithEvents lblLandDepth As System.Windows.Forms.Label
    Friend WithEvents txtLandDepth As System.Windows.Forms.TextBox
    Friend WithEvents lblDraftAngle As System.Windows.Forms.Label
    Friend WithEvents txtDraftAngle As System.Windows.Forms.TextBox
    Friend WithEvents cboFeatureType As System.Windows.Forms.ComboBox
    Friend WithEvents lblStartPointType As Label
    Friend WithEvents cboStartPointType As ComboBox
    Friend WithEvents lblFilletRadius As Label
    Friend WithEvents txtFilletRadius As TextBox
    Friend WithEvents lblDirection As Label
    Friend WithEvents cboDirection As ComboBox
    Friend WithEvents txtPrompt As TextBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents mnuHideShowDialogPicture As ToolStripMenuItem
    Friend WithEvents mnuUndo As ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
End Class
