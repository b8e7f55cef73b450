Imports System.Drawing
Imports System.Linq
Imports System.Text.RegularExpressions
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Microsoft.Office.Interop

Friend Class VerificationSheetUtilities

#Region "Constants"

    ''' <summary>
    ''' Rows 1 to 4 hold the header, so code starts at row 5 by default.
    ''' </summary>
    Private Const defaultRowIndex As Integer = 5

#End Region

#Region "Member Variables"

    Private Shared ReadOnly CurrentEspritVersionAndBuild As String = "ESPRIT EDGE B" & EspritRegistryUtilities.GetCurrentBuild()
    ''' <summary>
    ''' Last cell matched during alignment; the next search starts after it. It is cleared
    ''' before each aligned file and after a paste that scrolled out of view.
    ''' </summary>
    Private Shared previousSequenceNumberCell As Excel.Range = Nothing
    ''' <summary>
    ''' Matches an N-number at the start of a line; the matched text keeps any leading
    ''' whitespace, e.g. "  N120 G01" gives "  N120".
    ''' </summary>
    Private Shared ReadOnly sequenceNumberExpression As New Regex("^\s*N\d+")

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Writes a two-column header in rows 1 to 4 starting at columnNumber; columnNumber 3 gives
    ''' C1:D4. The first column holds the build, date and tester values, and the second only the
    ''' labels. The returned range is the whole block.
    ''' </summary>
    Private Shared Function CreateHeader(worksheet As Excel.Worksheet, columnNumber As Integer) As Excel.Range

        ' Build output columns
        Dim outputColumns() As String = New String() {ExcelUtilities.GetColumnLetter(columnNumber), ExcelUtilities.GetColumnLetter(columnNumber + 1)}
        Dim fieldLabels() As String = New String() {My.Resources.HeaderTextBuildTested, My.Resources.HeaderTextDate, My.Resources.HeaderTextTester}
        With worksheet

            ' First column
            With .Range(outputColumns(0) & "1")
                .Value = fieldLabels(0) & " " & CurrentEspritVersionAndBuild
                ' Characters is 1-based; only the label prefix is bolded, leaving the value
                ' plain.
                .Characters(1, fieldLabels(0).Length).Font.Bold = True
            End With
            With .Range(outputColumns(0) & "2")
                ' Today has no time part, so the string conversion shows only the date in the
                ' current culture's short format.
                .Value = fieldLabels(1) & " " & Today
                .Characters(1, fieldLabels(1).Length).Font.Bold = True
            End With
            With .Range(outputColumns(0) & "3")
                .Value = fieldLabels(2) & " " & StrConv(Environment.UserName, VbStrConv.ProperCase)
                .Characters(1, fieldLabels(2).Length).Font.Bold = True
            End With
            With .Range(outputColumns(0) & "4")
                .Value = My.Resources.OutputTextNCCode
                .HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                .Font.Bold = True
                ExcelUtilities.BorderOutside(.Borders)
            End With

            ' Second column
            With .Range(outputColumns(1) & "2")
                .Value = fieldLabels(1)
                ' With no length, Characters bolds from the first character to the end, i.e.
                ' the whole label.
                .Characters(1).Font.Bold = True
            End With
            With .Range(outputColumns(1) & "3")
                .Value = fieldLabels(2)
                .Characters(1).Font.Bold = True
            End With
            With .Range(outputColumns(1) & "4")
                .Value = My.Resources.Comments
                .HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                .Font.Bold = True
                ExcelUtilities.BorderOutside(.Borders)
            End With

            ' Borders
            ExcelUtilities.BorderOutside(.Range(outputColumns(0) & "1:" & outputColumns(0) & "3").Borders)
            ExcelUtilities.BorderOutside(.Range(outputColumns(1) & "1:" & outputColumns(1) & "3").Borders)
            Dim returnRange As Excel.Range = .Range(outputColumns(0) & "1:" & outputColumns(1) & "4")
            ' Black means no colour has been chosen yet, so the first configured colour is
            ' used.
            ExcelUtilities.SetInteriorColor(returnRange, If(HeaderColors(0) <> Color.Black, HeaderColors(0), HeaderColors(1)))
            Return returnRange
        End With
    End Function

