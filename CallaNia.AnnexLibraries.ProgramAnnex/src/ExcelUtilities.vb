Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices.Marshal

Public Class ExcelUtilities

#Region " Constants "
    ''' <summary>
    ''' Application.Version at or above this value is treated as supporting
    ''' Workbook.CheckCompatibility.
    ''' </summary>
    Friend Const MinimumVersionForCheckCompatibility As Integer = 12

#End Region

#Region " Public Methods "

#Region " Columns "

    Public Shared Sub AutoFitColumns(worksheet As excel.Worksheet, Optional startColumn As Integer = 1, Optional endColumn As Integer = 256)
        ' For example, startColumn 3 and endColumn 5 give Resize(1, 3), covering columns C to
        ' E.
        Dim columnResizeRange As excel.Range = CType(worksheet.Cells(1, startColumn), excel.Range).Resize(1, endColumn - startColumn + 1).EntireColumn
        ' 255 is the widest column Excel allows. AutoFit then narrows each column to its
        ' content.
        columnResizeRange.ColumnWidth = 255
        columnResizeRange.AutoFit()
    End Sub

    Public Shared Sub BorderEdge(ByVal border As excel.Border)

        With border
            .LineStyle = excel.XlLineStyle.xlContinuous
            .Color = ColorTranslator.ToOle(Color.Black)
            ' Any error from TintAndShade is ignored so the weight is still applied.
            Try
                .TintAndShade = 0
            Catch ex As Exception

            End Try
            .Weight = excel.XlBorderWeight.xlThin
        End With
    End Sub

    ''' <summary>
    ''' Diagonal and inside lines are cleared so only the outer edge of the range is drawn.
    ''' </summary>
    Public Shared Sub BorderOutside(ByVal borders As excel.Borders)

        With borders
            .Item(excel.XlBordersIndex.xlDiagonalDown).LineStyle = excel.XlLineStyle.xlLineStyleNone
            .Item(excel.XlBordersIndex.xlDiagonalUp).LineStyle = excel.XlLineStyle.xlLineStyleNone
            BorderEdge(.Item(excel.XlBordersIndex.xlEdgeBottom))
            BorderEdge(.Item(excel.XlBordersIndex.xlEdgeLeft))
            BorderEdge(.Item(excel.XlBordersIndex.xlEdgeRight))
            BorderEdge(.Item(excel.XlBordersIndex.xlEdgeTop))
            .Item(excel.XlBordersIndex.xlInsideHorizontal).LineStyle = excel.XlLineStyle.xlLineStyleNone
            .Item(excel.XlBordersIndex.xlInsideVertical).LineStyle = excel.XlLineStyle.xlLineStyleNone
        End With
    End Sub

    Public Shared Sub ClearFormatsFromColumns(worksheet As excel.Worksheet, Optional startColumn As Integer = 1, Optional endColumn As Integer = 256)
        CType(worksheet.Cells(1, startColumn), excel.Range).Resize(1, endColumn - startColumn + 1).EntireColumn.ClearFormats()
    End Sub

    Public Shared Sub DeleteEmptyWorksheets(workbook As excel.Workbook)

        With workbook.Worksheets
            ' Sheets are walked from the end so deleting one does not shift the index of
            ' sheets still to be visited.
            For index As Integer = .Count To 1 Step -1

                ' A workbook must keep at least one sheet, so deleting stops when one remains.
                If .Count = 1 Then Exit For

                Dim worksheet As excel.Worksheet = DirectCast(.Item(index), excel.Worksheet)

                If ExcelUtilities.LastColumn(worksheet) = 0 AndAlso ExcelUtilities.LastRow(worksheet) = 0 Then
                    worksheet.Delete()
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' rowCount and columnCount are counted from the start cell, so both must be at least 1.
    ''' </summary>
    Public Shared Sub FillCells(worksheet As excel.Worksheet, startRow As Integer, startColumn As Integer, rowCount As Integer, columnCount As Integer, fillColor As System.Drawing.Color)
        SetInteriorColor(CType(worksheet.Cells(startRow, startColumn), excel.Range).Resize(rowCount, columnCount), fillColor)
    End Sub

    Public Shared Function FirstEmptyColumn(sheet As excel.Worksheet) As excel.Range

        With sheet.Columns
            For index As Integer = .Count - 1 To 1 Step -1

                Dim column As excel.Range = DirectCast(.Item(index), excel.Range)

                If CType(column.Cells(column.Rows.Count, 1), excel.Range).End(excel.XlDirection.xlUp).Row <> 1 Then
                    Return .Item(index + 1)
                End If
            Next

            Return .Item(1)
        End With
    End Function

    ''' <summary>
    ''' Returns the worksheet's first cell.  This function assumes the first cell is A1 and ignores everything else in column A.
    ''' </summary>
    ''' <param name="worksheet"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FirstCell(worksheet As excel.Worksheet) As excel.Range
        Return worksheet.Range("A1")
    End Function

    ''' <summary>
    ''' Returns the column index for the first column found with data in the worksheet.  Return value will be 0 if no data is found.
    ''' </summary>
    ''' <param name="worksheet"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FirstDataColumn(worksheet As excel.Worksheet) As Integer
        Dim cell As excel.Range = worksheet.Range("A1")

        If cell.Value IsNot Nothing Then
            'Cell A1 has data so shortcut and return 1
            Return 1
        Else
            'Cell A1 is empty so search for data
            cell = worksheet.Cells.Find(What:="*", _
                After:=cell, _
                LookIn:=Missing.Value, _
                LookAt:=Missing.Value, _
                SearchOrder:=excel.XlSearchOrder.xlByColumns, _
                SearchDirection:=excel.XlSearchDirection.xlNext, _
                MatchCase:=Missing.Value, _
                MatchByte:=Missing.Value, _
                SearchFormat:=Missing.Value)

            If cell Is Nothing Then
                Return 0
            Else
                Return cell.Column
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the row index for the first row found with data in the worksheet.  Return value will be 0 if no data is found.
    ''' </summary>
    ''' <param name="worksheet"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FirstDataRow(worksheet As excel.Worksheet) As Integer
        Dim cell As excel.Range = worksheet.Range("A1")

        If cell.Value IsNot Nothing Then
            'Cell A1 has data so shortcut and return 1
            Return 1
        Else
            'Cell A1 is empty so search for data
            cell = worksheet.Cells.Find(What:="*", _
                After:=cell, _
                LookIn:=Missing.Value, _
                LookAt:=Missing.Value, _
                SearchOrder:=excel.XlSearchOrder.xlByRows, _
                SearchDirection:=excel.XlSearchDirection.xlNext, _
                MatchCase:=Missing.Value, _
                MatchByte:=Missing.Value, _
                SearchFormat:=Missing.Value)

            If cell Is Nothing Then
                Return 0
            Else
                Return cell.Row
            End If
        End If
    End Function

    Public Shared Function GetActivePrinterName(xlsApp As excel.Application) As String
        Dim activePrinter As String = xlsApp.ActivePrinter
        ' Excel reports the printer as "name on port:". LastIndexOf keeps any " on " that is
        ' part of the name itself. For example, "Plotter on Ne01:" gives "Plotter".
        Dim onIndex As Integer = activePrinter.LastIndexOf(" on ", StringComparison.OrdinalIgnoreCase)

        ' onIndex > 0 requires some text before " on ". Otherwise the full string is returned
        ' unchanged.
        If activePrinter.EndsWith(":") AndAlso onIndex > 0 Then
            Return activePrinter.Substring(0, onIndex)
        Else
            Return activePrinter
        End If
    End Function

