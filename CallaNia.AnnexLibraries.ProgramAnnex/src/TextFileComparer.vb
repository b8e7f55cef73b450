' Compares two files line by line and records each position as a pair of lines with a
' TextFileLineComparisonResult in an ITextFileComparisonResults object. Matching works on the
' testData lists, while reported text comes from rawData, and subclasses change both through the
' Overridable members. The public Compare fills the lists and results and must run before the
' protected Compare or CompareIgnoringBlankLines. Those walk both files with the shared cursor
' pair lineIndex: they consume runs of equal lines, use one-line lookahead to classify single
' changes, swaps, additions and deletions, and otherwise search forward for two consecutive
' matching lines.
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary> This class compares 2 files line-by-line to give the line numbers that changed. </summary>
Public Class TextFileComparer
    ''' <summary>
    ''' Original lines of file 0 and file 1, and the source of the text passed to results.
    ''' </summary>
    Protected rawData(1) As List(Of String)
    ''' <summary>
    ''' Lines used for matching, indexed with the same positions as rawData, so each list must be as
    ''' long as its rawData counterpart.
    ''' </summary>
    Protected testData(1) As List(Of String)
    ''' <summary>
    ''' Test text of the current pair, rebuilt at the top of each loop pass and by ComparedToEnd as
    ''' the cursors move.
    ''' </summary>
    Protected testLine() As String
    Protected nextLine() As String
    ''' <summary>
    ''' Count - 1 of each testData list, so -1 marks an empty file.
    ''' </summary>
    Protected lastLineIndex() As Integer
    ''' <summary>
    ''' Current cursor into each file; as {file 0 index, file 1 index} it is also the position given
    ''' to results.AddLine.
    ''' </summary>
    Protected lineIndex() As Integer
    ''' <summary>
    ''' The pair one line past lineIndex, used for the one-line lookahead.
    ''' </summary>
    Protected nextLineIndex() As Integer
    Protected ignoreBlankLines As Boolean
    Protected results As ITextFileComparisonResults
    ''' <summary>
    ''' Indexed by the file whose leftover lines are being added: leftover file 0 lines are
    ''' LineDeleted and leftover file 1 lines are LineAdded.
    ''' </summary>
    Protected Shared ReadOnly defaultResult() As TextFileLineComparisonResult = {TextFileLineComparisonResult.LineDeleted, TextFileLineComparisonResult.LineAdded}
    ''' <summary>
    ''' Maps a file index to the other one, 0 to 1 and 1 to 0.
    ''' </summary>
    Protected Shared ReadOnly otherFile() As Integer = {1, 0}

