''' <summary>
''' Applies column visibility, order, freezing, number format, alignment, read-only state and
''' minimum widths to one grid, and reapplies them when its data source changes or it becomes
''' visible. Column names are looked up when the grid is updated, so lists may name columns the
''' current data lacks.
''' </summary>
Public Class DataGridViewManager

    Private ReadOnly dataGridView As DataGridView
    Private ReadOnly floatFormat As String
    Public ReadOnly Property Alignment As New Dictionary(Of String, DataGridViewContentAlignment)
    Public ReadOnly Property DefaultColumnOrder As New List(Of String)
    Public ReadOnly Property FrozenColumnNames As New List(Of String)
    Public ReadOnly Property HiddenColumnNames As New List(Of String)
    Public Property NeedsUpdate As Boolean = False

    Public ReadOnly Property ReadOnlyColumnNames As New List(Of String)

    Private doubleFormatColumnNames As IEnumerable(Of String)
    Private ReadOnly minimumColumnWidth As New Dictionary(Of DataGridViewColumn, Integer)

    Public Sub New(dataGridView As DataGridView, Optional floatFormat As String = "F6")

        'Save given DataGridView and FloatFormat
        Me.dataGridView = dataGridView
        Me.floatFormat = floatFormat

        'Capture events of DataGridView
        AddHandler Me.dataGridView.DataSourceChanged, AddressOf dataGridView_DataSourceChanged
        ' NeedsUpdate starts True so the first time the grid becomes visible it is formatted even
        ' if its data source never changes.
        AddHandler Me.dataGridView.VisibleChanged, AddressOf dataGridView_VisibleChanged

        'Set NeedsUpdate
        Me.NeedsUpdate = True

    End Sub

    Public Sub AlignRight(columnNames As IEnumerable(Of String))
        For Each columnName In columnNames
            If Not Alignment.ContainsKey(columnName) Then
                Alignment.Add(columnName, DataGridViewContentAlignment.MiddleRight)
            Else
                Alignment(columnName) = DataGridViewContentAlignment.MiddleRight
            End If
        Next columnName
    End Sub

    Public Sub FormatDouble(columnNames As IEnumerable(Of String))
        AlignRight(columnNames)
        ' Stores the sequence itself, so each UpdateGrid enumerates it again. A later call
        ' replaces these names, but right alignment set for earlier names stays.
        Me.doubleFormatColumnNames = columnNames
    End Sub

    Private Sub dataGridView_DataSourceChanged(sender As Object, e As EventArgs)
        If Me.dataGridView.Visible Then
            'The DataGridView is visible so we can call UpdateGrid()
            UpdateGrid()
        Else
            'The DataGridView is not visible, set NeedsUpdate, we
            'cannot call UpdateGrid() in this state, the DataGridView
            'will display all the columns, we should wait until it is
            'made visible before updating it.
            Me.NeedsUpdate = True
        End If
    End Sub

    Private Sub dataGridView_VisibleChanged(sender As Object, e As EventArgs)
        'We should only update the grid if it becomes visible, and
        'NeedsUpdate is True. There's no point updating a hidden
        'DataGridView until it becoms visible. Likewise, we should
        'ensure we don't update more often than necessary.
        If Me.dataGridView.Visible AndAlso Me.NeedsUpdate Then
            UpdateGrid()
        End If
    End Sub

    Private Sub SetMinimumWidth(column As DataGridViewColumn)

        'Set column to a variable with a shorter name
        With column

            'Check if we have previously set the minimum width and we
            'can just use that value
            Dim minimumWidth As Integer
            ' The cache is keyed by column instance, so columns recreated by a new data source are
            ' measured afresh. A cached width below 2 is measured again.
            If Me.minimumColumnWidth.TryGetValue(column, minimumWidth) AndAlso (minimumWidth >= 2) Then
                'If so, then set the min width and quit this procedure
                .MinimumWidth = minimumWidth
                Exit Sub
            Else
                'Otherwise, set the minimum width as low as possible
                .MinimumWidth = 2
                'Set the column sort mode to not sortable
                .SortMode = DataGridViewColumnSortMode.NotSortable
                'According to whether or not the column headers
                'are visible, set the relevant
                If dataGridView.ColumnHeadersVisible Then
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
                Else
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
                End If
                'Set the minimum width to two thirds of the current width,
                'making sure we don't set it below 2, so we end up with
                'a width that's above the minimum required, if the column
                'becomes invisible (or is hidden) the column will then resize
                'down to the minimum width rather than disappearing.
                .MinimumWidth = If(.Width > 3, (.Width * 2) \ 3, 2)
                'Save the min width value in the dictionary
                Me.minimumColumnWidth.Add(column, .MinimumWidth)
            End If

        End With

    End Sub

    Private Sub UpdateColumn(column As DataGridViewColumn)

        With column

            .HeaderCell.Style.WrapMode = DataGridViewTriState.False

            ' Read-only is only ever turned on here, never cleared. Names match
            ' case-insensitively.
            If (Not .ReadOnly) AndAlso Me.ReadOnlyColumnNames.Contains(.Name, StringComparer.OrdinalIgnoreCase) Then
                'Make read only
                .ReadOnly = True
            End If

            If .Visible Then

                'Set minimum width
                SetMinimumWidth(column)
                'Set AutoSizeMode to cells to get the width of the column
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                'Save the current width of the column
                Dim width = .Width
                'Reset AutoSizeMode, re-enable column sizing
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                'Set default cell style alignment
                If Not Me.Alignment.TryGetValue(.Name, .DefaultCellStyle.Alignment) Then
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
                'Restore the column width
                .Resizable = DataGridViewTriState.True
                .Width = width

            End If
        End With

    End Sub

    Public Sub UpdateGrid(Optional showAllColumns As Boolean = False)

        With Me.dataGridView

            'If we show all cells, or we have no hidden column names,
            'then set all columns visible, else only those that aren't hidden
            If showAllColumns OrElse (Not Me.HiddenColumnNames.Any) Then
                For Each column As DataGridViewColumn In .Columns
                    column.Visible = True
                Next column
            Else
                For Each column As DataGridViewColumn In .Columns
                    column.Visible = Not Me.HiddenColumnNames.Contains(column.Name, StringComparer.OrdinalIgnoreCase)
                Next column
            End If

            'We'll use displayIndex to order the columns. First, any
            'frozen columns, then others that are not hidden. Initialise
            'to 0 here, will increment for each frozen column.
            Dim displayIndex As Integer = 0

            'First set and show frozen columns. This will lock the first
            'columns on the left hand side.
            For Each frozenColumnName As String In Me.FrozenColumnNames
                If .Columns.Contains(frozenColumnName) Then
                    Dim frozenColumn As DataGridViewColumn = .Columns(frozenColumnName)
                    ' Frozen columns take the first display positions, so the columns they pin are
                    ' the listed ones.
                    frozenColumn.DisplayIndex = displayIndex
                    frozenColumn.Frozen = True
                    displayIndex += 1
                End If
            Next frozenColumnName

            'Now show all the columns, in order, after the frozen ones
            For Each visibleColumnName As String In Me.DefaultColumnOrder.Except(Me.FrozenColumnNames)
                If .Columns.Contains(visibleColumnName) Then
                    .Columns(visibleColumnName).DisplayIndex = displayIndex
                    displayIndex += 1
                End If
            Next visibleColumnName

            'Apply the double format
            If Not (Me.doubleFormatColumnNames Is Nothing) Then
                For Each columnName As String In doubleFormatColumnNames
                    If .Columns.Contains(columnName) Then
                        .Columns(columnName).DefaultCellStyle.Format = Me.floatFormat
                    End If
                Next columnName
            End If

            For i As Integer = 0 To .ColumnCount - 1
                UpdateColumn(.Columns(i))
            Next

            ' Cleared so that VisibleChanged does not reapply the settings until the data source
            ' changes again.
            Me.NeedsUpdate = False

            'Refresh the grid view after the changes
            .Refresh()

        End With

    End Sub

End Class
