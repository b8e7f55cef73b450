' Displays a log of text-file comparison results and links its rows to highlighted ranges in Excel
' worksheets. The upper grid is bound to a list that holds two file-info rows per comparison, so
' rows 2i and 2i+1 belong to comparison i, and a custom-painted Changes cell shows that
' comparison's change count across the pair. Selecting a pair activates the comparison's worksheet
' and rebinds the lower grid to its highlighted sections. Selecting a section then selects its
' range in Excel. When a worksheet can no longer be obtained, RefreshComparisons drops that
' comparison's results and rows, and the last pair is selected again.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex.FormUtilities
Imports CallaNia.AnnexLibraries.UtilityAnnex.FormControlUtilities
Imports Excel = Microsoft.Office.Interop.Excel

Namespace CallaNia.AnnexLibraries.Forms
Public Class DifferenceLog
#Region "Fields"
    Private Const changesColumnName As String = "Changes"
    Private Const differenceColumnName As String = "Difference"

    ''' <summary>
    ''' Bound to the upper grid and holds File1 then File2 for each entry of allComparisonResults,
    ''' so grid row r belongs to comparison r \ 2 and the two lists must be added to and removed
    ''' from together.
    ''' </summary>
    Private allComparisonFileInfo As New BindingList(Of TextFileInfo)
    Private allComparisonResults As New List(Of ITextFileComparisonResults)
    Private changesColumn As DataGridViewColumn
    ''' <summary>
    ''' Two slots that hold the file info of the currently selected pair, filled only when a new
    ''' comparison is selected.
    ''' </summary>
    Private currentComparisonFileInfo(1) As TextFileInfo
    Private currentComparisonResults As ITextFileComparisonResults
    Private currentDifferenceColumn As DataGridViewColumn
    Private currentResultDescriptions() As String
    ''' <summary>
    ''' Slot 0 is the last selected comparison index and slot 1 is the last selected difference row;
    ''' -1 means nothing is selected, which forces the next selection to reload.
    ''' </summary>
    Private lastRowIndex() As Integer = {-1, -1}
    ''' <summary>
    ''' False only while the left mouse button is held on the upper grid, so a selection change made
    ''' by clicking reselects the difference in Excel instead of keeping focus here.
    ''' </summary>
    Private returnFocus As Boolean = True
    ''' <summary>
    ''' Set while RefreshComparisons removes all but the last row, so the RowsRemoved and
    ''' SelectionChanged handlers react only once per refresh.
    ''' </summary>
    Private ignoreRowsRemoved As Boolean
#End Region

    ''' <summary>
    ''' InitializeComponent runs first because GetSettings sizes and positions the form.
    ''' </summary>
    Sub New(ByVal text As String, ByVal icon As System.Drawing.Icon)
        InitializeComponent()
        GetSettings()
        Me.Text = text
        Me.Icon = icon
    End Sub

#Region "Form Events"
    Private Sub DifferenceLog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Settings are saved for every close reason. Only a user close is cancelled and turned
        ' into Hide, so the form keeps its comparisons and AddResults can show it again.
        SaveSettings()
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub DifferenceLog_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            With My.Settings
                ' The splitter distance is restored each time the form is shown, and the minimum
                ' panel sizes are applied after it.
                Me.SplitContainer1.SplitterDistance = .DifferenceLogSplitterDistance
                Me.SplitContainer1.Panel1MinSize = 75
                Me.SplitContainer1.Panel2MinSize = 75
            End With
        End If
    End Sub
#End Region

