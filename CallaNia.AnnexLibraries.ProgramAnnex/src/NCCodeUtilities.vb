Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions


#Region "NCCodeUtilities Class"

''' <summary>
''' Utilities to read NC files and to extract or strip the parts of NC code blocks.
''' </summary>
Public Class NCCodeUtilities
    Private Const anyNumberOfWhiteSpaces As String = "\s*"
    ''' <summary>
    ''' An optional leading sign followed by a run of digits, dots and commas. 'F-1,500.5' is
    ''' matched whole. The code letter is not part of the pattern; callers prefix it.
    ''' </summary>
    Private Const decimalValuePattern As String = "[-|\+]?[\d|\.|,]+"
    ''' <summary>
    ''' Integers only. In 'S1200.5' the match stops at 'S1200', and '.5' is left in the text.
    ''' </summary>
    Private Const integerValuePattern As String = "[-|\+]?\d+"

    ''' <summary>
    ''' '\s*' also matches empty strings, which Replace turns into nothing, so only the
    ''' white-space runs change the text.
    ''' </summary>
    Private Shared ReadOnly anyNumberOfWhiteSpacesRegex As New Regex(anyNumberOfWhiteSpaces)
    ''' <summary>
    ''' These characters get a backslash only when they are the first character of a comment
    ''' delimiter.
    ''' </summary>
    Private Shared ReadOnly CharactersToEscape() As String = {"(", ")", "[", "]", "$"}

#Region "Comment pattern"

    Private Shared _CommentStart As String = "("
    Private Shared _CommentEnd As String = ")"
    ''' <summary>
    ''' Shared fields initialize in declaration order. CharactersToEscape and the two delimiters
    ''' must be declared above this line, or GetCommentRegex reads Nothing.
    ''' </summary>
    Private Shared commentRegex As Regex = GetCommentRegex()

#End Region

