<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiCrossSection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MultiCrossSection))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.txtMaximumStep = New System.Windows.Forms.TextBox()
        Me.lblMaximumStep = New System.Windows.Forms.Label()
        Me.lblTopZLimit = New System.Windows.Forms.Label()
        Me.txtTopZLimit = New System.Windows.Forms.TextBox()
        Me.lblBottomZLimit = New System.Windows.Forms.Label()
        Me.txtBottomZLimit = New System.Windows.Forms.TextBox()
        Me.lblStepBetweenSections = New System.Windows.Forms.Label()
        Me.txtStepBetweenSections = New System.Windows.Forms.TextBox()
        Me.lblNumberOfSections = New System.Windows.Forms.Label()
        Me.txtNumberOfSections = New System.Windows.Forms.TextBox()
        Me.lblSectionOrder = New System.Windows.Forms.Label()
        Me.cboSectionOrder = New System.Windows.Forms.ComboBox()
        Me.lblStepStrategy = New System.Windows.Forms.Label()
        Me.cboStepStrategy = New System.Windows.Forms.ComboBox()
        Me.chkIngnoreInternalFeatures = New System.Windows.Forms.CheckBox()
        Me.chkIgnoreVerticalHoles = New System.Windows.Forms.CheckBox()
        Me.grpSynchronizeStartPoints = New System.Windows.Forms.GroupBox()
        Me.txtSynchronizeTo = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grpSynchronizeStartPoints.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMaximumStep, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMaximumStep, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTopZLimit, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTopZLimit, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBottomZLimit, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtBottomZLimit, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStepBetweenSections, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtStepBetweenSections, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNumberOfSections, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.txtNumberOfSections, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSectionOrder, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cboSectionOrder, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStepStrategy, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cboStepStrategy, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkIngnoreInternalFeatures, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.chkIgnoreVerticalHoles, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.grpSynchronizeStartPoints, 0, 9)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.btnOK, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancel, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnHelp, 3, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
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
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'txtMaximumStep
        '
        resources.ApplyResources(Me.txtMaximumStep, "txtMaximumStep")
        Me.txtMaximumStep.Name = "txtMaximumStep"
        '
        'lblMaximumStep
        '
        resources.ApplyResources(Me.lblMaximumStep, "lblMaximumStep")
        Me.lblMaximumStep.Name = "lblMaximumStep"
        '
        'lblTopZLimit
        '
        resources.ApplyResources(Me.lblTopZLimit, "lblTopZLimit")
        Me.lblTopZLimit.Name = "lblTopZLimit"
        '
        'txtTopZLimit
        '
        resources.ApplyResources(Me.txtTopZLimit, "txtTopZLimit")
        Me.txtTopZLimit.Name = "txtTopZLimit"
        '
        'lblBottomZLimit
        '
        resources.ApplyResources(Me.lblBottomZLimit, "lblBottomZLimit")
        Me.lblBottomZLimit.Name = "lblBottomZLimit"
        '
        'txtBottomZLimit
        '
        resources.ApplyResources(Me.txtBottomZLimit, "txtBottomZLimit")
        Me.txtBottomZLimit.Name = "txtBottomZLimit"
        '
        'lblStepBetweenSections
        '
        resources.ApplyResources(Me.lblStepBetweenSections, "lblStepBetweenSections")
        Me.lblStepBetweenSections.Name = "lblStepBetweenSections"
        '
        'txtStepBetweenSections
        '
        resources.ApplyResources(Me.txtStepBetweenSections, "txtStepBetweenSections")
        Me.txtStepBetweenSections.Name = "txtStepBetweenSections"
        '
        'lblNumberOfSections
        '
        resources.ApplyResources(Me.lblNumberOfSections, "lblNumberOfSections")
        Me.lblNumberOfSections.Name = "lblNumberOfSections"
        '
        'txtNumberOfSections
        '
        resources.ApplyResources(Me.txtNumberOfSections, "txtNumberOfSections")
        Me.txtNumberOfSections.Name = "txtNumberOfSections"
        '
        'lblSectionOrder
        '
        resources.ApplyResources(Me.lblSectionOrder, "lblSectionOrder")
        Me.lblSectionOrder.Name = "lblSectionOrder"
        '
        'cboSectionOrder
        '
        resources.ApplyResources(Me.cboSectionOrder, "cboSectionOrder")
        Me.cboSectionOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSectionOrder.FormattingEnabled = True
        Me.cboSectionOrder.Name = "cboSectionOrder"
        '
        'lblStepStrategy
        '
        resources.ApplyResources(Me.lblStepStrategy, "lblStepStrategy")
        Me.lblStepStrategy.Name = "lblStepStrategy"
        '
        'cboStepStrategy
        '
        resources.ApplyResources(Me.cboStepStrategy, "cboStepStrategy")
        Me.cboStepStrategy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStepStrategy.FormattingEnabled = True
        Me.cboStepStrategy.Name = "cboStepStrategy"
        '
        'chkIngnoreInternalFeatures
        '
        resources.ApplyResources(Me.chkIngnoreInternalFeatures, "chkIngnoreInternalFeatures")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkIngnoreInternalFeatures, 2)
        Me.chkIngnoreInternalFeatures.Name = "chkIngnoreInternalFeatures"
        Me.chkIngnoreInternalFeatures.UseVisualStyleBackColor = True
        '
        'chkIgnoreVerticalHoles
        '
        resources.ApplyResources(Me.chkIgnoreVerticalHoles, "chkIgnoreVerticalHoles")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkIgnoreVerticalHoles, 2)
        Me.chkIgnoreVerticalHoles.Name = "chkIgnoreVerticalHoles"
        Me.chkIgnoreVerticalHoles.UseVisualStyleBackColor = True
        '
        'grpSynchronizeStartPoints
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.grpSynchronizeStartPoints, 2)
        Me.grpSynchronizeStartPoints.Controls.Add(Me.txtSynchronizeTo)
        resources.ApplyResources(Me.grpSynchronizeStartPoints, "grpSynchronizeStartPoints")
        Me.grpSynchronizeStartPoints.Name = "grpSynchronizeStartPoints"
        Me.grpSynchronizeStartPoints.TabStop = False
        '
        'txtSynchronizeTo
        '
        resources.ApplyResources(Me.txtSynchronizeTo, "txtSynchronizeTo")
        Me.txtSynchronizeTo.Name = "txtSynchronizeTo"
        '
        'MultiCrossSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MultiCrossSection"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.grpSynchronizeStartPoints.ResumeLayout(False)
        Me.grpSynchronizeStartPoints.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblTopZLimit As Label
    Friend WithEvents txtTopZLimit As TextBox
    Friend WithEvents lblBottomZLimit As Label
    Friend WithEvents txtBottomZLimit As TextBox
    Friend WithEvents lblStepBetweenSections As Label
    Friend WithEvents txtStepBetweenSections As TextBox
    Friend WithEvents lblNumberOfSections As Label
    Friend WithEvents txtNumberOfSections As TextBox
    Friend WithEvents lblSectionOrder As Label
    Friend WithEvents cboSectionOrder As ComboBox
    Friend WithEvents lblStepStrategy As Label
    Friend WithEvents cboStepStrategy As ComboBox
    Friend WithEvents chkIngnoreInternalFeatures As CheckBox
    Friend WithEvents chkIgnoreVerticalHoles As CheckBox
    Friend WithEvents grpSynchronizeStartPoints As GroupBox
    Friend WithEvents txtSynchronizeTo As TextBox
    Friend WithEvents txtMaximumStep As TextBox
    Friend WithEvents lblMaximumStep As Label
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnHelp As Button
End Class
