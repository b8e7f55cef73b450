<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomIsometricViews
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomIsometricViews))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAnimation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCompactDialog = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpOrientation = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.rdoXY_ZPlus = New System.Windows.Forms.RadioButton()
        Me.rdoXY_ZMinus = New System.Windows.Forms.RadioButton()
        Me.rdoZX_YPlus = New System.Windows.Forms.RadioButton()
        Me.rdoZX_YMinus = New System.Windows.Forms.RadioButton()
        Me.rdoYZ_XPlus = New System.Windows.Forms.RadioButton()
        Me.rdoYZ_XMinus = New System.Windows.Forms.RadioButton()
        Me.grpOrientationCompact = New System.Windows.Forms.GroupBox()
        Me.cboOrientation = New System.Windows.Forms.ComboBox()
        Me.grpQuadrantCompact = New System.Windows.Forms.GroupBox()
        Me.cboQuadrant = New System.Windows.Forms.ComboBox()
        Me.grpQuadrant = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.rdoQuadrant3 = New System.Windows.Forms.RadioButton()
        Me.rdoQuadrant2 = New System.Windows.Forms.RadioButton()
        Me.rdoQuadrant4 = New System.Windows.Forms.RadioButton()
        Me.rdoQuadrant1 = New System.Windows.Forms.RadioButton()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.grpOrientation.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grpOrientationCompact.SuspendLayout()
        Me.grpQuadrantCompact.SuspendLayout()
        Me.grpQuadrant.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel1.Controls.Add(Me.grpOrientation, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.grpOrientationCompact, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpQuadrantCompact, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpQuadrant, 1, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAnimation, Me.mnuCompactDialog, Me.mnuHelp})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'mnuAnimation
        '
        Me.mnuAnimation.CheckOnClick = True
        Me.mnuAnimation.Name = "mnuAnimation"
        resources.ApplyResources(Me.mnuAnimation, "mnuAnimation")
        '
        'mnuCompactDialog
        '
        Me.mnuCompactDialog.CheckOnClick = True
        Me.mnuCompactDialog.Name = "mnuCompactDialog"
        resources.ApplyResources(Me.mnuCompactDialog, "mnuCompactDialog")
        '
        'grpOrientation
        '
        resources.ApplyResources(Me.grpOrientation, "grpOrientation")
        Me.grpOrientation.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpOrientation.Controls.Add(Me.TableLayoutPanel2)
        Me.grpOrientation.Name = "grpOrientation"
        Me.grpOrientation.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.rdoXY_ZPlus, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.rdoXY_ZMinus, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.rdoZX_YPlus, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.rdoZX_YMinus, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.rdoYZ_XPlus, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.rdoYZ_XMinus, 1, 2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'rdoXY_ZPlus
        '
        resources.ApplyResources(Me.rdoXY_ZPlus, "rdoXY_ZPlus")
        Me.rdoXY_ZPlus.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoXY_ZPlus.Name = "rdoXY_ZPlus"
        Me.rdoXY_ZPlus.TabStop = True
        Me.rdoXY_ZPlus.UseVisualStyleBackColor = True
        '
        'rdoXY_ZMinus
        '
        resources.ApplyResources(Me.rdoXY_ZMinus, "rdoXY_ZMinus")
        Me.rdoXY_ZMinus.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoXY_ZMinus.Name = "rdoXY_ZMinus"
        Me.rdoXY_ZMinus.TabStop = True
        Me.rdoXY_ZMinus.UseVisualStyleBackColor = True
        '
        'rdoZX_YPlus
        '
        resources.ApplyResources(Me.rdoZX_YPlus, "rdoZX_YPlus")
        Me.rdoZX_YPlus.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoZX_YPlus.Name = "rdoZX_YPlus"
        Me.rdoZX_YPlus.TabStop = True
        Me.rdoZX_YPlus.UseVisualStyleBackColor = True
        '
        'rdoZX_YMinus
        '
        resources.ApplyResources(Me.rdoZX_YMinus, "rdoZX_YMinus")
        Me.rdoZX_YMinus.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoZX_YMinus.Name = "rdoZX_YMinus"
        Me.rdoZX_YMinus.TabStop = True
        Me.rdoZX_YMinus.UseVisualStyleBackColor = True
        '
        'rdoYZ_XPlus
        '
        resources.ApplyResources(Me.rdoYZ_XPlus, "rdoYZ_XPlus")
        Me.rdoYZ_XPlus.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoYZ_XPlus.Name = "rdoYZ_XPlus"
        Me.rdoYZ_XPlus.TabStop = True
        Me.rdoYZ_XPlus.UseVisualStyleBackColor = True
        '
        'rdoYZ_XMinus
        '
        resources.ApplyResources(Me.rdoYZ_XMinus, "rdoYZ_XMinus")
        Me.rdoYZ_XMinus.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoYZ_XMinus.Name = "rdoYZ_XMinus"
        Me.rdoYZ_XMinus.TabStop = True
        Me.rdoYZ_XMinus.UseVisualStyleBackColor = True
        '
        'grpOrientationCompact
        '
        resources.ApplyResources(Me.grpOrientationCompact, "grpOrientationCompact")
        Me.grpOrientationCompact.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpOrientationCompact.Controls.Add(Me.cboOrientation)
        Me.grpOrientationCompact.Name = "grpOrientationCompact"
        Me.grpOrientationCompact.TabStop = False
        '
        'cboOrientation
        '
        Me.cboOrientation.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.cboOrientation, "cboOrientation")
        Me.cboOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrientation.FormattingEnabled = True
        Me.cboOrientation.Name = "cboOrientation"
        '
        'grpQuadrantCompact
        '
        resources.ApplyResources(Me.grpQuadrantCompact, "grpQuadrantCompact")
        Me.grpQuadrantCompact.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpQuadrantCompact.Controls.Add(Me.cboQuadrant)
        Me.grpQuadrantCompact.Name = "grpQuadrantCompact"
        Me.grpQuadrantCompact.TabStop = False
        '
        'cboQuadrant
        '
        Me.cboQuadrant.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.cboQuadrant, "cboQuadrant")
        Me.cboQuadrant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboQuadrant.FormattingEnabled = True
        Me.cboQuadrant.Name = "cboQuadrant"
        '
        'grpQuadrant
        '
        resources.ApplyResources(Me.grpQuadrant, "grpQuadrant")
        Me.grpQuadrant.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpQuadrant.Controls.Add(Me.TableLayoutPanel3)
        Me.grpQuadrant.Name = "grpQuadrant"
        Me.grpQuadrant.TabStop = False
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.rdoQuadrant3, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.rdoQuadrant2, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.rdoQuadrant4, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.rdoQuadrant1, 1, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'rdoQuadrant3
        '
        resources.ApplyResources(Me.rdoQuadrant3, "rdoQuadrant3")
        Me.rdoQuadrant3.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoQuadrant3.Name = "rdoQuadrant3"
        Me.rdoQuadrant3.TabStop = True
        Me.rdoQuadrant3.UseVisualStyleBackColor = True
        '
        'rdoQuadrant2
        '
        resources.ApplyResources(Me.rdoQuadrant2, "rdoQuadrant2")
        Me.rdoQuadrant2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoQuadrant2.Name = "rdoQuadrant2"
        Me.rdoQuadrant2.TabStop = True
        Me.rdoQuadrant2.UseVisualStyleBackColor = True
        '
        'rdoQuadrant4
        '
        resources.ApplyResources(Me.rdoQuadrant4, "rdoQuadrant4")
        Me.rdoQuadrant4.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoQuadrant4.Name = "rdoQuadrant4"
        Me.rdoQuadrant4.TabStop = True
        Me.rdoQuadrant4.UseVisualStyleBackColor = True
        '
        'rdoQuadrant1
        '
        resources.ApplyResources(Me.rdoQuadrant1, "rdoQuadrant1")
        Me.rdoQuadrant1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoQuadrant1.Name = "rdoQuadrant1"
        Me.rdoQuadrant1.TabStop = True
        Me.rdoQuadrant1.UseVisualStyleBackColor = True
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'CustomIsometricViews
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomIsometricViews"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.grpOrientation.ResumeLayout(False)
        Me.grpOrientation.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.grpOrientationCompact.ResumeLayout(False)
        Me.grpQuadrantCompact.ResumeLayout(False)
        Me.grpQuadrant.ResumeLayout(False)
        Me.grpQuadrant.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents grpOrientationCompact As GroupBox
    Friend WithEvents grpQuadrantCompact As GroupBox
    Friend WithEvents grpOrientation As GroupBox
    Friend WithEvents grpQuadrant As GroupBox
    Friend WithEvents cboOrientation As ComboBox
    Friend WithEvents cboQuadrant As ComboBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents rdoXY_ZPlus As RadioButton
    Friend WithEvents rdoXY_ZMinus As RadioButton
    Friend WithEvents rdoZX_YPlus As RadioButton
    Friend WithEvents rdoZX_YMinus As RadioButton
    Friend WithEvents rdoYZ_XPlus As RadioButton
    Friend WithEvents rdoYZ_XMinus As RadioButton
    Friend WithEvents rdoQuadrant3 As RadioButton
    Friend WithEvents rdoQuadrant2 As RadioButton
    Friend WithEvents rdoQuadrant4 As RadioButton
    Friend WithEvents rdoQuadrant1 As RadioButton
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents mnuCompactDialog As ToolStripMenuItem
    Friend WithEvents mnuAnimation As ToolStripMenuItem
    Friend WithEvents mnuHelp As ToolStripMenuItem
End Class