#End Region

#Region " Reports "

    Public Shared Sub SetColumnHeaders(worksheet As excel.Worksheet, ByVal headers() As String, _
                                       Optional horizontalAlignment As excel.XlHAlign = excel.XlHAlign.xlHAlignCenter, _
                                       Optional verticalAlignment As excel.XlVAlign = excel.XlVAlign.xlVAlignCenter)

        ' A 1-by-n two-dimensional array fills a single row in one assignment. For example,
        ' three headers fill A1:C1.
        Dim arrayHeaders(0, headers.Count() - 1) As String
        Dim index As Int32

        'Populate the attribute values
        For index = 0 To headers.Count() - 1
            arrayHeaders(0, index) = headers(index)
        Next index

        With worksheet
            'Select the header names
            With .Range("A1").Resize(1, headers.Count())
                .HorizontalAlignment = horizontalAlignment
                .VerticalAlignment = verticalAlignment
                .Font.Bold = True
                'Set the header values
                .Value = arrayHeaders
                With .EntireColumn
                    .ColumnWidth = 255
                    .AutoFit()
                End With
                'Change the row height for the attributes
                .EntireRow.AutoFit()

            End With
            ' Freezing at A2 keeps row 1 in view while scrolling.
            FreezeSheet(.Range("A2"))
        End With
    End Sub

    Public Shared Sub SetColumnHeaders(worksheet As excel.Worksheet, ByVal headers()() As String, _
                                           Optional horizontalAlignment As excel.XlHAlign = excel.XlHAlign.xlHAlignCenter, _
                                           Optional verticalAlignment As excel.XlVAlign = excel.XlVAlign.xlVAlignCenter)
        ' The column count comes from the first row only. Longer rows are cut to fit and
        ' shorter rows leave their extra cells empty. headers must contain at least one row.
        Dim headersColumnCount As Integer = headers(0).GetUpperBound(0)
        Dim arrayHeaders(headers.GetUpperBound(0), headersColumnCount) As String

        For rowIndex As Integer = 0 To headers.GetUpperBound(0)
            Dim headerColumnUpperBound As Integer = headers(rowIndex).GetUpperBound(0)

            If headerColumnUpperBound > headersColumnCount Then
                headerColumnUpperBound = headersColumnCount
            End If

            For columnIndex As Integer = 0 To headerColumnUpperBound
                arrayHeaders(rowIndex, columnIndex) = headers(rowIndex)(columnIndex)
            Next
        Next

        With worksheet
            'Select the header names
            With .Range("A1").Resize(arrayHeaders.GetUpperBound(0) + 1, arrayHeaders.GetUpperBound(1) + 1)
                .HorizontalAlignment = horizontalAlignment
                .VerticalAlignment = verticalAlignment
                .Font.Bold = True
                'Set the header values
                .Value = arrayHeaders
                With .EntireColumn
                    .ColumnWidth = 255
                    .AutoFit()
                End With
                'Change the row height for the attributes
                .EntireRow.AutoFit()

            End With
            ' Freezes just below the last header row. For example, two header rows freeze at
            ' A3.
            FreezeSheet(GetCell(worksheet, arrayHeaders.GetUpperBound(0) + 2, 1))
        End With
    End Sub

    Public Shared Sub SetColumnHeaders(worksheet As excel.Worksheet, _
                                       mergedHeader As String, ByVal subHeaders() As String, _
                                       Optional startColumn As Integer = 1, _
                                       Optional mainHeaderAlignment As excel.XlHAlign = excel.XlHAlign.xlHAlignCenter, _
                                       Optional subHeaderAlignment As excel.XlHAlign = excel.XlHAlign.xlHAlignLeft)

        Dim arrayHeaders(0, subHeaders.Count() - 1) As String
        Dim index As Int32

        'Populate the attribute values
        For index = 0 To subHeaders.Count() - 1
            arrayHeaders(0, index) = subHeaders(index)
        Next index

        With worksheet
            'Select the header names
            With CType(.Cells(1, startColumn), excel.Range).Resize(1, subHeaders.Count())
                ' Row 1 is merged across the width of the sub-headers, and the sub-headers go
                ' in row 2 beneath it.
                .HorizontalAlignment = mainHeaderAlignment
                .Merge()
                .Font.Bold = True
                'Set the header values
                .Value = mergedHeader
            End With
            With CType(.Cells(2, startColumn), excel.Range).Resize(1, subHeaders.Count())
                .HorizontalAlignment = subHeaderAlignment
                .Font.Bold = True
                'Set the header values
                .Value = arrayHeaders
                With .EntireColumn
                    .ColumnWidth = 255
                    .AutoFit()
                End With
                'Change the row height for the attributes
                .EntireRow.AutoFit()
            End With
            ' Only a block starting in column 1 sets the freeze. Blocks added further right
            ' leave the existing freeze alone.
            If startColumn = 1 Then
                ' Freeze the top two rows
                FreezeSheet(.Range("A3"))
            End If
        End With
    End Sub

