Option Explicit On
Option Infer Off
Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ModifyText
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
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ModifyText))
        btnReset = New System.Windows.Forms.Button()
        ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(components)
        mnuAllowNonnumericInput = New System.Windows.Forms.ToolStripMenuItem()
        mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        btnApply = New System.Windows.Forms.Button()
        TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        txtPrompt = New System.Windows.Forms.TextBox()
        txtNoteText = New System.Windows.Forms.TextBox()
        propDimensionText = New System.Windows.Forms.PropertyGrid()
        btnUndo = New System.Windows.Forms.Button()
        ContextMenuStrip1.SuspendLayout()
        TableLayoutPanel1.SuspendLayout()
        SuspendLayout()
        ' 
        ' btnReset
        ' 
        resources.ApplyResources(btnReset, "btnReset")
        btnReset.ContextMenuStrip = ContextMenuStrip1
        btnReset.Name = "btnReset"
        btnReset.UseVisualStyleBackColor = True
        ' 
        ' ContextMenuStrip1
        ' 
        ContextMenuStrip1.Items.AddRange(New ToolStripItem() {mnuAllowNonnumericInput, mnuHelp})
        ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(ContextMenuStrip1, "ContextMenuStrip1")
        ' 
        ' mnuAllowNonnumericInput
        ' 
        mnuAllowNonnumericInput.CheckOnClick = True
        mnuAllowNonnumericInput.Name = "mnuAllowNonnumericInput"
        resources.ApplyResources(mnuAllowNonnumericInput, "mnuAllowNonnumericInput")
        ' 
        ' mnuHelp
        ' 
        mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(mnuHelp, "mnuHelp")
        ' 
        ' btnApply
        ' 
        resources.ApplyResources(btnApply, "btnApply")
        btnApply.ContextMenuStrip = ContextMenuStrip1
        btnApply.Name = "btnApply"
        btnApply.UseVisualStyleBackColor = True
        ' 
        ' TableLayoutPanel1
        ' 
        resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1")
        TableLayoutPanel1.ContextMenuStrip = ContextMenuStrip1
        TableLayoutPanel1.Controls.Add(txtPrompt, 0, 3)
        TableLayoutPanel1.Controls.Add(btnApply, 1, 2)
        TableLayoutPanel1.Controls.Add(btnReset, 2, 2)
        TableLayoutPanel1.Controls.Add(txtNoteText, 0, 1)
        TableLayoutPanel1.Controls.Add(propDimensionText, 0, 0)
        TableLayoutPanel1.Controls.Add(btnUndo, 3, 2)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        ' 
        ' txtPrompt
        ' 
        txtPrompt.BorderStyle = BorderStyle.None
        TableLayoutPanel1.SetColumnSpan(txtPrompt, 4)
        txtPrompt.ContextMenuStrip = ContextMenuStrip1
        resources.ApplyResources(txtPrompt, "txtPrompt")
        txtPrompt.Name = "txtPrompt"
        txtPrompt.ReadOnly = True
        txtPrompt.TabStop = False
        ' 
        ' txtNoteText
        ' 
        txtNoteText.AcceptsReturn = True
        TableLayoutPanel1.SetColumnSpan(txtNoteText, 4)
        resources.ApplyResources(txtNoteText, "txtNoteText")
        txtNoteText.Name = "txtNoteText"
        ' 
        ' propDimensionText
        ' 
        TableLayoutPanel1.SetColumnSpan(propDimensionText, 4)
        resources.ApplyResources(propDimensionText, "propDimensionText")
        propDimensionText.LineColor = SystemColors.Control
        propDimensionText.Name = "propDimensionText"
        propDimensionText.PropertySort = PropertySort.NoSort
        propDimensionText.ToolbarVisible = False
        ' 
        ' btnUndo
        ' 
        btnUndo.ContextMenuStrip = ContextMenuStrip1
        resources.ApplyResources(btnUndo, "btnUndo")
        btnUndo.Name = "btnUndo"
        btnUndo.UseVisualStyleBackColor = True
        ' 
        ' ModifyText
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        ContextMenuStrip = ContextMenuStrip1
        Controls.Add(TableLayoutPanel1)
        MaximizeBox = False
        MinimizeBox = False
        Name = "ModifyText"
        ShowInTaskbar = False
        ContextMenuStrip1.ResumeLayout(False)
        TableLayoutPanel1.ResumeLayout(False)
        TableLayoutPanel1.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents btnReset As Windows.Forms.Button
    Friend WithEvents btnApply As Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Friend WithEvents txtNoteText As Windows.Forms.TextBox
    Friend WithEvents propDimensionText As Windows.Forms.PropertyGrid
    Friend WithEvents txtPrompt As Windows.Forms.TextBox
    Friend WithEvents btnUndo As Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuHelp As Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAllowNonnumericInput As Windows.Forms.ToolStripMenuItem
End Class
