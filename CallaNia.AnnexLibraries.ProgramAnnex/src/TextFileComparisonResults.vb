' Accumulates a line-by-line comparison of two files. AddLine stores each line, tallies its result
' code and groups consecutive lines that share a code into sections. The summary properties are
' all derived from those tallies. Sections can be tied to Excel ranges and colors, and the colored
' subset is cached for binding. Dispose releases every section.
Imports System.ComponentModel
Imports Microsoft.Office.Interop

Public Class TextFileComparisonResults
    Implements IDisposable, ITextFileComparisonResults

    <DisplayNameResource("Changes", False)>
    Public ReadOnly Property NonCosmeticChangeCount As Integer Implements ITextFileComparisonResults.NonCosmeticChangeCount
        Get
            ' The sum starts at index 2, skipping indices 0 and 1, which the description table
            ' labels as empty and Cosmetic Change.
            Dim result As Integer = differenceCounts(2)
            For differenceType As Integer = 3 To maxComparisonResultValue
                result += differenceCounts(differenceType)
            Next
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Indexed directly by result code and sized to maxComparisonResultValue + 1 in the
    ''' constructor.
    ''' </summary>
    Private ReadOnly differenceCounts() As Integer

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property File1 As TextFileInfo Implements ITextFileComparisonResults.File1
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property File2 As TextFileInfo Implements ITextFileComparisonResults.File2

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property FilesDiffer As Boolean Implements ITextFileComparisonResults.FilesDiffer
        Get
            Return Not FilesAreIdentical
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property FilesAreIdentical As Boolean Implements ITextFileComparisonResults.FilesAreIdentical
        Get
            ' True when every added line carries the NotCompared code; with no lines added this is
            ' 0 = 0 and so true.
            Return differenceCounts(TextFileLineComparisonResult.NotCompared) = _Lines.Count
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property CosmeticDifferencesOnly As Boolean Implements ITextFileComparisonResults.CosmeticDifferencesOnly
        Get
            Return DifferencesOnlyOfType(TextFileLineComparisonResult.CosmeticChange)
        End Get
    End Property
    Public Function DifferencesOnlyOfType(differenceType As Integer) As Boolean Implements ITextFileComparisonResults.DifferencesOnlyOfType
        ' Files that are not different never count as having differences of only one type. For
        ' example, 10 lines of which 7 are NotCompared and 3 are of the given type give 7 + 3 =
        ' 10, which is True.
        If FilesDiffer AndAlso differenceType <= maxComparisonResultValue Then
            Return differenceCounts(TextFileLineComparisonResult.NotCompared) + differenceCounts(differenceType) = _Lines.Count
        Else
            Return False
        End If
    End Function

    Public Function GetDifferenceCount(differenceType As Integer) As Integer Implements ITextFileComparisonResults.GetDifferenceCount
        ' There is no bounds check, so a code above maxComparisonResultValue or below zero throws.
        Return differenceCounts(differenceType)
    End Function

    Private _LeadingDifferenceType As Integer?
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property LeadingDifferenceType As Integer Implements ITextFileComparisonResults.LeadingDifferenceType
        Get
            If Not _LeadingDifferenceType.HasValue Then
                ' The maximum is taken over indices 2 onward, but the search starts at index 1, so
                ' a tied cosmetic count wins. For counts {5,3,3,1} the maximum is 3, found at
                ' index 1. The result is cached, so lines added afterwards do not change it.
                _LeadingDifferenceType = Array.IndexOf(differenceCounts, Enumerable.Max(differenceCounts.Skip(2)), 1)
            End If
            Return _LeadingDifferenceType.Value
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property Lines As New List(Of TextFileComparisonLine) Implements ITextFileComparisonResults.Lines

    ''' <summary>
    ''' Indexed by result code; the setter silently ignores an array whose length differs.
    ''' </summary>
    Private Shared _ResultDescriptions() As String = {String.Empty, "Cosmetic Change", "Data Added", "Data Deleted", "Data Swapped", "Single Line Changed", "Section Changed"}
    <ComponentModel.Browsable(False)>
    Public Shared Property ResultDescriptions() As String()
        Get
            Return _ResultDescriptions
        End Get
        Set(value As String())
            If value.GetUpperBound(0) = _ResultDescriptions.GetUpperBound(0) Then
                _ResultDescriptions = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The placeholder section has code -1 and is never added to Sections, so the first AddLine
    ''' always opens a real section.
    ''' </summary>
    Private activeSection As New TextFileDifferenceSection
    Private previousLine As New TextFileComparisonLine
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property Sections As New List(Of TextFileDifferenceSection) Implements ITextFileComparisonResults.Sections
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property SectionsHighlighted As BindingList(Of TextFileDifferenceSection) Implements ITextFileComparisonResults.SectionsHighlighted
        Get
            ' A filtered snapshot built once; sections colored later through TrySetSectionRange
            ' appear only after ClearSections resets the cache.
            If _SectionsHighlighted Is Nothing Then
                _SectionsHighlighted = New BindingList(Of TextFileDifferenceSection)(
                    Sections.Where(Function(listItem As TextFileDifferenceSection) listItem.Color.HasValue).ToList)
            End If
            Return _SectionsHighlighted
        End Get
    End Property
    Private _SectionsHighlighted As BindingList(Of TextFileDifferenceSection)

    ''' <summary>
    ''' Each section is disposed, which drops its Range, before the list is emptied, and the
    ''' highlighted cache is reset with it.
    ''' </summary>
    Protected Friend Sub ClearSections()
        _Sections.ForEach(Sub(item As TextFileDifferenceSection)
                              item.Dispose()
                          End Sub)
        _SectionsHighlighted = Nothing
        _Sections.Clear()
    End Sub

    Public Function TryActivateWorksheet(Optional ByRef returnWorksheet As Excel.Worksheet = Nothing) As Boolean Implements ITextFileComparisonResults.TryActivateWorksheet
        If TryGetWorksheet(returnWorksheet) Then
            Try
                ' The cast to _Worksheet avoids the clash between the Activate method and the
                ' Activate event on Worksheet. Success is confirmed by checking which sheet is
                ' active afterwards.
                DirectCast(returnWorksheet, Excel._Worksheet).Activate()
                Return returnWorksheet.Application.ActiveSheet Is returnWorksheet
            Catch ex As Exception
            End Try
        End If
        Return False
    End Function

    Public Function TryGetWorksheet(Optional ByRef returnWorksheet As Excel.Worksheet = Nothing) As Boolean Implements ITextFileComparisonResults.TryGetWorksheet
        returnWorksheet = Nothing
        ' The worksheet comes from the first highlighted section's range; with no highlighted
        ' sections, the result is False.
        If Not Enumerable.Any(SectionsHighlighted) Then Return False
        Try
            returnWorksheet = _SectionsHighlighted(0).Range.Worksheet
            Return returnWorksheet IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function TrySetSectionRange(sectionNumber As Integer, range As Excel.Range, color As Color) As Boolean Implements ITextFileComparisonResults.TrySetSectionRange
        ' A negative number passes this check, but indexing then throws inside Try, so the result
        ' is False.
        If sectionNumber >= _Sections.Count Then Return False
        Try
            With _Sections(sectionNumber)
                .Color = color
                .Range = range
                Return True
            End With
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function AddLine(fileLineIndex() As Integer, file1Line As String, file2Line As String, lineComparisonResult As Integer) As TextFileComparisonLine Implements ITextFileComparisonResults.AddLine
        ' The tally runs first, so an out-of-range code throws before the line is stored.
        differenceCounts(lineComparisonResult) += 1
        Dim result As New TextFileComparisonLine(fileLineIndex, file1Line, file2Line, lineComparisonResult)
        _Lines.Add(result)
        If lineComparisonResult <> activeSection.LineComparisonResult Then
            activeSection.EndLine = previousLine
            activeSection = New TextFileDifferenceSection(lineComparisonResult, result)
            _Sections.Add(activeSection)
        End If
        previousLine = result
        Return result
    End Function

    Private ReadOnly maxComparisonResultValue As Integer  'the value of the last member of the LineComparisonResult enumeration
    Public Sub New(file1Path As String, file2Path As String, file1LineCount As Integer, file2LineCount As Integer, Optional maxComparisonResultValue As Integer = -1)
        _File1 = New TextFileInfo(file1Path, file1LineCount)
        _File2 = New TextFileInfo(file2Path, file2LineCount)
        ' A negative argument falls back to the last index of the TextFileLineComparisonResult
        ' values.
        If maxComparisonResultValue < 0 Then maxComparisonResultValue = [Enum].GetValues(GetType(TextFileLineComparisonResult)).GetUpperBound(0)
        Me.maxComparisonResultValue = maxComparisonResultValue
        ReDim differenceCounts(maxComparisonResultValue)
    End Sub

    Private disposedValue As Boolean
    ''' <summary>
    ''' Sections are cleared once only; later calls just keep the flag set.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            ClearSections()
        End If
        disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
