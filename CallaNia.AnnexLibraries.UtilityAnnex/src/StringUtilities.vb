' Shared helpers for building and cleaning text: CSV fields and delimited lists, unique-name
' generation, case-aware searches, GUID string parsing, whitespace and line-number stripping, and
' fallback-safe formatting. CommaSeparate, TabSeparate and their Rounded forms all pass their
' arguments to SeparateList or SeparateListRounded. Those two methods quote strings through
' QuoteMe, and CsvEncode also ends in QuoteMe. SafeFormat chains two TryFormat attempts, and
' TryParseGuid runs CleanGuidString first. The only shared state is two regexes that are built on
' first use and then reused.
Imports System.Text
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports System.Globalization
Imports System.Text.RegularExpressions
Namespace Global.CallaNia.AnnexLibraries.UtilityAnnex
Public Class StringUtilities
  Public Const CloseParenthesis As String = ")"
  Public Const Comma As Char = ","c
  Public Const Dash As Char = "-"c
  Public Const Dot As Char = "."c
  Public Const Elipsis As String = "..."
  Public Const EmptyChar As Char = ControlChars.NullChar
  Public Const EmptyQuotes As String = """"""
  Public Const OpenParenthesis As String = "("
  Public Const SemiColon As Char = ";"c
  Public Const SingleSpace As Char = " "c
  Public Const UnderScore As Char = "_"c

  ''' <summary>
  ''' Carriage return followed by Line Feed characters.
  ''' </summary>
  Public Const CsvCrLf As String = "&#13;&#10;"

  ''' <summary>
  ''' Quotation Mark
  ''' </summary>
  Public Const CsvDoubleQuote As String = "&quot;"

  ''' <summary>
  ''' Null, blank, or already-dotted text is returned unchanged; otherwise "txt" becomes ".txt".
  ''' </summary>
  Public Shared Function AddLeadingDot(text As String) As String
    If String.IsNullOrWhiteSpace(text) OrElse text.StartsWith(".") Then
      Return text
    Else
      Return "." + text
    End If
  End Function

  ''' <summary>
  ''' Determines if all the string values in Items are unique.
  ''' </summary>
  ''' <param name="names"></param>
  ''' <returns>Returns True if all the string values in Items are unique, otherwise returns False.</returns>
  Public Shared Function AllUnique(names As IEnumerable(Of String)) As Boolean
    ' Distinct uses the default case-sensitive comparer, so "A" and "a" count as different. When
    ' the counts differ, the function falls through and returns False, the Boolean default. The
    ' names sequence is enumerated more than once, so a lazily built sequence is run again.
    Dim uniques = names.Distinct()
    If uniques.Count = names.Count Then
      Return True
    End If
  End Function

  ''' <summary>
  ''' Determines if all the string values in Items are unique.
  ''' </summary>
  ''' <param name="names"></param>
  ''' <param name="returnDuplicates">A Generic List (of String) containing the strings that are duplicated in Items.</param>
  ''' <returns>Returns True if all the string values in Items are unique, otherwise returns False.</returns>
  Public Shared Function AllUnique(names As IEnumerable(Of String), ByRef returnDuplicates As List(Of String)) As Boolean
    ' returnDuplicates is assigned only when a duplicate exists; on True it keeps whatever the
    ' caller passed in.
    Dim uniques = names.Distinct()
    If uniques.Count = names.Count Then
      Return True
    Else
      'Find the duplicates in the list.
      Dim goodList As New List(Of String) 'To hold the ones that are not duplicated to double check against.
      returnDuplicates = New List(Of String)

      ' Every occurrence after the first is recorded, so a value that appears three times is
      ' listed twice; the function then returns False by default.
      For Each itm In names
        If goodList.Contains(itm) = False Then
          goodList.Add(itm)
        Else
          returnDuplicates.Add(itm)
        End If
      Next
    End If
  End Function

  Public Shared Function CleanGuidString(guidString As String) As String
    ' Removes every character that is not a hex digit, so braces, dashes and spaces vanish;
    ' "{AB-12}" becomes "AB12".
    Return Regex.Replace(guidString, "[^A-Fa-f0-9]", String.Empty)
  End Function

  ''' <summary>
  ''' Because data is an Object array, SeparateList quotes the strings and flattens any arrays. A
  ''' call with only String arguments binds to the String() overload below, which joins without
  ''' quoting.
  ''' </summary>
  Public Shared Function CommaSeparate(ParamArray data As Object()) As String
    Return SeparateList(Comma, data)
  End Function

  Public Shared Function CommaSeparateRounded(roundDigits As Integer, ParamArray data As Object()) As String
    Return SeparateListRounded(Comma, roundDigits, data)
  End Function

  ''' <summary>
  ''' Plain join with no quoting: ("a","b") gives "a,b", and a null or empty array gives an empty
  ''' string.
  ''' </summary>
  Public Shared Function CommaSeparate(ParamArray strings As String()) As String
    If strings IsNot Nothing AndAlso strings.Any() Then
      Dim part As New StringBuilder(strings(0))
      For I = 1 To strings.Length - 1
        part.Append(Comma)
        part.Append(strings(I))
      Next
      Return part.ToString
    Else
      Return String.Empty
    End If
  End Function

  ''' <summary>
  ''' An empty string in lookFor always matches, because IndexOf finds it at position 0; with no
  ''' match the function returns False. The case-sensitive branch calls IndexOf(String), which
  ''' compares by the current culture rather than ordinally.
  ''' </summary>
  Public Shared Function ContainsAny(lookIn As String, lookFor As IEnumerable(Of String), Optional ignoreCase As Boolean = True) As Boolean
    If ignoreCase Then
      For Each value In lookFor
        If lookIn.IndexOf(value, StringComparison.OrdinalIgnoreCase) >= 0 Then
          Return True
        End If
      Next value
    Else
      For Each value In lookFor
        If lookIn.IndexOf(value) >= 0 Then
          Return True
        End If
      Next value
    End If
  End Function

  ''' <summary>
  ''' Returns True at the first lookFor value that is a whole element of lookIn; a match inside part
  ''' of an element does not count.
  ''' </summary>
  Public Shared Function ContainsAny(lookIn As IEnumerable(Of String), lookFor As IEnumerable(Of String), Optional ignoreCase As Boolean = True) As Boolean
    If ignoreCase Then
      For Each value In lookFor
        If lookIn.Contains(value, StringComparer.OrdinalIgnoreCase) Then
          Return True
        End If
      Next value
    Else
      For Each value In lookFor
        If lookIn.Contains(value) Then
          Return True
        End If
      Next value
    End If
  End Function

  Public Shared Function ContainsComma(text As String) As Boolean
    Return text.Contains(Comma)
  End Function

  Public Shared Function ContainsCrLf(text As String) As Boolean
    ' Only the two-character CR LF pair counts; a lone line feed returns False.
    Return text.Contains(vbCrLf)
  End Function

  Public Shared Function ContainsDoubleQuote(text As String) As Boolean
    Return text.Contains("""")
  End Function

  Public Shared Function CsvEncode(text As String) As String
    If text Is Nothing Then
      Return String.Empty
    Else
      Dim date1 As Date
      ' A value that contains "/" and parses as a date in the current culture is prefixed with an
      ' apostrophe before encoding.
      If text.Contains("/") AndAlso Date.TryParse(text, date1) Then
        text = "'" + text
      End If

      ' Line breaks and quotes are replaced before quoting, so the quotes QuoteMe adds are the
      ' only literal quotes left in the field. For example, a"b,c becomes "a&quot;b,c".
      CsvEncode = text.Replace(vbCrLf, CsvCrLf).Replace("""", CsvDoubleQuote)

      ' Only a comma triggers quoting, so a field whose only special content was quotes or line
      ' breaks stays unquoted after the replacements.
      If CsvEncode.Contains(Comma) Then
        CsvEncode = QuoteMe(CsvEncode)
      End If
    End If
  End Function

  Public Shared Function EqualAndNotEmpty(text1 As String, text2 As String, Optional comparisonType As StringComparison = StringComparison.OrdinalIgnoreCase) As Boolean
    ' Both values must be non-blank, so two empty or whitespace strings give False even though
    ' they are equal.
    Return Not String.IsNullOrWhiteSpace(text1) AndAlso Not String.IsNullOrWhiteSpace(text2) AndAlso text1.Equals(text2, comparisonType)
  End Function

  Public Shared Function GetUniqueFeatureName(baseName As String, existingNames As IEnumerable(Of String)) As String
    Dim n As Integer = 0
    ' The placeholders are swapped, so the number comes first: baseName "Pocket" yields "1
    ' Pocket", then "2 Pocket", until a name is absent. Contains here compares case-sensitively.
    Const FormatPattern As String = "{1} {0}"

    Do
      n += 1
      GetUniqueFeatureName = String.Format(FormatPattern, baseName, n)
    Loop While existingNames.Contains(GetUniqueFeatureName) 'choose a name that doesn't exist in our existing names list.
  End Function

  Public Shared Function GetUniqueStringName(baseName As String, existingNames As IEnumerable(Of String)) As String
    ' The base name is kept if it is free. Otherwise suffixes count up from 1, ignoring case, and
    ' the first free one is used: with existing {"Tool", "tool (1)"}, "Tool" yields "Tool (2)".
    If existingNames.Contains(baseName, StringComparer.OrdinalIgnoreCase) Then
      Dim n As Integer = 0
      Const FormatPattern As String = "{0} ({1})"
      Do
        n += 1
        GetUniqueStringName = String.Format(FormatPattern, baseName, n)
      Loop While existingNames.Contains(GetUniqueStringName, StringComparer.OrdinalIgnoreCase)
    Else
      Return baseName
    End If

  End Function

  Public Shared Function GetUniqueStringName(baseName As String, existingNames As IEnumerable(Of String), ignoreCase As Boolean) As String
    If ignoreCase Then
      ' When ignoreCase is True this defers to the two-argument overload; the other branch runs
      ' the same loop with case-sensitive Contains.
      GetUniqueStringName = GetUniqueStringName(baseName, existingNames)
    Else
      If existingNames.Contains(baseName) Then
        Dim n As Integer = 0
        Const FormatPattern As String = "{0} ({1})"
        Do
          n += 1
          GetUniqueStringName = String.Format(FormatPattern, baseName, n)
        Loop While existingNames.Contains(GetUniqueStringName)
      Else
        Return baseName
      End If
    End If
  End Function

  Public Shared Function GuidIsValidAndNotEmpty(guidString As String, ByRef returnGuid As Guid) As Boolean
    Return Guid.TryParse(guidString, returnGuid) AndAlso Not returnGuid.Equals(Guid.Empty)
  End Function

  Public Shared Function Contains(strings As IEnumerable(Of String), matchString As String, Optional ignoreCase As Boolean = True) As Boolean
    Contains = If(ignoreCase, strings.Contains(matchString, StringComparer.OrdinalIgnoreCase), strings.Contains(matchString))
  End Function

  Public Shared Function FindIndex(inStringList As List(Of String), matchString As String) As Integer
    ' The first matching item wins, and the result is -1 when none matches.
    Return inStringList.FindIndex(Function(item) item.Equals(matchString, StringComparison.OrdinalIgnoreCase))
  End Function

  Public Shared Function FindIndex(inStringList As List(Of String), matchString As String, stringComparison As StringComparison) As Integer
    Return inStringList.FindIndex(Function(item) item.Equals(matchString, stringComparison))
  End Function

  Private Shared _ExcessWhiteSpaceRegex As Regex

  ''' <summary>
  ''' Built on first access and cached in _ExcessWhiteSpaceRegex for later calls; it matches runs of
  ''' two or more whitespace characters.
  ''' </summary>
  Private Shared ReadOnly Property ExcessWhiteSpaceRegex As Regex
    Get
      If _ExcessWhiteSpaceRegex Is Nothing Then
        _ExcessWhiteSpaceRegex = New Regex("\s{2,}")
      End If

      Return _ExcessWhiteSpaceRegex
    End Get
  End Property

  Public Shared Function IgnoreForDoubleInput(text As String) As Boolean
    ' Text that is only "-" or the current culture's decimal separator returns True; any other
    ' text falls through and returns False.
    Select Case text
      Case "-", CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

        Return True
      Case Else

    End Select
  End Function

  Public Shared Function ListToString(textList As IEnumerable(Of String)) As String
    ' Puts CR LF between items but not after the last one; an empty list gives an empty string.
    Return String.Join(vbCrLf, textList)
  End Function

  Public Shared Function StripExcessWhiteSpace(text As String) As String
    ' Each run of two or more whitespace characters becomes one space, then the ends are trimmed,
    ' so "  a   b " gives "a b". A single tab or newline between words is left as is.
    Return ExcessWhiteSpaceRegex.Replace(text, " ").Trim
  End Function

  Private Shared _StripLineNumberRegex As Regex

  Private Shared ReadOnly Property StripLineNumberRegex As Regex
    Get
      If _StripLineNumberRegex Is Nothing Then
        ' Anchored at the start: optional whitespace, then digits, then any whitespace after them.
        _StripLineNumberRegex = New Regex("^\s*\d+\s*")
      End If

      Return _StripLineNumberRegex
    End Get
  End Property

  Public Shared Function StripLineNumber(text As String) As String
    ' Only a leading number is removed: "  10 G01 X5" gives "G01 X5" and "10G01" gives "G01";
    ' digits later in the line stay.
    Return StripLineNumberRegex.Replace(text, String.Empty)
  End Function

  Public Shared Function QuickFormat(ParamArray data As Object()) As String
    ' Builds one placeholder per element, so three items produce the format "{0}, {1}, {2}" and
    ' output such as "a, 5, 2.5".
    Dim Upper As Integer = data.GetUpperBound(0)
    Dim fmt As New StringBuilder("{0}", 5 * Upper)
    For I As Integer = 1 To Upper
      fmt.Append(", {")
      fmt.Append(I)
      fmt.Append("}")
    Next
    Return String.Format(fmt.ToString, data)
  End Function

  Public Shared Function QuoteMe(text As String) As String
    ' Null or blank text becomes a pair of quotes. Otherwise a quote is added only at an end that
    ' lacks one, so abc" becomes "abc".
    If String.IsNullOrWhiteSpace(text) Then
      Return EmptyQuotes
    ElseIf Not text.EndsWith("""") Then
      text += """"
    End If

    If text.StartsWith("""") Then
      Return text
    Else
      Return """" + text
    End If
  End Function

  Public Shared Function RemoveEnd(text As String, count As Integer) As String
    ' A count equal to the length is allowed and returns an empty string.
    If count > text.Length Then
      Throw New ArgumentOutOfRangeException("count", "count must be less than the Length of the text String.")
    End If
    Try
      Return text.Remove(text.Length - count)
    Catch
      Throw
    End Try
  End Function

  Public Shared Function RemoveFromTo(text As String, fromStartPosition As Integer, toEndPosition As Integer) As String
    ' Both positions are inclusive: "abcdef" with 1 and 3 removes "bcd" and returns "aef".
    Return text.Remove(fromStartPosition, toEndPosition - fromStartPosition + 1)
  End Function

  ''' <summary>
  ''' Any exception from String.Format becomes Nothing, so SafeFormat can fall back. Examples are a
  ''' placeholder index beyond the supplied arguments or a null format.
  ''' </summary>
  Private Shared Function TryFormat(format As String, arg0 As Object) As String
    Try
      TryFormat = String.Format(format, arg0)
    Catch
      Return Nothing
    End Try
  End Function

  Private Shared Function TryFormat(format As String, arg0 As Object, arg1 As Object) As String
    Try
      TryFormat = String.Format(format, arg0, arg1)
    Catch
      Return Nothing
    End Try
  End Function

  Private Shared Function TryFormat(format As String, arg0 As Object, arg1 As Object, arg2 As Object) As String
    Try
      TryFormat = String.Format(format, arg0, arg1, arg2)
    Catch
      Return Nothing
    End Try
  End Function

  Private Shared Function TryFormat(format As String, ParamArray args As Object()) As String
    Try
      TryFormat = String.Format(format, args)
    Catch
      Return Nothing
    End Try
  End Function

  Public Shared Function SafeFormat(customFormat As String, defaultFormat As String, arg0 As Object) As String
    ' Tries customFormat, then defaultFormat, then returns an empty string. Only Nothing triggers
    ' the fallback, so a format that succeeds with an empty result is kept. For example, custom
    ' "{1}" with the single argument 7 and default "{0}" gives "7".
    Return If(TryFormat(customFormat, arg0),
           If(TryFormat(defaultFormat, arg0),
           String.Empty))
  End Function

  Public Shared Function SafeFormat(customFormat As String, defaultFormat As String, arg0 As Object, arg1 As Object) As String
    Return If(TryFormat(customFormat, arg0, arg1),
           If(TryFormat(defaultFormat, arg0, arg1),
           String.Empty))
  End Function

  Public Shared Function SafeFormat(customFormat As String, defaultFormat As String, arg0 As Object, arg1 As Object, arg2 As Object) As String
    Return If(TryFormat(customFormat, arg0, arg1, arg2),
           If(TryFormat(defaultFormat, arg0, arg1, arg2),
           String.Empty))
  End Function

  Public Shared Function SafeFormat(customFormat As String, defaultFormat As String, ParamArray args As Object()) As String
    Return If(TryFormat(customFormat, args),
           If(TryFormat(defaultFormat, args),
           String.Empty))
  End Function

  ''' <summary>
  ''' Each kept value is written with a leading separator, and the first separator is cut off at the
  ''' end.
  ''' </summary>
  Public Shared Function SeparateList(separator As String, ParamArray data As Object()) As String
    Dim part As New StringBuilder

    For Each item In data
      Select Case VarType(item)
        ' VarType sets the Array flag on array types, so any array compares at or above
        ' VariantType.Array; each element is listed recursively and joined with the separator.
        Case >= VariantType.Array
          Dim arr As Array = CType(item, Array)
          For J As Integer = 0 To UBound(arr)
            part.Append(separator)
            part.Append(SeparateList(separator, arr.GetValue(J)))
          Next J
        Case VariantType.String
          part.Append(separator)
          part.Append(QuoteMe(item.ToString))
        ' Numbers, booleans and dates are appended through ToString under the current culture.
        ' Types not listed, such as Short, Char, Nothing or other objects, fall to Case Else and
        ' are dropped with no separator.
        Case VariantType.Integer, VariantType.Double, VariantType.Single, VariantType.Decimal, VariantType.Long, VariantType.Byte, VariantType.Boolean, VariantType.Currency, VariantType.Date
          part.Append(separator)
          part.Append(item)
        Case Else
      End Select
    Next
    ' Cuts the leading separator; with no kept items the builder is empty and nothing is removed.
    If part.Length >= separator.Length Then part.Remove(0, separator.Length)
    Return part.ToString
  End Function

  Public Shared Function SeparateListRounded(separator As String, roundDigits As Integer, ParamArray data As Object()) As String
    Dim part As New StringBuilder

    For Each item In data
      Select Case VarType(item)
        Case >= VariantType.Array
          Dim arr As Array = CType(item, Array)
          For J As Integer = 0 To UBound(arr)
            part.Append(separator)
            part.Append(SeparateListRounded(separator, roundDigits, arr.GetValue(J)))
          Next J
        Case VariantType.String
          part.Append(separator)
          part.Append(QuoteMe(item.ToString))
        Case VariantType.Double, VariantType.Single
          part.Append(separator)
          ' Math.Round rounds midpoints to even by default, so 2.5 with 0 digits gives 2; Decimal
          ' values are not rounded.
          part.Append(Math.Round(CDbl(item), roundDigits))
        Case VariantType.Integer, VariantType.Decimal, VariantType.Long, VariantType.Byte, VariantType.Boolean, VariantType.Currency, VariantType.Date
          part.Append(separator)
          part.Append(item)
        Case Else
      End Select
    Next
    If part.Length >= separator.Length Then part.Remove(0, separator.Length)
    Return part.ToString
  End Function

  ''' <summary>
  ''' Used to strip unicode characters from a text String
  ''' </summary>
  ''' <param name="text">
  ''' The String that may contain unicode characters.
  ''' </param>
  ''' <returns>
  ''' Returns (ByRef) a String with the unicode characters removed.
  ''' </returns>
  ''' <remarks>
  ''' Since unicode characters can cause the machinecode insertion to fail, this method can be used to strip-out
  ''' the unicode characters from the text before these texts are used in machinecode strings.
  ''' </remarks>
  Public Shared Function StripExtendedAscii(text As String, ByRef returnText As String) As Boolean
    Dim sb As New StringBuilder(text)
    Dim initialLength As Integer = sb.Length
    ' Walking from the end keeps the remaining indices valid after each Remove. Every char above
    ' code 127 is removed, including each half of a surrogate pair.
    For I As Integer = sb.Length - 1 To 0 Step -1
      If AscW(sb.Chars(I)) > 127 Then
        sb.Remove(I, 1)
      End If
    Next

    returnText = sb.ToString
    ' True only when at least one character was removed; returnText is set in both cases.
    Return sb.Length < initialLength
  End Function

  Public Shared Function TabSeparate(ParamArray data As Object()) As String
    Return SeparateList(vbTab, data)
  End Function

  Public Shared Function TabSeparateRounded(roundDigits As Integer, ParamArray Data As Object()) As String
    Return SeparateListRounded(vbTab, roundDigits, Data)
  End Function

  Public Shared Function ToByteArray(text As String) As Byte()
    Dim byteList As New List(Of Byte)
    ' Each Char becomes two bytes in the machine's byte order, so "AB" gives four bytes;
    ' ToString(bytes) reverses this.
    Array.ForEach(text.ToArray, Sub(c) byteList.AddRange(BitConverter.GetBytes(c)))
    Return byteList.ToArray
  End Function

  Public Shared Function ToHMS(seconds As Double) As String
    Dim second As Integer = CInt(Math.Floor(seconds))
    Dim mins As Integer = second \ (60 * 60)
    Dim hours As Integer = (second \ 60) Mod 60
    Return String.Format("{0:00}:{1:00}:{2:00.00}", mins, hours, seconds Mod 60)
  End Function

  Public Shared Function ToString(bytes As Byte()) As String
    Dim characters As New StringBuilder(bytes.Count \ 2)
    ' Reads the bytes in pairs; a trailing odd byte is ignored.
    For I As Integer = 0 To bytes.Count - 2 Step 2
      characters.Append(BitConverter.ToChar(bytes, I))
    Next I
    Return characters.ToString
  End Function

  Public Shared Function TryParseGuid(guidString As String, ByRef returnGuid As Guid) As Boolean
    ' After non-hex characters are stripped, format "N" needs exactly 32 hex digits. Dashed or
    ' braced forms therefore parse, but extra hex letters or digits elsewhere in the input make
    ' the parse fail.
    Return Guid.TryParseExact(CleanGuidString(guidString), "N", returnGuid)
  End Function

  Public Shared Function UnquoteMe(text As String) As String
    ' Trims every leading and trailing quote character, so ""a"" gives a; quotes inside the text
    ' are kept.
    Return text.Trim(""""c)
  End Function
End Class
End Namespace