#End Region

#Region "Friend Methods"

    ''' <summary>
    ''' Adds one sheet per NC file, named by position ("Head 1", "Head 2", ...), and pastes the
    ''' code at row 5 under the header. A file that throws is logged and the loop continues.
    ''' </summary>
    Friend Shared Function TryCreateWorkbook(workbookPath As String, ncFiles() As String, ByRef returnWorkbook As Excel.Workbook) As Boolean

        ' Set up paths (use output workbook name in method below)
        Dim workbookName As String = IO.Path.GetFileName(workbookPath)
        Dim fileNameOutput As String = GetUpdatedVerificationSheetPath(workbookPath)

        ' Create new worksheet
        If Not ExcelApplicationManagerProvider.ExcelApplicationManager.TryGetNewWorkbook(returnWorkbook, 1) Then
            ' Exit on error
            Main.BackgroundWorker.ReportProgress(2, My.Resources.ExcelErrorCouldNotStartNewWorkbook)
            Return False
        End If

        ' Start workbook manager
        ExcelApplicationManagerProvider.ExcelApplicationManager.SuspendScreenUpdating()
        Dim excelWorkbookManager As ExcelWorkBookManager = Main.VerificationReportsManager.Add(returnWorkbook)
        With returnWorkbook

            ' Do not delete empty worksheets (otherwise Excel could crash)
            Dim worksheets As Excel.Sheets = .Worksheets
            Dim counter As Integer = 0
            Dim worksheet As Excel.Worksheet = Nothing
            For Each inputFile As String In ncFiles

                ' Skip updating worksheet on failure
                counter += 1
                Dim returnWorksheetName As String = "Head " & counter
                Try

                    ' Get worksheet
                    If (counter > worksheets.Count) Then
                        ' Add worksheet if not available
                        worksheet = CType(worksheets.Add(), Excel.Worksheet)
                        ' Worksheets.Add inserts before the active sheet; moving it to the end
                        ' keeps sheet n named "Head n".
                        worksheet.Move(After:=worksheets(worksheets.Count))
                    Else
                        worksheet = CType(worksheets(counter), Excel.Worksheet)
                    End If
                    worksheet.Name = returnWorksheetName
                    CreateHeader(worksheet, 1)

                    ' Create output columns
                    Dim scrolledOutOfView As Boolean = False
                    Dim targetRange As Excel.Range = worksheet.Cells(defaultRowIndex, 1)
                    ExcelUtilities.FreezeSheet(targetRange)

                    If ExcelUtilities.TryPasteFile(inputFile, targetRange, scrolledOutOfView) Then
                        If scrolledOutOfView Then
                            ' Notify user
                            Main.BackgroundWorker.ReportProgress(2, My.Resources.UnableToAcessClipboard)
                            previousSequenceNumberCell = Nothing
                        End If
                        ExcelUtilities.AutoFitColumns(worksheet, 1, 256)
                        Main.BackgroundWorker.ReportProgress(2, My.Resources.ExcelSuccessfullyInsertedNCCode)
                    Else
                        ' Notify user
                        Main.BackgroundWorker.ReportProgress(2, My.Resources.ExcelErrorUnableToPasteData)
                    End If

                Catch ex As Exception
                    ExceptionLog.AddItem("Abort: fatal error: file = " & inputFile, ex)
                End Try
            Next
        End With

        ' Shutdown workbook manager
        With excelWorkbookManager
            ' SaveAs needs the target path free. If the old file cannot be deleted, nothing is
            ' saved and the user is told, but the workbook is still released for closing.
            Dim fileDeleted As Boolean = FileUtilities.TryDeleteFile(fileNameOutput)
            If fileDeleted Then
                ' Save workbook
                If Not .SaveAs(fileNameOutput) Then
                    ' Notify user
                    Main.BackgroundWorker.ReportProgress(2, StringUtilities.SafeFormat(My.Resources.ExcelUnableToSaveWorkbook, "Unable to save workbook: {0}", fileNameOutput))
                End If
            Else
                Main.BackgroundWorker.ReportProgress(2, StringUtilities.SafeFormat(My.Resources.ExcelUnableToRemoveWorkbook, "Unable to remove existing workbook (file may still be in use: {0}", fileNameOutput))
            End If

            ' Allow shutdown
            .OKToClose = True
        End With

        ' Restart screen updating
        ExcelApplicationManagerProvider.ExcelApplicationManager.ResumeScreenUpdating(False)

        ' Success
        Return True
    End Function

    ''' <summary>
    ''' Swaps the first occurrence of the part-files folder for the updated-sheets folder,
    ''' case-sensitively; if it is absent, the path comes back unchanged. The directory is
    ''' created so later copies or saves into it can succeed.
    ''' </summary>
    Private Shared Function GetUpdatedVerificationSheetPath(workbookPath As String) As String

        ' Get updated directory path
        Dim updatedPath As String = Replace(workbookPath, Main.RelativeESPRITPartFilesFolder, Main.RelativeUpdatedVerificationSheetsPath, 1, 1)

        ' Create directory if necessary
        Dim updatedDirectory As String = IO.Path.GetDirectoryName(updatedPath)
        If IO.Directory.Exists(updatedDirectory) = False Then
            IO.Directory.CreateDirectory(updatedDirectory)
        End If

        ' Result
        Return updatedPath
    End Function

    ''' <summary>
    ''' Reverse of GetUpdatedVerificationSheetPath; creates no directory.
    ''' </summary>
    Friend Shared Function GetOriginalVerificationSheetPath(workbookPath As String) As String

        ' Return original path
        Return Replace(workbookPath, Main.RelativeUpdatedVerificationSheetsPath, Main.RelativeESPRITPartFilesFolder, 1, 1)
    End Function

    ''' <summary>
    ''' Index 0 is the active header colour, with Black meaning not chosen yet; indexes 1 and 2
    ''' are the configured alternates. SetHeaderColors must run before any header is created.
    ''' </summary>
    Friend Shared ReadOnly Property HeaderColors() As Color()
    Friend Shared Sub SetHeaderColors()
        ' Set header colors
        With My.Settings
            _HeaderColors = New Color() {Color.Black, .HeaderColor1, .HeaderColor2}
        End With
    End Sub

    ''' <summary>
    ''' Works on a copy in the updated-sheets location. Each NC file goes, in order, to the next
    ''' worksheet after the last one used that holds recognisable NC code. It is written one
    ''' column right of that sheet's last used column. Sheets without code are skipped, and
    ''' files left over when sheets run out are not written.
    ''' </summary>
    Friend Shared Function TryUpdateWorkbook(workbookPath As String, ncFiles() As String, ByRef returnWorkbook As Excel.Workbook) As Boolean

        ' Get a copy of the workbook, unless a previous copy exists in the target location
        Dim fileNameOutput As String = GetUpdatedVerificationSheetPath(workbookPath)
        ' Copying first means the original workbook is never opened or saved here.
        If FileUtilities.TryOverwriteFile(workbookPath, fileNameOutput) = False Then
            ' Exit on error
            Main.BackgroundWorker.ReportProgress(2, StringUtilities.SafeFormat(My.Resources.ExcelErrorCouldNotOverwrite, "Error: Could not overwrite existing file; file may be in use: {0}", Main.GetRelativePath(fileNameOutput)))
            Return False
        End If

        ' Open workbook
        If Not ExcelApplicationManagerProvider.ExcelApplicationManager.TryOpenXls(fileNameOutput, returnWorkbook) Then
            ' Exit on error
            Main.BackgroundWorker.ReportProgress(2, StringUtilities.SafeFormat(My.Resources.ExcelErrorCouldNotOpenWorkbook, "Error: Could not open workbook: {0}", Main.GetRelativePath(fileNameOutput)))
            Return False
        ElseIf returnWorkbook.Worksheets.Count < ncFiles.Count Then
            ' Exit on error
            Main.BackgroundWorker.ReportProgress(2, StringUtilities.SafeFormat(My.Resources.ExcelErrorTooFewWorksheets, "Error: Too many NC files for too few worksheets: {0}", Main.GetRelativePath(fileNameOutput)))
            ' The count includes sheets without NC code, so passing this check does not ensure
            ' each file finds a sheet.
            returnWorkbook.Close() ' No save
            Return False

        End If

        'Start workbook manager
        ExcelApplicationManagerProvider.ExcelApplicationManager.SuspendScreenUpdating()
        Dim excelWorkbookManager As ExcelWorkBookManager = Main.VerificationReportsManager.Add(returnWorkbook)

        ' Do not delete empty worksheets (otherwise Excel could crash)
        Dim currentNCFileIndex As Integer = 0      ' Track position in list of NC files
        Dim currentWorksheetIndex As Integer = 1   ' Track position in list of worksheets

        For Each inputFile As String In ncFiles

            ' The search resumes at currentWorksheetIndex, so each sheet takes at most one
            ' file. Example: sheet 1 has no code and sheets 2 and 3 do; two files go to sheets
            ' 2 and 3.
            Dim worksheet As Excel.Worksheet = Nothing
            Dim worksheets As Excel.Sheets = returnWorkbook.Worksheets

            'Loop through all worksheets to find the next available worksheet with an existing nc code
            For worksheetIndex As Integer = currentWorksheetIndex To worksheets.Count
                Try

                    ' Check if valid: must have NC Code from ESPRIT
                    worksheet = CType(worksheets(worksheetIndex), Excel.Worksheet)
                    Dim worksheetName As String = worksheet.Name
                    Dim lastColumn As Integer
                    Dim ncCodeColumn As Integer
                    Dim ncCodeStartRow As Integer
                    If Not ContainsNCCode(worksheet, lastColumn, ncCodeColumn, ncCodeStartRow) Then
                        Continue For

                    End If
                    Dim outputColumn As Integer = lastColumn + 1

                    ' Remove any existing formats
                    ExcelUtilities.ClearFormatsFromColumns(worksheet, outputColumn, 256)

                    ' Set back ground color if not already set
                    If (HeaderColors(0) = Color.Black) Then
                        ' Look for existing color overlay; exit loop when existing color overlay is found
                        Dim existingColor As Color = Nothing
                        ' The colour is chosen once per run, by the first sheet that has a
                        ' fill at row 1 of its code column. The new header gets whichever
                        ' configured colour differs from that fill. If no fill is found, the
                        ' entry stays Black and CreateHeader falls back to HeaderColors(1).
                        If ExcelUtilities.TryGetInteriorColor(worksheet, 1, ncCodeColumn, existingColor) Then
                            ' Set primary worksheet color to the alternate (different) color
                            If (existingColor <> HeaderColors(1)) Then
                                ' Writes into the shared array, so the choice persists for
                                ' later sheets and calls until SetHeaderColors runs again.
                                HeaderColors(0) = HeaderColors(1)
                            Else
                                ' If the existing color matches the header color, reverse the colors
                                HeaderColors(0) = HeaderColors(2)
                            End If
                        End If
                    End If

                    ' Create a header for each re-used worksheet
                    CreateHeader(worksheet, lastColumn + 1)

                    ' Set freeze points and scroll column
                    If (ncCodeStartRow < defaultRowIndex) Then ncCodeStartRow = defaultRowIndex
                    ' Freezes at the code start row but never above row 5, so header rows 1 to
                    ' 4 stay visible.
                    ExcelUtilities.FreezeSheet(worksheet, ncCodeStartRow, 1)
                    ExcelUtilities.SetScrollColumn(worksheet, ncCodeColumn)

                    'Paste nc file into spreadsheet
                    If Main.AlignNNumbers Then
                        'Initialize empty list to store nc code
                        Dim ncCodeValues As New List(Of String)

                        ' Add file to list, taking into account any adjustments
                        Using streamReader As New IO.StreamReader(inputFile)
                            ' Reset sequence number search
                            previousSequenceNumberCell = Nothing

                            ' Copy data from NC file
                            While (streamReader.EndOfStream = False)

                                ' Get next line
                                Dim ncCodeLine As String = streamReader.ReadLine

                                ' Try to get sequence number from new or previously inserted line
                                Dim sequenceNumber As String = String.Empty
                                ' Lines starting with an N-number are padded so they share a
                                ' row with the same number in the old code. If no match is
                                ' found, the line is still queued on the next row.
                                If TryGetSequenceNumber(ncCodeLine, sequenceNumber) Then

                                    ' Adjust row for alignment
                                    With ncCodeValues

                                        ' First find where the SeqNo is currently in the NC code
                                        Dim startRow As Integer = ncCodeStartRow + .Count
                                        Dim targetRow As Integer = startRow
                                        ' Worked example: code starts at row 5 and 10 lines
                                        ' are already queued, so startRow is 15. If the old
                                        ' N-number sits at row 18, three blank entries are
                                        ' queued and this line lands on row 18. If it sits at
                                        ' row 12, three rows are inserted above it in the old
                                        ' columns, moving it to row 15, and no blanks are
                                        ' added.
                                        If AlignToSequenceNumber(worksheet, lastColumn, ncCodeColumn, sequenceNumber, targetRow) Then

                                            ' Add blank lines if alignment succeeded
                                            For Count As Integer = startRow To targetRow - 1
                                                .Add(String.Empty)
                                            Next
                                        Else
                                            ' Alignment failed; notify user
                                            Main.BackgroundWorker.ReportProgress(2, StringUtilities.SafeFormat(My.Resources.UnableToFindSequenceNumber, "Error: Unable to find sequence number in previous NC Code: {0}", sequenceNumber))

                                        End If

                                    End With
                                End If

                                ' Add line to list
                                ncCodeValues.Add(ncCodeLine)

                            End While
                            streamReader.Close()
                        End Using

                        ' Insert NC code values
                        ExcelUtilities.PasteList(worksheet.Cells(ncCodeStartRow, outputColumn), ncCodeValues)
                        ExcelUtilities.AutoFitColumns(worksheet, outputColumn, 256)
                    Else
                        ' Update worksheet
                        Dim scrolledOutOfView As Boolean = False
                        Dim targetRange As Excel.Range = worksheet.Cells(ncCodeStartRow, outputColumn)

                        If ExcelUtilities.TryPasteFile(inputFile, targetRange, scrolledOutOfView) Then
                            If scrolledOutOfView Then
                                ' Notify user
                                Main.BackgroundWorker.ReportProgress(2, My.Resources.UnableToAcessClipboard)
                                previousSequenceNumberCell = Nothing
                            End If
                            ExcelUtilities.AutoFitColumns(worksheet, outputColumn, 256)
                            Main.BackgroundWorker.ReportProgress(2, StringUtilities.SafeFormat(My.Resources.ExcelSuccessfullyInsertedNCCodeSpecific, "Successfully inserted NC Code into {0} column {1}", worksheetName, ExcelUtilities.GetColumnLetter(outputColumn)))
                        Else
                            ' Notify user
                            Main.BackgroundWorker.ReportProgress(2, StringUtilities.SafeFormat(My.Resources.ExcelErrorUnableToPasteDataSpecific, "Error: unable to paste data into Excel worksheet {0}...", worksheetName))
                        End If
                    End If
                    'End of adding nc files

                    'Preparing to move to the next worksheet
                    currentWorksheetIndex = worksheetIndex + 1

                    'We've found and updated a spreadsheet so no need to search any further (exit the for loop).
                    Exit For

                Catch ex As Exception
                    ExceptionLog.AddItem("Abort: fatal error: file = " & inputFile, ex)
                End Try

            Next

            worksheets = Nothing

            currentNCFileIndex += 1
        Next

        ' Remove extra clutter from prompts
        ExcelUtilities.ClearCheckCompatibility(returnWorkbook)

        ' Shutdown workbook manager
        With returnWorkbook
            Try
                .Save()
            Catch ex As Exception
                Main.BackgroundWorker.ReportProgress(2, My.Resources.ExcelErrorUnableToSave)
            End Try

            ' Set whether or not the save succeeded.
            excelWorkbookManager.OKToClose = True
        End With

        ' Restart screen updating
        ExcelApplicationManagerProvider.ExcelApplicationManager.ResumeScreenUpdating(False)

        ' Success
        Return True
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' On entry currentRow is the row the new line would reach; on exit it is the row the line
    ''' belongs on. On failure currentRow is left unchanged and False is returned. The success
    ''' highlight spans from the code column through the output column, which is lastColumn -
    ''' ncCodeColumn + 2 cells (code column 3, last column 5 gives columns C to F).
    ''' </summary>
    Private Shared Function AlignToSequenceNumber(worksheet As Excel.Worksheet, lastColumn As Integer, ncCodeColumn As Integer, sequenceNumber As String, ByRef currentRow As Integer) As Boolean

        ' Find column range to search
        Dim entireSheetSearchRange As Excel.Range = CType(worksheet.Cells(1, ncCodeColumn), Excel.Range).EntireColumn

        ' Try to find sequence number from new or previously inserted line

        Dim foundSequenceNumberCell As Excel.Range = Nothing
        ' Searching after the stored cell keeps matches moving down the old code; Range.Find
        ' wraps past the last row back to the top. Matching is partial, but a match followed
        ' by another digit is skipped.
        If previousSequenceNumberCell IsNot Nothing Then
            ' Start find after previous find
            foundSequenceNumberCell = entireSheetSearchRange.Find(sequenceNumber, previousSequenceNumberCell, , Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext)
        Else
            ' Start search at beginning if first find
            foundSequenceNumberCell = entireSheetSearchRange.Find(sequenceNumber, , , Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext)
        End If
        Dim firstFoundRow As Integer = If(foundSequenceNumberCell IsNot Nothing, foundSequenceNumberCell.Row, 0)
        Do While foundSequenceNumberCell IsNot Nothing AndAlso Not IsWholeSequenceNumber(foundSequenceNumberCell, sequenceNumber)
            foundSequenceNumberCell = entireSheetSearchRange.Find(sequenceNumber, foundSequenceNumberCell, , Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext)
            If foundSequenceNumberCell IsNot Nothing AndAlso foundSequenceNumberCell.Row = firstFoundRow Then foundSequenceNumberCell = Nothing
        Loop

        ' If not found, mark as alignment failure
        If foundSequenceNumberCell Is Nothing Then
            If Main.HighlightNNumbers Then
                ' If requested by user, fill in last row to highlight failure
                ExcelUtilities.SetInteriorColor(CType(worksheet.Cells(currentRow, lastColumn + 1), Excel.Range), My.Settings.HighlightColor)
            End If
            Return False
        End If

        ' Adjust current row as needed
        previousSequenceNumberCell = foundSequenceNumberCell
        Dim firstRow As Integer = foundSequenceNumberCell.Row
        ' A positive value means the old match lies above the row the new line would reach, so
        ' old rows are pushed down. Zero or negative means the new list is behind, and the
        ' caller pads blanks up to firstRow.
        Dim rowsNeeded As Integer = currentRow - firstRow
        If rowsNeeded > 0 Then
            ' Insert additional rows
            With CType(worksheet.Cells(firstRow, 1), Excel.Range)
                ' Only columns 1 to lastColumn are shifted; the new output column is written
                ' later from the list, so it must not move here.
                .Resize(rowsNeeded, lastColumn).Insert(Shift:=Excel.XlInsertShiftDirection.xlShiftDown)
            End With
        Else
            ' Use current row
            currentRow = firstRow
        End If

        ' If requested, mark rows that were non-continuous
        If Main.HighlightNNumbers Then
            ' If requested by user, fill in last row to highlight lines that were non-continuous
            ExcelUtilities.FillCells(worksheet, currentRow, ncCodeColumn, 1, lastColumn - ncCodeColumn + 2, My.Settings.HighlightColor)
        End If

        ' Success
        Return True
    End Function

    ''' <summary>
    ''' Scans from the last used column leftwards and returns the rightmost column holding NC
    ''' code, so output from an earlier run becomes the reference. returnRow stays 1 when
    ''' nothing is found.
    ''' </summary>
    Private Shared Function ContainsNCCode(worksheet As Excel.Worksheet, ByRef returnLastColumn As Integer, ByRef returnNCCodeColumn As Integer, ByRef returnRow As Integer) As Boolean

        ' Set default values
        returnRow = 1

        ' Determine last column
        returnLastColumn = ExcelUtilities.LastColumn(worksheet)

        ' Search from the right to find the column containing the nc code
        With worksheet
            returnNCCodeColumn = returnLastColumn
            Do While returnNCCodeColumn >= 1
                ' Look at entire column
                Dim entireColumn As Excel.Range = CType(.Cells(1, returnNCCodeColumn), Excel.Range).EntireColumn

                If ContainsNCCode(entireColumn, returnRow) Then
                    ' Success
                    Return True
                End If
                returnNCCodeColumn -= 1
            Loop
        End With

        ' Not found
        Return False
    End Function

    ''' <summary>
    ''' Accepts two layouts: a cell exactly "%" followed by a cell starting "O", or a whole cell
    ''' matching ";%*" followed by a cell starting ";$". If a "%" cell is found, the second
    ''' layout is not tried. returnStartRow is the marker row and is left unchanged when not
    ''' found.
    ''' </summary>
    Private Shared Function ContainsNCCode(range As Excel.Range, ByRef returnStartRow As Integer) As Boolean

        ' Try to find start of NC Code
        Dim foundCell As Excel.Range = Nothing
        Dim foundStartOfHeader As Boolean

        ' Try original format
        foundCell = range.Find("%", , , Excel.XlLookAt.xlWhole, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext)
        If foundCell IsNot Nothing Then
            foundStartOfHeader = Convert.ToString(foundCell.Offset(1, 0).Value).StartsWith("O")
        Else
            ' Try new format
            foundCell = range.Find(";%*", , , Excel.XlLookAt.xlWhole, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext)
            foundStartOfHeader = (foundCell IsNot Nothing AndAlso foundCell.Offset(1, 0).Value.ToString.StartsWith(";$"))
        End If

        ' If not found, exit
        If foundStartOfHeader Then
            ' Return row containing cell
            returnStartRow = foundCell.Row
        End If

        ' Return flag
        Return foundStartOfHeader
    End Function

    Private Shared Function IsWholeSequenceNumber(cell As Excel.Range, sequenceNumber As String) As Boolean
        Dim text As String = Convert.ToString(cell.Value)
        Dim index As Integer = text.IndexOf(sequenceNumber, StringComparison.OrdinalIgnoreCase)
        Dim endIndex As Integer = index + sequenceNumber.Length
        Return index >= 0 AndAlso (endIndex >= text.Length OrElse Not Char.IsDigit(text(endIndex)))
    End Function

    ''' <summary>
    ''' returnSequenceNumber is untouched when there is no match.
    ''' </summary>
    Private Shared Function TryGetSequenceNumber(text As String, ByRef returnSequenceNumber As String) As Boolean
        Dim match As Match = sequenceNumberExpression.Match(text)
        If match.Success Then
            returnSequenceNumber = match.Value
            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Class
