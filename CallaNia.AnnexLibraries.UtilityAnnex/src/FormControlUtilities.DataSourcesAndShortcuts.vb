Imports System.Windows.Forms

Partial Public Module FormControlUtilities

    ''' <summary>Moves the focus within the container from the control to the next one.</summary>
    Public Sub SelectNextControl(container As Control, control As Control, forward As Boolean, tabStopOnly As Boolean, nested As Boolean, wrap As Boolean)
        container.SelectNextControl(control, forward, tabStopOnly, nested, wrap)
    End Sub

    ''' <summary>Fills a combo box from a list of key and value pairs, showing the values.</summary>
    Public Sub SetDataSource(comboBox As ComboBox, dataSource As IList)
        With comboBox
            .DataSource = Nothing
            .DisplayMember = "Value"
            .ValueMember = "Key"
            .DataSource = dataSource
        End With
    End Sub

    ''' <summary>
    ''' Shows a message in the grid in place of data: one column, one row holding the message.
    ''' </summary>
    Public Sub SetDataSource(grid As DataGridView, message As String, editable As Boolean)
        With grid
            .DataSource = Nothing
            .Rows.Clear()
            .Columns.Clear()
            .Columns.Add("Message", String.Empty)
            .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Rows.Add(message)
            .ReadOnly = Not editable
        End With
    End Sub

    ''' <summary>
    ''' Gives every other selected cell of the changed cell's column the changed cell's value.
    ''' True when a cell was changed.
    ''' </summary>
    Public Function UpdateSelectedCells(grid As DataGridView, e As DataGridViewCellEventArgs) As Boolean
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return False
        Dim value As Object = grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        Dim result As Boolean
        For Each cell As DataGridViewCell In grid.SelectedCells
            If cell.ColumnIndex = e.ColumnIndex AndAlso cell.RowIndex <> e.RowIndex AndAlso Not cell.ReadOnly Then
                cell.Value = value
                result = True
            End If
        Next
        Return result
    End Function

    ''' <summary>The rows of the selected cells, each once, in ascending order.</summary>
    Public Function GetSelectedRowIndices(grid As DataGridView) As List(Of Integer)
        Return grid.SelectedCells.Cast(Of DataGridViewCell)().Select(Function(cell) cell.RowIndex).Distinct().OrderBy(Function(index) index).ToList()
    End Function

    Public Sub SetPanel2Collapsed(splitContainer As SplitContainer, collapsed As Boolean)
        splitContainer.Panel2Collapsed = collapsed
    End Sub

    ''' <summary>
    ''' Maps the shortcut keys of the menu items (and of their drop-down items) to their click, so a
    ''' control can run them itself.
    ''' </summary>
    Public Sub AddShortcutKeyClickActions(items As ToolStripItemCollection, ByRef actions As Dictionary(Of Keys, Action))
        If actions Is Nothing Then actions = New Dictionary(Of Keys, Action)
        For Each item As ToolStripItem In items
            Dim menuItem = TryCast(item, ToolStripMenuItem)
            If menuItem Is Nothing Then Continue For
            If menuItem.ShortcutKeys <> Keys.None AndAlso Not actions.ContainsKey(menuItem.ShortcutKeys) Then
                actions.Add(menuItem.ShortcutKeys, AddressOf menuItem.PerformClick)
            End If
            If menuItem.HasDropDownItems Then AddShortcutKeyClickActions(menuItem.DropDownItems, actions)
        Next
    End Sub

End Module