#Region "Sequence Number pattern"

    Private Shared _SequenceNumberCode As String = "N"
    ''' <summary>
    ''' This must follow _SequenceNumberCode, which it reads during shared initialization.
    ''' </summary>
    Private Shared sequenceNumberCodeLength As Integer = _SequenceNumberCode.Length
    Private Shared sequenceNumberRegex As Regex = GetSequenceNumberRegex()

#End Region

#Region "Feedrate"

    Private Shared _FeedrateCode As String = "F"
    Private Shared feedrateCodeLength As Integer = _FeedrateCode.Length
    Private Shared feedrateRegex As Regex = GetFeedrateRegex()

#End Region

#Region "Spindle speed"

    Private Shared _SpindleSpeedCode As String = "S"
    Private Shared spindleSpeedCodeLength As Integer = _SpindleSpeedCode.Length
    Private Shared spindleSpeedRegex As Regex = GetSpindleSpeedRegex()

#End Region

#Region "Get code patterns"

    ''' <summary>
    ''' Only the first character is tested and escaped, so '(' becomes '\('. Substring(0, 1)
    ''' throws on an empty string, and Nothing throws as well.
    ''' </summary>
    Private Shared Function EscapeIfNecessary(text As String) As String
        If CharactersToEscape.Contains(text.Substring(0, 1)) Then
            Return "\" + text
        Else
            Return text
        End If
    End Function

    Private Shared Function GetCommentRegex() As Regex
        ' '.*?' is lazy. In 'G1(A)X1(B)' each comment is matched on its own,
        ' and StripComment leaves 'G1X1'.
        Dim pattern As String = EscapeIfNecessary(_CommentStart) + ".*?" + EscapeIfNecessary(_CommentEnd)
        Return New Regex(pattern)
    End Function

    Private Shared Function GetSequenceNumberRegex() As Regex
        ' The pattern is anchored at the start and the code is optional, so both 'N100G1' and
        ' '100G1' give the sequence number 100. With a code longer than one character, '?'
        ' makes only its last character optional.
        Dim pattern As String = "^" + _SequenceNumberCode + "?\d+"
        Return New Regex(pattern)
    End Function

    Private Shared Function GetFeedrateRegex() As Regex
        ' The pattern is unanchored, so Replace removes every feedrate in the text. Feedrate
        ' and spindle codes are inserted without escaping.
        Dim pattern As String = FeedrateCode + decimalValuePattern
        Return New Regex(pattern)
    End Function

    Private Shared Function GetSpindleSpeedRegex() As Regex
        Dim pattern As String = SpindleSpeedCode + integerValuePattern
        Return New Regex(pattern)
    End Function

#End Region

#Region "Properties and property methods"

    ''' <summary>
    ''' Get or set the start of a comment code.
    ''' </summary>
    ''' <value>The start code for comments.</value>
    ''' <returns>The start code for comments.</returns>
    ''' <remarks>Updating the value will cause the comment regex to be recalculated.</remarks>

    Public Shared Property CommentStart() As String
        Get
            Return _CommentStart
        End Get
        Set(value As String)
            ' The regexes are shared by every caller. Changing a delimiter or code changes
            ' parsing everywhere, NcCodeBlock and CompareNcCodeBlocks included.
            _CommentStart = value
            commentRegex = GetCommentRegex()
        End Set
    End Property

    ''' <summary>
    ''' Get or set the end of a comment code.
    ''' </summary>
    ''' <value>The end code for comments.</value>
    ''' <returns>The end code for comments.</returns>
    ''' <remarks>Updating the value will cause the comment regex to be recalculated.</remarks>

    Public Shared Property CommentEnd() As String
        Get
            Return _CommentEnd
        End Get
        Set(value As String)
            _CommentEnd = value
            commentRegex = GetCommentRegex()
        End Set
    End Property

    ''' <summary>
    ''' Get or set the code for the sequence number.
    ''' </summary>
    ''' <value>The code for the sequence number.</value>
    ''' <returns>The code for the sequence number.</returns>
    ''' <remarks>Updating the value will cause the sequence number regex to be recalculated.</remarks>

    Public Shared Property SequenceNumberCode() As String
        Get
            Return _SequenceNumberCode
        End Get
        Set(value As String)
            _SequenceNumberCode = value
            ' The length is kept in step with the code because the value parsers skip that
            ' many characters before parsing.
            sequenceNumberCodeLength = _SequenceNumberCode.Length
            sequenceNumberRegex = GetSequenceNumberRegex()
        End Set
    End Property

    ''' <summary>
    ''' Get or set the code for the feedrate.
    ''' </summary>
    ''' <value>The code for the feedrate.</value>
    ''' <returns>The code for the feedrate.</returns>
    ''' <remarks>Updating the value will cause the feedrate regex to be recalculated.</remarks>

    Public Shared Property FeedrateCode() As String
        Get
            Return _FeedrateCode
        End Get
        Set(value As String)
            _FeedrateCode = value
            feedrateCodeLength = _FeedrateCode.Length
            feedrateRegex = GetFeedrateRegex()
        End Set
    End Property

    ''' <summary>
    ''' Get or set the code for the spindle speed.
    ''' </summary>
    ''' <value>The code for the spindle speed.</value>
    ''' <returns>The code for the spindle speed.</returns>
    ''' <remarks>Updating the value will cause the spindle speed regex to be recalculated.</remarks>

    Public Shared Property SpindleSpeedCode() As String
        Get
            Return _SpindleSpeedCode
        End Get
        Set(value As String)
            _SpindleSpeedCode = value
            spindleSpeedCodeLength = _SpindleSpeedCode.Length
            spindleSpeedRegex = GetSpindleSpeedRegex()
        End Set
    End Property

#End Region

#Region "Extract Nc Data"

    ''' <summary>
    ''' Works on the text as given. White space is not removed, so the anchored sequence-number
    ''' pattern only matches a number at index 0 after comment removal, and 'F 100' is not
    ''' matched as a feedrate. The result is trimmed last.
    ''' </summary>
    Public Shared Function ExtractNcData(text As String, Optional stripComments As Boolean = False,
                                         Optional stripSequenceNumbers As Boolean = False,
                                         Optional stripFeedrates As Boolean = False,
                                         Optional stripSpindleSpeeds As Boolean = False) As String
        Dim result As String = text
        If stripComments Then result = StripComment(result)
        If stripSequenceNumbers Then result = StripSequenceNumber(result)
        If stripFeedrates Then result = StripFeedrate(result)
        If stripSpindleSpeeds Then result = StripSpindleSpeed(result)

        Return result.Trim
    End Function