#End Region

#Region " Ranges "

    Public Shared Function GetCell(worksheet As excel.Worksheet, rowIndex As Integer, columnIndex As Integer) As excel.Range
        Return worksheet.Cells(rowIndex, columnIndex)
    End Function

    ''' <summary>
    ''' Returns the column letters for a column number, for example 1 returns A and 27 returns AA.
    ''' </summary>
    ''' <param name="columnNumber">The column number, starting at 1.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetColumnLetter(columnNumber As Integer) As String
        Select Case columnNumber
            Case 1 To 26
                Return Chr(64 + columnNumber)
            Case Is > 26
                Dim remainder As Integer = columnNumber Mod 26
                ' 27 gives A + A = AA. 52 has remainder 0, so it gives A + Z = AZ. 703 gives
                ' GetColumnLetter(27) + A = AAA.
                Return GetColumnLetter((columnNumber - 1) \ 26) + If(remainder > 0, GetColumnLetter(remainder), "Z")
            Case Else
                Throw New ArgumentOutOfRangeException("columnNumber", "Value must be greater than zero.")
        End Select
    End Function

    ''' <summary>
    ''' rowCount and columnCount are counted from the start cell, so both must be at least 1.
    ''' </summary>
    Public Shared Function GetRectangularRange(worksheet As excel.Worksheet, startRow As Integer, startColumn As Integer, rowCount As Integer, columnCount As Integer) As excel.Range
        Return CType(worksheet.Cells(startRow, startColumn), excel.Range).Resize(rowCount, columnCount)
    End Function

    Public Shared Sub SetInteriorColor(range As excel.Range, color As Color)
        range.Interior.Color = ColorTranslator.ToOle(color)
    End Sub

#End Region

#Region " Cell Utilities "

    ''' <summary>
    ''' Returns the worksheet's last column.  This function assumes the first cell is A1.
    ''' </summary>
    ''' <param name="worksheet"></param>
    ''' <returns>The column index of the last cell, or 0 if the worksheet has no data.</returns>
    ''' <remarks></remarks>
    Public Shared Function LastColumn(worksheet As excel.Worksheet) As Integer
        ' Searching backwards from A1 wraps to the bottom-right of the sheet, so the first hit
        ' is in the rightmost column holding data. An empty sheet makes Find return Nothing,
        ' which becomes 0.
        Dim cell As excel.Range = worksheet.Cells.Find(What:="*", After:=ExcelUtilities.FirstCell(worksheet), SearchOrder:=excel.XlSearchOrder.xlByColumns, SearchDirection:=excel.XlSearchDirection.xlPrevious)
        If cell Is Nothing Then Return 0
        Return cell.Column
    End Function

    ''' <summary>
    ''' Returns the worksheet's last row.  This function assumes the first cell is A1.
    ''' </summary>
    ''' <param name="worksheet"></param>
    ''' <returns>The row index of the last cell, or 0 if the worksheet has no data.</returns>
    ''' <remarks></remarks>
    Public Shared Function LastRow(worksheet As excel.Worksheet) As Integer
        ' Same wrap-around search as LastColumn, but by rows, so the first hit is on the
        ' lowest row holding data.
        Dim cell As excel.Range = worksheet.Cells.Find(What:="*", After:=ExcelUtilities.FirstCell(worksheet), SearchOrder:=excel.XlSearchOrder.xlByRows, SearchDirection:=excel.XlSearchDirection.xlPrevious)
        If cell Is Nothing Then Return 0
        Return cell.Row
    End Function

    Public Shared Function IsEmpty(worksheet As excel.Worksheet) As Boolean
        ' A sheet counts as empty only when Find locates no value anywhere.
        Return LastColumn(worksheet) = 0 AndAlso LastRow(worksheet) = 0
    End Function

    Public Shared Function NextAvailableColumn(worksheet As excel.Worksheet, Optional emptyColumnsToLeaveBetween As Integer = 0) As Integer
        Dim lastColumnIndex As Integer = ExcelUtilities.LastColumn(worksheet)
        If lastColumnIndex > 0 Then
            ' For example, a last column of 4 with a gap of 1 gives 6. An empty sheet always
            ' gives 1.
            Return lastColumnIndex + emptyColumnsToLeaveBetween + 1
        Else
            Return 1
        End If
    End Function

    Public Shared Function PasteRowColumnArray(startCell As excel.Range, rowColumnArray(,) As Object) As excel.Range
        ' The target range is sized to the array, so the array's shape alone decides how many
        ' cells are written.
        Dim returnRange As excel.Range = startCell.Resize(rowColumnArray.GetLength(0), rowColumnArray.GetLength(1))
        returnRange.Value = rowColumnArray
        Return returnRange
    End Function

    Public Shared Sub PasteRowColumnArray(startCell As excel.Range, rowColumnArray(,) As Object, autoFitColumns As Boolean, autoFitRows As Boolean)
        ' The target range is sized to the array, so the array's shape alone decides how many
        ' cells are written.
        With startCell.Resize(rowColumnArray.GetLength(0), rowColumnArray.GetLength(1))
            .Value = rowColumnArray
            If autoFitColumns Then
                .EntireColumn.AutoFit()
            End If
            If autoFitRows Then
                .EntireRow.AutoFit()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Pastes a list of strings to startCell, pasting the data down the column.
    ''' </summary>
    ''' <param name="startCell">The starting cell.</param>
    ''' <param name="list">A List to paste.</param>
    ''' <remarks></remarks>
    Public Shared Sub PasteList(startCell As excel.Range, list As IEnumerable(Of String))
        With list
            ' Values go in the first column only, one item per row. The list must hold at
            ' least one item for the Resize below.
            Dim items(.Count - 1, 1) As String
            For index As Integer = 0 To .Count - 1
                items(index, 0) = .ElementAt(index)
            Next
            startCell.Resize(.Count, 1).Value = items
        End With
    End Sub

    ''' <summary>
    ''' Success is judged by the file's write time moving forward, not by SaveAs returning.
    ''' File.GetLastWriteTime returns a fixed early date for a missing file, so a newly created
    ''' file always compares as newer.
    ''' </summary>
    Public Shared Function SaveAs(workbook As excel.Workbook, path As String) As Boolean
        Dim lastWriteTime As Date = File.GetLastWriteTime(path)
        Dim displayAlerts As Boolean
        With workbook
            Try
                Dim excelApplication As excel.Application = .Application
                displayAlerts = excelApplication.DisplayAlerts
                ' Alerts are turned off so overwriting an existing file does not raise a
                ' prompt. The caller's setting is put back after the save.
                excelApplication.DisplayAlerts = False
                ' Application.Version at or above MinimumVersionForCheckCompatibility is
                ' treated as supporting Workbook.CheckCompatibility. Turning it off stops the
                ' compatibility checker from interrupting the save.
                If excelApplication.Version >= MinimumVersionForCheckCompatibility Then
                    .CheckCompatibility = False
                    .SaveAs(path, AccessMode:=excel.XlSaveAsAccessMode.xlNoChange)
                Else
                    Try
                        .SaveAs(path, excel.XlFileFormat.xlExcel8, AccessMode:=excel.XlSaveAsAccessMode.xlNoChange)
                    Catch ex As Exception
                        'Assume the path extension is .xlsx and provide a .xls backup for Excel 2003 users
                        path = System.IO.Path.ChangeExtension(path, ".xls")
                        .SaveAs(path, excel.XlFileFormat.xlExcel7, AccessMode:=excel.XlSaveAsAccessMode.xlNoChange)
                    End Try
                End If
                .Application.DisplayAlerts = displayAlerts
            Catch ex As Exception
                Try
                    If Not .Application.DisplayAlerts Then .Application.DisplayAlerts = displayAlerts
                Catch
                End Try
                Return False
            End Try
        End With
        If Not File.Exists(path) Then Return False
        Return File.GetLastWriteTime(path) > lastWriteTime
    End Function

    Public Shared Function ClearCheckCompatibility(workbook As excel.Workbook) As Boolean
        Return SetCheckCompatibility(workbook, False)
    End Function

    ''' <summary>
    ''' Returns True only when reading the property back gives the requested value. Versions
    ''' below 12, or an error while setting it, give False.
    ''' </summary>
    Public Shared Function SetCheckCompatibility(workbook As excel.Workbook, Optional checkCompatibility As Boolean = True) As Boolean
        With workbook
            If .Application.Version >= 12 Then
                Try
                    .CheckCompatibility = checkCompatibility
                    Return .CheckCompatibility = checkCompatibility
                Catch ex As Exception
                End Try
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' Extra sheets are deleted from the end. For example, 3 sheets with a target of 5 adds 2.
    ''' </summary>
    Public Shared Sub SetWorksheetCount(workbook As excel.Workbook, targetWorksheetCount As Integer)
        With workbook.Worksheets
            If targetWorksheetCount < .Count Then
                For index As Integer = .Count To targetWorksheetCount + 1 Step -1
                    CType(.Item(index), excel.Worksheet).Delete()
                Next
            ElseIf targetWorksheetCount > .Count Then
                .Add(Count:=targetWorksheetCount - .Count)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Max throws on an empty sequence, so rowList must hold at least one row when maxColumns
    ''' is not given.
    ''' </summary>
    Private Shared Function GetMaxColumns(rowList As IEnumerable(Of IEnumerable(Of String))) As Integer
        Return rowList.
            Select(Function(item) item.Count()).
            Max()
    End Function

    Private Shared Function GetMaxColumns(rowList As IEnumerable(Of String())) As Integer
        Return rowList.
            Select(Function(item) item.Count()).
            Max()
    End Function

    ''' <summary>
    ''' Creates a 2-dimensional array from a list of arrays of strings.
    ''' </summary>
    ''' <param name="rowList">The list to add.  Each string() in the list will become a row that contains a string in each column.</param>
    ''' <param name="maxColumns">The maximum number of strings to add from a string() in rowList.  Use this as a safety check.
    ''' This is also the value for the upper bound of the second dimension in the returned array.</param>
    ''' <returns>A 2-dimensional string array</returns>
    ''' <remarks></remarks>
    Public Shared Function ToArray2D(rowList As List(Of List(Of String)), Optional maxColumns As Integer = 0) As String(,)
        With rowList
            ' Any maxColumns of 0 or less means the widest row decides the width.
            If (maxColumns <= 0) Then
                maxColumns = GetMaxColumns(rowList)
            End If
            ' Every row must have no more than maxColumns items, or the copy below goes out of
            ' bounds.
            Dim items(.Count - 1, maxColumns - 1) As String
            For index1 As Integer = 0 To .Count - 1
                Dim row As String() = .Item(index1).ToArray()
                For index2 As Integer = 0 To row.Count - 1
                    items(index1, index2) = row(index2)
                Next
            Next
            Return items
        End With
    End Function

    ''' <summary>
    ''' Creates a 2-dimensional array from a list of arrays of strings.
    ''' </summary>
    ''' <param name="rowList">The list to add.  Each string() in the list will become a row that contains a string in each column.</param>
    ''' <param name="maxColumns">The maximum number of strings to add from a string() in rowList.  Use this as a safety check.
    ''' This is also the value for the upper bound of the second dimension in the returned array.</param>
    ''' <returns>A 2-dimensional string array</returns>
    ''' <remarks></remarks>
    Public Shared Function ToArray2D(rowList As List(Of String()), Optional maxColumns As Integer = 0) As String(,)
        With rowList
            If (maxColumns <= 0) Then
                maxColumns = GetMaxColumns(rowList)
            End If
            ' Every row must have no more than maxColumns items, or the copy below goes out of
            ' bounds.
            Dim items(.Count - 1, maxColumns - 1) As String
            For index1 As Integer = 0 To .Count - 1
                Dim row As String() = .Item(index1)
                For index2 As Integer = 0 To row.Count - 1
                    items(index1, index2) = row(index2)
                Next
            Next
            Return items
        End With
    End Function

    ''' <summary>
    ''' Tries to get a list of columns (List(Of Object())) from the worksheet. 
    ''' </summary>
    ''' <param name="worksheet">The worksheet.</param>
    ''' <returns>A new list of columns, or an empty list if failure.</returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetColumns(worksheet As excel.Worksheet) As List(Of List(Of Object))
        Dim returnColumns As New List(Of List(Of Object))
        Dim data(,) As Object = Nothing
        If TryGetData(worksheet, data) Then
            ' Get the number of columns to collect.
            For columnIndex As Integer = data.GetLowerBound(1) To data.GetUpperBound(1)
                Dim column As New List(Of Object)
                With column
                    ' Collect every cell in the column.
                    For rowIndex As Integer = data.GetLowerBound(0) To data.GetUpperBound(0)
                        .Add(data(rowIndex, columnIndex))
                    Next
                End With
                returnColumns.Add(column)
            Next
        End If
        Return returnColumns
    End Function

    ''' <summary>
    ''' Tries to get the worksheet's data.
    ''' </summary>
    ''' <param name="worksheet">The worksheet.</param>
    ''' <param name="returnRowColumnArray">Will contain the data, or Nothing if failure.</param>
    ''' <returns>True if successful or False if failed.</returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetData(worksheet As excel.Worksheet, ByRef returnRowColumnArray As Object(,)) As Boolean
        returnRowColumnArray = Nothing

        Dim firstRow As Integer = FirstDataRow(worksheet)
        ' FirstDataRow() returns 0 if the worksheet is empty.
        If firstRow = 0 Then Return False

        ' Data in B3:D10 gives firstRow 3, firstColumn 2, rowCount 10 - 3 + 1 = 8 and
        ' columnCount 4 - 2 + 1 = 3. The rectangle can hold empty cells, but every column in
        ' it holds at least one value.
        Dim firstColumn As Integer = FirstDataColumn(worksheet)
        ' Determine the number of rows and columns that contain data.
        Dim rowCount As Integer = LastRow(worksheet) - firstRow + 1
        Dim columnCount As Integer = LastColumn(worksheet) - firstColumn + 1

        ' Get the data.
        ' Create a rectangular range that covers all of the rows and columns containing the relevant data. 
        ' The rectangular range may contain some empty cells.
        ' However, every column in the range will contain at least one cell with data.
        Dim rangeValue As Object = ExcelUtilities.GetRectangularRange(worksheet, firstRow, firstColumn, rowCount, columnCount).Value
        If TypeOf rangeValue Is Object(,) OrElse rangeValue Is Nothing Then
            returnRowColumnArray = DirectCast(rangeValue, Object(,))
        Else
            ' A single cell gives a scalar, so it is wrapped in a 1-based 1-by-1 array.
            returnRowColumnArray = DirectCast(Array.CreateInstance(GetType(Object), New Integer() {1, 1}, New Integer() {1, 1}), Object(,))
            returnRowColumnArray(1, 1) = rangeValue
        End If

        Return Not returnRowColumnArray Is Nothing
    End Function

    ''' <summary>
    ''' Tries to get a list of rows (List(Of Object())) from the worksheet. 
    ''' </summary>
    ''' <param name="worksheet">The worksheet.</param>
    ''' <returns>A new list of rows, or an empty list if failure.</returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetRows(worksheet As excel.Worksheet, Optional skipHeaderRowCount As Integer = 0) As List(Of Object())
        Dim returnRows As New List(Of Object())
        Dim data(,) As Object = Nothing
        If TryGetData(worksheet, data) Then
            ' Get the number of rows to collect.
            For rowIndex As Integer = data.GetLowerBound(0) + skipHeaderRowCount To data.GetUpperBound(0)
                Dim row As New List(Of Object)
                With row
                    ' Collect every cell in the row.
                    For columnIndex As Integer = data.GetLowerBound(1) To data.GetUpperBound(1)
                        .Add(data(rowIndex, columnIndex))
                    Next
                End With
                returnRows.Add(row.ToArray())
            Next
        End If
        Return returnRows
    End Function

    Public Shared Function TryGetFullName(workbook As excel.Workbook, ByRef returnFullName As String) As Boolean
        returnFullName = String.Empty

        Try
            returnFullName = workbook.FullName
            Return True
        Catch exception As COMException
            Return False
        End Try
    End Function

    Public Shared Function TryGetInteriorColor(range As excel.Range, ByRef returnColor As Color) As Boolean
        Try
            ' If the colour value cannot be converted to an Integer, the catch returns False
            ' and returnColor is left unchanged.
            Dim ole As Integer = range.Interior.Color
            returnColor = ColorTranslator.FromOle(ole)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function TryGetInteriorColor(worksheet As excel.Worksheet, rowIndex As Integer, columnIndex As Integer, ByRef returnColor As Color) As Boolean
        Return TryGetInteriorColor(worksheet.Cells(rowIndex, columnIndex), returnColor)
    End Function

#End Region

#Region " Worksheets "

    Public Shared Function GetWorksheetNames(workBook As excel.Workbook) As List(Of String)
        Dim returnList As New List(Of String)

        With returnList
            For Each selectedSheet As excel.Worksheet In workBook.Worksheets
                .Add(selectedSheet.Name)
            Next
        End With

        Return returnList
    End Function

    Public Shared Function TryRenameWorksheet(worksheet As excel.Worksheet, newName As String) As Boolean
        'Initialize
        newName = newName.Trim()
        Dim oldName As String = worksheet.Name

        'Rename the worksheet.
        Try
            ' Excel sheet names are limited to 31 characters, so longer names are cut. Invalid
            ' or duplicate names throw and are ignored.
            worksheet.Name = If(newName.Length < 32, newName, newName.Substring(0, 31))
        Catch ex As Exception
        End Try

        'Compare to the old name
        Return worksheet.Name <> oldName
    End Function

    Public Shared Function TryGetWorksheet(workBook As excel.Workbook, workSheetName As String, ByRef returnWorksheet As excel.Worksheet) As Boolean
        'Initialize
        returnWorksheet = Nothing

        'Find workSheet by workSheetName
        Try
            ' Item throws when no sheet has that name, which leaves returnWorksheet as
            ' Nothing.
            returnWorksheet = DirectCast(workBook.Worksheets.Item(workSheetName), excel.Worksheet)
        Catch ex As Exception
        End Try

        Return Not (returnWorksheet Is Nothing)
    End Function

#End Region

#Region " Files "

    ''' <summary>
    ''' The flag is not reset on entry, so a caller passing True goes straight to the
    ''' line-by-line paste after the clipboard attempt. The result is True even when that
    ''' fallback was used.
    ''' </summary>
    Public Shared Function TryPasteFile(path As String, startCell As excel.Range, Optional ByRef returnPasteSpecialFromClipboardFailure As Boolean = False) As Boolean

        Try
            Using reader As New StreamReader(path)
                With reader
                    Try
                        ' The whole file is placed on the clipboard as text and pasted from
                        ' startCell. This replaces whatever the clipboard held.
                        Clipboard.SetText(.ReadToEnd())
                        If Clipboard.ContainsText() Then startCell.PasteSpecial(excel.XlPasteType.xlPasteAll)
                    Catch ex As Exception
                        returnPasteSpecialFromClipboardFailure = True
                    End Try
                    .Close()
                End With
            End Using
            If returnPasteSpecialFromClipboardFailure Then
                Dim rows As List(Of String) = FileUtilities.ReadFile(path)
                PasteList(startCell, rows)
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

