Namespace CallaNia.EspritAddIns.SolidProperties
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ItemBrowserDialog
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ItemBrowserDialog))
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.ItemBrowserContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.Label1 = New System.Windows.Forms.Label()
    Me.ItemIndex = New System.Windows.Forms.NumericUpDown()
    Me.ItemTypeLabel = New System.Windows.Forms.Label()
    Me.ItemSelector = New System.Windows.Forms.ComboBox()
    Me.ItemPropertiesGroup = New System.Windows.Forms.GroupBox()
    Me.ItemProperties = New System.Windows.Forms.PropertyGrid()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.ItemsCount = New System.Windows.Forms.TextBox()
    Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
    Me.HistorySelector = New System.Windows.Forms.ComboBox()
    Me.BackButton = New System.Windows.Forms.Button()
    Me.ForwardButton = New System.Windows.Forms.Button()
    Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
    Me.SelectButton = New System.Windows.Forms.Button()
    Me.CloseButton = New System.Windows.Forms.Button()
    Me.Cancel_Button = New System.Windows.Forms.Button()
    Me.TableLayoutPanel1.SuspendLayout()
    CType(Me.ItemIndex, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ItemPropertiesGroup.SuspendLayout()
    Me.TableLayoutPanel2.SuspendLayout()
    Me.TableLayoutPanel3.SuspendLayout()
    Me.SuspendLayout()
    '
    'TableLayoutPanel1
    '
    resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
    Me.TableLayoutPanel1.ContextMenuStrip = Me.ItemBrowserContextMenu
    Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.ItemIndex, 1, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.ItemTypeLabel, 4, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.ItemSelector, 5, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.ItemPropertiesGroup, 0, 2)
    Me.TableLayoutPanel1.Controls.Add(Me.Label2, 2, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.ItemsCount, 3, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 3)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    '
    'ItemBrowserContextMenu
    '
    Me.ItemBrowserContextMenu.Name = "CommonContextMenu"
    resources.ApplyResources(Me.ItemBrowserContextMenu, "ItemBrowserContextMenu")
    '
    'Label1
    '
    resources.ApplyResources(Me.Label1, "Label1")
    Me.Label1.ContextMenuStrip = Me.ItemBrowserContextMenu
    Me.Label1.Name = "Label1"
    '
    'ItemIndex
    '
    resources.ApplyResources(Me.ItemIndex, "ItemIndex")
    Me.ItemIndex.ContextMenuStrip = Me.ItemBrowserContextMenu
    Me.ItemIndex.Name = "ItemIndex"
    Me.ItemIndex.Value = New Decimal(New Integer() {1, 0, 0, 0})
    '
    'ItemTypeLabel
    '
    resources.ApplyResources(Me.ItemTypeLabel, "ItemTypeLabel")
    Me.ItemTypeLabel.ContextMenuStrip = Me.ItemBrowserContextMenu
    Me.ItemTypeLabel.Name = "ItemTypeLabel"
    '
    'ItemSelector
    '
    Me.ItemSelector.ContextMenuStrip = Me.ItemBrowserContextMenu
    resources.ApplyResources(Me.ItemSelector, "ItemSelector")
    Me.ItemSelector.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.ItemSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ItemSelector.FormattingEnabled = True
    Me.ItemSelector.Name = "ItemSelector"
    '
    'ItemPropertiesGroup
    '
    Me.TableLayoutPanel1.SetColumnSpan(Me.ItemPropertiesGroup, 6)
    Me.ItemPropertiesGroup.ContextMenuStrip = Me.ItemBrowserContextMenu
    Me.ItemPropertiesGroup.Controls.Add(Me.ItemProperties)
    resources.ApplyResources(Me.ItemPropertiesGroup, "ItemPropertiesGroup")
    Me.ItemPropertiesGroup.Name = "ItemPropertiesGroup"
    Me.ItemPropertiesGroup.TabStop = False
    '
    'ItemProperties
    '
    Me.ItemProperties.ContextMenuStrip = Me.ItemBrowserContextMenu
    resources.ApplyResources(Me.ItemProperties, "ItemProperties")
    Me.ItemProperties.LineColor = System.Drawing.SystemColors.Control
    Me.ItemProperties.Name = "ItemProperties"
    Me.ItemProperties.PropertySort = System.Windows.Forms.PropertySort.NoSort
    Me.ItemProperties.ToolbarVisible = False
    '
    'Label2
    '
    resources.ApplyResources(Me.Label2, "Label2")
    Me.Label2.ContextMenuStrip = Me.ItemBrowserContextMenu
    Me.Label2.Name = "Label2"
    '
    'ItemsCount
    '
    Me.ItemsCount.ContextMenuStrip = Me.ItemBrowserContextMenu
    resources.ApplyResources(Me.ItemsCount, "ItemsCount")
    Me.ItemsCount.Name = "ItemsCount"
    Me.ItemsCount.ReadOnly = True
    Me.ItemsCount.TabStop = False
    '
    'TableLayoutPanel2
    '
    resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
    Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 6)
    Me.TableLayoutPanel2.ContextMenuStrip = Me.ItemBrowserContextMenu
    Me.TableLayoutPanel2.Controls.Add(Me.HistorySelector, 2, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.BackButton, 0, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.ForwardButton, 1, 0)
    Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
    '
    'HistorySelector
    '
    Me.HistorySelector.ContextMenuStrip = Me.ItemBrowserContextMenu
    resources.ApplyResources(Me.HistorySelector, "HistorySelector")
    Me.HistorySelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.HistorySelector.FormattingEnabled = True
    Me.HistorySelector.Name = "HistorySelector"
    '
    'BackButton
    '
    Me.BackButton.ContextMenuStrip = Me.ItemBrowserContextMenu
    resources.ApplyResources(Me.BackButton, "BackButton")
    Me.BackButton.Image = My.Resources.Resources.backward
    Me.BackButton.Name = "BackButton"
    Me.BackButton.UseVisualStyleBackColor = True
    '
    'ForwardButton
    '
    Me.ForwardButton.ContextMenuStrip = Me.ItemBrowserContextMenu
    resources.ApplyResources(Me.ForwardButton, "ForwardButton")
    Me.ForwardButton.Image = My.Resources.Resources.forward
    Me.ForwardButton.Name = "ForwardButton"
    Me.ForwardButton.UseVisualStyleBackColor = True
    '
    'TableLayoutPanel3
    '
    resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
    Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel3, 6)
    Me.TableLayoutPanel3.ContextMenuStrip = Me.ItemBrowserContextMenu
    Me.TableLayoutPanel3.Controls.Add(Me.SelectButton, 0, 0)
    Me.TableLayoutPanel3.Controls.Add(Me.CloseButton, 1, 0)
    Me.TableLayoutPanel3.Controls.Add(Me.Cancel_Button, 2, 0)
    Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
    '
    'SelectButton
    '
    resources.ApplyResources(Me.SelectButton, "SelectButton")
    Me.SelectButton.ContextMenuStrip = Me.ItemBrowserContextMenu
    Me.SelectButton.Name = "SelectButton"
    Me.SelectButton.UseVisualStyleBackColor = True
    '
    'CloseButton
    '
    resources.ApplyResources(Me.CloseButton, "CloseButton")
    Me.CloseButton.ContextMenuStrip = Me.ItemBrowserContextMenu
    Me.CloseButton.Name = "CloseButton"
    Me.CloseButton.UseVisualStyleBackColor = True
    '
    'Cancel_Button
    '
    resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
    Me.Cancel_Button.ContextMenuStrip = Me.ItemBrowserContextMenu
    Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel_Button.Name = "Cancel_Button"
    Me.Cancel_Button.UseVisualStyleBackColor = True
    '
    'ItemBrowserDialog
    '
    Me.AcceptButton = Me.SelectButton
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.Cancel_Button
    Me.ContextMenuStrip = Me.ItemBrowserContextMenu
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
    Me.Name = "ItemBrowserDialog"
    Me.ShowInTaskbar = False
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.TableLayoutPanel1.PerformLayout()
    CType(Me.ItemIndex, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ItemPropertiesGroup.ResumeLayout(False)
    Me.TableLayoutPanel2.ResumeLayout(False)
    Me.TableLayoutPanel3.ResumeLayout(False)
    Me.TableLayoutPanel3.PerformLayout()
    Me.ResumeLayout(False)

End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents HistorySelector As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ItemIndex As System.Windows.Forms.NumericUpDown
    Friend WithEvents ItemTypeLabel As System.Windows.Forms.Label
    Friend WithEvents ItemSelector As System.Windows.Forms.ComboBox
    Friend WithEvents ItemPropertiesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ItemProperties As System.Windows.Forms.PropertyGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ItemsCount As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents ForwardButton As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SelectButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ItemBrowserContextMenu As System.Windows.Forms.ContextMenuStrip
End Class
End Namespace
