Imports System.Globalization
Imports System.Resources

''' <summary>
''' Resources text related extensions.
''' </summary>
''' <remarks></remarks>
Public Module ResourcesExtensions
    ''' <summary>
    ''' Converts given resources manager to dictionary, using current UI culture.
    ''' </summary>
    ''' <param name="resourceManager">Resources manager to parse.</param>
    ''' <returns>Resources dictionary (name, object).</returns>
    ''' <remarks>Returns resources dictionary.</remarks>
    Public Function ToDictionary(resourceManager As ResourceManager) As Dictionary(Of String, Object)
        ' With tryParents True, a culture without its own set falls back to a parent or the
        ' neutral set. Only the first set found is read, so keys are not merged across
        ' cultures.
        Return ToDictionary(resourceManager.GetResourceSet(CultureInfo.CurrentUICulture, True, True))
    End Function
    ''' <summary>
    ''' Converts given resources manager to dictionary, using given culture.
    ''' </summary>
    ''' <param name="resourceManager">Resources manager to parse.</param>
    ''' <param name="culture">Language culture.</param>
    ''' <returns>Resources dictionary (name, object).</returns>
    ''' <remarks>Returns resources dictionary.</remarks>
    Public Function ToDictionary(resourceManager As ResourceManager, culture As CultureInfo) As Dictionary(Of String, Object)
        ' Same lookup rules as above, but for the given culture.
        Return ToDictionary(resourceManager.GetResourceSet(culture, True, True))
    End Function
    ''' <summary>
    ''' Converts given resources set to dictionary.
    ''' </summary>
    ''' <param name="resourceSet">Resources set to parse.</param>
    ''' <returns>Resources dictionary (name, object).</returns>
    ''' <remarks>Returns resources dictionary.</remarks>
    Public Function ToDictionary(resourceSet As ResourceSet) As Dictionary(Of String, Object)
        Dim result As New Dictionary(Of String, Object)
        ' A Nothing set throws here rather than giving an empty dictionary.
        Dim enumerator = resourceSet.GetEnumerator
        While enumerator.MoveNext
            ' Add throws on a repeated key. Values keep their stored type, so entries need not
            ' be strings.
            result.Add(enumerator.Key.ToString, enumerator.Value)
        End While
        enumerator = Nothing
        Return result
    End Function
    ''' <summary>
    ''' Like <seealso cref="ResourceManager.GetString(String, CultureInfo)"/> function,
    ''' but does not need parameters as <c>Null/Nothing</c>.
    ''' </summary>
    ''' <param name="resourceManager"><see cref="ResourceManager"/> to use.</param>
    ''' <param name="name">Resource name.</param>
    ''' <param name="resourceCulture">Culture info object to use.</param>
    ''' <returns>A string containing value.</returns>
    ''' <remarks>Returns <c>Null/Nothing</c> in C#/VB.NET if any error.</remarks>
    Public Function TryGetString(resourceManager As ResourceManager, name As String, resourceCulture As CultureInfo) As String
        Try
            ' A missing name returns Nothing without throwing. A non-string resource, a
            ' missing resource file or a Nothing name also end as Nothing, so callers cannot
            ' tell these cases apart.
            Return resourceManager.GetString(name, resourceCulture)
        Catch e As Exception
            Return Nothing
        End Try
    End Function
End Module
