''' <summary>
''' String related extensions.
''' </summary>
''' <remarks></remarks>
Public Module StringExtensions
#Region "Index of"
    ''' <summary>
    ''' Extension made to indicates whether given substring exists in given value.
    ''' Searches position of substring in value, case insensitive.
    ''' </summary>
    ''' <param name="subString">String to search.</param>
    ''' <param name="value">String to indicates presence.</param>
    ''' <returns>Index of substring.</returns>
    ''' <remarks>Returns 0-based index or minus 1 if substring does not appear in value.</remarks>
    <System.Runtime.CompilerServices.Extension>
    Public Function IndexIn(subString As String, value As String) As Integer
        ' Arguments run opposite to String.IndexOf: subString is sought inside value, so
        ' IndexIn("B", "abcb") = 1. A Nothing value throws NullReferenceException, and a
        ' Nothing subString throws ArgumentNullException.
        Return value.IndexOf(subString, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Extension made to indicates whether given substring exists in given value.
    ''' Searches position of substring in value, caseSensitive optional.
    ''' </summary>
    ''' <param name="subString">String to search.</param>
    ''' <param name="value">String to indicates presence.</param>
    ''' <param name="caseSensitive">Compare case sensitive.</param>
    ''' <returns>Index of substring.</returns>
    ''' <remarks>Returns 0-based index or minus 1 if substring does not appear in value.</remarks>
    Public Function IndexIn(subString As String, value As String, caseSensitive As Boolean) As Integer
        ' True selects Ordinal, so IndexIn("B", "abcb", True) = -1, and False matches the
        ' two-argument form. Neither mode uses culture rules, so "ß" never matches "SS".
        Return value.IndexOf(subString, If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase))
    End Function
    ''' <summary>
    ''' Extension made to indicates whether given substring exists in given value.
    ''' Searches position of substring in value at end, case insensitive.
    ''' </summary>
    ''' <param name="subString">String to search.</param>
    ''' <param name="value">String to indicates presence.</param>
    ''' <returns><c>True/False</c> in C#/VB.NET if substring appears end given value.</returns>
    ''' <remarks></remarks>
    Public Function IsEndOf(subString As String, value As String) As Boolean
        ' An empty subString always counts as the end, so IsEndOf("", "x") is True. Case is
        ' folded ordinally, so IsEndOf("TXT", "a.txt") is True.
        Return value.EndsWith(subString, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Extension made to indicates whether given substring exists in given value.
    ''' Searches position of substring in value at end, caseSensitive optional.
    ''' </summary>
    ''' <param name="subString">String to search.</param>
    ''' <param name="value">String to indicates presence.</param>
    ''' <param name="caseSensitive">Compare case sensitive.</param>
    ''' <returns><c>True/False</c> in C#/VB.NET if substring appears end given value.</returns>
    ''' <remarks></remarks>
    Public Function IsEndOf(subString As String, value As String, caseSensitive As Boolean) As Boolean
        ' Ordinal compares exact code units, so IsEndOf("TXT", "a.txt", True) is False.
        Return value.EndsWith(subString, If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase))
    End Function
    ''' <summary>
    ''' Extension made to indicates whether given substring exists in given value.
    ''' Searches position of substring in value at start, case insensitive.
    ''' </summary>
    ''' <param name="subString">String to search.</param>
    ''' <param name="value">String to indicates presence.</param>
    ''' <returns><c>True/False</c> in C#/VB.NET if substring appears start given value.</returns>
    ''' <remarks></remarks>
    Public Function IsStartOf(subString As String, value As String) As Boolean
        ' An empty subString always matches, as with IsEndOf. Nothing arguments throw rather
        ' than return False.
        Return value.StartsWith(subString, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Extension made to indicates whether given substring exists in given value.
    ''' Searches position of substring in value at start, caseSensitive optional.
    ''' </summary>
    ''' <param name="subString">String to search.</param>
    ''' <param name="value">String to indicates presence.</param>
    ''' <param name="caseSensitive">Compare case sensitive.</param>
    ''' <returns><c>True/False</c> in C#/VB.NET if substring appears start given value.</returns>
    ''' <remarks></remarks>
    Public Function IsStartOf(subString As String, value As String, caseSensitive As Boolean) As Boolean
        ' Same as IsStartOf above when caseSensitive is False.
        Return value.StartsWith(subString, If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase))
    End Function
    ''' <summary>
    ''' Extension made to indicates whether given substring exists in given value.
    ''' Searches position of substring in value, case insensitive.
    ''' </summary>
    ''' <param name="subString">String to search.</param>
    ''' <param name="value">String to indicates presence.</param>
    ''' <returns><c>True/False</c> in C#/VB.NET if substring appears in given value.</returns>
    ''' <remarks></remarks>
    Public Function IsIn(subString As String, value As String) As Boolean
        ' The >= 0 test counts a match at index 0. An empty subString is found at 0, so the
        ' result is True for any non-null value.
        Return value.IndexOf(subString, StringComparison.OrdinalIgnoreCase) >= 0
    End Function
    ''' <summary>
    ''' Extension made to indicates whether given substring exists in given value.
    ''' Searches position of substring in value, caseSensitive optional.
    ''' </summary>
    ''' <param name="subString">String to search.</param>
    ''' <param name="value">String to indicates presence.</param>
    ''' <param name="caseSensitive">Compare case sensitive.</param>
    ''' <returns><c>True/False</c> in C#/VB.NET if substring appears in given value.</returns>
    ''' <remarks></remarks>
    Public Function IsIn(subString As String, value As String, caseSensitive As Boolean) As Boolean
        ' Same rules as above; only the comparison mode changes with caseSensitive.
        Return value.IndexOf(subString, If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)) >= 0
    End Function
    ''' <summary>
    ''' Extension made to indicates whether given substring exists in given value.
    ''' Searches last position of substring in value, case insensitive.
    ''' </summary>
    ''' <param name="subString">String to search.</param>
    ''' <param name="value">String to indicates presence.</param>
    ''' <returns>Last index of substring.</returns>
    ''' <remarks>Returns 0-based index or minus 1 if substring does not appear in value.</remarks>
    Public Function LastIndexIn(subString As String, value As String) As Integer
        ' Returns where the last match starts: LastIndexIn("B", "abcb") = 3, where IndexIn
        ' gives 1.
        Return value.LastIndexOf(subString, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Extension made to indicates whether given substring exists in given value.
    ''' Searches last position of substring in value, caseSensitive optional.
    ''' </summary>
    ''' <param name="subString">String to search.</param>
    ''' <param name="value">String to indicates presence.</param>
    ''' <param name="caseSensitive">Compare case sensitive.</param>
    ''' <returns>Last index of substring.</returns>
    ''' <remarks>Returns 0-based index or minus 1 if substring does not appear in value.</remarks>
    Public Function LastIndexIn(subString As String, value As String, caseSensitive As Boolean) As Integer
        ' True selects Ordinal, so LastIndexIn("B", "abcb", True) = -1 and LastIndexIn("b",
        ' "abcb", True) = 3.
        Return value.LastIndexOf(subString, If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase))
    End Function
#End Region

    ''' <summary>
    ''' StringUtilities.QuoteMe, called on the text.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function QuoteMe(text As String) As String
        Return StringUtilities.QuoteMe(text)
    End Function

End Module
