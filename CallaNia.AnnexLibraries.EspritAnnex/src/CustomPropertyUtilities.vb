Imports EspritConstants
Imports EspritProperties

''' <summary>
''' Typed access to the host's custom properties (of documents, operations, features, ...). A
''' value is added under a name, replacing the value of a property of the same name and type; a
''' named set of properties nests inside another.
''' </summary>
Partial Public Class CustomPropertyUtilities

#Region " Add "

    ''' <summary>
    ''' Adds a nested set, or returns the set of that name when there is one. Returns Nothing when
    ''' the name is taken by a property that is not a set.
    ''' </summary>
    Public Shared Function AddCustomProperties(properties As CustomProperties, name As String,
                                               Optional isReadOnly As Boolean = False, Optional isVisible As Boolean = True,
                                               Optional caption As String = Nothing, Optional description As String = Nothing) As CustomProperties
        ' An existing set is returned as it is, without applying the flag, caption or description
        ' arguments. A non-set property with this name fails here and then fails the type check in
        ' AddProperty.
        Dim existing As CustomProperties = Nothing
        If HasCustomProperties(properties, name, existing) Then Return existing
        ' A collection-typed property is itself a CustomProperties, so the cast gives the new
        ' nested set.
        Return TryCast(AddProperty(properties, name, espPropertyType.espPTCollection, Nothing, isReadOnly, isVisible, caption, description), CustomProperties)
    End Function

    ''' <summary>Adds a copy of a set under a new name.</summary>
    Public Shared Function AddCustomProperties(properties As CustomProperties, name As String, source As CustomProperties,
                                               Optional caption As String = Nothing) As CustomProperties
        ' The flags and description come from the source. The caption defaults to the new name. If
        ' a set with this name already exists, it is reused and the children are copied into it.
        Dim added = AddCustomProperties(properties, name, source.ReadOnly, source.Visible, If(caption, name), source.Description)
        ' Nothing means the name belongs to a property that is not a set, or the add failed.
        If added Is Nothing Then Return Nothing
        ' Children are copied one by one with no duplicate check, unlike CopyCustomProperties.
        For Each child As CustomProperty In source
            child.Copy(added)
        Next
        Return added
    End Function

    Public Shared Function AddCustomBoolean(properties As CustomProperties, name As String, value As Boolean,
                                            Optional isReadOnly As Boolean = False, Optional isVisible As Boolean = True,
                                            Optional caption As String = Nothing, Optional description As String = Nothing) As CustomProperty
        Return AddProperty(properties, name, espPropertyType.espPTBoolean, value, isReadOnly, isVisible, caption, description)
    End Function

    Public Shared Function AddCustomDouble(properties As CustomProperties, name As String, value As Double,
                                           Optional isReadOnly As Boolean = False, Optional isVisible As Boolean = True,
                                           Optional caption As String = Nothing, Optional description As String = Nothing) As CustomProperty
        ' Double and Long share the numeric type, so AddProperty's type check does not tell them
        ' apart. Adding a Double under a name added by AddCustomLong replaces its value.
        Return AddProperty(properties, name, espPropertyType.espPTNumeric, value, isReadOnly, isVisible, caption, description)
    End Function

    Public Shared Function AddCustomLong(properties As CustomProperties, name As String, value As Integer,
                                         Optional isReadOnly As Boolean = False, Optional isVisible As Boolean = True,
                                         Optional caption As String = Nothing, Optional description As String = Nothing) As CustomProperty
        Return AddProperty(properties, name, espPropertyType.espPTNumeric, value, isReadOnly, isVisible, caption, description)
    End Function

    Public Shared Function AddCustomString(properties As CustomProperties, name As String, value As String,
                                           Optional isReadOnly As Boolean = False, Optional isVisible As Boolean = True,
                                           Optional caption As String = Nothing, Optional description As String = Nothing) As CustomProperty
        Return AddProperty(properties, name, espPropertyType.espPTText, value, isReadOnly, isVisible, caption, description)
    End Function

    ''' <summary>
    ''' A property of the same name and type gets the new value; a property of the same name and
    ''' another type makes the add fail (Nothing).
    ''' </summary>
    Private Shared Function AddProperty(properties As CustomProperties, name As String, variableType As espPropertyType, value As Object,
                                        isReadOnly As Boolean, isVisible As Boolean, caption As String, description As String) As CustomProperty
        ' A Nothing set or an empty name adds nothing.
        If properties Is Nothing OrElse String.IsNullOrEmpty(name) Then Return Nothing
        Dim customProperty As CustomProperty = Nothing
        Try
            ' An existing property of the same type is reused. Its value, flags and description
            ' (when given) are overwritten, but its caption stays.
            If TryGetProperty(properties, name, customProperty) Then
                If customProperty.VariableType <> variableType Then Return Nothing
            Else
                ' The caption is used only when creating, and falls back to the name.
                customProperty = properties.Add(name, If(caption, name), variableType)
            End If
            ' Sets carry no value of their own, only children.
            If variableType <> espPropertyType.espPTCollection Then customProperty.Value = value
            customProperty.ReadOnly = isReadOnly
            customProperty.Visible = isVisible
            ' A Nothing description leaves the current one in place.
            If description IsNot Nothing Then customProperty.Description = description
            Return customProperty
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#Region " Has "

    Public Shared Function HasCustomProperties(properties As CustomProperties, name As String,
                                               Optional ByRef returnCustomProperties As CustomProperties = Nothing) As Boolean
        Dim customProperty As CustomProperty = Nothing
        ' Cleared first, so the out argument is Nothing on every False result.
        returnCustomProperties = Nothing
        ' A matching name that is not a set leaves the out argument Nothing, so the result is
        ' False.
        If TryGetProperty(properties, name, customProperty) Then returnCustomProperties = TryCast(customProperty, CustomProperties)
        Return returnCustomProperties IsNot Nothing
    End Function

    Public Shared Function HasCustomBoolean(properties As CustomProperties, name As String,
                                            Optional ByRef returnCustomProperty As CustomProperty = Nothing) As Boolean
        Return HasValue(Of Boolean)(properties, name, returnCustomProperty)
    End Function

    Public Shared Function HasCustomDouble(properties As CustomProperties, name As String,
                                           Optional ByRef returnCustomProperty As CustomProperty = Nothing) As Boolean
        Return HasValue(Of Double)(properties, name, returnCustomProperty)
    End Function

    Public Shared Function HasCustomString(properties As CustomProperties, name As String,
                                           Optional ByRef returnCustomProperty As CustomProperty = Nothing) As Boolean
        Return HasValue(Of String)(properties, name, returnCustomProperty)
    End Function

    ''' <summary>
    ''' Matches by the runtime type of the stored value, not by the property's declared type. A text
    ''' property holding Nothing fails the TypeOf test and counts as absent.
    ''' </summary>
    Private Shared Function HasValue(Of T)(properties As CustomProperties, name As String, ByRef returnCustomProperty As CustomProperty) As Boolean
        returnCustomProperty = Nothing
        Dim customProperty As CustomProperty = Nothing
        ' Nested sets never count as values, even if their Value matched.
        If Not TryGetProperty(properties, name, customProperty) OrElse TypeOf customProperty Is CustomProperties Then Return False
        If Not TypeOf customProperty.Value Is T Then Return False
        returnCustomProperty = customProperty
        Return True
    End Function

    ''' <summary>
    ''' A linear scan over the set that stops at the first exact name match by =. Nothing for the
    ''' set means not found.
    ''' </summary>
    Private Shared Function TryGetProperty(properties As CustomProperties, name As String, ByRef returnCustomProperty As CustomProperty) As Boolean
        returnCustomProperty = Nothing
        If properties Is Nothing Then Return False
        For Each customProperty As CustomProperty In properties
            If customProperty.Name = name Then
                returnCustomProperty = customProperty
                Return True
            End If
        Next
        Return False
    End Function

