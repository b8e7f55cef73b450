<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataGridDisplay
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataGridDisplay))
        Me.dgvElementItems = New System.Windows.Forms.DataGridView()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnInsert = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboElement = New System.Windows.Forms.ComboBox()
        Me.grpElement = New System.Windows.Forms.GroupBox()
        Me.cboElementType = New System.Windows.Forms.ComboBox()
        Me.grpElementType = New System.Windows.Forms.GroupBox()
        Me.DetailsGroup = New System.Windows.Forms.GroupBox()
        Me.DetailsGrid = New System.Windows.Forms.PropertyGrid()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        CType(Me.dgvElementItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpElement.SuspendLayout()
        Me.grpElementType.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvElementItems
        '
        Me.dgvElementItems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgvElementItems, 6)
        resources.ApplyResources(Me.dgvElementItems, "dgvElementItems")
        Me.dgvElementItems.Name = "dgvElementItems"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnInsert
        '
        resources.ApplyResources(Me.btnInsert, "btnInsert")
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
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
        'cboElement
        '
        resources.ApplyResources(Me.cboElement, "cboElement")
        Me.cboElement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboElement.FormattingEnabled = True
        Me.cboElement.Name = "cboElement"
        '
        'grpElement
        '
        resources.ApplyResources(Me.grpElement, "grpElement")
        Me.grpElement.Controls.Add(Me.cboElement)
        Me.grpElement.Name = "grpElement"
        Me.grpElement.TabStop = False
        '
        'cboElementType
        '
        resources.ApplyResources(Me.cboElementType, "cboElementType")
        Me.cboElementType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboElementType.FormattingEnabled = True
        Me.cboElementType.Name = "cboElementType"
        '
        'grpElementType
        '
        resources.ApplyResources(Me.grpElementType, "grpElementType")
        Me.grpElementType.Controls.Add(Me.cboElementType)
        Me.grpElementType.Name = "grpElementType"
        Me.grpElementType.TabStop = False
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Controls.Add(Me.DetailsGrid)
        resources.ApplyResources(Me.DetailsGroup, "DetailsGroup")
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.TabStop = False
        '
        'DetailsGrid
        '
        resources.ApplyResources(Me.DetailsGrid, "DetailsGrid")
        Me.DetailsGrid.LineColor = System.Drawing.SystemColors.Control
        Me.DetailsGrid.Name = "DetailsGrid"
        Me.DetailsGrid.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.DetailsGrid.ToolbarVisible = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnInsert, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDelete, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAdd, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.dgvElementItems, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.grpElement, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.grpElementType, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DetailsGroup)
        '
        'DataGridDisplay
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.SplitContainer1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataGridDisplay"
        Me.ShowInTaskbar = False
        CType(Me.dgvElementItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpElement.ResumeLayout(False)
        Me.grpElementType.ResumeLayout(False)
        Me.DetailsGroup.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvElementItems As System.Windows.Forms.DataGridView
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnInsert As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents grpElementType As GroupBox
    Friend WithEvents cboElementType As ComboBox
    Friend WithEvents grpElement As GroupBox
    Friend WithEvents cboElement As ComboBox
    Friend WithEvents DetailsGroup As GroupBox
    Friend WithEvents DetailsGrid As PropertyGrid
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents SplitContainer1 As SplitContainer
End Class
