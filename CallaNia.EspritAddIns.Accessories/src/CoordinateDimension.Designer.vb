<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CoordinateDimension
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CoordinateDimension))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkIncludeZ = New System.Windows.Forms.CheckBox()
        Me.chkBox = New System.Windows.Forms.CheckBox()
        Me.chkDisplayPlus = New System.Windows.Forms.CheckBox()
        Me.grpFormat = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.rdoFormatTriplet = New System.Windows.Forms.RadioButton()
        Me.rdoFormatStacked = New System.Windows.Forms.RadioButton()
        Me.rdoFormatLetteredTriplet = New System.Windows.Forms.RadioButton()
        Me.rdoFormatCustom = New System.Windows.Forms.RadioButton()
        Me.txtCustomFormatInput = New System.Windows.Forms.TextBox()
        Me.txtPrompt = New System.Windows.Forms.TextBox()
        Me.chkIncludeLeader = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grpFormat.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel1.Controls.Add(Me.grpOptions, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpFormat, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPrompt, 0, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'grpOptions
        '
        resources.ApplyResources(Me.grpOptions, "grpOptions")
        Me.grpOptions.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpOptions.Controls.Add(Me.TableLayoutPanel2)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel2.Controls.Add(Me.chkIncludeZ, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.chkBox, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.chkDisplayPlus, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.chkIncludeLeader, 1, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'chkIncludeZ
        '
        resources.ApplyResources(Me.chkIncludeZ, "chkIncludeZ")
        Me.chkIncludeZ.ContextMenuStrip = Me.ContextMenuStrip1
        Me.chkIncludeZ.Name = "chkIncludeZ"
        Me.chkIncludeZ.UseVisualStyleBackColor = True
        '
        'chkBox
        '
        resources.ApplyResources(Me.chkBox, "chkBox")
        Me.chkBox.ContextMenuStrip = Me.ContextMenuStrip1
        Me.chkBox.Name = "chkBox"
        Me.chkBox.UseVisualStyleBackColor = True
        '
        'chkDisplayPlus
        '
        resources.ApplyResources(Me.chkDisplayPlus, "chkDisplayPlus")
        Me.chkDisplayPlus.ContextMenuStrip = Me.ContextMenuStrip1
        Me.chkDisplayPlus.Name = "chkDisplayPlus"
        Me.chkDisplayPlus.UseVisualStyleBackColor = True
        '
        'grpFormat
        '
        resources.ApplyResources(Me.grpFormat, "grpFormat")
        Me.grpFormat.ContextMenuStrip = Me.ContextMenuStrip1
        Me.grpFormat.Controls.Add(Me.TableLayoutPanel3)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.TabStop = False
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TableLayoutPanel3.Controls.Add(Me.rdoFormatTriplet, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.rdoFormatStacked, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.rdoFormatLetteredTriplet, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.rdoFormatCustom, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.txtCustomFormatInput, 1, 2)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'rdoFormatTriplet
        '
        resources.ApplyResources(Me.rdoFormatTriplet, "rdoFormatTriplet")
        Me.rdoFormatTriplet.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoFormatTriplet.Name = "rdoFormatTriplet"
        Me.rdoFormatTriplet.TabStop = True
        Me.rdoFormatTriplet.UseVisualStyleBackColor = True
        '
        'rdoFormatStacked
        '
        resources.ApplyResources(Me.rdoFormatStacked, "rdoFormatStacked")
        Me.rdoFormatStacked.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoFormatStacked.Name = "rdoFormatStacked"
        Me.TableLayoutPanel3.SetRowSpan(Me.rdoFormatStacked, 2)
        Me.rdoFormatStacked.TabStop = True
        Me.rdoFormatStacked.UseVisualStyleBackColor = True
        '
        'rdoFormatLetteredTriplet
        '
        resources.ApplyResources(Me.rdoFormatLetteredTriplet, "rdoFormatLetteredTriplet")
        Me.rdoFormatLetteredTriplet.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoFormatLetteredTriplet.Name = "rdoFormatLetteredTriplet"
        Me.rdoFormatLetteredTriplet.TabStop = True
        Me.rdoFormatLetteredTriplet.UseVisualStyleBackColor = True
        '
        'rdoFormatCustom
        '
        resources.ApplyResources(Me.rdoFormatCustom, "rdoFormatCustom")
        Me.rdoFormatCustom.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rdoFormatCustom.Name = "rdoFormatCustom"
        Me.rdoFormatCustom.TabStop = True
        Me.rdoFormatCustom.UseVisualStyleBackColor = True
        '
        'txtCustomFormatInput
        '
        resources.ApplyResources(Me.txtCustomFormatInput, "txtCustomFormatInput")
        Me.txtCustomFormatInput.Name = "txtCustomFormatInput"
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
        'chkIncludeLeader
        '
        resources.ApplyResources(Me.chkIncludeLeader, "chkIncludeLeader")
        Me.chkIncludeLeader.Name = "chkIncludeLeader"
        Me.chkIncludeLeader.UseVisualStyleBackColor = True
        '
        'CoordinateDimension
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CoordinateDimension"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.grpOptions.ResumeLayout(False)
        Me.grpOptions.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.grpFormat.ResumeLayout(False)
        Me.grpFormat.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents grpOptions As GroupBox
    Friend WithEvents grpFormat As GroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents chkIncludeZ As CheckBox
    Friend WithEvents chkDisplayPlus As CheckBox
    Friend WithEvents chkBox As CheckBox
    Friend WithEvents rdoFormatTriplet As RadioButton
    Friend WithEvents rdoFormatStacked As RadioButton
    Friend WithEvents rdoFormatLetteredTriplet As RadioButton
    Friend WithEvents rdoFormatCustom As RadioButton
    Friend WithEvents txtCustomFormatInput As TextBox
    Friend WithEvents txtPrompt As TextBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents mnuHelp As ToolStripMenuItem
    Friend WithEvents chkIncludeLeader As CheckBox
End Class
