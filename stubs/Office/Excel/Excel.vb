' Stand-in for Excel and its interop assembly (Microsoft.Office.Interop.Excel); not Excel itself.
' CreateObject("Excel.Application") makes the Application below through its ProgId. Workbooks,
' worksheets, ranges and cells are kept in memory; formatting calls are kept as values on the
' worksheet; SaveAs/Save write the cells to the file named and Workbooks.Open reads that file back.
' Only the members that ProgramAnnex and Post Test Automation call are here.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlCalculation
        xlCalculationAutomatic = -4105
        xlCalculationManual = -4135
    End Enum
    Public Enum XlWindowState
        xlMaximized = -4137
        xlMinimized = -4140
        xlNormal = -4143
    End Enum
    Public Enum XlSaveAction
        xlSaveChanges = 1
        xlDoNotSaveChanges = 2
    End Enum
    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
        xlShared = 2
        xlExclusive = 3
    End Enum
    Public Enum XlFileFormat
        xlExcel7 = 39
        xlExcel8 = 56
        xlOpenXMLWorkbook = 51
        xlWorkbookDefault = 51
    End Enum
    Public Enum XlLineStyle
        xlContinuous = 1
        xlLineStyleNone = -4142
    End Enum
    Public Enum XlBordersIndex
        xlDiagonalDown = 5
        xlDiagonalUp = 6
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
        xlInsideVertical = 11
        xlInsideHorizontal = 12
    End Enum
    Public Enum XlBorderWeight
        xlHairline = 1
        xlThin = 2
        xlMedium = -4138
        xlThick = 4
    End Enum
    Public Enum XlDirection
        xlDown = -4121
        xlToLeft = -4159
        xlToRight = -4161
        xlUp = -4162
    End Enum
    Public Enum XlSearchOrder
        xlByRows = 1
        xlByColumns = 2
    End Enum
    Public Enum XlSearchDirection
        xlNext = 1
        xlPrevious = 2
    End Enum
    Public Enum XlLookAt
        xlWhole = 1
        xlPart = 2
    End Enum
    Public Enum XlPasteType
        xlPasteAll = -4104
        xlPasteValues = -4163
    End Enum
    Public Enum XlHAlign
        xlHAlignGeneral = 1
        xlHAlignCenter = -4108
        xlHAlignLeft = -4131
        xlHAlignRight = -4152
    End Enum
    Public Enum XlVAlign
        xlVAlignBottom = -4107
        xlVAlignCenter = -4108
        xlVAlignTop = -4160
    End Enum
    Public Enum XlSortOrder
        xlAscending = 1
        xlDescending = 2
    End Enum
    Public Enum XlYesNoGuess
        xlGuess = 0
        xlYes = 1
        xlNo = 2
    End Enum
    Public Enum XlSortOrientation
        xlSortColumns = 1
        xlSortRows = 2
    End Enum
    Public Enum XlSortMethod
        xlPinYin = 1
        xlStroke = 2
    End Enum
    Public Enum XlSortDataOption
        xlSortNormal = 0
        xlSortTextAsNumbers = 1
    End Enum
    Public Enum XlInsertShiftDirection
        xlShiftDown = -4121
        xlShiftToRight = -4161
    End Enum

    ''' <summary>The application: its workbooks, the active window and the application settings.</summary>
    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Private workbookCounter As Integer
        Friend activeWorkbookValue As Workbook

        Public ReadOnly Property Workbooks As New Workbooks(Me)
        ''' <summary>
        ''' One Window object is shared by all workbooks and exists even when none is open, whereas
        ''' Excel's ActiveWindow is Nothing while no window is open.
        ''' </summary>
        Public ReadOnly Property ActiveWindow As New Window
        Public Property Visible As Boolean
        Public Property WindowState As XlWindowState = XlWindowState.xlNormal
        Public Property ScreenUpdating As Boolean = True
        Public Property Calculation As XlCalculation = XlCalculation.xlCalculationAutomatic
        Public Property DisplayStatusBar As Boolean = True
        Public Property EnableEvents As Boolean = True
        Public Property IgnoreRemoteRequests As Boolean
        Public Property DisplayAlerts As Boolean = True
        ''' <summary>
        ''' A fixed printer name in this stub; Excel reports the printer currently chosen on the
        ''' machine.
        ''' </summary>
        Public Property ActivePrinter As String = "Printer on Ne00:"
        ''' <summary>
        ''' Always 16.0 here, whatever is installed; Excel gives its own version number.
        ''' </summary>
        Public ReadOnly Property Version As String = "16.0"
        ''' <summary>
        ''' Always 0 in this stub, where Excel gives the handle of its main window.
        ''' </summary>
        Public ReadOnly Property Hwnd As Integer = 0
        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return activeWorkbookValue
            End Get
        End Property
        Public ReadOnly Property ActiveSheet As Object
            Get
                Return activeWorkbookValue?.ActiveSheet
            End Get
        End Property
        Friend Function NextWorkbookName() As String
            workbookCounter += 1
            Return "Book" & workbookCounter
        End Function
        ''' <summary>
        ''' Closes every workbook unsaved, raising BeforeClose for each while events are enabled;
        ''' Excel asks about unsaved workbooks while DisplayAlerts is True and then shuts down.
        ''' </summary>
        Public Sub Quit()
            For Each book As Workbook In Workbooks.ToList()
                book.Close(XlSaveAction.xlDoNotSaveChanges)
            Next
        End Sub
    End Class

    Public Class Window
        Public Property FreezePanes As Boolean
        Public Property ScrollColumn As Integer = 1
        Public Property ScrollRow As Integer = 1
    End Class

    Public Class Workbooks
        Implements IEnumerable
        Private ReadOnly owner As Application
        Private ReadOnly items As New List(Of Workbook)
        Friend Sub New(application As Application)
            owner = application
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Object) As Workbook
            Get
                ' An unknown name makes First throw InvalidOperationException and a position out
                ' of range throws ArgumentOutOfRangeException, where Excel throws a COMException
                ' for a bad index.
                If TypeOf index Is String Then
                    Return items.First(Function(book) String.Equals(book.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                End If
                Return items(CInt(index) - 1)
            End Get
        End Property
        Friend Function ToList() As List(Of Workbook)
            Return New List(Of Workbook)(items)
        End Function
        Friend Sub Remove(book As Workbook)
            items.Remove(book)
            If owner.activeWorkbookValue Is book Then owner.activeWorkbookValue = items.LastOrDefault()
        End Sub
        ''' <summary>A new workbook with one worksheet, made the active one.</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            ' Template is ignored, so the new workbook always gets one blank worksheet, where
            ' Excel opens the template file named or makes a workbook holding one sheet of the
            ' type given.
            Dim book As New Workbook(owner, owner.NextWorkbookName())
            book.Worksheets.Add()
            items.Add(book)
            owner.activeWorkbookValue = book
            Return book
        End Function
        ''' <summary>Opens a file written by Workbook.SaveAs/Save: one "sheet" line per worksheet, then its cells.</summary>
        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Workbook
            ' Reads only the tab-separated text that SaveAs writes, not real workbook files;
            ' UpdateLinks and ReadOnly are ignored, so a later Save writes back to the file even
            ' when it was opened read-only.
            If Not File.Exists(Filename) Then Throw New COMException("'" & Filename & "' could not be found.")
            Dim book As New Workbook(owner, Path.GetFileName(Filename)) With {.fullNameValue = Path.GetFullPath(Filename)}
            Dim sheet As Worksheet = Nothing
            For Each line As String In File.ReadAllLines(Filename)
                Dim fields() As String = line.Split(ControlChars.Tab)
                If fields(0) = "sheet" Then
                    sheet = book.Worksheets.Add(After:=If(book.Worksheets.Count > 0, book.Worksheets(book.Worksheets.Count), Nothing))
                    sheet.Name = Workbook.Unescape(fields(1))
                ElseIf fields.Length = 3 AndAlso sheet IsNot Nothing Then
                    sheet.SetCell(CInt(fields(0)), CInt(fields(1)), Workbook.ReadValue(fields(2)))
                ElseIf fields(0) <> "workbook" Then
                    Throw New COMException("'" & Filename & "' is not a workbook file.")
                End If
            Next
            If book.Worksheets.Count = 0 Then book.Worksheets.Add()
            book.Worksheets(1).Activate()
            book.Saved = True
            items.Add(book)
            owner.activeWorkbookValue = book
            Return book
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return ToList().GetEnumerator()
        End Function
    End Class

    Public Delegate Sub WorkbookEvents_BeforeCloseEventHandler(ByRef Cancel As Boolean)

    Public Class Workbook
        Private applicationValue As Application
        Private nameValue As String
        Friend fullNameValue As String
        Friend activeSheetValue As Worksheet
        Friend sheetCounter As Integer

        Public Event BeforeClose As WorkbookEvents_BeforeCloseEventHandler

        Friend Sub New(application As Application, name As String)
            applicationValue = application
            nameValue = name
            Worksheets = New Sheets(Me)
        End Sub
        ''' <summary>Nothing once the workbook is closed.</summary>
        Public ReadOnly Property Application As Application
            Get
                Return applicationValue
            End Get
        End Property
        Public ReadOnly Property Worksheets As Sheets
        Public ReadOnly Property Sheets As Sheets
            Get
                Return Worksheets
            End Get
        End Property
        Public ReadOnly Property Name As String
            Get
                Return nameValue
            End Get
        End Property
        Public ReadOnly Property FullName As String
            Get
                Return If(fullNameValue, nameValue)
            End Get
        End Property
        Public ReadOnly Property ActiveSheet As Object
            Get
                Return activeSheetValue
            End Get
        End Property
        Public Property CheckCompatibility As Boolean = True
        Public Property Saved As Boolean

        Public Sub Activate()
            CheckOpen()
            applicationValue.activeWorkbookValue = Me
        End Sub

        ''' <summary>BeforeClose is raised first, while events are enabled; a handler can cancel the close.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
            CheckOpen()
            If applicationValue.EnableEvents Then
                Dim cancel As Boolean = False
                RaiseEvent BeforeClose(cancel)
                If cancel Then Return
            End If
            ' With SaveChanges omitted the workbook is closed without saving and without a prompt;
            ' Excel asks the user when there are unsaved changes and DisplayAlerts is True.
            If SaveChanges IsNot Nothing AndAlso SaveChanges IsNot Type.Missing AndAlso CInt(SaveChanges) = XlSaveAction.xlSaveChanges Then
                If Filename IsNot Nothing AndAlso Filename IsNot Type.Missing Then SaveAs(CStr(Filename)) Else Save()
            End If
            applicationValue.Workbooks.Remove(Me)
            applicationValue = Nothing
        End Sub

        ''' <summary>Writes to the file last saved to, or to a new file of the workbook's name in the current folder.</summary>
        Public Sub Save()
            SaveAs(If(fullNameValue, Path.GetFullPath(nameValue & ".xlsx")))
        End Sub

        Public Sub SaveAs(Optional Filename As Object = Nothing, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing,
                          Optional WriteResPassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing,
                          Optional CreateBackup As Object = Nothing, Optional AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange,
                          Optional ConflictResolution As Object = Nothing, Optional AddToMru As Object = Nothing)
            CheckOpen()
            Dim target As String = Path.GetFullPath(CStr(Filename))
            ' FileFormat, the passwords, AccessMode and the other options are ignored; the file is
            ' always this stub's own text layout, whatever its extension.
            Dim lines As New List(Of String) From {"workbook" & ControlChars.Tab & "1"}
            For Each sheet As Worksheet In Worksheets
                lines.Add("sheet" & ControlChars.Tab & Escape(sheet.Name))
                For Each cell In sheet.cellValues.OrderBy(Function(entry) entry.Key)
                    Dim row As Integer = CInt(cell.Key \ Worksheet.ColumnLimit)
                    Dim column As Integer = CInt(cell.Key Mod Worksheet.ColumnLimit)
                    lines.Add(row & ControlChars.Tab & column & ControlChars.Tab & WriteValue(cell.Value))
                Next
            Next
            ' An existing file is overwritten without asking, where Excel asks first while
            ' DisplayAlerts is True.
            File.WriteAllLines(target, lines)
            fullNameValue = target
            nameValue = Path.GetFileName(target)
            Saved = True
        End Sub

        Friend Sub CheckOpen()
            If applicationValue Is Nothing Then Throw New COMException("The workbook is closed.")
        End Sub

        Friend Shared Function Escape(text As String) As String
            Return text.Replace("\", "\\").Replace(ControlChars.Tab, "\t").Replace(ControlChars.Cr, "\r").Replace(ControlChars.Lf, "\n")
        End Function
        Friend Shared Function Unescape(text As String) As String
            Dim result As New Text.StringBuilder
            Dim i As Integer = 0
            While i < text.Length
                If text(i) = "\"c AndAlso i + 1 < text.Length Then
                    i += 1
                    result.Append(If(text(i) = "t"c, ControlChars.Tab, If(text(i) = "r"c, ControlChars.Cr, If(text(i) = "n"c, ControlChars.Lf, text(i)))))
                Else
                    result.Append(text(i))
                End If
                i += 1
            End While
            Return result.ToString()
        End Function
        ''' <summary>A number is written as "n:" and its invariant text, anything else as "s:" and its text.</summary>
        Private Shared Function WriteValue(value As Object) As String
            If TypeOf value Is Double OrElse TypeOf value Is Integer OrElse TypeOf value Is Long OrElse TypeOf value Is Single OrElse TypeOf value Is Decimal Then
                Return "n:" & Convert.ToDouble(value).ToString("R", Globalization.CultureInfo.InvariantCulture)
            End If
            Return "s:" & Escape(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
        End Function
        Friend Shared Function ReadValue(text As String) As Object
            If text.StartsWith("n:") Then Return Double.Parse(text.Substring(2), Globalization.CultureInfo.InvariantCulture)
            Return Unescape(text.Substring(2))
        End Function
    End Class

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly owner As Workbook
        Friend ReadOnly items As New List(Of Worksheet)
        Friend Sub New(workbook As Workbook)
            owner = workbook
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Public ReadOnly Property Parent As Workbook
            Get
                Return owner
            End Get
        End Property
        ''' <summary>By position (from 1) or by name; an unknown name or position throws.</summary>
        Default Public ReadOnly Property Item(index As Object) As Object
            Get
                If TypeOf index Is String Then
                    Dim found As Worksheet = items.FirstOrDefault(Function(sheet) String.Equals(sheet.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                    If found Is Nothing Then Throw New COMException("Invalid index.")
                    Return found
                End If
                Dim position As Integer = CInt(index)
                If position < 1 OrElse position > items.Count Then Throw New COMException("Invalid index.")
                Return items(position - 1)
            End Get
        End Property
        ''' <summary>Count new worksheets before Before, after After, or before the active sheet; the last one made is active and returned.</summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Object
            ' Type is ignored, so only worksheets are ever added; Excel can also add chart sheets
            ' and other sheets of the type given.
            Dim howMany As Integer = If(Count Is Nothing OrElse Count Is System.Type.Missing, 1, CInt(Count))
            Dim position As Integer
            If TypeOf After Is Worksheet Then
                position = items.IndexOf(DirectCast(After, Worksheet)) + 1
            ElseIf TypeOf Before Is Worksheet Then
                position = items.IndexOf(DirectCast(Before, Worksheet))
            ElseIf owner.activeSheetValue IsNot Nothing Then
                position = items.IndexOf(owner.activeSheetValue)
            Else
                position = items.Count
            End If
            Dim sheet As Worksheet = Nothing
            For i As Integer = 1 To howMany
                owner.sheetCounter += 1
                Dim name As String = "Sheet" & owner.sheetCounter
                While items.Any(Function(other) String.Equals(other.Name, name, StringComparison.OrdinalIgnoreCase))
                    owner.sheetCounter += 1
                    name = "Sheet" & owner.sheetCounter
                End While
                sheet = New Worksheet(owner, name)
                items.Insert(position, sheet)
                position += 1
            Next
            owner.activeSheetValue = sheet
            owner.Saved = False
            Return sheet
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New List(Of Worksheet)(items).GetEnumerator()
        End Function
    End Class

    Public Interface _Worksheet
        Sub Activate()
    End Interface

    Public Class Tab
        ''' <summary>False while no colour is set, as Excel answers.</summary>
        Public Property Color As Object = False
    End Class

    ''' <summary>One format call kept as a value: the cells it applies to, its name and the value set.</summary>
    Public Class FormatEntry
        Public Property FirstRow As Integer
        Public Property FirstColumn As Integer
        Public Property LastRow As Integer
        Public Property LastColumn As Integer
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class Worksheet
        Implements _Worksheet
        Friend Const RowLimit As Integer = 1048576
        Friend Const ColumnLimit As Integer = 16384 + 1
        Private ReadOnly owner As Workbook
        Private nameValue As String
        ''' <summary>Cell values by row * ColumnLimit + column.</summary>
        Friend ReadOnly cellValues As New Dictionary(Of Long, Object)
        ''' <summary>The formatting calls made on this sheet, in order.</summary>
        Public ReadOnly Property Formats As New List(Of FormatEntry)
        Public ReadOnly Property Tab As New Tab

        Friend Sub New(workbook As Workbook, name As String)
            owner = workbook
            nameValue = name
        End Sub
        Public ReadOnly Property Application As Application
            Get
                Return owner.Application
            End Get
        End Property
        Public ReadOnly Property Parent As Workbook
            Get
                Return owner
            End Get
        End Property
        ''' <summary>Up to 31 characters, unique in the workbook, none of : \ / ? * [ ].</summary>
        Public Property Name As String
            Get
                Return nameValue
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) OrElse value.Length > 31 OrElse value.IndexOfAny(":\/?*[]".ToCharArray()) >= 0 OrElse
                    owner.Worksheets.items.Any(Function(other) other IsNot Me AndAlso String.Equals(other.Name, value, StringComparison.OrdinalIgnoreCase)) Then
                    Throw New COMException("That name is not valid for a worksheet.")
                End If
                nameValue = value
            End Set
        End Property
        Public ReadOnly Property Index As Integer
            Get
                Return owner.Worksheets.items.IndexOf(Me) + 1
            End Get
        End Property
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, RowLimit, ColumnLimit - 1)
            End Get
        End Property
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, RowLimit, ColumnLimit - 1, RangeKind.Columns)
            End Get
        End Property
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, RowLimit, ColumnLimit - 1, RangeKind.Rows)
            End Get
        End Property
        ''' <summary>An address such as "A1", "B2:C5" or "A:C", or two corner cells.</summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim first As Range = If(TypeOf Cell1 Is Range, DirectCast(Cell1, Range), ParseAddress(CStr(Cell1)))
                If Cell2 Is Nothing OrElse Cell2 Is Type.Missing Then Return first
                Dim second As Range = If(TypeOf Cell2 Is Range, DirectCast(Cell2, Range), ParseAddress(CStr(Cell2)))
                Return New Range(Me, Math.Min(first.Row, second.Row), Math.Min(first.Column, second.Column),
                                 Math.Max(first.LastRow, second.LastRow), Math.Max(first.LastColumn, second.LastColumn))
            End Get
        End Property
        Private Function ParseAddress(address As String) As Range
            Dim parts() As String = address.Replace("$", "").ToUpperInvariant().Split(":"c)
            Dim corners = parts.Select(Function(part) ParseCell(part)).ToList()
            Dim last = corners.Last()
            Dim firstRow As Integer = If(corners(0).Item1 = 0, 1, corners(0).Item1)
            Dim firstColumn As Integer = If(corners(0).Item2 = 0, 1, corners(0).Item2)
            Dim lastRow As Integer = If(last.Item1 = 0, RowLimit, last.Item1)
            Dim lastColumn As Integer = If(last.Item2 = 0, ColumnLimit - 1, last.Item2)
            Return New Range(Me, firstRow, firstColumn, lastRow, lastColumn)
        End Function
        Private Shared Function ParseCell(text As String) As Tuple(Of Integer, Integer)
            Dim column As Integer = 0
            Dim i As Integer = 0
            While i < text.Length AndAlso Char.IsLetter(text(i))
                column = column * 26 + (AscW(text(i)) - 64)
                i += 1
            End While
            Dim row As Integer = If(i < text.Length, Integer.Parse(text.Substring(i)), 0)
            If column = 0 AndAlso row = 0 Then Throw New COMException("Invalid address: " & text)
            Return Tuple.Create(row, column)
        End Function

        Public Sub Activate() Implements _Worksheet.Activate
            owner.CheckOpen()
            owner.activeSheetValue = Me
            owner.Activate()
        End Sub
        ''' <summary>The last worksheet of a workbook cannot be deleted.</summary>
        Public Sub Delete()
            If owner.Worksheets.Count = 1 Then Throw New COMException("A workbook must contain at least one visible worksheet.")
            ' No confirmation is asked for, where Excel asks before deleting a sheet while
            ' DisplayAlerts is True.
            owner.Worksheets.items.Remove(Me)
            If owner.activeSheetValue Is Me Then owner.activeSheetValue = owner.Worksheets.items(0)
        End Sub
        Public Sub Move(Optional Before As Object = Nothing, Optional After As Object = Nothing)
            Dim list As List(Of Worksheet) = owner.Worksheets.items
            ' A sheet moved before or after itself stays where it is.
            If Before Is Me OrElse After Is Me Then Return
            list.Remove(Me)
            If TypeOf Before Is Worksheet Then
                list.Insert(list.IndexOf(DirectCast(Before, Worksheet)), Me)
            ElseIf TypeOf After Is Worksheet Then
                list.Insert(list.IndexOf(DirectCast(After, Worksheet)) + 1, Me)
            Else
                ' With neither Before nor After the sheet goes to the end of its own workbook;
                ' Excel instead moves it into a new workbook.
                list.Add(Me)
            End If
        End Sub

        Friend Function GetCell(row As Integer, column As Integer) As Object
            Dim value As Object = Nothing
            cellValues.TryGetValue(CLng(row) * ColumnLimit + column, value)
            Return value
        End Function
        Friend Sub SetCell(row As Integer, column As Integer, value As Object)
            Dim key As Long = CLng(row) * ColumnLimit + column
            If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value).Length = 0) Then
                cellValues.Remove(key)
            Else
                cellValues(key) = value
            End If
            owner.Saved = False
        End Sub
        Friend Function CellsIn(range As Range) As IEnumerable(Of KeyValuePair(Of Long, Object))
            Return cellValues.Where(Function(cell)
                                   Dim row As Long = cell.Key \ ColumnLimit
                                   Dim column As Long = cell.Key Mod ColumnLimit
                                   Return row >= range.Row AndAlso row <= range.LastRow AndAlso column >= range.Column AndAlso column <= range.LastColumn
                               End Function).ToList()
        End Function
        Friend Sub SetFormat(range As Range, name As String, value As Object)
            Formats.Add(New FormatEntry With {.FirstRow = range.Row, .FirstColumn = range.Column, .LastRow = range.LastRow, .LastColumn = range.LastColumn, .Name = name, .Value = value})
        End Sub
        ''' <summary>The value of the last format call of that name that covers the range's first cell.</summary>
        Friend Function GetFormat(range As Range, name As String, defaultValue As Object) As Object
            For i As Integer = Formats.Count - 1 To 0 Step -1
                With Formats(i)
                    If .Name = name AndAlso range.Row >= .FirstRow AndAlso range.Row <= .LastRow AndAlso range.Column >= .FirstColumn AndAlso range.Column <= .LastColumn Then Return .Value
                End With
            Next
            Return defaultValue
        End Function
    End Class

    Public Enum RangeKind
        Cells
        Columns
        Rows
    End Enum

    ''' <summary>A rectangle of cells on a worksheet; Columns and Rows ranges count and index whole columns or rows.</summary>
    Public Class Range
        Implements IEnumerable
        Private ReadOnly sheet As Worksheet
        Private ReadOnly kind As RangeKind
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Friend ReadOnly Property LastRow As Integer
        Friend ReadOnly Property LastColumn As Integer

        Friend Sub New(worksheet As Worksheet, firstRow As Integer, firstColumn As Integer, lastRow As Integer, lastColumn As Integer, Optional kind As RangeKind = RangeKind.Cells)
            If firstRow < 1 OrElse firstColumn < 1 OrElse lastRow > Worksheet.RowLimit OrElse lastColumn >= Worksheet.ColumnLimit OrElse lastRow < firstRow OrElse lastColumn < firstColumn Then
                Throw New COMException("The range is outside the worksheet.")
            End If
            sheet = worksheet
            Row = firstRow
            Column = firstColumn
            Me.LastRow = lastRow
            Me.LastColumn = lastColumn
            Me.kind = kind
        End Sub
        Private ReadOnly Property RowCount As Integer
            Get
                Return LastRow - Row + 1
            End Get
        End Property
        Private ReadOnly Property ColumnCount As Integer
            Get
                Return LastColumn - Column + 1
            End Get
        End Property

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return sheet
            End Get
        End Property
        Public ReadOnly Property Application As Application
            Get
                Return sheet.Application
            End Get
        End Property
        Public ReadOnly Property Address As String
            Get
                Dim first As String = "$" & ColumnName(Column) & "$" & Row
                If RowCount = 1 AndAlso ColumnCount = 1 Then Return first
                Return first & ":$" & ColumnName(LastColumn) & "$" & LastRow
            End Get
        End Property
        Private Shared Function ColumnName(column As Integer) As String
            Dim name As String = String.Empty
            While column > 0
                name = ChrW(65 + (column - 1) Mod 26) & name
                column = (column - 1) \ 26
            End While
            Return name
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Select Case kind
                    Case RangeKind.Columns : Return ColumnCount
                    Case RangeKind.Rows : Return RowCount
                    ' Capped at Integer.MaxValue for large ranges such as all of a sheet's cells,
                    ' where Excel raises an overflow error and offers CountLarge instead.
                    Case Else : Return CInt(Math.Min(CLng(RowCount) * ColumnCount, Integer.MaxValue))
                End Select
            End Get
        End Property
        ''' <summary>Item(row, column) counts from the range's first cell; Item(n) alone is the n-th column or row of a Columns or Rows range, else the n-th cell row by row.</summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Dim r As Integer = CInt(RowIndex)
                If ColumnIndex IsNot Nothing AndAlso ColumnIndex IsNot Type.Missing Then
                    Return New Range(sheet, Row + r - 1, Column + CInt(ColumnIndex) - 1, Row + r - 1, Column + CInt(ColumnIndex) - 1)
                End If
                Select Case kind
                    Case RangeKind.Columns : Return New Range(sheet, Row, Column + r - 1, LastRow, Column + r - 1)
                    Case RangeKind.Rows : Return New Range(sheet, Row + r - 1, Column, Row + r - 1, LastColumn)
                    Case Else
                        Dim offset As Integer = r - 1
                        Return New Range(sheet, Row + offset \ ColumnCount, Column + offset Mod ColumnCount, Row + offset \ ColumnCount, Column + offset Mod ColumnCount)
                End Select
            End Get
        End Property
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(sheet, Row, Column, LastRow, LastColumn)
            End Get
        End Property
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(sheet, Row, Column, LastRow, LastColumn, RangeKind.Columns)
            End Get
        End Property
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(sheet, Row, Column, LastRow, LastColumn, RangeKind.Rows)
            End Get
        End Property
        Public ReadOnly Property Resize(Optional RowSize As Object = Nothing, Optional ColumnSize As Object = Nothing) As Range
            Get
                Dim rows As Integer = If(RowSize Is Nothing OrElse RowSize Is Type.Missing, RowCount, CInt(RowSize))
                Dim columns As Integer = If(ColumnSize Is Nothing OrElse ColumnSize Is Type.Missing, ColumnCount, CInt(ColumnSize))
                Return New Range(sheet, Row, Column, Row + rows - 1, Column + columns - 1)
            End Get
        End Property
        Public ReadOnly Property Offset(Optional RowOffset As Object = Nothing, Optional ColumnOffset As Object = Nothing) As Range
            Get
                Dim r As Integer = If(RowOffset Is Nothing OrElse RowOffset Is Type.Missing, 0, CInt(RowOffset))
                Dim c As Integer = If(ColumnOffset Is Nothing OrElse ColumnOffset Is Type.Missing, 0, CInt(ColumnOffset))
                Return New Range(sheet, Row + r, Column + c, LastRow + r, LastColumn + c)
            End Get
        End Property
        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(sheet, 1, Column, Worksheet.RowLimit, LastColumn, RangeKind.Columns)
            End Get
        End Property
        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(sheet, Row, 1, LastRow, Worksheet.ColumnLimit - 1, RangeKind.Rows)
            End Get
        End Property

        ''' <summary>One cell gives its value; more give a 1-based two-dimensional array. Setting a
        ''' two-dimensional array fills the cells from the first; any other value fills every cell.</summary>
        Public Property Value(Optional RangeValueDataType As Object = Nothing) As Object
            Get
                If RowCount = 1 AndAlso ColumnCount = 1 Then Return sheet.GetCell(Row, Column)
                Dim result As Array = Array.CreateInstance(GetType(Object), {RowCount, ColumnCount}, {1, 1})
                For Each cell In sheet.CellsIn(Me)
                    result.SetValue(cell.Value, CInt(cell.Key \ Worksheet.ColumnLimit) - Row + 1, CInt(cell.Key Mod Worksheet.ColumnLimit) - Column + 1)
                Next
                Return result
            End Get
            Set(newValue As Object)
                Dim values As Array = TryCast(newValue, Array)
                If values IsNot Nothing AndAlso values.Rank = 2 Then
                    Dim rowBase As Integer = values.GetLowerBound(0)
                    Dim columnBase As Integer = values.GetLowerBound(1)
                    For r As Integer = 0 To Math.Min(RowCount, values.GetLength(0)) - 1
                        For c As Integer = 0 To Math.Min(ColumnCount, values.GetLength(1)) - 1
                            sheet.SetCell(Row + r, Column + c, values.GetValue(rowBase + r, columnBase + c))
                        Next
                    Next
                Else
                    ' A one-dimensional array fills every cell with its first element; Excel
                    ' spreads its elements across the columns of each row.
                    If values IsNot Nothing Then newValue = values.GetValue(values.GetLowerBound(0))
                    For Each cell In sheet.CellsIn(Me)
                        sheet.cellValues.Remove(cell.Key)
                    Next
                    ' Fills only ranges of at most a million cells, so a larger range is just
                    ' cleared, where Excel writes the value into all of it.
                    If newValue IsNot Nothing AndAlso CLng(RowCount) * ColumnCount <= 1000000 Then
                        For r As Integer = Row To LastRow
                            For c As Integer = Column To LastColumn
                                sheet.SetCell(r, c, newValue)
                            Next
                        Next
                    End If
                End If
            End Set
        End Property
        Public Property Value2 As Object
            Get
                ' Same as Value here; Excel's Value2 differs by giving dates and currency values
                ' as plain numbers.
                Return Value
            End Get
            Set(newValue As Object)
                Value = newValue
            End Set
        End Property
        Public ReadOnly Property Text As String
            Get
                ' The raw value as text; Excel's Text applies the cell's number format and column
                ' width.
                Return Convert.ToString(sheet.GetCell(Row, Column))
            End Get
        End Property

        Public Property NumberFormat As Object
            Get
                Return sheet.GetFormat(Me, "NumberFormat", "General")
            End Get
            Set(value As Object)
                sheet.SetFormat(Me, "NumberFormat", value)
            End Set
        End Property
        Public Property HorizontalAlignment As Object
            Get
                Return sheet.GetFormat(Me, "HorizontalAlignment", XlHAlign.xlHAlignGeneral)
            End Get
            Set(value As Object)
                sheet.SetFormat(Me, "HorizontalAlignment", value)
            End Set
        End Property
        Public Property VerticalAlignment As Object
            Get
                Return sheet.GetFormat(Me, "VerticalAlignment", XlVAlign.xlVAlignBottom)
            End Get
            Set(value As Object)
                sheet.SetFormat(Me, "VerticalAlignment", value)
            End Set
        End Property
        Public Property ColumnWidth As Object
            Get
                Return sheet.GetFormat(Me, "ColumnWidth", 8.43)
            End Get
            Set(value As Object)
                sheet.SetFormat(Me, "ColumnWidth", value)
            End Set
        End Property
        ''' <summary>Column width set to the longest text in the columns, rows marked as fitted.</summary>
        Public Function AutoFit() As Object
            If kind = RangeKind.Rows Then
                sheet.SetFormat(Me, "AutoFit", True)
            Else
                For c As Integer = Column To LastColumn
                    Dim column As Integer = c
                    Dim widest As Integer = sheet.CellsIn(New Range(sheet, Row, column, LastRow, column)).Select(Function(cell) Convert.ToString(cell.Value).Length).DefaultIfEmpty(0).Max()
                    If widest > 0 Then sheet.SetFormat(New Range(sheet, 1, column, Worksheet.RowLimit, column), "ColumnWidth", CDbl(Math.Min(widest, 255)))
                Next
            End If
            Return True
        End Function
        Public Function ClearFormats() As Object
            ' Drops only format entries lying wholly inside the range, so a format set on a larger
            ' area still applies to these cells; Excel clears the formatting of every cell in the
            ' range.
            sheet.Formats.RemoveAll(Function(entry) entry.FirstRow >= Row AndAlso entry.LastRow <= LastRow AndAlso entry.FirstColumn >= Column AndAlso entry.LastColumn <= LastColumn)
            Return True
        End Function
        Public Sub Merge(Optional Across As Object = Nothing)
            ' Across is ignored and cell values are left alone; Excel merges row by row when
            ' Across is True and keeps only the upper-left value.
            sheet.SetFormat(Me, "Merge", True)
        End Sub
        Public ReadOnly Property Font As Font
            Get
                Return New Font(sheet, Me, "Font.")
            End Get
        End Property
        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(sheet, Me)
            End Get
        End Property
        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(sheet, Me)
            End Get
        End Property
        Public ReadOnly Property Characters(Optional Start As Object = Nothing, Optional Length As Object = Nothing) As Characters
            Get
                Dim first As Integer = If(Start Is Nothing OrElse Start Is Type.Missing, 1, CInt(Start))
                Dim count As Integer = If(Length Is Nothing OrElse Length Is Type.Missing, Text.Length - first + 1, CInt(Length))
                Return New Characters(New Font(sheet, Me, "Characters(" & first & "," & count & ").Font."))
            End Get
        End Property

        Public Function Activate() As Object
            sheet.Activate()
            sheet.SetFormat(Me, "ActiveCell", True)
            Return True
        End Function
        Public Function [Select]() As Object
            sheet.SetFormat(Me, "Selection", True)
            Return True
        End Function
        Public Function Show() As Object
            Application.ActiveWindow.ScrollRow = Row
            Application.ActiveWindow.ScrollColumn = Column
            Return True
        End Function
        Public Function PasteSpecial(Optional Paste As XlPasteType = XlPasteType.xlPasteAll, Optional Operation As Object = Nothing,
                                     Optional SkipBlanks As Object = Nothing, Optional Transpose As Object = Nothing) As Object
            ' Pastes the clipboard's plain text as strings, one line per row and one tab-separated
            ' field per column; Paste, Operation, SkipBlanks and Transpose are ignored, where
            ' Excel pastes what was last copied with the kind and operation chosen.
            Dim text As String = Windows.Forms.Clipboard.GetText()
            Dim lines() As String = text.Replace(vbCrLf, vbLf).TrimEnd(ControlChars.Lf).Split(ControlChars.Lf)
            For r As Integer = 0 To lines.Length - 1
                Dim fields() As String = lines(r).Split(ControlChars.Tab)
                For c As Integer = 0 To fields.Length - 1
                    sheet.SetCell(Row + r, Column + c, fields(c))
                Next
            Next
            Return True
        End Function

        ''' <summary>Shifts the cells at and below the range, in its columns, down by its row count.</summary>
        Public Function Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing) As Object
            ' Shift is ignored and cells always move down while formats stay where they are; Excel
            ' shifts formatting with the cells and can shift right instead.
            Dim moving = sheet.cellValues.Where(Function(cell) cell.Key \ Worksheet.ColumnLimit >= Row AndAlso
                                               cell.Key Mod Worksheet.ColumnLimit >= Column AndAlso cell.Key Mod Worksheet.ColumnLimit <= LastColumn).
                                           OrderByDescending(Function(cell) cell.Key).ToList()
            For Each cell In moving
                sheet.cellValues.Remove(cell.Key)
                sheet.cellValues(cell.Key + CLng(RowCount) * Worksheet.ColumnLimit) = cell.Value
            Next
            Return True
        End Function

        ''' <summary>From the range's first cell: the end of the run of filled cells in that direction, or the next filled cell, or the sheet's edge.</summary>
        Public ReadOnly Property [End](Direction As XlDirection) As Range
            Get
                Dim dr As Integer = If(Direction = XlDirection.xlUp, -1, If(Direction = XlDirection.xlDown, 1, 0))
                Dim dc As Integer = If(Direction = XlDirection.xlToLeft, -1, If(Direction = XlDirection.xlToRight, 1, 0))
                Dim r As Integer = Row, c As Integer = Column
                Dim inside = Function(rr As Integer, cc As Integer) rr >= 1 AndAlso rr <= Worksheet.RowLimit AndAlso cc >= 1 AndAlso cc < Worksheet.ColumnLimit
                Dim filled = Function(rr As Integer, cc As Integer) sheet.GetCell(rr, cc) IsNot Nothing
                If filled(r, c) AndAlso inside(r + dr, c + dc) AndAlso filled(r + dr, c + dc) Then
                    While inside(r + dr, c + dc) AndAlso filled(r + dr, c + dc)
                        r += dr : c += dc
                    End While
                Else
                    Dim candidates = sheet.cellValues.Keys.Select(Function(key) Tuple.Create(CInt(key \ Worksheet.ColumnLimit), CInt(key Mod Worksheet.ColumnLimit)))
                    Dim found As Tuple(Of Integer, Integer)
                    If dr <> 0 Then
                        Dim sameColumn = candidates.Where(Function(cell) cell.Item2 = c AndAlso (cell.Item1 - r) * dr > 0)
                        found = If(dr < 0, sameColumn.OrderByDescending(Function(cell) cell.Item1).FirstOrDefault(), sameColumn.OrderBy(Function(cell) cell.Item1).FirstOrDefault())
                        r = If(found IsNot Nothing, found.Item1, If(dr < 0, 1, Worksheet.RowLimit))
                    Else
                        Dim sameRow = candidates.Where(Function(cell) cell.Item1 = r AndAlso (cell.Item2 - c) * dc > 0)
                        found = If(dc < 0, sameRow.OrderByDescending(Function(cell) cell.Item2).FirstOrDefault(), sameRow.OrderBy(Function(cell) cell.Item2).FirstOrDefault())
                        c = If(found IsNot Nothing, found.Item2, If(dc < 0, 1, Worksheet.ColumnLimit - 1))
                    End If
                End If
                Return New Range(sheet, r, c, r, c)
            End Get
        End Property

        ''' <summary>The next (or previous) filled cell after After, by rows or by columns, wrapping
        ''' round; What may hold * and ? wildcards; xlPart (the default) matches inside the text.</summary>
        Public Function Find(What As Object, Optional After As Object = Nothing, Optional LookIn As Object = Nothing, Optional LookAt As Object = Nothing,
                             Optional SearchOrder As Object = Nothing, Optional SearchDirection As XlSearchDirection = XlSearchDirection.xlNext,
                             Optional MatchCase As Object = Nothing, Optional MatchByte As Object = Nothing, Optional SearchFormat As Object = Nothing) As Range
            ' Omitted LookAt, SearchOrder and MatchCase fall back to fixed defaults on each call;
            ' Excel reuses the settings of the last Find or of the Find dialog.
            Dim whole As Boolean = LookAt IsNot Nothing AndAlso LookAt IsNot Type.Missing AndAlso CInt(LookAt) = XlLookAt.xlWhole
            Dim byColumns As Boolean = SearchOrder IsNot Nothing AndAlso SearchOrder IsNot Type.Missing AndAlso CInt(SearchOrder) = XlSearchOrder.xlByColumns
            Dim caseSensitive As Boolean = MatchCase IsNot Nothing AndAlso MatchCase IsNot Type.Missing AndAlso CBool(MatchCase)
            ' A tilde has no escape meaning here, unlike Excel, where ~*, ~? and ~~ match those
            ' characters themselves.
            Dim pattern As String = Convert.ToString(What).Replace("[", "[[]").Replace("#", "[#]")
            If Not whole Then pattern = "*" & pattern & "*"
            If Not caseSensitive Then pattern = pattern.ToLowerInvariant()
            Dim orderKey = Function(r As Long, c As Long) If(byColumns, c * Worksheet.RowLimit + r, r * Worksheet.ColumnLimit + c)
            Dim matches = sheet.CellsIn(Me).Where(Function(cell)
                                                      Dim text As String = Convert.ToString(cell.Value)
                                                      If Not caseSensitive Then text = text.ToLowerInvariant()
                                                      Return text Like pattern
                                                  End Function).
                                           Select(Function(cell) Tuple.Create(CInt(cell.Key \ Worksheet.ColumnLimit), CInt(cell.Key Mod Worksheet.ColumnLimit))).
                                           OrderBy(Function(cell) orderKey(cell.Item1, cell.Item2)).ToList()
            If matches.Count = 0 Then Return Nothing
            Dim start As Range = If(TypeOf After Is Range, DirectCast(After, Range), New Range(sheet, Row, Column, Row, Column))
            Dim startKey As Long = orderKey(start.Row, start.Column)
            Dim found As Tuple(Of Integer, Integer)
            If SearchDirection = XlSearchDirection.xlPrevious Then
                found = If(matches.LastOrDefault(Function(cell) orderKey(cell.Item1, cell.Item2) < startKey), matches.Last())
            Else
                found = If(matches.FirstOrDefault(Function(cell) orderKey(cell.Item1, cell.Item2) > startKey), matches.First())
            End If
            Return New Range(sheet, found.Item1, found.Item2, found.Item1, found.Item2)
        End Function

        ''' <summary>Sorts the rows of the range by up to three key columns (a key is a cell or range in that column).</summary>
        Public Function Sort(Optional Key1 As Object = Nothing, Optional Order1 As XlSortOrder = XlSortOrder.xlAscending, Optional Key2 As Object = Nothing,
                             Optional Type As Object = Nothing, Optional Order2 As XlSortOrder = XlSortOrder.xlAscending, Optional Key3 As Object = Nothing,
                             Optional Order3 As XlSortOrder = XlSortOrder.xlAscending, Optional Header As XlYesNoGuess = XlYesNoGuess.xlNo,
                             Optional OrderCustom As Object = Nothing, Optional MatchCase As Object = Nothing,
                             Optional Orientation As XlSortOrientation = XlSortOrientation.xlSortRows, Optional SortMethod As XlSortMethod = XlSortMethod.xlPinYin,
                             Optional DataOption1 As XlSortDataOption = XlSortDataOption.xlSortNormal, Optional DataOption2 As XlSortDataOption = XlSortDataOption.xlSortNormal,
                             Optional DataOption3 As XlSortDataOption = XlSortDataOption.xlSortNormal) As Object
            ' xlGuess is treated as no header row, where Excel decides from the data whether the
            ' first row is a header.
            Dim firstRow As Integer = If(Header = XlYesNoGuess.xlYes, Row + 1, Row)
            Dim rows As New List(Of Object())
            For r As Integer = firstRow To LastRow
                Dim values(ColumnCount - 1) As Object
                For c As Integer = 0 To ColumnCount - 1
                    values(c) = sheet.GetCell(r, Column + c)
                Next
                rows.Add(values)
            Next
            ' Keys given as address strings are dropped, and Orientation, MatchCase, OrderCustom,
            ' SortMethod and the DataOption arguments are ignored; Excel accepts a key as a range
            ' name or a Range and honours those settings.
            Dim keys = {Tuple.Create(Key1, Order1), Tuple.Create(Key2, Order2), Tuple.Create(Key3, Order3)}.
                Where(Function(key) TypeOf key.Item1 Is Range).
                Select(Function(key) Tuple.Create(DirectCast(key.Item1, Range).Column - Column, key.Item2)).ToList()
            Dim comparer As Comparison(Of Object()) =
                Function(a, b)
                    For Each key In keys
                        Dim result As Integer = CompareValues(a(key.Item1), b(key.Item1))
                        If result <> 0 Then Return If(key.Item2 = XlSortOrder.xlDescending, -result, result)
                    Next
                    Return 0
                End Function
            Dim sorted = rows.Select(Function(values, index) Tuple.Create(values, index)).ToList()
            sorted.Sort(Function(a, b)
                            Dim result As Integer = comparer(a.Item1, b.Item1)
                            Return If(result <> 0, result, a.Item2.CompareTo(b.Item2))
                        End Function)
            For r As Integer = 0 To sorted.Count - 1
                For c As Integer = 0 To ColumnCount - 1
                    sheet.SetCell(firstRow + r, Column + c, sorted(r).Item1(c))
                Next
            Next
            Return True
        End Function
        ''' <summary>Numbers before text, empty cells last, text without regard to case.</summary>
        Private Shared Function CompareValues(a As Object, b As Object) As Integer
            If a Is Nothing OrElse b Is Nothing Then Return If(a Is Nothing, If(b Is Nothing, 0, 1), -1)
            Dim aNumber As Boolean = TypeOf a Is Double OrElse TypeOf a Is Integer
            Dim bNumber As Boolean = TypeOf b Is Double OrElse TypeOf b Is Integer
            If aNumber AndAlso bNumber Then Return Convert.ToDouble(a).CompareTo(Convert.ToDouble(b))
            If aNumber <> bNumber Then Return If(aNumber, -1, 1)
            Return String.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.OrdinalIgnoreCase)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim result As New List(Of Range)
            ' Enumerates at most 100000 items, where Excel enumerates every cell, row or column of
            ' the range.
            For i As Integer = 1 To Math.Min(Count, 100000)
                result.Add(DirectCast(Item(i), Range))
            Next
            Return result.GetEnumerator()
        End Function
    End Class

    ''' <summary>Font settings of a range (or of some of its characters), kept as format values.</summary>
    Public Class Font
        Private ReadOnly sheet As Worksheet
        Private ReadOnly range As Range
        Private ReadOnly prefix As String
        Friend Sub New(worksheet As Worksheet, range As Range, prefix As String)
            sheet = worksheet
            Me.range = range
            Me.prefix = prefix
        End Sub
        Public Property Bold As Object
            Get
                Return sheet.GetFormat(range, prefix & "Bold", False)
            End Get
            Set(value As Object)
                sheet.SetFormat(range, prefix & "Bold", value)
            End Set
        End Property
        Public Property Color As Object
            Get
                Return sheet.GetFormat(range, prefix & "Color", 0)
            End Get
            Set(value As Object)
                sheet.SetFormat(range, prefix & "Color", value)
            End Set
        End Property
    End Class

    Public Class Characters
        Public ReadOnly Property Font As Font
        Friend Sub New(font As Font)
            Me.Font = font
        End Sub
    End Class

    ''' <summary>The fill of a range; Color reads 16777215 (white) until one is set.</summary>
    Public Class Interior
        Private ReadOnly sheet As Worksheet
        Private ReadOnly range As Range
        Friend Sub New(worksheet As Worksheet, range As Range)
            sheet = worksheet
            Me.range = range
        End Sub
        Public Property Color As Object
            Get
                Return sheet.GetFormat(range, "Interior.Color", 16777215)
            End Get
            Set(value As Object)
                sheet.SetFormat(range, "Interior.Color", value)
            End Set
        End Property
    End Class

    Public Class Borders
        Private ReadOnly sheet As Worksheet
        Private ReadOnly range As Range
        Friend Sub New(worksheet As Worksheet, range As Range)
            sheet = worksheet
            Me.range = range
        End Sub
        Default Public ReadOnly Property Item(Index As XlBordersIndex) As Border
            Get
                Return New Border(sheet, range, "Borders(" & Index.ToString() & ").")
            End Get
        End Property
    End Class

    Public Class Border
        Private ReadOnly sheet As Worksheet
        Private ReadOnly range As Range
        Private ReadOnly prefix As String
        Friend Sub New(worksheet As Worksheet, range As Range, prefix As String)
            sheet = worksheet
            Me.range = range
            Me.prefix = prefix
        End Sub
        Private Property Setting(name As String, defaultValue As Object) As Object
            Get
                Return sheet.GetFormat(range, prefix & name, defaultValue)
            End Get
            Set(value As Object)
                sheet.SetFormat(range, prefix & name, value)
            End Set
        End Property
        Public Property LineStyle As Object
            Get
                Return Setting("LineStyle", XlLineStyle.xlLineStyleNone)
            End Get
            Set(value As Object)
                Setting("LineStyle", Nothing) = value
            End Set
        End Property
        Public Property Color As Object
            Get
                Return Setting("Color", 0)
            End Get
            Set(value As Object)
                Setting("Color", Nothing) = value
            End Set
        End Property
        Public Property TintAndShade As Object
            Get
                Return Setting("TintAndShade", 0)
            End Get
            Set(value As Object)
                Setting("TintAndShade", Nothing) = value
            End Set
        End Property
        Public Property Weight As Object
            Get
                Return Setting("Weight", XlBorderWeight.xlThin)
            End Get
            Set(value As Object)
                Setting("Weight", Nothing) = value
            End Set
        End Property
    End Class

End Namespace
