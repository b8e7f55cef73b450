Imports System.Windows.Forms

Partial Public Module FormControlUtilities

    ''' <summary>
    ''' On Tab (or on Enter when tabOnEnter is set) moves the focus to the next control of the
    ''' container after sender; True when it did.
    ''' </summary>
    Public Function CheckForTabKey(e As KeyEventArgs, sender As Object, container As Control, Optional tabOnEnter As Boolean = False) As Boolean
        If e.KeyCode = Keys.Tab OrElse (tabOnEnter AndAlso e.KeyCode = Keys.Enter) Then
            container.SelectNextControl(CType(sender, Control), Not e.Shift, True, True, True)
            Return True
        End If
        Return False
    End Function

    Public Sub SelectAllText(upDown As NumericUpDown)
        upDown.Select(0, upDown.Text.Length)
    End Sub

    ''' <summary>Selects every item of a multiple-selection list.</summary>
    Public Sub SelectAll(list As ListBox)
        For index As Integer = 0 To list.Items.Count - 1
            list.SetSelected(index, True)
        Next
    End Sub

    Public Sub SelectNextControl(control As Control, forward As Boolean, tabStopOnly As Boolean, nested As Boolean, wrap As Boolean)
        control.SelectNextControl(control, forward, tabStopOnly, nested, wrap)
    End Sub

    ''' <summary>Collapses the grid entries whose value is a T.</summary>
    Public Sub CollapseGridItem(Of T)(grid As PropertyGrid)
        Dim root As GridItem = grid.SelectedGridItem
        If root Is Nothing Then Return
        While root.Parent IsNot Nothing
            root = root.Parent
        End While
        CollapseGridItems(Of T)(root)
    End Sub

    Private Sub CollapseGridItems(Of T)(item As GridItem)
        For Each child As GridItem In item.GridItems
            If TypeOf child.Value Is T Then
                child.Expanded = False
            Else
                CollapseGridItems(Of T)(child)
            End If
        Next
    End Sub

    ''' <summary>Makes the row the only selected one and its first visible cell the current one.</summary>
    Public Sub SetSelectedRow(grid As DataGridView, rowIndex As Integer)
        grid.ClearSelection()
        Dim row As DataGridViewRow = grid.Rows(rowIndex)
        row.Selected = True
        Dim cell As DataGridViewCell = row.Cells.Cast(Of DataGridViewCell).FirstOrDefault(Function(item) item.Visible)
        If cell IsNot Nothing Then grid.CurrentCell = cell
    End Sub

    ''' <summary>
    ''' Records, before the combo box moves, whether Up is pressed on the first item
    ''' (atLimit(0)) or Down on the last (atLimit(1)).
    ''' </summary>
    Public Sub WrapAroundComboBoxKeyDown(comboBox As ComboBox, e As KeyEventArgs, atLimit As Boolean())
        Select Case e.KeyCode
            Case Keys.Up
                atLimit(0) = comboBox.SelectedIndex = 0
            Case Keys.Down
                atLimit(1) = comboBox.SelectedIndex = comboBox.Items.Count - 1
        End Select
    End Sub

    ''' <summary>Wraps Up on the first item to the last one, and Down on the last to the first.</summary>
    Public Sub WrapAroundComboBoxKeyUp(comboBox As ComboBox, e As KeyEventArgs, atLimit As Boolean())
        Select Case e.KeyCode
            Case Keys.Up
                If atLimit(0) Then
                    atLimit(0) = False
                    comboBox.SelectedIndex = comboBox.Items.Count - 1
                End If
            Case Keys.Down
                If atLimit(1) Then
                    atLimit(1) = False
                    comboBox.SelectedIndex = 0
                End If
        End Select
    End Sub

End Module
