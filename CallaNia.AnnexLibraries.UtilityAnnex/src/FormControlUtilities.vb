Imports System.Windows.Forms

''' <summary>
''' Helpers for controls on forms: checked lists, context menus, enabled states and grids.
''' </summary>
Partial Public Module FormControlUtilities

    Public Sub CheckAllListItems(ByVal list As CheckedListBox, Optional ByVal check As Boolean = True)
        For index As Integer = 0 To list.Items.Count - 1
            list.SetItemChecked(index, check)
        Next
    End Sub

    Public Sub UncheckAllListItems(ByVal list As CheckedListBox)
        CheckAllListItems(list, False)
    End Sub

    ''' <summary>
    ''' The control that opened the context menu holding the clicked menu item (or the sender itself
    ''' when it is a control).
    ''' </summary>
    Public Function GetSource(ByVal sender As Object) As Control
        Dim item As ToolStripItem = TryCast(sender, ToolStripItem)
        If item Is Nothing Then Return TryCast(sender, Control)
        Dim owner As ToolStrip = item.Owner
        While TypeOf owner Is ToolStripDropDown AndAlso TypeOf DirectCast(owner, ToolStripDropDown).OwnerItem Is ToolStripItem
            owner = DirectCast(owner, ToolStripDropDown).OwnerItem.Owner
        End While
        Dim menu As ContextMenuStrip = TryCast(owner, ContextMenuStrip)
        Return menu?.SourceControl
    End Function

    ''' <summary>
    ''' Disables every control on the parent, and returns each one's enabled state before.
    ''' </summary>
    Public Function DisableAllControls(ByVal parent As Control) As Dictionary(Of Control, Boolean)
        Dim enabledStates As New Dictionary(Of Control, Boolean)
        For Each child As Control In parent.Controls
            enabledStates(child) = child.Enabled
            child.Enabled = False
        Next
        Return enabledStates
    End Function

    ''' <summary>
    ''' Gives the parent's controls back the enabled states that DisableAllControls returned.
    ''' </summary>
    Public Sub SetControlsEnabled(ByVal parent As Control, ByVal enabledStates As Dictionary(Of Control, Boolean))
        For Each child As Control In parent.Controls
            Dim enabled As Boolean
            If enabledStates.TryGetValue(child, enabled) Then child.Enabled = enabled
        Next
    End Sub

    ''' <summary>
    ''' The grid's column of that name; a text column of that name is added when the grid has none
    ''' (an unbound column beside the bound ones).
    ''' </summary>
    Public Function GetColumn(ByVal grid As DataGridView, ByVal columnName As String) As DataGridViewColumn
        If Not grid.Columns.Contains(columnName) Then grid.Columns.Add(New DataGridViewTextBoxColumn With {.Name = columnName, .HeaderText = columnName})
        Return grid.Columns(columnName)
    End Function

    ''' <summary>
    ''' Sizes each visible column to its content.
    ''' </summary>
    Public Sub UpdateColumnWidths(ByVal columns As DataGridViewColumnCollection)
        For Each column As DataGridViewColumn In columns
            ' The grid measures the cells; Mono's GetPreferredWidth answers only the minimum width.
            If column.Visible Then column.DataGridView.AutoResizeColumn(column.Index, DataGridViewAutoSizeColumnMode.AllCells)
        Next
    End Sub

    Public Sub UpdateColumnWidths(ByVal grid As DataGridView)
        UpdateColumnWidths(grid.Columns)
    End Sub

    ''' <summary>
    ''' Scrolls to the last row and selects it.
    ''' </summary>
    Public Sub DisplayAndSelectLastRow(ByVal grid As DataGridView)
        If grid.RowCount = 0 Then Return
        Dim lastIndex As Integer = grid.RowCount - 1
        grid.FirstDisplayedScrollingRowIndex = lastIndex
        grid.ClearSelection()
        grid.Rows(lastIndex).Selected = True
    End Sub

    ''' <summary>
    ''' The grid's rows (without the new row) as a two-dimensional array, columns in display order and
    ''' hidden columns left out; columnHeaders gets their header texts. Values are converted to text
    ''' when asked.
    ''' </summary>
    Public Function ToArray(ByVal grid As DataGridView, ByRef columnHeaders() As String, ByVal convertDataToString As Boolean) As Object(,)
        Dim columns As List(Of DataGridViewColumn) = grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(column) column.Visible).OrderBy(Function(column) column.DisplayIndex).ToList()
        Dim rows As List(Of DataGridViewRow) = grid.Rows.Cast(Of DataGridViewRow)().Where(Function(row) Not row.IsNewRow).ToList()
        columnHeaders = columns.Select(Function(column) column.HeaderText).ToArray()
        Dim result(rows.Count - 1, columns.Count - 1) As Object
        For rowIndex As Integer = 0 To rows.Count - 1
            For columnIndex As Integer = 0 To columns.Count - 1
                Dim value As Object = rows(rowIndex).Cells(columns(columnIndex).Index).Value
                result(rowIndex, columnIndex) = If(convertDataToString AndAlso value IsNot Nothing, value.ToString(), value)
            Next
        Next
        Return result
    End Function

End Module