#End Region

#Region " Reports "

    Public Shared Function CreateReport(worksheetName As String, grid As DataGridView, _
                                        Optional workBookManager As ExcelWorkBookManager = Nothing, _
                                        Optional boldTotalsRowCount As Integer = 0, _
                                        Optional convertDataToString As Boolean = False) As ExcelWorkBookManager
        Dim columnHeaders As String() = Nothing
        Dim source(,) As Object = FormControlUtilities.ToArray(grid, columnHeaders, convertDataToString)
        ' An empty grid returns Nothing before any workbook is created.
        If source.Length = 0 Then Return Nothing

        Dim workbook As excel.Workbook = Nothing
        If workBookManager Is Nothing Then
            If Not ExcelApplicationManagerProvider.ExcelApplicationManager.TryGetNewWorkbook(workbook, 1) Then
                Return Nothing
            End If
            workBookManager = New ExcelWorkBookManager(workbook)
        End If

        Dim worksheet As excel.Worksheet = Nothing
        ' Data goes in from row 2 before the headers are written. SetColumnHeaders then
        ' auto-fits whole columns, so widths cover both headers and data.
        If workBookManager.TryGetNewWorksheet(worksheet, worksheetName, ExcelWorkBookManager.NewWorksheetPosition.InsertAtBeginning) Then
            PasteRowColumnArray(GetCell(worksheet, 2, 1), source, True, False)
            SetColumnHeaders(worksheet, columnHeaders)
            Dim frozenColumnCount As Integer = (From item As DataGridViewColumn In grid.Columns Where item.Frozen).Count()
            ' This freeze replaces the A2 freeze set by SetColumnHeaders. It keeps the header
            ' row and the grid's frozen columns visible.
            FreezeSheet(worksheet, 2, frozenColumnCount + 1)
            If boldTotalsRowCount > 0 Then
                Dim topRowIndex As Integer = source.GetLength(0) - boldTotalsRowCount + 2
                Dim columnCount As Integer = source.GetUpperBound(1) + 1
                CType(worksheet.Cells(topRowIndex, 1), excel.Range).Resize(boldTotalsRowCount, columnCount).Font.Bold = True
            End If
        End If

        ' The manager is returned even when no worksheet could be added.
        Return workBookManager
    End Function

    Public Shared Function TryCreateReport(worksheetName As String, grid As DataGridView, _
                                        Optional ByRef workBookManager As ExcelWorkBookManager = Nothing, _
                                        Optional boldTotalsRowCount As Integer = 0, _
                                        Optional convertDataToString As Boolean = False) As Boolean

        Dim returnWorkBookManager As ExcelWorkBookManager = CreateReport(worksheetName, grid, workBookManager, boldTotalsRowCount, convertDataToString)

        If returnWorkBookManager IsNot Nothing Then
            ' The ByRef manager is only filled in when the caller passed Nothing, so a
            ' caller's own manager is never replaced.
            If workBookManager Is Nothing Then workBookManager = returnWorkBookManager
            Return True
        End If
        Return False
    End Function

