Imports CallaNia.AnnexLibraries.UtilityAnnex

Namespace AnnexLibraries.UtilityAnnex
''' <summary>
''' Extensions to the String class which are simply in-lined replacements for existing <see cref="String"/> methods.
''' </summary>
''' <remarks>
''' These replacements provide no performance boost and their only real advantage is in that they can simplify the code from the 
''' developer's perspective by forcing the developer to specify the case sensitivity of the search.
''' </remarks>
Public Module StringExtensions
    ''' <summary>
    ''' Case-Insensitive text search
    ''' </summary>
    ''' <param name="subString"></param>
    ''' <param name="value"></param>
    ''' <returns>
    ''' Returns the index of the first occurence of subString value in value or -1 if subString is not present.
    ''' </returns>
    ''' <remarks>
    ''' Wholley redundant, but provided to allow the developer to more easily differentiate between case-sensitive and 
    ''' case-insensitive text searches.
    ''' </remarks>
    Public Function IndexIn(subString As String, value As String) As Integer
        ' Argument order is the reverse of String.IndexOf: the text to find comes first and the
        ' text searched comes second. Ordinal comparison matches by character code, so results do
        ' not depend on the current culture. A Nothing value raises NullReferenceException.
        Return value.IndexOf(subString, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Text search in specified case
    ''' </summary>
    ''' <param name="subString"></param>
    ''' <param name="value"></param>
    ''' <param name="caseSensitive">
    ''' Text is searched for and compared by its case as specified by this parameter.
    ''' </param>
    ''' <returns>
    ''' Returns the index of the first occurence of subString value in value or -1 if subString is not present.
    ''' </returns>
    ''' <remarks>
    ''' See the warning for IndexIn.
    ''' </remarks>
    Public Function IndexIn(subString As String, value As String, caseSensitive As Boolean) As Integer
        ' Passing False gives exactly the result of the two-argument overload. Both overloads use
        ' ordinal comparison, so "a" and "A" differ only when caseSensitive is True.
        Return value.IndexOf(subString, If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' Case-Insensitive  check to determine whether a sub-string is at the end of the string
    ''' </summary>
    ''' <param name="subString">
    ''' The substring to search for. 
    ''' </param>
    ''' <param name="value">
    ''' This is the string in which the subString is to be searched.
    ''' </param>
    ''' <returns>
    ''' Returns True if subString matches the end of value; otherwise False.
    ''' If subString is an empty string, IsEndOff will return True.
    ''' </returns>
    ''' <remarks>
    ''' Wholley redundant, but provided to differentiate between case-sensitive and case-insensitive text searches.
    ''' </remarks>
    Public Function IsEndOf(subString As String, value As String) As Boolean
        ' An empty subString always yields True. OrdinalIgnoreCase means that "report.CSV" ends
        ' with ".csv".
        Return value.EndsWith(subString, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Text search for ending sub-string in specified case 
    ''' </summary>
    ''' <param name="subString">
    ''' The substring to search for. 
    ''' </param>
    ''' <param name="value">
    ''' This is the string in which the subString is to be searched.
    ''' </param>
    ''' <param name="caseSensitive">
    ''' Text is searched for and compared by its case as specified by this parameter.
    ''' </param>
    ''' <returns>
    ''' Returns True if subString matches the end of value; otherwise False.
    ''' If subString is an empty string, IsEndOff will return True.
    ''' </returns>
    ''' <remarks>
    ''' See the warning for IsEndOff.
    ''' </remarks>
    Public Function IsEndOf(subString As String, value As String, caseSensitive As Boolean) As Boolean
        ' Case-sensitive here is also ordinal, so no culture rules apply in either mode.
        Return value.EndsWith(subString, If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' Case-Insensitive  check to determine whether a sub-string is at the beginning of the string
    ''' </summary>
    ''' <param name="subString">
    ''' The substring to search for. 
    ''' </param>
    ''' <param name="value">
    ''' This is the string in which the subString is to be searched.
    ''' </param>
    ''' <returns>
    ''' Returns True if subString matches the beginning of value; otherwise False.
    ''' If subString is an empty string, IsStartOff will return True.
    ''' </returns>
    ''' <remarks>
    ''' Wholley redundant, but provided to differentiate between case-sensitive and case-insensitive text searches.
    ''' </remarks>
    Public Function IsStartOf(subString As String, value As String) As Boolean
        ' As with IsEndOf, the searched text is the second argument. Swapping the two still
        ' compiles, because both are String.
        Return value.StartsWith(subString, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Text search for beginning sub-string in specified case 
    ''' </summary>
    ''' <param name="subString">
    ''' The substring to search for. 
    ''' </param>
    ''' <param name="value">
    ''' This is the string in which the subString is to be searched.
    ''' </param>
    ''' <param name="caseSensitive">
    ''' Text is searched for and compared by its case as specified by this parameter.
    ''' </param>
    ''' <returns>
    ''' Returns True if subString matches the beginning of value; otherwise False.
    ''' If subString is an empty string, IsStartOff will return True.
    ''' </returns>
    ''' <remarks>
    ''' See the warning for IsStartOff
    ''' </remarks>
    Public Function IsStartOf(subString As String, value As String, caseSensitive As Boolean) As Boolean
        ' Passing False gives the same result as the two-argument overload.
        Return value.StartsWith(subString, If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' Case-Insensitive check to determine whether a sub-string is in a string - anywhere.
    ''' </summary>
    ''' <param name="subString">
    ''' The substring to search for.
    ''' </param>
    ''' <param name="value">
    ''' This is the string in which the subString is to be searched.
    ''' </param>
    ''' <returns>
    ''' Returns True if subString is in value; otherwise False
    ''' If subString is an empty string, IsIn will return True.
    ''' </returns>
    ''' <remarks>
    ''' Wholley redundant, but provided to differentiate between case-sensitive and case-insensitive text searches.
    ''' </remarks>
    Public Function IsIn(subString As String, value As String) As Boolean
        ' This is the same test as IndexIn(...) >= 0, so a match at index 0 counts as found. An
        ' empty subString always matches.
        Return value.IndexOf(subString, StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' Text search for sub-string in a string all in specified case - anywhere.
    ''' </summary>
    ''' <param name="subString">
    ''' The substring to search for.
    ''' </param>
    ''' <param name="value">
    ''' This is the string in which the subString is to be searched.
    ''' </param>
    ''' <param name="caseSensitive">
    ''' Text is searched for and compared by its case as specified by this parameter.
    ''' </param>
    ''' <returns>
    ''' Returns True if subString is in value; otherwise False
    ''' If subString is an empty string, IsIn will return True.
    ''' </returns>
    ''' <remarks>
    ''' See the warning for IsIn
    ''' </remarks>
    Public Function IsIn(subString As String, value As String, caseSensitive As Boolean) As Boolean
        ' IsIn("ab", "xAbx", False) is True, while IsIn("ab", "xAbx", True) is False.
        Return value.IndexOf(subString, If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)) >= 0
    End Function

    ''' <summary>
    ''' Case-Insensitive reverse text search
    ''' </summary>
    ''' <param name="subString"></param>
    ''' <param name="value"></param>
    ''' <returns>
    ''' Returns the index of the last occurence of subString value in value or -1 if subString is not present.
    ''' </returns>
    ''' <remarks>
    ''' Provided to allow the developer to more easily differentiate between case-sensitive and case-insensitive text searches.
    ''' </remarks>
    Public Function LastIndexIn(subString As String, value As String) As Integer
        ' Finds the last match rather than the first: LastIndexIn("a", "banana") returns 5, while
        ' IndexIn gives 1.
        Return value.LastIndexOf(subString, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Case-Sensitive reverse text search
    ''' </summary>
    ''' <param name="subString"></param>
    ''' <param name="value"></param>
    ''' <returns>
    ''' Returns the index of the last occurence of subString value in value or -1 if subString is not present.
    ''' </returns>
    ''' <remarks>
    ''' Provided to allow the developer to more easily differentiate between case-sensitive and case-insensitive text searches.
    ''' </remarks>
    Public Function LastIndexIn(subString As String, value As String, caseSensitive As Boolean) As Integer
        ' Passing False gives the two-argument overload. Comparison is ordinal either way.
        Return value.LastIndexOf(subString, If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase))
    End Function
End Module
End Namespace