#Region "Main"
    ''' <summary> Returns the results of comparing file1 with file2. </summary>
    Public Overridable Function Compare(file1 As String, file2 As String, Optional ignoreBlankLines As Boolean = False) As ITextFileComparisonResults
        Me.ignoreBlankLines = ignoreBlankLines
        'Read the files.
        rawData(0) = FileUtilities.ReadFile(file1)
        rawData(1) = FileUtilities.ReadFile(file2)
        ' Assigns the same array to testData, so in this class matching and reporting use the same
        ' lists.
        testData = rawData

        results = New TextFileComparisonResults(file1, file2, rawData(0).Count, rawData(1).Count, -1)
        If ignoreBlankLines Then Return CompareIgnoringBlankLines()

        Return Compare()
    End Function
    ''' <summary>
    ''' Walks both files in step and returns results once either file is exhausted. Two empty files
    ''' give no lines. If only one file is empty, every line of the other is reported with index 0
    ''' on the empty side, as LineAdded for file 1 or LineDeleted for file 0.
    ''' </summary>
    Protected Function Compare() As ITextFileComparisonResults
        'Check for null files.
        lastLineIndex = {testData(0).Count - 1, testData(1).Count - 1}
        If lastLineIndex(0) < 0 Then
            If lastLineIndex(1) < 0 Then
                Return results
            Else
                For line1Index As Integer = 0 To rawData(1).Count - 1
                    results.AddLine({0, line1Index}, Nothing, rawData(1)(line1Index), TextFileLineComparisonResult.LineAdded)
                Next
                Return results
            End If
        ElseIf lastLineIndex(1) < 0 Then
            For line0Index As Integer = 0 To rawData(0).Count - 1
                results.AddLine({line0Index, 0}, rawData(0)(line0Index), Nothing, TextFileLineComparisonResult.LineDeleted)
            Next
            Return results
        End If

        'Loop until get to end.
        lineIndex = {0, 0}
        ' Each pass starts with both cursors in range, which the end check at the bottom of the
        ' loop keeps true.
        Do
            testLine = {testData(0)(lineIndex(0)), testData(1)(lineIndex(1))}

            ' Consumes a run of identical pairs, so the current pair differs after this call.
            If ComparedToEnd() Then Return results
            ' Past this check neither cursor is on its last line, so nextLineIndex is in range for
            ' the lookahead.
            If NextModifiedLineWasLastLine() Then Return results

            'Compare the next lines.
            nextLineIndex = {lineIndex(0) + 1, lineIndex(1) + 1}
            ' Example: file 0 = A,B,C and file 1 = A,X,C. After A, the pair B/X differs but C/C
            ' matches, so B/X is reported as SingleLineChanged and C/C as Equal.
            If LinesEqualAndNotEmpty(nextLineIndex(0), nextLineIndex(1)) Then
                'Line was modified.
                AddTestLine(TextFileLineComparisonResult.SingleLineChanged)
                lineIndex = nextLineIndex
                AddTestLine()
            Else
                ' nextLine1Equal means the current file 0 line appears one line later in file 1,
                ' so file 1 gained a line; nextLine0Equal is the mirror case.
                Dim nextLine1Equal As Boolean = LinesEqualAndNotEmpty(lineIndex(0), nextLineIndex(1))
                Dim nextLine0Equal As Boolean = LinesEqualAndNotEmpty(nextLineIndex(0), lineIndex(1))
                ' Both cross checks match, as with B,C against C,B, which gives two LinesSwapped
                ' pairs.
                If nextLine1Equal AndAlso nextLine0Equal Then
                    'Lines were swapped.
                    AddTestLine(TextFileLineComparisonResult.LinesSwapped)
                    lineIndex = nextLineIndex
                    AddTestLine(TextFileLineComparisonResult.LinesSwapped)
                ElseIf nextLine1Equal Then
                    'A line was added.
                    results.AddLine(lineIndex, Nothing, rawData(1)(lineIndex(1)), TextFileLineComparisonResult.LineAdded)
                    lineIndex(1) += 1
                    AddTestLine()
                ElseIf nextLine0Equal Then
                    'A line was deleted.
                    results.AddLine(lineIndex, rawData(0)(lineIndex(0)), Nothing, TextFileLineComparisonResult.LineDeleted)
                    lineIndex(0) += 1
                    AddTestLine()
                Else
                    'The next line was found later in the file.
                    If FoundNextIdenticalLines() = False Then Return results
                End If
            End If

            ' Every branch leaves the cursors on the last pair it reported, so both step forward
            ' here. File 0 advances first, and if it runs out, file 1 has not yet been advanced,
            ' which AddRestOfOtherFile makes up for.
            For file As Integer = 0 To 1
                lineIndex(file) += 1
                If lineIndex(file) > lastLineIndex(file) Then
                    AddRestOfOtherFile(file)
                    Return results
                End If
            Next
        Loop
    End Function
    ''' <summary>
    ''' Runs the same walk as Compare, except that an unmatched added or deleted line that is empty
    ''' or whitespace is reported as Equal instead of LineAdded or LineDeleted.
    ''' </summary>
    Protected Function CompareIgnoringBlankLines() As ITextFileComparisonResults
        'Check for null files.
        lastLineIndex = {testData(0).Count - 1, testData(1).Count - 1}
        If lastLineIndex(0) < 0 Then
            If lastLineIndex(1) < 0 Then
                Return results
            Else
                For line1Index As Integer = 0 To rawData(1).Count - 1
                    results.AddLine({0, line1Index}, Nothing, rawData(1)(line1Index), TextFileLineComparisonResult.LineAdded)
                Next
                Return results
            End If
        ElseIf lastLineIndex(1) < 0 Then
            For line0Index As Integer = 0 To rawData(0).Count - 1
                results.AddLine({line0Index, 0}, rawData(0)(line0Index), Nothing, TextFileLineComparisonResult.LineDeleted)
            Next
            Return results
        End If

        'Loop until get to end.
        lineIndex = {0, 0}
        Do
            testLine = {testData(0)(lineIndex(0)), testData(1)(lineIndex(1))}

            If ComparedToEnd() Then Return results
            If NextModifiedLineWasLastLine() Then Return results

            'Compare the next lines.
            nextLineIndex = {lineIndex(0) + 1, lineIndex(1) + 1}
            If LinesEqualAndNotEmpty(nextLineIndex(0), nextLineIndex(1)) Then
                'Line was modified.
                AddTestLine(TextFileLineComparisonResult.SingleLineChanged)
                lineIndex = nextLineIndex
                AddTestLine()
            Else
                Dim nextLine1Equal As Boolean = LinesEqualAndNotEmpty(lineIndex(0), nextLineIndex(1))
                Dim nextLine0Equal As Boolean = LinesEqualAndNotEmpty(nextLineIndex(0), lineIndex(1))
                If nextLine1Equal AndAlso nextLine0Equal Then
                    'Lines were swapped.
                    AddTestLine(TextFileLineComparisonResult.LinesSwapped)
                    lineIndex = nextLineIndex
                    AddTestLine(TextFileLineComparisonResult.LinesSwapped)
                ElseIf nextLine1Equal Then
                    'A line was added.
                    Dim lineText As String = rawData(1)(lineIndex(1))
                    ' An inserted whitespace-only line counts as Equal, so it does not show as a
                    ' difference.
                    Dim compareResult As TextFileLineComparisonResult = If(String.IsNullOrWhiteSpace(lineText), TextFileLineComparisonResult.Equal, TextFileLineComparisonResult.LineAdded)
                    results.AddLine(lineIndex, Nothing, lineText, compareResult)
                    lineIndex(1) += 1
                    AddTestLine()
                ElseIf nextLine0Equal Then
                    'A line was deleted.
                    Dim lineText As String = rawData(0)(lineIndex(0))
                    Dim compareResult As TextFileLineComparisonResult = If(String.IsNullOrWhiteSpace(lineText), TextFileLineComparisonResult.Equal, TextFileLineComparisonResult.LineDeleted)
                    results.AddLine(lineIndex, lineText, Nothing, compareResult)
                    lineIndex(0) += 1
                    AddTestLine()
                Else
                    'The next line was found later in the file.
                    If FoundNextIdenticalLines() = False Then Return results
                End If
            End If

            For file As Integer = 0 To 1
                lineIndex(file) += 1
                If lineIndex(file) > lastLineIndex(file) Then
                    AddRestOfOtherFile(file)
                    Return results
                End If
            Next
        Loop
    End Function
