' Compares NC files using three forms of each line: the raw line, a reference form and a test
' form, all produced or filled by NcCodeUtilities.ReadNcFile. The matching overrides try the test
' form, then the reference form, then the trimmed raw line, so a pair matches if any form agrees.
' The inherited walk still reports raw text, and AddTestLine grades matched pairs by comparing
' their reference forms and raw text.
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class NcFileComparer
    Inherits TextFileComparer

#Region "Main"
    ''' <summary> Compares file1 and file2. </summary>
    Public Overrides Function Compare(file1 As String, file2 As String, Optional ignoreBlankLines As Boolean = False) As ITextFileComparisonResults
        ' ReadNcFile returns the raw lines and is handed that file's reference and test lists, and
        ' the inherited walk indexes all three with the same positions. Results go into an
        ' NcFileComparisonResults, and the Boolean picks which walk runs.
        Me.ignoreBlankLines = ignoreBlankLines
        'Read the nc files.
        rawData(0) = NcCodeUtilities.ReadNcFile(file1, referenceData(0), testData(0))
        rawData(1) = NcCodeUtilities.ReadNcFile(file2, referenceData(1), testData(1))

        results = New NcFileComparisonResults(file1, file2, rawData(0).Count, rawData(1).Count)
        If Not ignoreBlankLines Then Return Compare()
        Return CompareIgnoringBlankLines()
    End Function
#End Region

    ''' <summary>
    ''' Reference form of each line of file 0 and file 1, kept parallel to rawData and testData.
    ''' </summary>
    Protected referenceData(1) As List(Of String)
    Protected Overrides Sub AddTestLine()
        Dim line() As String = {rawData(0)(lineIndex(0)), rawData(1)(lineIndex(1))}
        ' A pair reaches this point after matching on some form, so its reference forms can still
        ' differ. That case is reported as ChangedNcWordOrder. Otherwise an exact raw-text check
        ' decides between Equal and Changed.
        If referenceData(0)(lineIndex(0)).Equals(referenceData(1)(lineIndex(1))) Then
            If line(0).Equals(line(1)) Then
                results.AddLine(lineIndex, line(0), line(1), TextFileLineComparisonResult.Equal)
            Else
                results.AddLine(lineIndex, line(0), line(1), TextFileLineComparisonResult.Changed)
            End If
        Else
            results.AddLine(lineIndex, line(0), line(1), TextFileLineComparisonResult.ChangedNcWordOrder)
        End If
    End Sub

    ''' <summary>
    ''' Runs a case-insensitive check through the three forms in order, and the first form that
    ''' agrees decides.
    ''' </summary>
    Protected Overrides Function LinesEqualAndNotEmpty(lineIndex1 As Integer, lineIndex2 As Integer) As Boolean
        If StringUtilities.EqualAndNotEmpty(testData(0)(lineIndex1), testData(1)(lineIndex2), StringComparison.OrdinalIgnoreCase) Then Return True
        If StringUtilities.EqualAndNotEmpty(referenceData(0)(lineIndex1), referenceData(1)(lineIndex2), StringComparison.OrdinalIgnoreCase) Then Return True
        If StringUtilities.EqualAndNotEmpty(rawData(0)(lineIndex1).Trim, rawData(1)(lineIndex2).Trim, StringComparison.OrdinalIgnoreCase) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Applies the same three-form check to any two file and line pairs, so the search can compare
    ''' either file against the other.
    ''' </summary>
    Protected Overrides Function LinesEqualAndNotEmpty(fileIndex1 As Integer, lineIndex1 As Integer, fileIndex2 As Integer, lineIndex2 As Integer) As Boolean
        If StringUtilities.EqualAndNotEmpty(testData(fileIndex1)(lineIndex1), testData(fileIndex2)(lineIndex2), StringComparison.OrdinalIgnoreCase) Then Return True
        If StringUtilities.EqualAndNotEmpty(referenceData(fileIndex1)(lineIndex1), referenceData(fileIndex2)(lineIndex2), StringComparison.OrdinalIgnoreCase) Then Return True
        If StringUtilities.EqualAndNotEmpty(rawData(fileIndex1)(lineIndex1).Trim, rawData(fileIndex2)(lineIndex2).Trim, StringComparison.OrdinalIgnoreCase) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Falls back from the test form to the reference form, then to the trimmed raw line. Returns
    ''' False when all three are blank, so such a line never becomes search text.
    ''' </summary>
    Protected Overrides Function TryGetSearchForLine(fileIndex As Integer, lineIndex As Integer, ByRef returnSearchForLine As String) As Boolean
        returnSearchForLine = testData(fileIndex)(lineIndex)
        If String.IsNullOrWhiteSpace(returnSearchForLine) Then returnSearchForLine = referenceData(fileIndex)(lineIndex)
        If String.IsNullOrWhiteSpace(returnSearchForLine) Then returnSearchForLine = rawData(fileIndex)(lineIndex).Trim
        Return Not String.IsNullOrWhiteSpace(returnSearchForLine)
    End Function
    ''' <summary>
    ''' Looks for the exact, case-sensitive text in the test list, then the reference list, then
    ''' among trimmed raw lines, each from startLineIndex to the end. returnMatchLineIndex is -1
    ''' when none of them has it.
    ''' </summary>
    Protected Overrides Function TryMatchLine(fileIndex As Integer, searchFor As String, startLineIndex As Integer, ByRef returnMatchLineIndex As Integer) As Boolean
        returnMatchLineIndex = testData(fileIndex).IndexOf(searchFor, startLineIndex)
        If returnMatchLineIndex >= 0 Then Return True
        returnMatchLineIndex = referenceData(fileIndex).IndexOf(searchFor, startLineIndex)
        If returnMatchLineIndex >= 0 Then Return True
        returnMatchLineIndex = rawData(fileIndex).FindIndex(startLineIndex, Function(rawLine) String.Equals(rawLine.Trim, searchFor))
        If returnMatchLineIndex >= 0 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Searches only maxSearchCount lines when that window ends at or before the last line index,
    ''' and otherwise searches to the end. Either way it tries the lists in the same order as the
    ''' unbounded overload.
    ''' </summary>
    Protected Overrides Function TryMatchLine(fileIndex As Integer, searchFor As String, startLineIndex As Integer, maxSearchCount As Integer, ByRef returnMatchLineIndex As Integer) As Boolean
        'Don't reset because when the searchFor isn't unique you want the first instance.
        If startLineIndex + maxSearchCount <= lastLineIndex(fileIndex) Then
            returnMatchLineIndex = testData(fileIndex).IndexOf(searchFor, startLineIndex, maxSearchCount)
            If returnMatchLineIndex >= 0 Then Return True
            returnMatchLineIndex = referenceData(fileIndex).IndexOf(searchFor, startLineIndex, maxSearchCount)
            If returnMatchLineIndex >= 0 Then Return True
            returnMatchLineIndex = rawData(fileIndex).FindIndex(startLineIndex, maxSearchCount, Function(rawLine) String.Equals(rawLine.Trim, searchFor))
            If returnMatchLineIndex >= 0 Then Return True
            Return False
        Else
            Return TryMatchLine(fileIndex, searchFor, startLineIndex, returnMatchLineIndex)
        End If
    End Function
End Class
