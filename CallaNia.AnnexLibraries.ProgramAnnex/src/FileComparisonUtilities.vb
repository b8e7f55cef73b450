Imports System.Drawing
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex.ExcelApplicationManagerProvider
Imports Excel = Microsoft.Office.Interop.Excel

#Region "File Comparison Utilities"

''' <summary>
''' Shared helpers that compare CL, NC and XML files, send the differences to a CSV file, and
''' lay comparison results out on an Excel worksheet with each run of differing lines filled in
''' a color.
''' </summary>
Public Class FileComparisonUtilities
#Region "File Comparison"

    ''' <summary>
    ''' Compare two CL files.
    ''' </summary>
    ''' <param name="file1">Path of first-file to be used in compare.</param>
    ''' <param name="file2">Path of second-file to be used in compare.</param>
    ''' <param name="ignoreBlankLines">True to ignore blank lines, False to include blank lines in compare.</param>
    ''' <example>
    ''' <code>
    ''' Private Sub TestCompareCLFiles()
    '''      Dim fileA As String = IO.Path.Combine(ProgramAnnex.AnnexWorkingFolder, "FileA.cl")
    '''      Dim fileB As String = IO.Path.Combine(ProgramAnnex.AnnexWorkingFolder, "FileB.cl")
    '''      Dim differences As List(Of String) = ProgramAnnex.FileComparisonUtilities.CompareCLFiles(fileA, fileB)
    '''
    ''' End Sub
    ''' </code>
    ''' </example>
    ''' <returns>A string list containing differences in the four groups separated by commas.</returns>
    Public Shared Function CompareCLFiles(file1 As String, file2 As String,
                                          Optional ignoreBlankLines As Boolean = False) As List(Of String)
        Dim differences As List(Of String) = New List(Of String)
        Dim comparer As CLFileComparer = New CLFileComparer
        Dim comparisonResults = comparer.Compare(file1, file2, ignoreBlankLines)

        For Each line In comparisonResults.Lines
            differences.Add(line.ToString(Nothing))
        Next line

        Dim csvFile = FileUtilities.CreateCsvFile(differences, "Compare CL Files")
        Dim preview = 0
        ' The result of TryPreviewCsvFile is ignored, so the differences list is returned
        ' whether or not the preview succeeds.
        FileUtilities.TryPreviewCsvFile(csvFile, preview)

        Return differences
    End Function

    ''' <summary>
    ''' Compare two NC programs.
    ''' </summary>
    ''' <param name="file1">Path of first-file to be used in compare.</param>
    ''' <param name="file2">Path of second-file to be used in compare.</param>
    ''' <param name="ignoreBlankLines">True to ignore blank lines, False to include blank lines in compare.</param>
    ''' <example>
    ''' <code>
    ''' Private Sub TestCompareNCFiles()
    '''      Dim fileA As String = IO.Path.Combine(ProgramAnnex.AnnexWorkingFolder, "FileA.nc")
    '''      Dim fileB As String = IO.Path.Combine(ProgramAnnex.AnnexWorkingFolder, "FileB.nc")
    '''      Dim differences As List(Of String) = ProgramAnnex.FileComparisonUtilities.CompareNCFiles(fileA, fileB)
    '''
    ''' End Sub
    ''' </code>
    ''' </example>
    ''' <returns>A string list containing differences in the four groups separated by commas.</returns>
    Public Shared Function CompareNCFiles(file1 As String, file2 As String,
                                          Optional ignoreBlankLines As Boolean = False) As List(Of String)
        Dim differences As List(Of String) = New List(Of String)
        Dim comparer As NcFileComparer = New NcFileComparer
        Dim comparisonResults = comparer.Compare(file1, file2, ignoreBlankLines)

        For Each line In comparisonResults.Lines
            ' Only NC lines are formatted with result descriptions. The CL and XML versions
            ' pass Nothing.
            differences.Add(line.ToString(NCFileComparisonResults.ResultDescriptions))
        Next line

        Dim csvFile = FileUtilities.CreateCsvFile(differences, "Compare NC Files")
        Dim preview = 0
        FileUtilities.TryPreviewCsvFile(csvFile, preview)

        Return differences
    End Function

    ''' <summary>
    ''' Gather a list of differences between two xml files.
    ''' </summary>
    ''' <param name="file1">Path of first xml file.</param>
    ''' <param name="file2">Path of second xml file.</param>
    ''' <example>
    ''' <code>
    ''' Private Sub TestCompareXmlFiles()
    '''      Dim file1 As String = IO.Path.Combine(ProgramAnnex.AnnexWorkingFolder, "file1.xml")
    '''      Dim file2 As String = IO.Path.Combine(ProgramAnnex.AnnexWorkingFolder, "file2.xml")
    '''      Dim differences As List(Of String) = ProgramAnnex.FileComparisonUtilities.CompareXmlFiles(file1, file2)
    '''
    ''' End Sub
    ''' </code>
    ''' </example>
    ''' <returns>A string list containing differences between two xml strings.</returns>
    Public Shared Function CompareXmlFiles(file1 As String, file2 As String) As List(Of String)
        Dim differences As List(Of String) = New List(Of String)
        Dim comparer As XmlFileComparer = New XmlFileComparer
        Dim comparisonResults = comparer.Compare(file1, file2)

        For Each line In comparisonResults.Lines
            differences.Add(line.ToString(Nothing))
        Next line

        Dim csvFile = FileUtilities.CreateCsvFile(differences, "Compare Xml Files")
        Dim preview = 0
        FileUtilities.TryPreviewCsvFile(csvFile, preview)

        Return differences
    End Function

    ''' <summary>
    ''' Display comparison results of two files.
    ''' </summary>
    Public Shared Function DisplayComparisonResults(ByVal workSheet As Excel.Worksheet,
                                                    ByVal comparisonResults As ITextFileComparisonResults,
                                                    ByVal highLightColors() As System.Drawing.Color,
                                                    ByVal displayLineNumbers As Boolean,
                                                    ByVal includeColumnForComments As Boolean,
                                                    Optional startRow As Integer = 1,
                                                    Optional startColumn As Integer = 1) As List(Of TextFileDifferenceSection)
        ' Without line numbers the work goes to the two- or three-column overload, and nothing
        ' below runs.
        If displayLineNumbers = False Then
            Return DisplayComparisonResults(workSheet, comparisonResults, highLightColors,
                                            includeColumnForComments, startRow, startColumn)
        End If

        ExcelApplicationManager.SuspendScreenUpdating()
        Try

        Dim lines = comparisonResults.Lines
        Dim sectionIndex = -1
        ' The columns are file-1 line number, file-1 text, file-2 line number and file-2 text.
        ' The optional fifth column is for comments; it is sized and highlighted but never
        ' filled here.
        Dim columnCount = If(includeColumnForComments, 5, 4)
        ' The bounds are upper indexes, so the array has lines.Count rows and columnCount
        ' columns, which matches the Resize of the output range.
        Dim values(lines.Count - 1, columnCount - 1) As Object
        ' previousSectionResult starts at -1, which no result equals. The first line therefore
        ' always opens a section, and sectionIndex becomes 0 there.
        Dim previousSectionResult = -1, previousSectionStart As Integer
        For i = 0 To lines.Count - 1
            Dim line As TextFileComparisonLine = lines(i)
            If line.LineComparisonResult <> previousSectionResult Then
                'A) If this is the first line in a new section
                If previousSectionResult > 0 Then
                    'For all sections (except the first one) where there was at least one line  
                    'Set the range (and color) for the section that just ended and advance the criterion

                    Dim sectionRange As Excel.Range = workSheet.Cells(previousSectionStart + startRow, startColumn)
                    ' Worksheet row startRow + k holds lines(k). The section therefore starts
                    ' at row previousSectionStart + startRow and spans i -
                    ' previousSectionStart rows, all columnCount columns wide.
                    sectionRange = sectionRange.Resize(i - previousSectionStart, columnCount)

                    ' highLightColors is indexed by the result value, not by column. Result 0
                    ' is never looked up, and a result above the array's upper bound throws
                    ' IndexOutOfRangeException.
                    Dim interiorColor = highLightColors(previousSectionResult)
                    If interiorColor <> Color.White Then
                        'NOTE: Only set interior color if it isn't white since that is the default
                        ExcelUtilities.SetInteriorColor(sectionRange, interiorColor)
                        ' sectionIndex counts every section, uncolored ones included, so it
                        ' serves as the section's index within comparisonResults. White
                        ' sections are never registered.
                        comparisonResults.TrySetSectionRange(sectionIndex, sectionRange, interiorColor)
                    End If

                End If

                'Advance to the next section
                previousSectionResult = line.LineComparisonResult
                previousSectionStart = i
                sectionIndex += 1
            End If

            ' A line that exists in only one file leaves the other side's number and text
            ' cells as Nothing.
            If line.File1Line IsNot Nothing Then
                'File-1 has this line
                values(i, 0) = line.File1LineNumber.ToString
                values(i, 1) = line.File1Line
            End If

            If line.File2Line IsNot Nothing Then
                'File-2 has this line
                values(i, 2) = line.File2LineNumber.ToString
                values(i, 3) = line.File2Line
            End If

            line = Nothing
        Next i

        ' Inside the loop a section is closed only when the next one starts, so the last
        ' section is closed here with lines.Count as its end.
        If previousSectionResult > 0 Then
            ' Set the range (and color) for the last section
            Dim interiorColor = highLightColors(previousSectionResult)
            SetSectionRange(
                workSheet, comparisonResults, interiorColor,
                lines.Count, previousSectionStart, sectionIndex,
                startRow, startColumn, columnCount)
        End If

        'Set list of lines into spreadsheet
        Dim range As Excel.Range = CType(workSheet.Cells(startRow, startColumn), Excel.Range).Resize(lines.Count, columnCount)
        ' The values are written after the coloring, as one assignment of the whole array
        ' instead of one COM call per cell. lines must not be empty, because Excel rejects a
        ' Resize to zero rows.
        ' The number format applies to the line number columns; the text columns keep their text.
        range.NumberFormat = "0"
        CType(range.Columns(2), Excel.Range).NumberFormat = "@"
        CType(range.Columns(4), Excel.Range).NumberFormat = "@"
        range.Value = values
        range.EntireColumn.AutoFit()

        lines = Nothing

        Finally
        ExcelApplicationManager.ResumeScreenUpdating(False)
        End Try

        ' The whole Sections list is returned. Only colored sections have had a range set by
        ' this method.
        Return comparisonResults.Sections
    End Function

    ''' <summary>
    ''' Closes the section that covers lines previousSectionEnd through i - 1.
    ''' previousSectionEnd is the index of its first line and i is one past its last. Example:
    ''' previousSectionEnd 2, i 4 and startRow 1 give worksheet rows 3 to 4.
    ''' </summary>
    Private Shared Sub SetSectionRange(ByVal workSheet As Excel.Worksheet,
                                       ByRef comparisonResults As ITextFileComparisonResults, ByVal fillColor As Color,
                                       ByVal i As Integer, ByVal previousSectionEnd As Integer, ByVal sectionIndex As Integer,
                                       ByVal startRow As Integer, ByVal startColumn As Integer, ByVal totalColumns As Integer)

        Dim range As Excel.Range = workSheet.Cells(previousSectionEnd + startRow, startColumn)
        range = range.Resize(i - previousSectionEnd, totalColumns)

        ' A white section is neither filled nor registered with comparisonResults, since white
        ' is the default fill.
        If fillColor = Color.White Then Exit Sub
        'Set the range (and color) for the section that just ended and advance the criterion
        ExcelUtilities.SetInteriorColor(range, fillColor)
        comparisonResults.TrySetSectionRange(sectionIndex, range, fillColor)
    End Sub


    ''' <summary>
    ''' Highlight sections within a worksheet comparing output from a <see cref="ITextFileComparisonResults" /> object.
    ''' This is an extension that should be called from a MacroTypeCodes.Worksheet macro.
    ''' </summary>
    ''' <param name="workSheet">
    ''' The worksheet where the comparison output was written.
    ''' </param>
    ''' <param name="comparisonResults">
    ''' The <see cref="ITextFileComparisonResults" /> object that holds the comparison results.
    ''' </param>
    ''' <param name="highLightColors">
    ''' Array of colors with one element for each of the LineComparisonResult enumeration members.
    ''' White results are not highlighted. The array needs one element for every worksheet column that
    ''' is written beginning at the startRow and startColumn parameters.
    ''' </param>
    ''' <param name="includeColumnForComments">
    ''' True if the worksheet contains a separate column to the right of the last text column to
    ''' be used to comment on the results of the comparison of the associated line.
    ''' </param>
    ''' <param name="startRow">
    ''' Worksheet row index where worksheet writing begins. Defaults to 1.
    ''' </param>
    ''' <param name="startColumn">
    ''' Worksheet column index where worksheet writing begins. Defaults to 1.
    ''' </param>
    ''' <returns>
    ''' List of worksheet ranges that were set more with highlight color.
    ''' </returns>
    ''' <example>
    ''' The following example demonstrates how an implementation of the <see cref="ITextFileComparisonResults" />
    ''' object can be created and used to highlight sections of a worksheet.
    ''' See <see cref="TestChooseFilesMacro"/> and <see cref="TestCompareSelectedFilesMacro"/> from this project
    ''' It is included in the ProgramAnnex annex library project as an example
    ''' <code language="VB">
    ''' Namespace CallaNia.AnnexLibraries.ProgramAnnex
    ''' Partial Class ProgramAnnex
    '''    '''-----------------------------------------------------------------------------
    '''    ''' Highlight sections within a worksheet comparing output from a <see cref="ITextFileComparisonResults"/> object.
    '''    ''' This is an extension that should be called from a MacroTypeCodes.Worksheet macro.
    '''    ''' This macro depends on an assembly level variable, namely _Results which holds the comparison results
    '''    ''' produced by the ChooseFilesModeless form.
    '''    ''' </summary>
    '''    ''' <param name="workSheet">
    '''    ''' The worksheet where the comparison output was written.
    '''    ''' </param>
    '''    ''' <example>
    '''    ''' The following implements a worksheet macro that would be used with this class to display the
    '''    ''' results of comparing two text files.
    '''    ''' <code language="VB">
    '''    '''''' <summary>
    '''    '''''' Demonstrates the use of the <see cref="ITextFileComparisonResults"/> default implantation
    '''    '''''' (TextFileComparisonResults) to display the results of comparing two text files.
    '''    '''''' </summary>
    '''    <CallaNia.AnnexLibraries.HostAnnex.Macro("CompareSelectedFilesMacro",
    '''        "Display the results of comparing two text files.", Nothing,
    '''                                                  MacroTypeCodes.Worksheet,
    '''                                                  "Compare Selected Files")>
    '''    Public Sub TestCompareSelectedFilesMacro(workSheet As Excel.Worksheet, 
    '''        evt As Microsoft.Office.Interop.Excel.DocEvents_SelectionChangeEvent)
    '''      Static mustDisplayResults As Boolean = True
    '''      Static highLightColors() As System.Drawing.Color = {_Results.Colors.White, _Results.Colors.LightBlue,
    '''                                         _Results.Colors.LightGreen, _Results.Colors.Tan}
    '''      If mustDisplayResults Then
    '''         _Results.DisplayComparisonResults(workSheet, highLightColors, True, 0)
    '''         mustDisplayResults = False
    '''      End If
    '''    End Sub
    ''' End Class
    ''' End Namespace
    ''' </code>
    ''' </example>
    Public Shared Function DisplayComparisonResults(ByVal workSheet As Excel.Worksheet,
                                                    ByVal comparisonResults As ITextFileComparisonResults,
                                                    ByVal highLightColors() As System.Drawing.Color,
                                                    ByVal includeColumnForComments As Boolean,
                                                    Optional startRow As Integer = 1,
                                                    Optional startColumn As Integer = 1) As List(Of TextFileDifferenceSection)

        ExcelApplicationManager.SuspendScreenUpdating()
        Try

        Dim lines = comparisonResults.Lines
        Dim sectionIndex = -1
        ' The columns are file-1 text, file-2 text and an optional empty comments column. Line
        ' numbers are not written by this overload.
        Dim columnCount = If(includeColumnForComments, 3, 2)
        Dim values(lines.Count - 1, columnCount - 1) As String
        Dim previousSectionResult = -1, previousSectionStart As Integer
        For i = 0 To lines.Count - 1
            Dim line As TextFileComparisonLine = lines(i)
            ' This follows the same section rule as the line-numbered overload: a change of
            ' result closes the previous run and opens a new one.
            If line.LineComparisonResult <> previousSectionResult Then
                'A) If this is the first line in a new section
                If previousSectionResult > 0 Then
                    'For all sections (except the first one) where there was at least one line  
                    'Set the range (and color) for the section that just ended and advance the criterion
                    Dim interiorColor = highLightColors(previousSectionResult)

                    SetSectionRange(
                        workSheet, comparisonResults, interiorColor,
                        i, previousSectionStart, sectionIndex,
                        startRow, startColumn, columnCount)

                End If

                'Advance to the next section
                previousSectionResult = line.LineComparisonResult
                previousSectionStart = i
                sectionIndex += 1
            End If

            ' A line that exists only in the other file leaves this cell as Nothing.
            If line.File1Line IsNot Nothing Then
                'File-1 has this line
                values(i, 0) = line.File1Line
            End If

            If line.File2Line IsNot Nothing Then
                'File-2 has this line
                values(i, 1) = line.File2Line
            End If

            line = Nothing
        Next i

        If previousSectionResult > 0 Then
            ' For the last section (except the first) 
            ' where there was at least one difference
            '
            ' Set the range (and color) for the section that just ended
            Dim interiorColor = highLightColors(previousSectionResult)
            SetSectionRange(
                workSheet, comparisonResults, interiorColor,
                lines.Count, previousSectionStart, sectionIndex,
                startRow, startColumn, columnCount)
        End If

        'Set list of lines into spreadsheet
        Dim outputRange As Excel.Range = CType(workSheet.Cells(startRow, startColumn), Excel.Range).Resize(lines.Count, columnCount)
        ' The whole String array is written in one assignment. An empty lines list fails at
        ' the Resize on the previous line.
        outputRange.Value = values
        outputRange.EntireColumn.AutoFit()

        lines = Nothing

        Finally
        ExcelApplicationManager.ResumeScreenUpdating(False)
        End Try

        Return comparisonResults.Sections
    End Function

#End Region

#Region "Nc Code Block Comparison"

    ''' <summary>
    ''' The values run from 0 to 7 in declaration order. This is the order in which
    ''' CompareNcCodeBlocks tests them, from the smallest difference to the largest.
    ''' </summary>
    Public Enum NcCodeBlockComparisonResults As Integer
        NcCodeBlocksIdentical
        NcCodeBlocksIdenticalExceptForWhiteSpaceLeadingOrTrailing
        NcCodeBlocksIdenticalExceptForWhiteSpaceInterior
        NcCodeBlocksSequenceNumberChanged
        NcCodeBlocksCommentChanged
        NcCodeBlocksFeedrateChanged
        NcCodeBlocksSpindleSpeedChanged
        NcCodeBlocksDifferent
    End Enum

    ''' <summary>
    ''' Compares two NC code block strings
    ''' </summary>
    ''' <param name="block1">the first block to compare</param>
    ''' <param name="block2">the second block to compare</param>
    ''' <returns>an enumerated result</returns>
    ''' <remarks>
    ''' Compares NC code blocks after systematically stripping white space, sequence numbers, comments,
    ''' feedrates and spindle speeds.
    ''' </remarks>
    Public Shared Function CompareNcCodeBlocks(block1 As String, block2 As String) As NcCodeBlockComparisonResults
        ' Each stage strips one more kind of content from both blocks and returns as soon as
        ' they are equal, so the result names the last kind removed. Kinds stripped earlier
        ' may differ as well. Example: 'N10 G1 F100' and 'N20 G1 F200' return
        ' NcCodeBlocksFeedrateChanged, although the sequence numbers differ too. Equals is
        ' ordinal and case-sensitive, and a Nothing block1 throws here.
        If block1.Equals(block2) Then
            Return NcCodeBlockComparisonResults.NcCodeBlocksIdentical
        End If

        block1 = block1.Trim
        block2 = block2.Trim

        If block1.Equals(block2) Then
            Return NcCodeBlockComparisonResults.NcCodeBlocksIdenticalExceptForWhiteSpaceLeadingOrTrailing
        End If

        ' Interior white space is removed before any stripping. The patterns then see 'F100'
        ' for 'F 100', and comments that differ only in spacing already compare equal at this
        ' stage.
        block1 = NCCodeUtilities.RemoveWhiteSpace(block1)
        block2 = NCCodeUtilities.RemoveWhiteSpace(block2)

        If block1.Equals(block2) Then
            Return NcCodeBlockComparisonResults.NcCodeBlocksIdenticalExceptForWhiteSpaceInterior
        End If

        ' Only a number at the very start of the block is removed. 'G1N5' keeps its N5.
        block1 = NCCodeUtilities.StripSequenceNumber(block1)
        block2 = NCCodeUtilities.StripSequenceNumber(block2)

        If block1.Equals(block2) Then
            Return NcCodeBlockComparisonResults.NcCodeBlocksSequenceNumberChanged
        End If

        ' Comments are removed before feedrate and spindle speed. An 'F' or 'S' followed by
        ' digits inside a comment, as in '(F2TOOL)', then goes with the comment and is not
        ' taken as a value.
        block1 = NCCodeUtilities.StripComment(block1)
        block2 = NCCodeUtilities.StripComment(block2)

        If block1.Equals(block2) Then
            Return NcCodeBlockComparisonResults.NcCodeBlocksCommentChanged
        End If

        block1 = NCCodeUtilities.StripFeedrate(block1)
        block2 = NCCodeUtilities.StripFeedrate(block2)

        If block1.Equals(block2) Then
            Return NcCodeBlockComparisonResults.NcCodeBlocksFeedrateChanged
        End If

        ' Spindle speed is tested last, so blocks that differ in both feedrate and spindle
        ' speed return NcCodeBlocksSpindleSpeedChanged.
        block1 = NCCodeUtilities.StripSpindleSpeed(block1)
        block2 = NCCodeUtilities.StripSpindleSpeed(block2)

        If block1.Equals(block2) Then
            Return NcCodeBlockComparisonResults.NcCodeBlocksSpindleSpeedChanged
        End If

        Return NcCodeBlockComparisonResults.NcCodeBlocksDifferent
    End Function

#End Region

End Class

#End Region