#Region "Methods"
    Private Sub GetSettings()
        With My.Settings
            Me.Size = .DifferenceLogSize
            ValidateScreenLocation(Me, .DifferenceLogLocation)
            ' A saved minimized state is not restored, so the log never opens minimized.
            If .DifferenceLogWindowState <> FormWindowState.Minimized Then
                Me.WindowState = .DifferenceLogWindowState
            End If
        End With
    End Sub

    Friend Sub SaveSettings()
        With My.Settings
            .DifferenceLogSplitterDistance = Me.SplitContainer1.SplitterDistance
            .DifferenceLogSize = Me.Size
            .DifferenceLogLocation = Me.Location
            .DifferenceLogWindowState = Me.WindowState

            ' Save persists the values so that GetSettings can restore them the next time the form
            ' is created.
            .Save()
        End With
    End Sub

    ''' <summary>
    ''' If the row has been changed then select it.
    ''' </summary>
    Private Sub DifferenceGrid_RowEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DifferenceGrid.RowEnter
        ' Comparing against lastRowIndex(1) skips rows that are already selected, for example
        ' after SetDataSourceDifferenceGrid records the row the rebinding selected. Passing True
        ' brings this form back to the front after Excel shows the range.
        If (e.RowIndex >= 0) AndAlso Not (e.RowIndex = lastRowIndex(1)) Then
            SelectDifference(e.RowIndex, True)
        End If
    End Sub

    ''' <summary>
    ''' Clicking already selected difference, still select it, and keep focus.
    ''' </summary>
    Private Sub DifferenceGrid_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DifferenceGrid.CellMouseDown
        If (e.Button = Windows.Forms.MouseButtons.Left) AndAlso (e.RowIndex >= 0) Then
            ' Passes False, so Excel keeps the foreground after the range is shown, even when the
            ' clicked row is already the current one.
            SelectDifference(e.RowIndex, False)
        End If
    End Sub

    ''' <summary>
    ''' If the left mouse button has been pressed, do not return the focus so that the difference is still selected.
    ''' </summary>
    Private Sub FileComparisonsGrid_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles FileComparisonsGrid.CellMouseDown
        If (e.Button = Windows.Forms.MouseButtons.Left) AndAlso (e.RowIndex >= 0) Then
            ' SelectionChanged reads this flag while the button is still down, so a click takes
            ' the reselect path in SelectComparison.
            Me.returnFocus = False
        End If
    End Sub

    Private Sub FileComparisonsGrid_CellMouseUp(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles FileComparisonsGrid.CellMouseUp
        If (e.Button = Windows.Forms.MouseButtons.Left) AndAlso (e.RowIndex >= 0) Then
            Me.returnFocus = True
        End If
    End Sub

    ''' <summary>
    ''' Draws >< between file info.
    ''' </summary>
    Private Sub FileComparisonsGrid_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles FileComparisonsGrid.CellPainting
        With e
            ' Nothing is custom-painted until SetDataSourceFileComparisonsGrid has located the
            ' Changes column.
            If Me.changesColumn Is Nothing Then
                Return
            End If
            If .ColumnIndex <> Me.changesColumn.Index OrElse .RowIndex < 0 Then
                Return
            End If
            With Me.FileComparisonsGrid.Rows
                Dim selected As Boolean = .Item(e.RowIndex).Selected
                ' The pen uses the grid line color, so the drawn borders match the rest of the
                ' grid.
                Using brush As Brush = New SolidBrush(Me.FileComparisonsGrid.GridColor)
                    Using pen As Pen = New Pen(brush)
                        ' The whole cell is filled first because e.Handled is set below, so the
                        ' default painting never runs for this column.
                        Using fill As Brush = New SolidBrush(If(selected, e.CellStyle.SelectionBackColor, e.CellStyle.BackColor))
                            e.Graphics.FillRectangle(fill, e.CellBounds)
                        End Using
                        ' Odd rows are the second row of a pair. Only they get a bottom border, so
                        ' no line separates a pair's two rows. With 6 rows, rows 1 and 3 get the
                        ' border and row 5, the last pair, does not.
                        Dim oddRowIndex As Boolean = e.RowIndex Mod 2 = 1
                        If oddRowIndex AndAlso (e.RowIndex < .Count - 2) Then
                            e.Graphics.DrawLine(pen, _
                                               e.CellBounds.Left, e.CellBounds.Bottom - 1, _
                                               e.CellBounds.Right - 1, e.CellBounds.Bottom - 1)
                        End If
                        e.Graphics.DrawLine(pen, _
                                           e.CellBounds.Right - 1, e.CellBounds.Top, _
                                           e.CellBounds.Right - 1, e.CellBounds.Bottom)
                        If e.Value IsNot Nothing Then
                            Dim value As String = e.Value.ToString()
                            Dim valueSize As Size = e.Graphics.MeasureString(value, e.CellStyle.Font).ToSize
                            Dim y As Integer
                            ' Both rows of a pair draw the same count at the same place, centered
                            ' on the boundary between them. The odd row draws from half a font
                            ' height above its top, and the even row from half a font height above
                            ' its bottom.
                            If oddRowIndex Then
                                y = e.CellBounds.Y - (e.CellStyle.Font.Height \ 2)
                            Else
                                y = e.CellBounds.Y + e.CellBounds.Height - (e.CellStyle.Font.Height \ 2)
                            End If
                            ' An odd row at the top of the scrolled view would draw above its own
                            ' top, into the area above the grid's first displayed row, so it skips
                            ' the text there.
                            If Not (oddRowIndex AndAlso (e.RowIndex = Me.FileComparisonsGrid.FirstDisplayedScrollingRowIndex)) Then
                                Using brush2 As Brush = New SolidBrush(If(selected, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor))
                                    ' Horizontal centering: with a cell 60 pixels wide and text 20
                                    ' pixels wide, the text starts 20 pixels in.
                                    e.Graphics.DrawString(value, e.CellStyle.Font, brush2, _
                                                         e.CellBounds.X + ((e.CellBounds.Width - valueSize.Width) \ 2), y, _
                                                         StringFormat.GenericDefault)
                                End Using
                            End If
                        End If
                        e.Handled = True
                    End Using
                End Using
            End With
        End With
    End Sub

    ' Removing file comparisons.

    ''' <summary>
    ''' Insure other file comparison is selected.
    ''' </summary>
    Private Sub FileComparisonsGrid_RowsRemoved(ByVal sender As Object, ByVal e As DataGridViewRowsRemovedEventArgs) Handles FileComparisonsGrid.RowsRemoved
        ' RefreshComparisons sets the flag for all but its final removal, so the last pair is
        ' selected only once, after the list is consistent again.
        If Not (Me.ignoreRowsRemoved) Then
            SelectComparison()
        End If
    End Sub

    ''' <summary>
    ''' If the row has been changed then select it.
    ''' </summary>
    Private Sub FileComparisonsGrid_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FileComparisonsGrid.SelectionChanged
        ' Mono's grid removes its rows when the form is disposed and raises this on the way.
        If Me.ignoreRowsRemoved OrElse Me.Disposing Then
            ' Selection events raised during a refresh or during disposal are ignored, since the
            ' lists may not match the rows then.
            Return
        End If
        With Me.FileComparisonsGrid
            Dim selectedRows As DataGridViewSelectedRowCollection = .SelectedRows
            ' Acts only when a single row is selected, which is the case after a user click.
            ' Selecting the partner row in SelectComparisonFileInfo makes the count 2, so that
            ' change does not loop back here.
            If selectedRows.Count = 1 AndAlso .RowCount > 1 Then
                SelectComparison(selectedRows(0).Index, Me.returnFocus)
            End If
        End With
    End Sub

    Private Sub FileComparisonsGrid_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles FileComparisonsGrid.Scroll
        With Me.FileComparisonsGrid
            ' Whether an odd row draws its count depends on which row is first displayed, so after
            ' a scroll the row below the top one repaints its Changes cell.
            If .FirstDisplayedScrollingRowIndex < .RowCount - 2 Then
                .InvalidateCell(.Rows(.FirstDisplayedScrollingRowIndex + 1).Cells(changesColumnName))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Binds the grid on first use and brings the form up. It prunes comparisons whose worksheets
    ''' are gone before adding, so the new rows land at the end. It then writes the change count
    ''' onto the two new rows and selects them.
    ''' </summary>
    Friend Sub AddResults(ByVal comparisonResults As ITextFileComparisonResults)
        If Me.FileComparisonsGrid.DataSource Is Nothing Then
            SetDataSourceFileComparisonsGrid()
        End If
        If Not Me.Visible Then
            Me.Show()
        End If
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
        ' Pruning runs before the new entries are added, so RefreshComparisons only checks earlier
        ' comparisons.
        If Me.allComparisonResults.Any Then
            RefreshComparisons()
        End If
        Me.allComparisonResults.Add(comparisonResults)
        Me.allComparisonFileInfo.Add(comparisonResults.File1)
        Me.allComparisonFileInfo.Add(comparisonResults.File2)
        ' The count goes onto the last two grid rows, which are the rows just added for this
        ' comparison.
        SetChangeCount(comparisonResults.NonCosmeticChangeCount)
        SelectComparison()
    End Sub

    ''' <summary>
    ''' Add results.
    ''' </summary>
    ''' <param name="comparisonResultsList">Comparison results.</param>
    Friend Sub AddResults(ByVal comparisonResultsList As List(Of ITextFileComparisonResults))
        If Me.FileComparisonsGrid.DataSource Is Nothing Then
            SetDataSourceFileComparisonsGrid()
        End If
        If Not Me.Visible Then
            Me.Show()
        End If
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
        If Me.allComparisonResults.Any Then
            RefreshComparisons()
        End If
        ' Same steps as the single-result overload, applied to each entry in list order.
        Me.allComparisonResults.AddRange(comparisonResultsList)
        For Each comparisonResults As ITextFileComparisonResults In comparisonResultsList
            Me.allComparisonFileInfo.Add(comparisonResults.File1)
            Me.allComparisonFileInfo.Add(comparisonResults.File2)
            ' Called inside the loop so that the last two rows at each step are the pair just
            ' added for that entry.
            SetChangeCount(comparisonResults.NonCosmeticChangeCount)
        Next
        SelectComparison()
    End Sub

#Region "Comparisons"
    ''' <summary>
    ''' Walks the results from the end and removes each comparison whose worksheet cannot be
    ''' obtained. It then removes that comparison's two file-info rows. Removal indexes are
    ''' collected in descending order, odd then even, so each RemoveAt leaves the remaining indexes
    ''' valid. For example, with three comparisons where comparison 1 is gone, rows 3 and then 2 are
    ''' removed.
    ''' </summary>
    Private Sub RefreshComparisons()
        Dim removedRowIndexes As New List(Of Integer)
        Dim allComparisonResults As List(Of ITextFileComparisonResults) = Me.allComparisonResults
        With allComparisonResults
            For rowIndex As Integer = .Count - 1 To 0 Step -1
                Dim comparisonResults As ITextFileComparisonResults = .Item(rowIndex)
                Dim worksheet As Excel.Worksheet = Nothing
                If Not comparisonResults.TryGetWorksheet(worksheet) Then
                    removedRowIndexes.Add((2 * rowIndex) + 1)
                    removedRowIndexes.Add(2 * rowIndex)
                    .RemoveAt(rowIndex)
                End If
            Next
        End With
        With removedRowIndexes
            If Not (.Any) Then
                Return
            End If

            ' Resetting the comparison index makes the following SelectComparison reload the
            ' difference grid rather than treat the last pair as unchanged.
            Me.lastRowIndex(0) = -1

            ' Remove file info for rows that removed.
            Me.ignoreRowsRemoved = True
            For fileIndex As Integer = 0 To .Count - 2
                Me.allComparisonFileInfo.RemoveAt(.Item(fileIndex))
            Next
            Me.ignoreRowsRemoved = False
            ' The final removal runs with the flag cleared, so RowsRemoved selects the last
            ' remaining pair once.
            Me.allComparisonFileInfo.RemoveAt(.Item(.Count - 1))
        End With
    End Sub

    ''' <summary>
    ''' Reselect a difference.
    ''' </summary>
    ''' <remarks>Called when a row has been removed or re-selected.</remarks>
    Private Sub ReselectDifference()
        With Me.DifferenceGrid.SelectedRows
            If .Count > 0 Then
                Dim rowIndex As Integer = .Item(0).Index
                ' Falls back to row 0 when the selected index is not below the row count, then
                ' reselects without bringing this form back to the front.
                SelectDifference(If(rowIndex < Me.DifferenceGrid.RowCount, rowIndex, 0), False)
            End If
        End With
    End Sub

