''' <summary>
''' Compares files read by UtilityAnnex.FileUtilities.ReadLineNumberedFile, which returns the raw
''' lines and is handed the testData list for each file. The inherited walk matches pairs on
''' testData and reports rawData text. A pair can be matched on its test text alone, so AddTestLine
''' checks the raw text exactly and reports Equal or Changed from that.
''' </summary>
Public Class LineNumberedTextFileComparer
    Inherits TextFileComparer

    ''' <summary> Returns the results of comparing file1 with file2. </summary>
    Public Overrides Function Compare(file1 As String, file2 As String, Optional ignoreBlankLines As Boolean = False) As ITextFileComparisonResults
        Me.ignoreBlankLines = ignoreBlankLines
        'Read the files.
        rawData(0) = UtilityAnnex.FileUtilities.ReadLineNumberedFile(file1, testData(0))
        rawData(1) = UtilityAnnex.FileUtilities.ReadLineNumberedFile(file2, testData(1))
        results = New TextFileComparisonResults(file1, file2, rawData(0).Count, rawData(1).Count)

        If Not ignoreBlankLines Then Return Compare()

        Return CompareIgnoringBlankLines()
    End Function

    Protected Overrides Sub AddTestLine()
        Dim line() As String = {rawData(0)(lineIndex(0)), rawData(1)(lineIndex(1))}
        If line(0).Equals(line(1)) Then
            results.AddLine(lineIndex, line(0), line(1), TextFileLineComparisonResult.Equal)
        Else
            results.AddLine(lineIndex, line(0), line(1), TextFileLineComparisonResult.Changed)
        End If
    End Sub
End Class