#End Region

#Region "Read NC File"

    ''' <summary>
    ''' Extracts the valuable information from the supplied NC code-block.
    ''' </summary>
    ''' <param name="text">The NC code-block.</param>
    ''' <returns>An instance of the <see cref="NcCodeBlock"/> class.</returns>
    Public Shared Function GetNCCodeBlock(text As String) As NcCodeBlock
        Return New NcCodeBlock(text)
    End Function

    ''' <summary>
    ''' Extracts from the ncText the NC data.
    ''' </summary>
    ''' <param name="text">The NC code block.</param>
    ''' <returns>The NC data associated with this code block/line.</returns>
    ''' <remarks>Strips away white space, sequence number and comment.</remarks>
    Public Shared Function GetNcCodeData(text As String) As String
        ' The order is white space, then sequence number, then comment. Feedrate and spindle
        ' speed are kept.
        Return StripComment(StripSequenceNumber(RemoveWhiteSpace((text))))
    End Function

    Public Shared Function ReadClFile(path As String, ByRef returnClData As List(Of String)) As List(Of String)
        Return UtilityAnnex.FileUtilities.ReadLineNumberedFile(path, returnClData)
    End Function

    Public Shared Function ReadNcFile(path As String, ByRef returnNcData As List(Of String),
                                      ByRef returnNcDataMinusFeedSpeed As List(Of String)) As List(Of String)
        Dim allData As New List(Of String)
        returnNcData = New List(Of String)
        returnNcDataMinusFeedSpeed = New List(Of String)

        ' All three lists get one entry per physical line, blank lines included, so their
        ' indexes stay aligned.
        Using sr As StreamReader = New StreamReader(path)
            With sr
                While Not .EndOfStream
                    Dim line As String = .ReadLine.Trim
                    allData.Add(line)

                    line = GetNcCodeData(line)
                    returnNcData.Add(line)
                    ' This is derived from the already reduced line, so it also lacks white
                    ' space, sequence number and comment.
                    returnNcDataMinusFeedSpeed.Add(RemoveFeedAndSpeed(line))
                End While
            End With
        End Using

        Return allData
    End Function

    Public Shared Function RemoveFeedAndSpeed(text As String) As String
        Return StripFeedrate(StripSpindleSpeed(text))
    End Function

#End Region

#Region "Remove and Strip text"

    ''' <summary>
    ''' Removes all the white space from the string.
    ''' </summary>
    ''' <param name="text">the text to remove white space from</param>
    ''' <returns>text, with all the white space removed</returns>
    Public Shared Function RemoveWhiteSpace(text As String) As String
        ' Every white-space run is removed, interior ones too, so 'G0 X1 (A B)' becomes
        ' 'G0X1(AB)'.
        Return anyNumberOfWhiteSpacesRegex.Replace(text.Trim, String.Empty)
    End Function

    ''' <summary>
    ''' Removes the comment from the text.
    ''' </summary>
    ''' <param name="text">the text to remove comment from</param>
    ''' <returns>text, with no comment</returns>
    Public Shared Function StripComment(text As String) As String
        Return commentRegex.Replace(text, String.Empty)
    End Function

    ''' <summary>
    ''' Removes the comment from the text.
    ''' </summary>
    ''' <param name="text">the text to remove comment from</param>
    ''' <returns>text, with no comment</returns>
    Public Shared Function StripComment(text As String, ByRef returnComment As String) As String
        ' On no match returnComment is left untouched, unlike TryGetMatch, which overwrites
        ' its output. The returned comment is the first match, while Replace removes all
        ' matches.
        Dim match As Match = commentRegex.Match(text)
        If match.Success = False Then
            Return text
        End If

        returnComment = match.Value

        Return commentRegex.Replace(text, String.Empty)
    End Function

    Public Shared Function StripDecimalValue(text As String, code As String) As String
        Return New Regex(code + decimalValuePattern).Replace(text, String.Empty)
    End Function

    Public Shared Function StripFeedrate(text As String) As String
        Return feedrateRegex.Replace(text, String.Empty)
    End Function

    Public Shared Function StripFeedrate(text As String, ByRef returnFeedrateValue As Double,
                                         Optional ByRef returnFeedrate As String = Nothing) As String
        If TryGetMatch(feedrateRegex, text, returnFeedrate) = False Then
            Return text
        End If

        ' Only the first match is parsed. Text such as 'F..' matches the pattern but makes
        ' ToDecimalValue throw InvalidCastException.
        returnFeedrateValue = ToDecimalValue(returnFeedrate.Substring(feedrateCodeLength))

        Return feedrateRegex.Replace(text, String.Empty)
    End Function

    Public Shared Function StripIntegerValue(text As String, code As String) As String
        Return New Regex(code + integerValuePattern).Replace(text, String.Empty)
    End Function

    Public Shared Function StripSequenceNumber(text As String) As String
        Return sequenceNumberRegex.Replace(text, String.Empty)
    End Function

    Public Shared Function StripSequenceNumber(text As String, ByRef returnSequenceNumberValue As Integer,
                                               Optional ByRef returnSequenceNumber As String = Nothing) As String
        If TryGetMatch(sequenceNumberRegex, text, returnSequenceNumber) = False Then
            Return text
        End If

        ' The whole match parses when there is no code letter ('100'). Otherwise the code
        ' length is skipped ('N100' becomes '100'). If both parses fail the value is 0, and
        ' the text is still stripped.
        If Not Integer.TryParse(returnSequenceNumber, returnSequenceNumberValue) Then
            Integer.TryParse(returnSequenceNumber.Substring(sequenceNumberCodeLength), returnSequenceNumberValue)
        End If

        Return sequenceNumberRegex.Replace(text, String.Empty)
    End Function

    Public Shared Function StripSpindleSpeed(text As String) As String
        Return spindleSpeedRegex.Replace(text, String.Empty)
    End Function

    Public Shared Function StripSpindleSpeed(text As String, ByRef returnSpindleSpeedValue As Integer,
                                             Optional ByRef returnSpindleSpeed As String = Nothing) As String
        If TryGetMatch(spindleSpeedRegex, text, returnSpindleSpeed) = False Then
            Return text
        End If

        ' CInt throws OverflowException for values outside the Integer range.
        returnSpindleSpeedValue = CInt(returnSpindleSpeed.Substring(spindleSpeedCodeLength))

        Return spindleSpeedRegex.Replace(text, String.Empty)
    End Function