#End Region

#Region "Compare"
    ''' <summary>
    ''' Pairs a file 0 line with a file 1 line and treats them as matching when the test text or the
    ''' trimmed raw text passes StringUtilities.EqualAndNotEmpty under OrdinalIgnoreCase.
    ''' ComparedToEnd instead uses exact String.Equals, so a pair differing only in case leaves the
    ''' equal run and is then judged here.
    ''' </summary>
    Protected Overloads Overridable Function LinesEqualAndNotEmpty(lineIndex1 As Integer, lineIndex2 As Integer) As Boolean
        If StringUtilities.EqualAndNotEmpty(testData(0)(lineIndex1), testData(1)(lineIndex2), StringComparison.OrdinalIgnoreCase) Then Return True
        If StringUtilities.EqualAndNotEmpty(rawData(0)(lineIndex1).Trim, rawData(1)(lineIndex2).Trim, StringComparison.OrdinalIgnoreCase) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Applies the same check as the two-index overload to any two file and line pairs, so
    ''' FoundNextIdenticalLines can compare in either direction.
    ''' </summary>
    Protected Overloads Overridable Function LinesEqualAndNotEmpty(fileIndex1 As Integer, lineIndex1 As Integer, fileIndex2 As Integer, lineIndex2 As Integer) As Boolean
        If StringUtilities.EqualAndNotEmpty(testData(fileIndex1)(lineIndex1), testData(fileIndex2)(lineIndex2), StringComparison.OrdinalIgnoreCase) Then Return True
        If StringUtilities.EqualAndNotEmpty(rawData(fileIndex1)(lineIndex1).Trim, rawData(fileIndex2)(lineIndex2).Trim, StringComparison.OrdinalIgnoreCase) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Reports consecutive exactly equal pairs as Equal and advances both cursors until a pair
    ''' differs or a file ends. Returns True only when a file ended, after the rest of the other
    ''' file has been added.
    ''' </summary>
    Private Function ComparedToEnd() As Boolean
        While testLine(0).Equals(testLine(1))
            AddTestLine()
            For file As Integer = 0 To 1
                lineIndex(file) += 1
                If lineIndex(file) > lastLineIndex(file) Then
                    AddRestOfOtherFile(file)
                    Return True
                End If

                ' Reached only while the cursor is in range, and refreshes testLine so the While
                ' test sees the new pair.
                testLine(file) = testData(file)(lineIndex(file))
            Next
        End While

        Return False
    End Function
    ''' <summary>
    ''' Handles a differing pair when at least one cursor is on its last line, where no lookahead
    ''' line exists. The pair is reported as SingleLineChanged, and any remaining lines of the other
    ''' file follow as LineAdded for file 1 or LineDeleted for file 0. Returns True when it did
    ''' this.
    ''' </summary>
    Private Function NextModifiedLineWasLastLine() As Boolean
        Dim atLastLine() As Boolean = {lineIndex(0) = lastLineIndex(0), lineIndex(1) = lastLineIndex(1)}
        If atLastLine(0) AndAlso atLastLine(1) Then
            AddTestLine(TextFileLineComparisonResult.SingleLineChanged)
            Return True
        ElseIf atLastLine(0) Then
            AddTestLine(TextFileLineComparisonResult.SingleLineChanged)
            ' Skips the file 1 line already reported in the pair before adding the rest.
            lineIndex(1) += 1
            AddRestOfFile(1, TextFileLineComparisonResult.LineAdded)
            Return True
        ElseIf atLastLine(1) Then
            AddTestLine(TextFileLineComparisonResult.SingleLineChanged)
            lineIndex(0) += 1
            AddRestOfFile(0, TextFileLineComparisonResult.LineDeleted)
            Return True
        End If

        Return False
    End Function
    ''' <summary>
    ''' Searches ahead for an anchor: a line of one file found in the other file whose following
    ''' line also matches. Both files are scanned alternately from the current cursors, one line
    ''' each per round, and single-line hits are kept as {file 0 index, file 1 index} pairs. Returns
    ''' False when a file is scanned to its end without an anchor, after reporting everything
    ''' through both last lines. Returns True after reporting through the anchor's second pair.
    ''' </summary>
    Private Function FoundNextIdenticalLines() As Boolean
        'Loop through the next lines until identical lines are found.
        Dim identicalMatches As New List(Of Integer())

        'Find where the next match is.
        Dim matchFileIndex As Integer
        Dim otherFileIndex As Integer
        Dim otherLineIndex As Integer
        Dim searchFor As String = String.Empty
        Dim searchStart() As Integer = {lineIndex(0), lineIndex(1)}
        ' matches refers to the same list as identicalMatches, so hits added here are the ones
        ' AddMatches later sees.
        Dim matches As List(Of Integer()) = identicalMatches
        While True
            For i As Integer = 0 To 1
                'Search the next line of file i in the other file.
                Dim otherLineOf_i_Index As Integer
                ' Lines with no search text, meaning blank in every form, are skipped.
                If TryGetSearchForLine(i, searchStart(i), searchFor) AndAlso TryMatchLine(otherFile(i), searchFor, searchStart(otherFile(i)), otherLineOf_i_Index) Then
                    ' A hit on the other file's last line is not recorded, because the anchor
                    ' check needs the line that follows it.
                    If otherLineOf_i_Index < lastLineIndex(otherFile(i)) Then
                        'The line was found. Check the next line in the other file to see if it also matches.
                        If i = 0 Then
                            matches.Add({searchStart(0), otherLineOf_i_Index})
                        Else
                            matches.Add({otherLineOf_i_Index, searchStart(1)})
                        End If
                        ' Example: from cursors {0,0}, file 0 = P,Q,R and file 1 = X,Y,Q,R. Round
                        ' one finds neither P nor X. Round two finds Q (file 0 index 1) at file 1
                        ' index 2, and R follows in both, so {1,2} becomes the anchor.
                        If searchStart(i) < lastLineIndex(i) AndAlso LinesEqualAndNotEmpty(i, searchStart(i) + 1, otherFile(i), otherLineOf_i_Index + 1) Then
                            matchFileIndex = i
                            otherFileIndex = otherFile(i)
                            ' otherLineIndex is the last other-file line before the anchor's hit,
                            ' and the second pass searches only up to it.
                            otherLineIndex = otherLineOf_i_Index - 1
                            Exit While
                        End If
                    End If
                End If

                ' No anchor came from this line of file i, so the scan moves on, and running past
                ' the end of file i ends the search.
                searchStart(i) += 1
                If searchStart(i) > lastLineIndex(i) Then
                    ' Reports the single hits that still fit, then flushes both files to their
                    ' last lines.
                    AddMatches(identicalMatches)
                    AddUntil(lastLineIndex)
                    Return False
                End If
            Next
        End While

        'Check for another set of identical lines (some matches on one line).
        Dim twoFileMatches As New List(Of Integer())
        ' Second pass: looks for an earlier two-line match among the other-file lines that come
        ' before the hit, so a closer anchor wins.
        Dim startIndex As Integer = searchStart(matchFileIndex)
        ' When the anchor came from file 1, the search in file 1 starts one line past the anchor
        ' line.
        If matchFileIndex = 1 Then startIndex += 1
        For searchLine As Integer = searchStart(otherFileIndex) To otherLineIndex
            If TryGetSearchForLine(otherFileIndex, searchLine, searchFor) Then
                ' The window shrinks as searchLine nears otherLineIndex; for example, searchLine 3
                ' and otherLineIndex 5 give maxSearchCount 3.
                Dim maxSearchCount As Integer = otherLineIndex - searchLine + 1
                Dim otherStartLine As Integer
                If TryMatchLine(matchFileIndex, searchFor, startIndex, maxSearchCount, otherStartLine) Then
                    'Line was found. Check the next line to see if it also matches.
                    If otherFileIndex = 0 Then
                        twoFileMatches.Add({searchLine, otherStartLine})
                    Else
                        twoFileMatches.Add({otherStartLine, searchLine})
                    End If
                    ' An earlier two-line match replaces the first-pass anchor, which is the last
                    ' entry of identicalMatches, with every hit from this pass. The new last entry
                    ' then serves as the anchor for AddMatches.
                    If LinesEqualAndNotEmpty(otherFileIndex, searchLine + 1, matchFileIndex, otherStartLine + 1) Then
                        identicalMatches.RemoveAt(identicalMatches.Count - 1)
                        identicalMatches.AddRange(twoFileMatches)
                        Exit For
                    End If
                End If
            End If
        Next

        'Check for new differences and return.
        AddMatches(identicalMatches)
        ' AddMatches leaves the cursors on the anchor's second pair, which is added here as Equal.
        AddTestLine()

        Return True
    End Function
    ''' <summary>
    ''' Chooses the search text: the test line, or the trimmed raw line when the test line is blank.
    ''' False means neither gives any text.
    ''' </summary>
    Protected Overridable Function TryGetSearchForLine(fileIndex As Integer, lineIndex As Integer, ByRef returnSearchForLine As String) As Boolean
        returnSearchForLine = testData(fileIndex)(lineIndex)
        If String.IsNullOrWhiteSpace(returnSearchForLine) Then returnSearchForLine = rawData(fileIndex)(lineIndex).Trim
        Return Not String.IsNullOrWhiteSpace(returnSearchForLine)
    End Function
    ''' <summary>
    ''' Finds the first exact, case-sensitive occurrence at or after startLineIndex, trying testData
    ''' and then rawData. returnMatchLineIndex is -1 when neither has it.
    ''' </summary>
    Protected Overridable Function TryMatchLine(fileIndex As Integer, searchFor As String, startLineIndex As Integer, ByRef returnMatchLineIndex As Integer) As Boolean
        returnMatchLineIndex = testData(fileIndex).IndexOf(searchFor, startLineIndex)
        If returnMatchLineIndex >= 0 Then Return True

        returnMatchLineIndex = rawData(fileIndex).IndexOf(searchFor, startLineIndex)
        If returnMatchLineIndex >= 0 Then Return True

        Return False
    End Function
    Protected Overridable Function TryMatchLine(fileIndex As Integer, searchFor As String, startLineIndex As Integer, maxSearchCount As Integer, ByRef returnMatchLineIndex As Integer) As Boolean
        'Don't reset because when the searchFor isn't unique you want the first instance.
        If startLineIndex + maxSearchCount <= lastLineIndex(fileIndex) Then
            returnMatchLineIndex = testData(fileIndex).IndexOf(searchFor, startLineIndex, maxSearchCount)
            If returnMatchLineIndex >= 0 Then Return True

            returnMatchLineIndex = rawData(fileIndex).IndexOf(searchFor, startLineIndex, maxSearchCount)
            If returnMatchLineIndex >= 0 Then Return True

            Return False
        Else
            Return TryMatchLine(fileIndex, searchFor, startLineIndex, returnMatchLineIndex)
        End If
    End Function
    ''' <summary>
    ''' Reports the recorded hits in order, with the differences between them. The last entry is the
    ''' anchor, and earlier hits that do not lie before it in both files are dropped.
    ''' </summary>
    Private Sub AddMatches(matches As IList(Of Integer()))
        With matches
            If .Any Then
                'Only the first match can be a match.
                Dim firstMatch() As Integer = .Item(.Count - 1)
                ' Walks backwards so RemoveAt does not shift entries not yet checked. With anchor
                ' {5,7}, a hit {3,8} is dropped and a hit {2,4} is kept.
                For i As Integer = .Count - 2 To 0 Step -1
                    'If the start point is already covered, remove.
                    Dim match() As Integer = .Item(i)
                    If match(0) >= firstMatch(0) OrElse match(1) >= firstMatch(1) Then .RemoveAt(i)
                Next

                For i As Integer = 0 To .Count - 1
                    Dim match() As Integer = .Item(i)
                    ' Hits behind the cursors are skipped. Example: with cursors {2,4} and hit
                    ' {3,6}, the block through {2,5} is reported, {3,6} is added as Equal, and the
                    ' cursors end at {4,7}.
                    If match(0) >= lineIndex(0) AndAlso match(1) >= lineIndex(1) Then
                        'Everything before the match is a difference.
                        AddUntil({match(0) - 1, match(1) - 1})
                        lineIndex = match
                        AddTestLine()
                        lineIndex = {lineIndex(0) + 1, lineIndex(1) + 1}
                    End If
                Next
            End If
        End With
    End Sub
