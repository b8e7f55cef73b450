' Gives each visible DataGridView column a fixed width that the user can resize, measured by
' auto-sizing the column to its content. A minimum of two thirds of the column's first fitted
' width is cached per DataPropertyName, so later updates reuse it. The constructor runs Update at
' once, and Update can be called again after the columns or data change.
Imports System.Windows.Forms

Public Class ColumnWidthManager
    Private ReadOnly dataGridView As DataGridView
    Private ReadOnly minimumColumnWidth As New Dictionary(Of String, Integer)
    Public Sub New(dataGridView As DataGridView)
        Me.dataGridView = dataGridView
        Update()
    End Sub
    Private Sub SetMinimumWidth(column As DataGridViewColumn)
        With column
            Dim width As Integer
            ' Columns with the same DataPropertyName share one cached minimum, so only the first
            ' of them seen is measured.
            If (minimumColumnWidth.TryGetValue(.DataPropertyName, width)) Then
                .MinimumWidth = width
            Else

                .MinimumWidth = 2
                .SortMode = DataGridViewColumnSortMode.NotSortable

                If (.DataGridView.ColumnHeadersVisible) Then
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
                Else
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
                End If

                ' Two thirds with integer division: a fitted width of 100 gives 66, and widths of
                ' 3 or less fall back to 2.
                .MinimumWidth = If(.Width > 3, (.Width * 2) \ 3, 2)

                minimumColumnWidth.Add(.DataPropertyName, .MinimumWidth)

            End If

        End With
    End Sub
    Private Sub UpdateColumnWidth(column As DataGridViewColumn)
        With column
            If (.Visible) Then

                SetMinimumWidth(column)
                .AutoSizeMode = If(.Frozen, DataGridViewAutoSizeColumnMode.AllCells, DataGridViewAutoSizeColumnMode.DisplayedCells)

                Dim curColumnWidth = .Width
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.None

                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Resizable = DataGridViewTriState.True

                ' The width measured under auto-size is written back after auto-sizing is turned
                ' off, so it stays as a manual width.
                .Width = curColumnWidth

            End If

        End With
    End Sub
    Public Sub Update()
        With dataGridView
            For c = 0 To .ColumnCount - 1

                UpdateColumnWidth(.Columns(c))

            Next

            .Refresh()

        End With
    End Sub
End Class
