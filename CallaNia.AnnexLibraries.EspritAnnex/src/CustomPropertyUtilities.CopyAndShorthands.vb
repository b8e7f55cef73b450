Imports EspritProperties

Partial Public Class CustomPropertyUtilities

    ''' <summary>An empty text property of the name, or the one there is.</summary>
    Public Shared Function AddCustomString(properties As CustomProperties, name As String) As CustomProperty
        ' Returns an existing property only if its value is already a String. Otherwise the call
        ' goes on to the full overload, which sets empty text on a text property of that name
        ' whose value is not a String. It returns Nothing when the name is held by a property of
        ' another type.
        Dim existing As CustomProperty = Nothing
        If HasCustomString(properties, name, existing) Then Return existing
        Return AddCustomString(properties, name, String.Empty)
    End Function

    ''' <summary>
    ''' Stored through AddCustomLong, so the property gets the same numeric type that
    ''' AddCustomDouble uses.
    ''' </summary>
    Public Shared Function AddCustomInt32(properties As CustomProperties, name As String, value As Integer,
                                          Optional isReadOnly As Boolean = False, Optional isVisible As Boolean = True,
                                          Optional caption As String = Nothing, Optional description As String = Nothing) As CustomProperty
        Return AddCustomLong(properties, name, value, isReadOnly, isVisible, caption, description)
    End Function

    ''' <summary>True when a property of the name exists, of any kind.</summary>
    Public Shared Function HasCustomProperty(properties As CustomProperties, name As String,
                                             Optional ByRef returnCustomProperty As CustomProperty = Nothing) As Boolean
        ' Unlike the typed Has functions, this also matches nested sets and ignores what the value
        ' holds.
        Return TryGetProperty(properties, name, returnCustomProperty)
    End Function

    ''' <summary>
    ''' Copies the custom properties of one object (or collection) to another; existing ones are
    ''' replaced only when asked.
    ''' </summary>
    Public Shared Sub CopyCustomProperties(source As Object, target As Object, replaceExisting As Boolean)
        ' Each side may be a property set itself or any object with a readable CustomProperties
        ' member.
        Dim sourceProperties = GetProperties(source), targetProperties = GetProperties(target)
        ' A Nothing item, or an item whose member does not yield a set, makes the copy do nothing.
        If sourceProperties Is Nothing OrElse targetProperties Is Nothing Then Return
        For Each customProperty As CustomProperty In sourceProperties
            Dim existing As CustomProperty = Nothing
            If TryGetProperty(targetProperties, customProperty.Name, existing) Then
                If Not replaceExisting Then Continue For
                ' The old property is removed before the copy, so the target never holds two
                ' properties with the same name.
                targetProperties.Remove(customProperty.Name)
            End If
            customProperty.Copy(targetProperties)
        Next
    End Sub

    Private Shared Function GetProperties(item As Object) As CustomProperties
        If item Is Nothing Then Return Nothing
        If TypeOf item Is CustomProperties Then Return CType(item, CustomProperties)
        ' A late-bound read, so the item's type needs no shared interface; TryCast gives Nothing
        ' for any other result.
        Return TryCast(CallByName(item, "CustomProperties", CallType.Get), CustomProperties)
    End Function

End Class