#End Region

#Region " Get, set, remove "

    ''' <summary>The nested set of that name, added (with the caption) when there is none.</summary>
    Public Shared Function GetCustomProperties(properties As CustomProperties, name As String, Optional caption As String = Nothing) As CustomProperties
        ' New sets are always writable and visible. Nothing comes back when the name belongs to a
        ' property that is not a set.
        Return AddCustomProperties(properties, name, False, True, caption, Nothing)
    End Function

    Public Shared Function GetCustomBooleanValue(properties As CustomProperties, name As String,
                                                 Optional ByRef returnCustomProperty As CustomProperty = Nothing) As Boolean?
        ' Nothing stands for both a missing property and one whose value is not a Boolean.
        If HasCustomBoolean(properties, name, returnCustomProperty) Then Return CBool(returnCustomProperty.Value)
        Return Nothing
    End Function

    Public Shared Function GetCustomDoubleValue(properties As CustomProperties, name As String,
                                                Optional ByRef returnCustomProperty As CustomProperty = Nothing) As Double?
        If HasCustomDouble(properties, name, returnCustomProperty) Then Return CDbl(returnCustomProperty.Value)
        Return Nothing
    End Function

    Public Shared Function GetCustomInt32Value(properties As CustomProperties, name As String,
                                               Optional ByRef returnCustomProperty As CustomProperty = Nothing) As Integer?
        ' A numeric property holding a Double, for example 2.5, is not an Integer, so the result
        ' is Nothing rather than 2.
        If HasValue(Of Integer)(properties, name, returnCustomProperty) Then Return CInt(returnCustomProperty.Value)
        Return Nothing
    End Function

    ''' <summary>Sets the value of an existing Boolean property; False when there is none.</summary>
    Public Shared Function TrySetCustomBooleanValue(properties As CustomProperties, name As String, value As Boolean) As Boolean
        ' T is inferred from the value argument. A property is changed only if its current value
        ' is already of that type, and none is ever added.
        Return TrySetValue(properties, name, value)
    End Function

    Public Shared Function TrySetCustomDoubleValue(properties As CustomProperties, name As String, value As Double) As Boolean
        Return TrySetValue(properties, name, value)
    End Function

    Public Shared Function TrySetCustomInt32Value(properties As CustomProperties, name As String, value As Integer) As Boolean
        Return TrySetValue(properties, name, value)
    End Function

    ''' <summary>
    ''' Example: a property holding 2.5 and TrySetCustomInt32Value with 3 gives False and leaves
    ''' 2.5.
    ''' </summary>
    Private Shared Function TrySetValue(Of T)(properties As CustomProperties, name As String, value As T) As Boolean
        Dim customProperty As CustomProperty = Nothing
        If Not HasValue(Of T)(properties, name, customProperty) Then Return False
        customProperty.Value = value
        Return True
    End Function

    Public Shared Function TryToggleCustomBooleanValue(properties As CustomProperties, name As String) As Boolean
        Dim customProperty As CustomProperty = Nothing
        If Not HasCustomBoolean(properties, name, customProperty) Then Return False
        ' Works on the current stored value, so two calls bring it back to where it started.
        customProperty.Value = Not CBool(customProperty.Value)
        Return True
    End Function

    ''' <summary>Removes the property of that name; True when there was one.</summary>
    Public Shared Function RemoveCustomProperty(properties As CustomProperties, name As String) As Boolean
        Dim customProperty As CustomProperty = Nothing
        ' Looked up first so Remove is called only with a name that exists, and the result can
        ' report False.
        If Not TryGetProperty(properties, name, customProperty) Then Return False
        properties.Remove(name)
        Return True
    End Function

#End Region

#Region " Casts "

    Public Shared Function CCustomProperty(customProperties As CustomProperties) As CustomProperty
        ' A set is itself a CustomProperty, so this widening needs no runtime check.
        Return customProperties
    End Function

    Public Shared Function CCustomProperties(customProperty As CustomProperty) As CustomProperties
        ' Throws InvalidCastException for a property that is not a set. HasCustomProperties tests
        ' this without throwing.
        Return DirectCast(customProperty, CustomProperties)
    End Function

#End Region

End Class