#Region "Changes Column"
    Private Sub SetChangeCount(ByVal changeCount As Integer)
        With Me.FileComparisonsGrid
            ' Both rows of the last pair get the count. CellPainting draws it once, across their
            ' shared boundary.
            .Rows(.RowCount - 2).Cells(changesColumnName).Value = changeCount
            .Rows(.RowCount - 1).Cells(changesColumnName).Value = changeCount
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Select the last comparison.
    ''' </summary>
    Private Sub SelectComparison()
        With Me.FileComparisonsGrid
            ' Fewer than two rows means no pair is left. The difference grid is then unbound and
            ' both tracked indexes reset.
            If .RowCount > 1 Then
                UpdateColumnWidths(.Columns)
                ' The last row belongs to the last comparison. With 6 rows, row 5 gives comparison
                ' 5 \ 2 = 2.
                SelectComparison(.RowCount - 1)
            Else
                ' All comparisons have been removed.
                Me.DifferenceGrid.DataSource = Nothing
                Me.lastRowIndex(0) = -1
                Me.lastRowIndex(1) = -1
            End If
        End With
    End Sub

    Private Sub SelectComparison(ByVal rowIndex As Integer, Optional ByVal returnFocus As Boolean = False)
        ' Rows 2i and 2i+1 both map to comparison i. For example, rows 4 and 5 give comparison 2.
        Dim comparisonIndex As Integer = rowIndex \ 2
        If comparisonIndex <> Me.lastRowIndex(0) Then
            ' The index is recorded before any grid rows are selected. A SelectionChanged raised
            ' by that selection then lands in the same-comparison branch and does not reload.
            Me.lastRowIndex(0) = comparisonIndex
            Dim comparisonResults As ITextFileComparisonResults = Me.allComparisonResults.Item(comparisonIndex)
            With comparisonResults
                ' Activate worksheet that contains the comparison.
                Dim worksheet As Excel.Worksheet = Nothing
                If .TryActivateWorksheet(worksheet) Then
                    Me.currentComparisonResults = comparisonResults

                    ' Picks the description table that matches the concrete results type.
                    ' SetDataSourceDifferenceGrid indexes it by each section's
                    ' LineComparisonResult.
                    Me.currentResultDescriptions = If(TypeOf Me.currentComparisonResults Is NCFileComparisonResults, _
                                                      NCFileComparisonResults.ResultDescriptions, _
                                                      TextFileComparisonResults.ResultDescriptions)

                    SelectComparisonFileInfo(2 * comparisonIndex, True)
                    SetDataSourceDifferenceGrid()
                    If Not (returnFocus) Then
                        ' Reselect difference.
                        ReselectDifference()
                    End If
                Else
                    ' Worksheet has removed. Refresh file comparisons.
                    RefreshComparisons()
                End If
            End With
        Else
            ' Worksheet may have changed.
            With Me.currentComparisonResults
                Dim worksheet As Excel.Worksheet = Nothing
                ' For the comparison that is already loaded, the worksheet is activated again and
                ' the pair re-highlighted, without clearing the selection or rebinding the
                ' difference grid.
                If .TryActivateWorksheet(worksheet) Then
                    SelectComparisonFileInfo(2 * comparisonIndex)
                    If Not (returnFocus) Then
                        ReselectDifference()
                    End If
                Else
                    ' Worksheet has removed. Refresh file comparisons.
                    RefreshComparisons()
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' rowIndex is the even first row of a pair. Both rows are selected, and their Changes cells
    ''' are invalidated so that they repaint in the selection colors. If either row is off screen,
    ''' the view scrolls to the pair's first row.
    ''' </summary>
    Private Sub SelectComparisonFileInfo(ByVal rowIndex As Integer, Optional ByVal reset As Boolean = False)
        Dim rowIndexes() As Integer = {rowIndex, rowIndex + 1}
        With Me.FileComparisonsGrid
            If reset Then
                .ClearSelection()
            End If
            For fileIndex As Integer = 0 To 1
                With .Rows(rowIndexes(fileIndex))
                    .Selected = True
                    Me.FileComparisonsGrid.InvalidateCell(.Cells(changesColumnName))
                    If Not .Displayed Then
                        Me.FileComparisonsGrid.FirstDisplayedScrollingRowIndex = rowIndex
                    End If
                End With
                If reset Then
                    ' Only a reset, meaning a newly selected comparison, refreshes the stored file
                    ' info of the current pair.
                    Me.currentComparisonFileInfo(fileIndex) = Me.allComparisonFileInfo(rowIndexes(fileIndex))
                End If
            Next
        End With
    End Sub
