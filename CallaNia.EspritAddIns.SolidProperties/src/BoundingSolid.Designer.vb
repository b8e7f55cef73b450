Namespace CallaNia.EspritAddIns.SolidProperties
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BoundingSolid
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BoundingSolid))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.grpMargins = New System.Windows.Forms.GroupBox()
        Me.tlpMargins = New System.Windows.Forms.TableLayoutPanel()
        Me.cboMarginsType = New System.Windows.Forms.ComboBox()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.txtLeft = New System.Windows.Forms.TextBox()
        Me.lblRight = New System.Windows.Forms.Label()
        Me.txtRight = New System.Windows.Forms.TextBox()
        Me.lblBack = New System.Windows.Forms.Label()
        Me.txtBack = New System.Windows.Forms.TextBox()
        Me.lblFront = New System.Windows.Forms.Label()
        Me.txtFront = New System.Windows.Forms.TextBox()
        Me.lblBottom = New System.Windows.Forms.Label()
        Me.txtBottom = New System.Windows.Forms.TextBox()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.txtTop = New System.Windows.Forms.TextBox()
        Me.lblUniformMargin = New System.Windows.Forms.Label()
        Me.txtUniformMargin = New System.Windows.Forms.TextBox()
        Me.lblXYMargin = New System.Windows.Forms.Label()
        Me.txtXYMargin = New System.Windows.Forms.TextBox()
        Me.lblLeftRight = New System.Windows.Forms.Label()
        Me.txtLeftRight = New System.Windows.Forms.TextBox()
        Me.lblBackFront = New System.Windows.Forms.Label()
        Me.txtBackFront = New System.Windows.Forms.TextBox()
        Me.lblBottomTop = New System.Windows.Forms.Label()
        Me.txtBottomTop = New System.Windows.Forms.TextBox()
        Me.chkAddSimulationStock = New System.Windows.Forms.CheckBox()
        Me.tlpOKCancel = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpDimensions = New System.Windows.Forms.GroupBox()
        Me.tlpDimensions = New System.Windows.Forms.TableLayoutPanel()
        Me.lblLength = New System.Windows.Forms.Label()
        Me.txtLength = New System.Windows.Forms.TextBox()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.grpFacingFeatures = New System.Windows.Forms.GroupBox()
        Me.cboFacingFeatures = New System.Windows.Forms.ComboBox()
        Me.tlpMain.SuspendLayout()
        Me.grpMargins.SuspendLayout()
        Me.tlpMargins.SuspendLayout()
        Me.tlpOKCancel.SuspendLayout()
        Me.grpDimensions.SuspendLayout()
        Me.tlpDimensions.SuspendLayout()
        Me.grpFacingFeatures.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.grpMargins, 0, 1)
        Me.tlpMain.Controls.Add(Me.chkAddSimulationStock, 0, 2)
        Me.tlpMain.Controls.Add(Me.tlpOKCancel, 0, 4)
        Me.tlpMain.Controls.Add(Me.grpDimensions, 0, 0)
        Me.tlpMain.Controls.Add(Me.grpFacingFeatures, 0, 3)
        Me.tlpMain.Name = "tlpMain"
        '
        'grpMargins
        '
        resources.ApplyResources(Me.grpMargins, "grpMargins")
        Me.grpMargins.Controls.Add(Me.tlpMargins)
        Me.grpMargins.Name = "grpMargins"
        Me.grpMargins.TabStop = False
        '
        'tlpMargins
        '
        resources.ApplyResources(Me.tlpMargins, "tlpMargins")
        Me.tlpMargins.Controls.Add(Me.cboMarginsType, 0, 0)
        Me.tlpMargins.Controls.Add(Me.lblLeft, 0, 4)
        Me.tlpMargins.Controls.Add(Me.txtLeft, 1, 4)
        Me.tlpMargins.Controls.Add(Me.lblRight, 0, 5)
        Me.tlpMargins.Controls.Add(Me.txtRight, 1, 5)
        Me.tlpMargins.Controls.Add(Me.lblBack, 0, 7)
        Me.tlpMargins.Controls.Add(Me.txtBack, 1, 7)
        Me.tlpMargins.Controls.Add(Me.lblFront, 0, 8)
        Me.tlpMargins.Controls.Add(Me.txtFront, 1, 8)
        Me.tlpMargins.Controls.Add(Me.lblBottom, 0, 10)
        Me.tlpMargins.Controls.Add(Me.txtBottom, 1, 10)
        Me.tlpMargins.Controls.Add(Me.lblTop, 0, 11)
        Me.tlpMargins.Controls.Add(Me.txtTop, 1, 11)
        Me.tlpMargins.Controls.Add(Me.lblUniformMargin, 0, 1)
        Me.tlpMargins.Controls.Add(Me.txtUniformMargin, 1, 1)
        Me.tlpMargins.Controls.Add(Me.lblXYMargin, 0, 2)
        Me.tlpMargins.Controls.Add(Me.txtXYMargin, 1, 2)
        Me.tlpMargins.Controls.Add(Me.lblLeftRight, 0, 3)
        Me.tlpMargins.Controls.Add(Me.txtLeftRight, 1, 3)
        Me.tlpMargins.Controls.Add(Me.lblBackFront, 0, 6)
        Me.tlpMargins.Controls.Add(Me.txtBackFront, 1, 6)
        Me.tlpMargins.Controls.Add(Me.lblBottomTop, 0, 9)
        Me.tlpMargins.Controls.Add(Me.txtBottomTop, 1, 9)
        Me.tlpMargins.Name = "tlpMargins"
        Me.tlpMargins.SetColumnSpan(Me.cboMarginsType, 2)
        '
        'cboMarginsType
        '
        resources.ApplyResources(Me.cboMarginsType, "cboMarginsType")
        Me.cboMarginsType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMarginsType.FormattingEnabled = True
        Me.cboMarginsType.Name = "cboMarginsType"
        '
        'lblLeft
        '
        resources.ApplyResources(Me.lblLeft, "lblLeft")
        Me.lblLeft.Name = "lblLeft"
        '
        'txtLeft
        '
        resources.ApplyResources(Me.txtLeft, "txtLeft")
        Me.txtLeft.Name = "txtLeft"
        '
        'lblRight
        '
        resources.ApplyResources(Me.lblRight, "lblRight")
        Me.lblRight.Name = "lblRight"
        '
        'txtRight
        '
        resources.ApplyResources(Me.txtRight, "txtRight")
        Me.txtRight.Name = "txtRight"
        '
        'lblBack
        '
        resources.ApplyResources(Me.lblBack, "lblBack")
        Me.lblBack.Name = "lblBack"
        '
        'txtBack
        '
        resources.ApplyResources(Me.txtBack, "txtBack")
        Me.txtBack.Name = "txtBack"
        '
        'lblFront
        '
        resources.ApplyResources(Me.lblFront, "lblFront")
        Me.lblFront.Name = "lblFront"
        '
        'txtFront
        '
        resources.ApplyResources(Me.txtFront, "txtFront")
        Me.txtFront.Name = "txtFront"
        '
        'lblBottom
        '
        resources.ApplyResources(Me.lblBottom, "lblBottom")
        Me.lblBottom.Name = "lblBottom"
        '
        'txtBottom
        '
        resources.ApplyResources(Me.txtBottom, "txtBottom")
        Me.txtBottom.Name = "txtBottom"
        '
        'lblTop
        '
        resources.ApplyResources(Me.lblTop, "lblTop")
        Me.lblTop.Name = "lblTop"
        '
        'txtTop
        '
        resources.ApplyResources(Me.txtTop, "txtTop")
        Me.txtTop.Name = "txtTop"
        '
        'lblUniformMargin
        '
        resources.ApplyResources(Me.lblUniformMargin, "lblUniformMargin")
        Me.lblUniformMargin.Name = "lblUniformMargin"
        '
        'txtUniformMargin
        '
        resources.ApplyResources(Me.txtUniformMargin, "txtUniformMargin")
        Me.txtUniformMargin.Name = "txtUniformMargin"
        '
        'lblXYMargin
        '
        resources.ApplyResources(Me.lblXYMargin, "lblXYMargin")
        Me.lblXYMargin.Name = "lblXYMargin"
        '
        'txtXYMargin
        '
        resources.ApplyResources(Me.txtXYMargin, "txtXYMargin")
        Me.txtXYMargin.Name = "txtXYMargin"
        '
        'lblLeftRight
        '
        resources.ApplyResources(Me.lblLeftRight, "lblLeftRight")
        Me.lblLeftRight.Name = "lblLeftRight"
        '
        'txtLeftRight
        '
        resources.ApplyResources(Me.txtLeftRight, "txtLeftRight")
        Me.txtLeftRight.Name = "txtLeftRight"
        '
        'lblBackFront
        '
        resources.ApplyResources(Me.lblBackFront, "lblBackFront")
        Me.lblBackFront.Name = "lblBackFront"
        '
        'txtBackFront
        '
        resources.ApplyResources(Me.txtBackFront, "txtBackFront")
        Me.txtBackFront.Name = "txtBackFront"
        '
        'lblBottomTop
        '
        resources.ApplyResources(Me.lblBottomTop, "lblBottomTop")
        Me.lblBottomTop.Name = "lblBottomTop"
        '
        'txtBottomTop
        '
        resources.ApplyResources(Me.txtBottomTop, "txtBottomTop")
        Me.txtBottomTop.Name = "txtBottomTop"
        '
        'chkAddSimulationStock
        '
        resources.ApplyResources(Me.chkAddSimulationStock, "chkAddSimulationStock")
        Me.chkAddSimulationStock.Name = "chkAddSimulationStock"
        Me.chkAddSimulationStock.UseVisualStyleBackColor = True
        '
        'tlpOKCancel
        '
        resources.ApplyResources(Me.tlpOKCancel, "tlpOKCancel")
        Me.tlpOKCancel.Controls.Add(Me.btnOK, 0, 0)
        Me.tlpOKCancel.Controls.Add(Me.btnCancel, 1, 0)
        Me.tlpOKCancel.Name = "tlpOKCancel"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'grpDimensions
        '
        resources.ApplyResources(Me.grpDimensions, "grpDimensions")
        Me.grpDimensions.Controls.Add(Me.tlpDimensions)
        Me.grpDimensions.Name = "grpDimensions"
        Me.grpDimensions.TabStop = False
        '
        'tlpDimensions
        '
        resources.ApplyResources(Me.tlpDimensions, "tlpDimensions")
        Me.tlpDimensions.Controls.Add(Me.lblLength, 0, 0)
        Me.tlpDimensions.Controls.Add(Me.txtLength, 1, 0)
        Me.tlpDimensions.Controls.Add(Me.lblWidth, 0, 1)
        Me.tlpDimensions.Controls.Add(Me.txtWidth, 1, 1)
        Me.tlpDimensions.Controls.Add(Me.lblHeight, 0, 2)
        Me.tlpDimensions.Controls.Add(Me.txtHeight, 1, 2)
        Me.tlpDimensions.Name = "tlpDimensions"
        '
        'lblLength
        '
        resources.ApplyResources(Me.lblLength, "lblLength")
        Me.lblLength.Name = "lblLength"
        '
        'txtLength
        '
        resources.ApplyResources(Me.txtLength, "txtLength")
        Me.txtLength.Name = "txtLength"
        '
        'lblWidth
        '
        resources.ApplyResources(Me.lblWidth, "lblWidth")
        Me.lblWidth.Name = "lblWidth"
        '
        'txtWidth
        '
        resources.ApplyResources(Me.txtWidth, "txtWidth")
        Me.txtWidth.Name = "txtWidth"
        '
        'lblHeight
        '
        resources.ApplyResources(Me.lblHeight, "lblHeight")
        Me.lblHeight.Name = "lblHeight"
        '
        'txtHeight
        '
        resources.ApplyResources(Me.txtHeight, "txtHeight")
        Me.txtHeight.Name = "txtHeight"
        '
        'grpFacingFeatures
        '
        resources.ApplyResources(Me.grpFacingFeatures, "grpFacingFeatures")
        Me.grpFacingFeatures.Controls.Add(Me.cboFacingFeatures)
        Me.grpFacingFeatures.Name = "grpFacingFeatures"
        Me.grpFacingFeatures.TabStop = False
        '
        'cboFacingFeatures
        '
        resources.ApplyResources(Me.cboFacingFeatures, "cboFacingFeatures")
        Me.cboFacingFeatures.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFacingFeatures.FormattingEnabled = True
        Me.cboFacingFeatures.Name = "cboFacingFeatures"
        '
        'BoundingSolid
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.tlpMain)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BoundingSolid"
        Me.ShowInTaskbar = False
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.grpMargins.ResumeLayout(False)
        Me.grpMargins.PerformLayout()
        Me.tlpMargins.ResumeLayout(False)
        Me.tlpMargins.PerformLayout()
        Me.tlpOKCancel.ResumeLayout(False)
        Me.tlpOKCancel.PerformLayout()
        Me.grpDimensions.ResumeLayout(False)
        Me.grpDimensions.PerformLayout()
        Me.tlpDimensions.ResumeLayout(False)
        Me.tlpDimensions.PerformLayout()
        Me.grpFacingFeatures.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents grpMargins As GroupBox
    Friend WithEvents chkAddSimulationStock As CheckBox
    Friend WithEvents tlpOKCancel As TableLayoutPanel
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents tlpMargins As TableLayoutPanel
    Friend WithEvents cboMarginsType As ComboBox
    Friend WithEvents lblLeft As Label
    Friend WithEvents txtLeft As TextBox
    Friend WithEvents lblRight As Label
    Friend WithEvents txtRight As TextBox
    Friend WithEvents lblBack As Label
    Friend WithEvents txtBack As TextBox
    Friend WithEvents lblFront As Label
    Friend WithEvents txtFront As TextBox
    Friend WithEvents lblBottom As Label
    Friend WithEvents txtBottom As TextBox
    Friend WithEvents lblTop As Label
    Friend WithEvents txtTop As TextBox
    Friend WithEvents grpDimensions As GroupBox
    Friend WithEvents tlpDimensions As TableLayoutPanel
    Friend WithEvents lblLength As Label
    Friend WithEvents txtLength As TextBox
    Friend WithEvents lblWidth As Label
    Friend WithEvents txtWidth As TextBox
    Friend WithEvents lblHeight As Label
    Friend WithEvents txtHeight As TextBox
    Friend WithEvents lblUniformMargin As Label
    Friend WithEvents txtUniformMargin As TextBox
    Friend WithEvents lblXYMargin As Label
    Friend WithEvents txtXYMargin As TextBox
    Friend WithEvents lblLeftRight As Label
    Friend WithEvents txtLeftRight As TextBox
    Friend WithEvents lblBackFront As Label
    Friend WithEvents txtBackFront As TextBox
    Friend WithEvents lblBottomTop As Label
    Friend WithEvents txtBottomTop As TextBox
    Friend WithEvents grpFacingFeatures As GroupBox
    Friend WithEvents cboFacingFeatures As ComboBox
End Class
End Namespace
