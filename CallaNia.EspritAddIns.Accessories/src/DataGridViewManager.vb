' Applies caller-supplied column formatting rules to one DataGridView whenever its data source
' changes, and defers the work while the grid is hidden. The caller fills Alignment,
' FrozenColumnNames and ReadOnlyColumnNames. When the data source changes, UpdateGrid runs at once
' if the grid is visible; otherwise NeedsUpdate is set, and the visibility handler runs the
' pending update when the grid appears. UpdateGrid formats each column, then moves the named
' frozen columns to the front in list order.
Imports System.Linq
Imports System.Windows.Forms

Public Class DataGridViewManager
  Public ReadOnly Property Alignment As Dictionary(Of String, DataGridViewContentAlignment) =
           New Dictionary(Of String, DataGridViewContentAlignment)

  Public ReadOnly Property FrozenColumnNames As List(Of String) = New List(Of String)

  Public Property NeedsUpdate As Boolean = False

  Public ReadOnly Property ReadOnlyColumnNames As List(Of String) = New List(Of String)


  Private ReadOnly dataGridView As DataGridView

  Private ReadOnly minimumColumnWidth As New Dictionary(Of DataGridViewColumn, Integer)

  Public Sub New(dataGridView As DataGridView)
    Me.dataGridView = dataGridView
    AddHandler Me.dataGridView.DataSourceChanged, AddressOf dataGridView_DataSourceChanged
    AddHandler Me.dataGridView.VisibleChanged, AddressOf dataGridView_VisibleChanged
    ' Starts dirty, so the first time the grid becomes visible it is formatted even if its data
    ' source never changes.
    NeedsUpdate = True
  End Sub

  Public Sub AlignRight(columnNames As IEnumerable(Of String))
    ' Dictionary.Add throws on a name already present, whether it came from an earlier AlignRight
    ' call or from direct use of Alignment.
    columnNames.ToList.ForEach(Sub(item) Alignment.Add(item, DataGridViewContentAlignment.MiddleRight))
  End Sub

  Private Sub dataGridView_DataSourceChanged(sender As Object, e As EventArgs)
    If dataGridView.Visible Then
      UpdateGrid()
    Else
      NeedsUpdate = True
    End If
  End Sub

  Private Sub dataGridView_VisibleChanged(sender As Object, e As EventArgs)
    If dataGridView.Visible AndAlso NeedsUpdate Then UpdateGrid()
  End Sub

  ''' <summary>
  ''' Computes a column's minimum width once and caches it per column object. The header is
  ''' auto-sized, and two thirds of that width (integer division) becomes the minimum: a 90-pixel
  ''' header gives 60, and widths of 3 or less fall back to 2. Later calls only reapply the cached
  ''' value.
  ''' </summary>
  Private Sub SetMinimumWidth(column As DataGridViewColumn)
    With column
      Dim minWidth As Integer
      If Not minimumColumnWidth.TryGetValue(column, minWidth) OrElse minWidth < 2 Then
        'Tweak this to find a good minimum width for the given column's contents.
        .MinimumWidth = 2
        .SortMode = DataGridViewColumnSortMode.NotSortable
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        .MinimumWidth = If(.Width > 3, .Width * 2 \ 3, 2)
        minimumColumnWidth.Add(column, .MinimumWidth)
      Else
        .MinimumWidth = minWidth
      End If
    End With
  End Sub

  Private Sub UpdateColumn(column As DataGridViewColumn)
    With column
      .HeaderCell.Style.WrapMode = DataGridViewTriState.False
      ' Name matching ignores case; columns that are already read-only are left alone.
      If Not .ReadOnly AndAlso ReadOnlyColumnNames.Contains(.Name, StringComparer.OrdinalIgnoreCase) Then
        .ReadOnly = True
      End If
      If .Visible Then
        SetMinimumWidth(column)
        ' The content width is measured with AllCells, auto-sizing is switched off, and the width
        ' is written back. The column starts at its content width but stays user-resizable and
        ' stops re-sizing as cell values change.
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Dim fillColumnWidth As Integer = .Width
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        ' VB copies the out value back into the style property, so a miss first writes NotSet,
        ' which MiddleCenter then replaces.
        If Not Alignment.TryGetValue(.Name, .DefaultCellStyle.Alignment) Then
          .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End If
        .Resizable = DataGridViewTriState.True
        .Width = fillColumnWidth
      End If
    End With
  End Sub

  Public Sub UpdateGrid()
    With dataGridView
      For iCol As Integer = 0 To .ColumnCount - 1
        UpdateColumn(.Columns(iCol))
      Next
      ' Frozen columns are packed from display index 0 in FrozenColumnNames order; a name with no
      ' matching column is skipped without using up an index.
      Dim nextDisplayIndex As Integer = 0
      For Each frozenColumnName In FrozenColumnNames
        If .Columns.Contains(frozenColumnName) Then
          With .Columns(frozenColumnName)
            .DisplayIndex = nextDisplayIndex
            .Frozen = True
            nextDisplayIndex += 1
          End With
        End If
      Next
      NeedsUpdate = False
      .Refresh()
    End With
  End Sub

End Class