#End Region

#Region "Add Line Difference"
    ''' <summary> Add the current lines as equal. </summary>
    Protected Overloads Overridable Sub AddTestLine()
        ' Reports the current pair as Equal; subclasses override this to grade pairs more finely.
        results.AddLine(lineIndex, rawData(0)(lineIndex(0)), rawData(1)(lineIndex(1)), TextFileLineComparisonResult.Equal)
    End Sub
    ''' <summary> Add lines that differ. </summary>
    Private Overloads Sub AddTestLine(lineComparisonResult As TextFileLineComparisonResult)
        results.AddLine(lineIndex, rawData(0)(lineIndex(0)), rawData(1)(lineIndex(1)), lineComparisonResult)
    End Sub
    ''' <summary> Add lines that differ. </summary>
    Private Sub AddTestLineCheckForBlanks()
        ' Used for a gap of exactly one line in each file: the pair is Equal when both lines are
        ' blank, otherwise IgnoredBlankLine. The file 1 text passed on is trimmed, while the file
        ' 0 text is not.
        Dim line() As String = {rawData(0)(lineIndex(0)), rawData(1)(lineIndex(1)).Trim()}
        If line(0).Trim.Equals(String.Empty) AndAlso line(1).Trim.Equals(String.Empty) Then
            results.AddLine(lineIndex, line(0), line(1), TextFileLineComparisonResult.Equal)
        Else
            results.AddLine(lineIndex, line(0), line(1), TextFileLineComparisonResult.IgnoredBlankLine)
        End If
    End Sub
#End Region

#Region "Add Rest of the File/Other File"
    ''' <summary>
    ''' Reports every remaining line of one file, from its cursor through its last line.
    ''' </summary>
    Private Sub AddRestOfFile(fileIndex As Integer, lineComparisonResult As TextFileLineComparisonResult)
        AddUntil(fileIndex, lastLineIndex(fileIndex), lineComparisonResult)
    End Sub
    ''' <summary> One file has been completely searched. The other needs to have the rest of the file added. </summary>
    Private Sub AddRestOfOtherFile(finishedFileIndex As Integer)
        ' When file 0 ran out first, file 1's cursor still points at the line already reported in
        ' the last pair, so it is moved past it. When file 1 ran out, the caller's loop had
        ' already advanced file 0.
        If finishedFileIndex = 0 Then
            lineIndex(1) += 1
        End If

        Dim fileIndex As Integer = otherFile(finishedFileIndex)
        AddRestOfFile(fileIndex, defaultResult(fileIndex))
    End Sub
    ''' <summary>
    ''' Reports lines of one file alone, with Nothing on the other side, from its cursor through
    ''' untilLineIndex, advancing that cursor. Nothing is added when the cursor is already past
    ''' untilLineIndex.
    ''' </summary>
    Private Sub AddUntil(fileIndex As Integer, untilLineIndex As Integer, lineComparisonResult As TextFileLineComparisonResult)
        If fileIndex = 0 Then
            While lineIndex(0) <= untilLineIndex
                results.AddLine(lineIndex, rawData(0)(lineIndex(0)), Nothing, lineComparisonResult)
                lineIndex(0) += 1
            End While
        Else
            While lineIndex(1) <= untilLineIndex
                results.AddLine(lineIndex, Nothing, rawData(1)(lineIndex(1)), lineComparisonResult)
                lineIndex(1) += 1
            End While
        End If
    End Sub
    ''' <summary>
    ''' Reports the block from the current cursors through untilLineIndex in both files. Paired
    ''' lines are SectionChanged, and the extra lines of the longer side are SectionChanged too, or
    ''' LineAdded or LineDeleted when the shorter side has no lines.
    ''' </summary>
    Private Sub AddUntil(untilLineIndex() As Integer)
        Dim addCount() As Integer = {untilLineIndex(0) - lineIndex(0) + 1, untilLineIndex(1) - lineIndex(1) + 1}
        If addCount(0) = 1 AndAlso addCount(1) = 1 Then
            AddTestLineCheckForBlanks()
            Return
        End If

        For count As Integer = 1 To addCount.Min
            'Even though this routine is called for equal lines at the start, I only check for testing lines above
            'In this routine I will always check to see if they are equal after this is called.
            AddTestLine(TextFileLineComparisonResult.SectionChanged)
            lineIndex = {lineIndex(0) + 1, lineIndex(1) + 1}
        Next

        If addCount(0) < addCount(1) Then
            ' Steps file 0 back one, so the extra file 1 lines are recorded against the last file
            ' 0 line before them (index 5 in the example above). With no file 0 lines in the
            ' block, this is the line before the block.
            lineIndex(0) -= 1
            If addCount(0) <= 0 Then
                AddUntil(1, untilLineIndex(1), TextFileLineComparisonResult.LineAdded)
            Else
                AddUntil(1, untilLineIndex(1), TextFileLineComparisonResult.SectionChanged)
            End If
        ElseIf addCount(1) < addCount(0) Then
            ' With no file 1 lines, the file 0 lines are plain deletions; otherwise they are the
            ' leftovers of a changed section.
            If addCount(1) <= 0 Then
                AddUntil(0, untilLineIndex(0), TextFileLineComparisonResult.LineDeleted)
            Else
                AddUntil(0, untilLineIndex(0), TextFileLineComparisonResult.SectionChanged)
            End If
        End If
    End Sub
#End Region
End Class