#End Region

#Region "Differences"
    ''' <summary>
    ''' rowIndex indexes SectionsHighlighted of the current comparison, to which the difference grid
    ''' is bound. A section without a range does nothing beyond being recorded.
    ''' </summary>
    Private Sub SelectDifference(ByVal rowIndex As Integer, Optional ByVal returnFocus As Boolean = False)

        ' Track row selected.
        Me.lastRowIndex(1) = rowIndex

        ' Select difference range.
        With Me.currentComparisonResults.SectionsHighlighted.Item(rowIndex)
            If .Range IsNot Nothing Then
                Dim rng As Excel.Range = .Range
                Try
                    rng.Worksheet.Activate()
                    rng.Select()
                    rng.Show()
                    ' Showing the range in Excel also brings its window to the front. When
                    ' returnFocus is True, this form is activated again afterwards, so keyboard
                    ' navigation stays in the grid.
                    WindowsApi.BringWindowToTop(rng.Application.Hwnd)
                    If returnFocus Then
                        Me.Activate()
                    End If
                Catch ex As Exception
                    ' Any failure in these Excel calls leads to a refresh, which drops comparisons
                    ' whose worksheet can no longer be obtained.
                    RefreshComparisons()
                End Try
            End If
        End With
    End Sub
#End Region