#End Region

#Region " Windows "

    ''' <summary>
    ''' FreezePanes acts on the active window, so the sheet and cell are activated first. This
    ''' changes the active sheet and selection as a side effect.
    ''' </summary>
    Public Shared Sub FreezeSheet(atCell As excel.Range)
        With atCell.Application
            Dim screenUpdating As Boolean = .ScreenUpdating
            ' Screen updating is turned on for the freeze and put back afterwards.
            .ScreenUpdating = True

            atCell.Worksheet.Activate()

            'Unfreeze the current sheet (if any).
            .ActiveWindow.FreezePanes = False

            atCell.Activate()

            'Freeze the sheet.
            .ActiveWindow.FreezePanes = True

            .ActiveWindow.ScrollColumn = atCell.Column

            .ScreenUpdating = screenUpdating
        End With
    End Sub

    Public Shared Sub FreezeSheet(worksheet As excel.Worksheet, rowIndex As Integer, Optional columnIndex As Integer = 1)
        FreezeSheet(worksheet.Cells(rowIndex, columnIndex))
    End Sub

    Public Shared Sub SetScrollColumn(atCell As excel.Range)
        With atCell.Application
            Dim screenUpdating As Boolean = .ScreenUpdating
            .ScreenUpdating = True

            atCell.Worksheet.Activate()
            atCell.Activate()

            'Set the scroll column so that only the relevant data is viewed.
            .ActiveWindow.ScrollColumn = atCell.Column

            .ScreenUpdating = screenUpdating
        End With
    End Sub

    Public Shared Sub SetScrollColumn(worksheet As excel.Worksheet, columnIndex As Integer)
        SetScrollColumn(GetCell(worksheet, 1, columnIndex))
    End Sub

#End Region

#End Region

End Class
