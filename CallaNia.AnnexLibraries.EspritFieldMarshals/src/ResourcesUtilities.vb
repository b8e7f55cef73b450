Imports CallaNia
Imports CallaNia.AnnexLibraries
''' <summary>
''' This class contains utility methods related to accessing My.Resources.Resources.
''' </summary>
Public NotInheritable Class ResourcesUtilities
    ''' <summary>
    ''' Given a resource name, attempt to retrieve a localized version of that string.  If the specified resource is
    ''' not found, return the original string.  This is useful for debugging purposes since it can reduce the number
    ''' of runtime exceptions.
    ''' </summary>
    ''' <param name="resourceManager">The ResourceManager object used to access resources.</param>
    ''' <param name="stringResourceId">The name of the string resource.</param>
    ''' <returns>The localized version of the string, if found; otherwise, the original string.</returns>
    Public Shared Function TryGetString(ByVal resourceManager As System.Resources.ResourceManager, ByVal stringResourceId As String) As String
        Dim returnString As String = Nothing
        ' A missing resource, or a failed lookup, returns the id itself. The result is Nothing
        ' only when the id is Nothing.
        If (Not TryGetString(resourceManager, stringResourceId, returnString)) Then returnString = stringResourceId

        Return returnString
    End Function

    ''' <summary>
    ''' Given a resource name, attempt to retrieve a localized version of that string.  If the specified resource is
    ''' not found, return the original string.  This is useful for debugging purposes since it can reduce the number
    ''' of runtime exceptions.
    ''' </summary>
    ''' <param name="resourceManager">The ResourceManager object used to access resources.</param>
    ''' <param name="stringResourceId">The name of the string resource.</param>
    ''' <param name="prefixWithTab">
    ''' If true, a tab character is prepended to the string.  The added tab serves as a visual cue 
    ''' that the text is member of a list (and not the list item description).
    ''' </param>
    ''' <returns>
    ''' The localized version of the string, if found; otherwise, the original string; either case, prefixed with 
    ''' a tab character if <paramref name="prefixWithTab"/> is true.
    ''' </returns>
    Public Shared Function TryGetString(ByVal resourceManager As System.Resources.ResourceManager, ByVal stringResourceId As String, ByVal prefixWithTab As Boolean) As String
        ' Without a tab this gives exactly the same result as the two-argument overload.
        If (Not prefixWithTab) Then
            Return TryGetString(resourceManager, stringResourceId)
        End If

        Dim returnString As String = Nothing
        If (Not TryGetString(resourceManager, stringResourceId, returnString)) Then
            ' The tab is added on the fallback path too, so with prefixWithTab the result
            ' always starts with vbTab.
            returnString = vbTab & stringResourceId
        Else
            returnString = vbTab & returnString
        End If

        Return returnString
    End Function

    ''' <summary>
    ''' Attempts to get the string with the specified resource id from the specified local 
    ''' resource manager as a culture supported at the time of this call.
    ''' </summary>
    ''' <param name="resourceManager">The ResourceManager from which to retrieve the string resource.</param>
    ''' <param name="stringResourceId">The id of the string resource to retrieve.</param>
    ''' <param name="returnString">If method returns true, contains the string; else, it is null.</param>
    ''' <returns>True if the string resource was successfully retrieved; else, false.</returns>
    Private Shared Function TryGetString(ByVal resourceManager As System.Resources.ResourceManager, ByVal stringResourceId As String, ByRef returnString As String) As Boolean
        ' This is reset first so that every False return leaves returnString as Nothing.
        returnString = Nothing

        Try
            ' This overload looks up the string under the current thread's UI culture, not
            ' under My.Resources.Resources.Culture.
            returnString = resourceManager.GetString(stringResourceId)
        Catch ex As Exception
        End Try

        ' GetString returns Nothing for an unknown name, and an exception leaves Nothing here.
        ' Both cases report False.
        Return (returnString IsNot Nothing)
    End Function
End Class