#Region "Set data sources"
    Private Sub SetColumnDefaults(ByVal column As DataGridViewColumn)
        ' Set column default values.
        With column
            ' Columns whose property name ends in "Line" or equals "Folder" are left-aligned in
            ' both cells and header. All others are centered.
            Dim centerVertically As Boolean = _
            .DataPropertyName.EndsWith("Line") OrElse .DataPropertyName.Equals("Folder")
            If centerVertically Then
                ' Left aligned line numbers and next tool name if possible.
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Else
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End If
            With .HeaderCell
                If centerVertically Then
                    .Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                Else
                    .Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
                .SortGlyphDirection = SortOrder.None
                .Style.WrapMode = DataGridViewTriState.[False]
            End With
            ' Sorting is disabled because reordering rows would break the row 2i / 2i+1 pairing
            ' and the section-to-row mapping.
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .Visible = True
        End With
    End Sub

    Private Sub SetColumnDefaults(ByVal columns As DataGridViewColumnCollection)
        For Each column As DataGridViewColumn In columns
            SetColumnDefaults(column)
        Next
    End Sub

#Region "File Comparisons"
    Private Sub SetDataSourceFileComparisonsGrid()
        ' Binding to the BindingList makes each later Add or RemoveAt on it add or remove a grid
        ' row at once.
        Me.FileComparisonsGrid.DataSource = Me.allComparisonFileInfo
        With Me.FileComparisonsGrid
            If Me.changesColumn Is Nothing Then
                ' Changes column.
                Me.changesColumn = GetColumn(Me.FileComparisonsGrid, changesColumnName)
                With Me.changesColumn
                    ' The Changes column is moved to the first display position and set up only
                    ' once, the first time the grid is bound.
                    .DisplayIndex = 0
                    .ReadOnly = True
                End With

                SetColumnDefaults(.Columns)
            End If
        End With
    End Sub
