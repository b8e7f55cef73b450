' Builds Excel log workbooks from in-memory post-processor, part file and output file logs, and
' formats item counts for display. Each log is read as a two-dimensional string array, pasted at
' row 2, column 1, and then given its column headers in row 1. TryOpenLog creates a new workbook
' in the temp folder and fills it with all log data, while TryAddLog fills an existing workbook
' with only the rows for one machine tool. Both return False as soon as a required worksheet
' cannot be found, and any sheets already filled stay filled. On success they remove empty
' worksheets and set OKToClose.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.IO
Imports Microsoft.Office.Interop
Imports CallaNia.Applications.PostTestAutomation.My
Imports CallaNia.AnnexLibraries.ProgramAnnex

Public Class LogDataUtilities
  ''' <summary>
  ''' Fifteen column captions for a comparison results table; each two-word caption is split across
  ''' two lines with vbCrLf so it wraps inside one header cell.
  ''' </summary>
  Public Shared ComparisonResultsHeaders() As String = {Resources.PartName, Resources.PostFile, Resources.OutputType,
                                                       Resources.HeaderTextBaseline & vbCrLf & Resources.HeaderTextLines,
                                                       Resources.HeaderTextTestOutput & vbCrLf & Resources.HeaderTextLines,
                                                       Resources.HeaderTextCosmetic & vbCrLf & Resources.HeaderTextChanges,
                                                       Resources.HeaderTextChange & vbCrLf & Resources.HeaderTextScore,
                                                       Resources.HeaderTextFeedSpeed & vbCrLf & Resources.HeaderTextChanges,
                                                       Resources.HeaderTextChange & vbCrLf & Resources.HeaderTextScore,
                                                       Resources.HeaderTextOtherLines & vbCrLf & Resources.HeaderTextChanged,
                                                       Resources.HeaderTextChange & vbCrLf & Resources.HeaderTextScore,
                                                       Resources.HeaderTextUnchanged & vbCrLf & Resources.HeaderTextLines,
                                                       Resources.HeaderTextUnchanged & vbCrLf & Resources.HeaderTextScore,
                                                       Resources.HeaderTextTotal & vbCrLf & Resources.HeaderTextScore,
                                                       Resources.Comment}

  ''' <summary>
  ''' Only a count of exactly 1 takes the singular word; 0, negative and larger counts take the
  ''' plural, so 3 gives "3 " &amp; OutputTextItems &amp; " " &amp; OutputTextSelected.
  ''' </summary>
  Public Shared Function GetCountDescription(count As Integer) As String
    If count = 1 Then
      Return "1 " & Resources.OutputTextItem & " " & Resources.OutputTextSelected
    Else
      Return CStr(count) & " " & Resources.OutputTextItems & " " & Resources.OutputTextSelected
    End If
  End Function
  ''' <summary>
  ''' Uses the same singular/plural rule, with caller-supplied nouns in place of the item resource
  ''' text.
  ''' </summary>
  Public Shared Function GetCountDescription(count As Integer,
                                             singleDescription As String,
                                             pluralDescription As String) As String
    If count = 1 Then
      Return "1 " & singleDescription & " " & Resources.OutputTextSelected
    Else
      Return CStr(count) & " " & pluralDescription & " " & Resources.OutputTextSelected
    End If
  End Function
  ''' <summary>
  ''' Uses the same singular/plural rule, but the caller's suffix replaces the "selected" resource
  ''' text.
  ''' </summary>
  Public Shared Function GetCountDescription(count As Integer,
                                             singleDescription As String,
                                             pluralDescription As String,
                                             suffix As String) As String
    If count = 1 Then
      Return "1 " & singleDescription & " " & suffix
    Else
      Return CStr(count) & " " & pluralDescription & " " & suffix
    End If
  End Function
  Public Shared Function TryOpenLog(baseName As String) As Boolean
    Dim workbookManager As ExcelWorkBookManager = Nothing
    Dim worksheet As Excel.Worksheet = Nothing

    ' The workbook manager comes back through the ByRef argument; if it cannot be created, nothing
    ' is written.
    If Not Main.LogWorkbooksManager.TryGetNewWorkbookManager(Path.GetTempPath, baseName, workbookManager) Then
      Return False
    ElseIf Not workbookManager.TryGetWorksheet(Resources.PostProcessorLog, worksheet) Then
      Return False
    Else
      ' Pasting from row 2 leaves row 1 free for the headers written on the next line.
      ExcelUtilities.PasteRowColumnArray(CType(worksheet.Cells(2, 1), Excel.Range), PostProcessorLog.ToArray)
      ExcelUtilities.SetColumnHeaders(worksheet, PostProcessorLog.ColumnHeaders)

      If Not workbookManager.TryGetWorksheet(Resources.PartFileLog, worksheet) Then
        Return False
      Else
        ExcelUtilities.PasteRowColumnArray(CType(worksheet.Cells(2, 1), Excel.Range), PartFileLog.ToArray,
                                           True, True)
        ExcelUtilities.SetColumnHeaders(worksheet, PartFileLog.ColumnHeaders)

        ' The output files sheet is looked up by baseName rather than by a resource name.
        If Not workbookManager.TryGetWorksheet(baseName, worksheet) Then
          Return False
        Else
          Dim startCell As Excel.Range = CType(worksheet.Cells(2, 1), Excel.Range)
          ' This array is read only for its row count, which sets the height of the sort key
          ' range.
          Dim dataArray As String(,) = OutputFilesLog.ToArray
          Dim pasteRange As Excel.Range = ExcelUtilities.PasteRowColumnArray(startCell, OutputFilesLog.ToArray)

          If Main.SortByPartFile Then
            ' The key range starts at row 2, column 2 and uses the data's row count, so rows are
            ' ordered by the pasted block's second column.
            Dim dataRange As Excel.Range = ExcelUtilities.GetRectangularRange(worksheet, 2, 2, dataArray.GetLength(0), 1)
            ' xlNo tells Excel the block has no header row, so every pasted row is sorted; headers
            ' are written only after the sort.
            pasteRange.Sort(dataRange, Excel.XlSortOrder.xlAscending, Type.Missing, Type.Missing, Excel.XlSortOrder.xlAscending,
                            Type.Missing, Excel.XlSortOrder.xlAscending, Excel.XlYesNoGuess.xlNo, Type.Missing, Type.Missing,
                            Excel.XlSortOrientation.xlSortColumns, Excel.XlSortMethod.xlPinYin, Excel.XlSortDataOption.xlSortNormal,
                            Excel.XlSortDataOption.xlSortNormal, Excel.XlSortDataOption.xlSortNormal)
          End If

          ExcelUtilities.SetColumnHeaders(worksheet, OutputFilesLog.ColumnHeaders)
          ' Runs after all three sheets are filled, so only sheets that stayed empty are removed.
          workbookManager.DeleteEmptyWorksheets()
          workbookManager.OKToClose = True
          Return True
        End If
      End If
    End If
  End Function
  ''' <summary>
  ''' Fills an existing workbook with rows for one machine tool. When a log has no array for that
  ''' machine tool, its sheet is left untouched and the method moves on. A missing worksheet stops
  ''' the method and returns False.
  ''' </summary>
  Public Shared Function TryAddLog(workbookManager As ExcelWorkBookManager,
                                   machineToolName As String) As Boolean
    Dim worksheet As Excel.Worksheet = Nothing
    Dim data As String(,) = Nothing

    If Not workbookManager.TryGetWorksheet(Resources.PostProcessorLog, worksheet) Then
      Return False
    Else
      ' The same data variable is reused for all three logs; it is overwritten by each TryGetArray
      ' call before it is pasted.
      If PostProcessorLog.TryGetArray(machineToolName, data) Then
        ExcelUtilities.PasteRowColumnArray(CType(worksheet.Cells(2, 1), Excel.Range), data)
        ExcelUtilities.SetColumnHeaders(worksheet, PostProcessorLog.ColumnHeaders)
      End If

      If Not workbookManager.TryGetWorksheet(Resources.PartFileLog, worksheet) Then
        Return False
      Else
        If PartFileLog.TryGetArray(machineToolName, data) Then
          ExcelUtilities.PasteRowColumnArray(CType(worksheet.Cells(2, 1), Excel.Range), data,
                                             True, True)
          ExcelUtilities.SetColumnHeaders(worksheet, PartFileLog.ColumnHeaders)
        End If

        ' The output files sheet name comes from the second entry of Main.logDescriptions rather
        ' than from a resource.
        If Not workbookManager.TryGetWorksheet(Main.logDescriptions(1), worksheet) Then
          Return False
        Else
          If OutputFilesLog.TryGetArray(machineToolName, data) Then
            Dim startCell As Excel.Range = CType(worksheet.Cells(2, 1), Excel.Range)
            Dim pasteRange As Excel.Range = ExcelUtilities.PasteRowColumnArray(startCell, data)

            If Main.SortByPartFile Then
              ' Uses the same sort key as TryOpenLog: the second column of the pasted rows, with a
              ' height taken from this machine tool's data.
              Dim dataRange As Excel.Range = ExcelUtilities.GetRectangularRange(worksheet, 2, 2, data.GetLength(0), 1)
              pasteRange.Sort(dataRange, Excel.XlSortOrder.xlAscending, Type.Missing, Type.Missing, Excel.XlSortOrder.xlAscending,
                              Type.Missing, Excel.XlSortOrder.xlAscending, Excel.XlYesNoGuess.xlNo, Type.Missing, Type.Missing,
                              Excel.XlSortOrientation.xlSortColumns, Excel.XlSortMethod.xlPinYin, Excel.XlSortDataOption.xlSortNormal,
                              Excel.XlSortDataOption.xlSortNormal, Excel.XlSortDataOption.xlSortNormal)
            End If

            ExcelUtilities.SetColumnHeaders(worksheet, OutputFilesLog.ColumnHeaders)
          End If

          ' Reached even when none of the logs had data for the machine tool, in which case empty
          ' sheets are removed and True is still returned.
          workbookManager.DeleteEmptyWorksheets()
          workbookManager.OKToClose = True
          Return True
        End If
      End If
    End If
  End Function
End Class