#End Region

#Region "Value extracting methods"

    Private Shared Function TryGetTextMatchingPattern(text As String, matchPattern As String,
                                                      ByRef returnText As String,
                                                      ByRef returnRegex As Regex) As Boolean
        ' A new Regex is built from matchPattern on every call.
        returnRegex = New Regex(matchPattern)

        Dim match As Match = returnRegex.Match(text)

        If match.Success = False Then Return False

        ' Unlike TryGetMatch, the returned text is trimmed.
        returnText = match.Value.Trim
        Return True
    End Function

    ''' <summary>
    ''' Reads a value with the invariant culture, whatever the current one: '.' is the decimal
    ''' point and ',' the group separator. Text that is no number throws InvalidCastException.
    ''' </summary>
    Private Shared Function ToDecimalValue(text As String) As Double
        Dim value As Double
        If Not Double.TryParse(text, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, value) Then
            Throw New InvalidCastException()
        End If
        Return value
    End Function

    Private Shared Function TryGetMatch(regex As Regex, text As String, ByRef returnText As String) As Boolean
        Dim match As Match = regex.Match(text)

        ' This is assigned before success is tested, so on no match the caller's text is
        ' replaced with the failed match's value.
        returnText = match.Value

        Return match.Success
    End Function

    Public Shared Function TryGetComment(text As String, ByRef returnComment As String) As Boolean
        Return TryGetMatch(commentRegex, text, returnComment)
    End Function

    Public Shared Function TryGetDecimalValue(text As String, ByRef code As String,
                                              ByRef returnValueString As String) As Boolean
        ' code is not escaped, so characters such as '.' or '$' in it act as regex syntax.
        Return TryGetTextMatchingPattern(text, code + decimalValuePattern, returnValueString, Nothing)
    End Function

    Public Shared Function TryGetDecimalValue(text As String, ByRef code As String, ByRef returnValue As Double,
                                              Optional ByRef returnValueString As String = Nothing) As Boolean
        If Not TryGetTextMatchingPattern(text, code + decimalValuePattern, returnValueString, Nothing) Then Return False

        ' code.Length characters are skipped, so code 'R' and the match 'R-2.5' give -2.5.
        ' Parsing follows the same rules as StripFeedrate.
        returnValue = ToDecimalValue(returnValueString.Substring(code.Length))

        Return True
    End Function

    Public Shared Function TryGetFeedrate(text As String, ByRef returnFeedrateString As String) As Boolean
        Return TryGetMatch(feedrateRegex, text, returnFeedrateString)
    End Function

    Public Shared Function TryGetFeedrate(text As String, ByRef returnFeedrateValue As Double,
                                          Optional ByRef returnFeedrate As String = Nothing) As Boolean
        If TryGetMatch(feedrateRegex, text, returnFeedrate) = False Then Return False

        returnFeedrateValue = ToDecimalValue(returnFeedrate.Substring(feedrateCodeLength))

        Return True
    End Function

    Public Shared Function TryGetIntegerValue(text As String, ByRef code As String,
                                              ByRef returnValueString As String) As Boolean
        Return TryGetTextMatchingPattern(text, code + integerValuePattern, returnValueString, Nothing)
    End Function

    Public Shared Function TryGetIntegerValue(text As String, ByRef code As String, ByRef returnValue As Integer,
                                              Optional ByRef returnValueString As String = Nothing) As Boolean
        If Not TryGetTextMatchingPattern(text, code + integerValuePattern, returnValueString, Nothing) Then Return False

        returnValue = CInt(returnValueString.Substring(code.Length))

        Return True
    End Function

    Public Shared Function TryGetSequenceNumber(text As String, ByRef returnSequenceNumber As String) As Boolean
        Return TryGetMatch(sequenceNumberRegex, text, returnSequenceNumber)
    End Function

    Public Shared Function TryGetSequenceNumber(text As String, ByRef returnSequenceNumberValue As Integer,
                                                Optional ByRef returnSequenceNumber As String = Nothing) _
        As Boolean
        ' Returns False when there is no match, or when neither parse succeeds, as with a
        ' number outside the Integer range.
        If TryGetMatch(sequenceNumberRegex, text, returnSequenceNumber) = False Then
            Return False
        ElseIf Integer.TryParse(returnSequenceNumber, returnSequenceNumberValue) Then
            Return True
        Else
            Return Integer.TryParse(returnSequenceNumber.Substring(sequenceNumberCodeLength),
                                    returnSequenceNumberValue)
        End If
    End Function

    Public Shared Function TryGetSpindleSpeed(text As String, ByRef returnSpindleSpeed As String) As Boolean
        Return TryGetMatch(spindleSpeedRegex, text, returnSpindleSpeed)
    End Function

    Public Shared Function TryGetSpindleSpeed(text As String, ByRef returnSpindleSpeedValue As Integer,
                                              Optional ByRef returnSpindleSpeed As String = Nothing) _
        As Boolean
        If TryGetMatch(spindleSpeedRegex, text, returnSpindleSpeed) = False Then Return False

        returnSpindleSpeedValue = CInt(returnSpindleSpeed.Substring(spindleSpeedCodeLength))

        Return True
    End Function

#End Region

End Class

#End Region