#End Region

    Private Sub SetDataSourceDifferenceGrid()

        Dim columns As DataGridViewColumnCollection
        Dim rows As DataGridViewRowCollection
        Dim differenceColumn As DataGridViewColumn

        ' Get the difference grid.
        With Me.DifferenceGrid

            ' Set data source.
            .DataSource = Me.currentComparisonResults.SectionsHighlighted

            columns = .Columns
            rows = .Rows

            ' Get selected row.
            With .SelectedRows
                If .Count > 0 Then
                    ' Records the row the rebinding left selected, so RowEnter does not select
                    ' that same difference again.
                    Me.lastRowIndex(1) = .Item(0).Index
                End If
            End With
        End With

        ' Get the difference column.
        With columns
            ' The Difference column is not part of the bound data. It is added once and reused on
            ' later rebinds.
            If .Contains(differenceColumnName) Then
                ' Get difference column if it is already there.
                differenceColumn = .Item(differenceColumnName)
            Else
                ' Add difference column.
                differenceColumn = .Item(.Add(differenceColumnName, differenceColumnName))

                ' Set column defaults.
                With differenceColumn
                    .DisplayIndex = 0
                    .ReadOnly = True
                End With
            End If
        End With

        ' Color background of Difference from New cell.
        With rows
            ' With no sections, the method returns before column defaults and widths are applied.
            If .Count = 0 Then
                Return
            End If
            With Me.currentComparisonResults.SectionsHighlighted
                For sectionIndex As Integer = 0 To .Count - 1
                    Dim textDifferenceSection As TextFileDifferenceSection = .Item(sectionIndex)
                    With rows.Item(sectionIndex).Cells(differenceColumnName)
                        ' Each Difference cell takes its section's color and a description looked
                        ' up from currentResultDescriptions by the section's LineComparisonResult.
                        .Style.BackColor = textDifferenceSection.Color.Value
                        .Value = Me.currentResultDescriptions(textDifferenceSection.LineComparisonResult)
                    End With
                Next
            End With

            ' Column defaults and widths are applied after the Difference values are filled in, so
            ' the widths account for that column's text.
            SetColumnDefaults(Me.DifferenceGrid.Columns)
            UpdateColumnWidths(Me.DifferenceGrid)
        End With
    End Sub
#End Region
#End Region

End Class
End Namespace
