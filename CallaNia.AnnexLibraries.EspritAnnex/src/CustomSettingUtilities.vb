' Reads, checks and writes Esprit custom settings by name, with each setting's declared type
' checked first. Every lookup goes through the untyped HasCustomSetting, which indexes the
' settings collection, treats any exception as "not found" and hands the setting back through an
' optional ByRef argument. The typed Has functions add a SettingType comparison, and their
' returnValue overloads also convert Value. The Get functions wrap the Has functions. TrySet and
' TryToggle write Value only after the typed check passes, then report whether Value reads back
' equal to the new value.
Imports EspritConstants

Public Class CustomSettingUtilities
    ''' <summary>
    ''' A missing setting or one of another type makes the function end without a Return, so the
    ''' caller gets a Double?-style empty Nothing rather than False.
    ''' </summary>
    Public Shared Function GetCustomBooleanValue(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean?
        If CustomSettingUtilities.HasCustomBoolean(CustomSettings, name, returnCustomSetting) Then
            Return CBool(returnCustomSetting.Value)
        End If
    End Function

    Public Shared Function GetCustomDoubleValue(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Double?
        If CustomSettingUtilities.HasCustomDouble(CustomSettings, name, returnCustomSetting) Then
            Return CDbl(returnCustomSetting.Value)
        End If
    End Function

    Public Shared Function GetCustomInt32Value(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Int32?
        If CustomSettingUtilities.HasCustomInt32(CustomSettings, name, returnCustomSetting) Then
            Return CInt(returnCustomSetting.Value)
        End If
    End Function

    ''' <summary>
    ''' On a miss this returns String.Empty. A missing setting therefore looks the same as one
    ''' holding an empty string, unless the caller checks returnCustomSetting or calls
    ''' HasCustomList.
    ''' </summary>
    Public Shared Function GetCustomListValue(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As String
        If CustomSettingUtilities.HasCustomList(CustomSettings, name, returnCustomSetting) Then
            Return returnCustomSetting.Value.ToString
        End If
        Return String.Empty
    End Function

    Public Shared Function GetCustomStringValue(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As String
        If CustomSettingUtilities.HasCustomString(CustomSettings, name, returnCustomSetting) Then
            Return returnCustomSetting.Value.ToString
        End If
        Return String.Empty
    End Function

    Public Shared Function HasCustomBoolean(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        HasCustomBoolean = CustomSettingUtilities.HasCustomSetting(CustomSettings, name, espCustomSettingType.espCustomSettingTypeBoolean, returnCustomSetting)
    End Function

    ''' <summary>
    ''' returnValue is written only when a Boolean setting is found. Otherwise it keeps the caller's
    ''' value.
    ''' </summary>
    Public Shared Function HasCustomBoolean(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        ByRef returnValue As Boolean,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        HasCustomBoolean = CustomSettingUtilities.HasCustomSetting(CustomSettings, name, espCustomSettingType.espCustomSettingTypeBoolean, returnCustomSetting)
        If HasCustomBoolean Then
            returnValue = CBool(returnCustomSetting.Value)
        End If
    End Function

    Public Shared Function HasCustomDouble(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        HasCustomDouble = CustomSettingUtilities.HasCustomSetting(CustomSettings, name, espCustomSettingType.espCustomSettingTypeDouble, returnCustomSetting)
    End Function

    Public Shared Function HasCustomDouble(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        ByRef returnValue As Double,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        HasCustomDouble = CustomSettingUtilities.HasCustomSetting(CustomSettings, name, espCustomSettingType.espCustomSettingTypeDouble, returnCustomSetting)
        If HasCustomDouble Then
            returnValue = CDbl(returnCustomSetting.Value)
        End If
    End Function

    Public Shared Function HasCustomInt32(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        HasCustomInt32 = CustomSettingUtilities.HasCustomSetting(CustomSettings, name, espCustomSettingType.espCustomSettingTypeInteger, returnCustomSetting)
    End Function

    Public Shared Function HasCustomInt32(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        ByRef returnValue As Int32,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        HasCustomInt32 = CustomSettingUtilities.HasCustomSetting(CustomSettings, name, espCustomSettingType.espCustomSettingTypeInteger, returnCustomSetting)
        If HasCustomInt32 Then
            returnValue = CInt(returnCustomSetting.Value)
        End If
    End Function

    Public Shared Function HasCustomList(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        HasCustomList = CustomSettingUtilities.HasCustomSetting(CustomSettings, name, espCustomSettingType.espCustomSettingTypeList, returnCustomSetting)
    End Function

    ''' <summary>
    ''' True means a list setting with this name exists, not that returnValue was set. When Value is
    ''' not a Double, returnValue is left unchanged and the result is still True.
    ''' </summary>
    Public Shared Function HasCustomList(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        ByRef returnValue As Double,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        HasCustomList = CustomSettingUtilities.HasCustomSetting(CustomSettings, name, espCustomSettingType.espCustomSettingTypeList, returnCustomSetting)
        If HasCustomList Then
            With returnCustomSetting
                If TypeOf .Value Is Double Then
                    returnValue = CDbl(.Value)
                    HasCustomList = True
                End If
            End With
        End If
    End Function

    ''' <summary>
    ''' As with the Double overload, a list whose Value is not an Integer still returns True, with
    ''' returnValue unchanged.
    ''' </summary>
    Public Shared Function HasCustomList(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        ByRef returnValue As Int32,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        HasCustomList = CustomSettingUtilities.HasCustomSetting(CustomSettings, name, espCustomSettingType.espCustomSettingTypeList, returnCustomSetting)
        If HasCustomList Then
            With returnCustomSetting
                If TypeOf .Value Is Integer Then
                    returnValue = CInt(.Value)
                    HasCustomList = True
                End If
            End With
        End If
    End Function

    ''' <summary>
    ''' As with the other list overloads, True does not guarantee that Value was a String or that
    ''' returnValue changed.
    ''' </summary>
    Public Shared Function HasCustomList(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        ByRef returnValue As String,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        HasCustomList = CustomSettingUtilities.HasCustomSetting(CustomSettings, name, espCustomSettingType.espCustomSettingTypeList, returnCustomSetting)
        If HasCustomList Then
            With returnCustomSetting
                If TypeOf .Value Is String Then
                    returnValue = CStr(.Value)
                    HasCustomList = True
                End If
            End With
        End If
    End Function

    ''' <summary>
    ''' returnCustomSetting is cleared first, so a failed lookup never leaves the caller's earlier
    ''' object in place. Any exception from the indexer is swallowed, so an unknown name and any
    ''' other lookup failure both give False.
    ''' </summary>
    Public Shared Function HasCustomSetting(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        returnCustomSetting = Nothing
        Try
            returnCustomSetting = CustomSettings(name)
        Catch ex As Exception
        End Try
        Return returnCustomSetting IsNot Nothing
    End Function

    ''' <summary>
    ''' A setting that exists with a different type gives False, but returnCustomSetting still holds
    ''' it. When the name is not found, the function ends without a Return, which gives False.
    ''' </summary>
    Public Shared Function HasCustomSetting(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        CustomSettingType As EspritConstants.espCustomSettingType,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        If CustomSettingUtilities.HasCustomSetting(CustomSettings, name, returnCustomSetting) Then
            Return (returnCustomSetting.SettingType = CustomSettingType)
        End If
    End Function

    Public Shared Function HasCustomString(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        HasCustomString = CustomSettingUtilities.HasCustomSetting(CustomSettings, name, espCustomSettingType.espCustomSettingTypeString, returnCustomSetting)
    End Function

    ''' <summary>
    ''' returnString receives Value.ToString, and only when the setting is a string setting.
    ''' </summary>
    Public Shared Function HasCustomString(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        ByRef returnString As String,
        Optional ByRef returnCustomSetting As Esprit.CustomSetting = Nothing
        ) As Boolean
        HasCustomString = CustomSettingUtilities.HasCustomSetting(CustomSettings, name, espCustomSettingType.espCustomSettingTypeString, returnCustomSetting)
        If HasCustomString Then
            returnString = returnCustomSetting.Value.ToString
        End If
    End Function

    ''' <summary>
    ''' The value is written only when it differs from the current one. The result compares the
    ''' value read back with newValue using Equals, so it is False when the setting is missing, is
    ''' not Boolean, or did not keep the new value.
    ''' </summary>
    Public Shared Function TrySetCustomBooleanValue(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        newValue As Boolean
        ) As Boolean
        Dim customSetting As Esprit.CustomSetting = Nothing
        Dim currentValue As Boolean
        If CustomSettingUtilities.HasCustomBoolean(CustomSettings, name, currentValue, customSetting) Then
            If currentValue <> newValue Then
                customSetting.Value = newValue
            End If
            Return customSetting.Value.Equals(newValue)
        End If
    End Function

    ''' <summary>
    ''' Follows the same pattern as TrySetCustomBooleanValue: exact Double inequality decides
    ''' whether to write, and Equals on the read-back Value decides the result.
    ''' </summary>
    Public Shared Function TrySetCustomDoubleValue(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        newValue As Double
        ) As Boolean
        Dim customSetting As Esprit.CustomSetting = Nothing
        Dim currentValue As Double
        If CustomSettingUtilities.HasCustomDouble(CustomSettings, name, currentValue, customSetting) Then
            If currentValue <> newValue Then
                customSetting.Value = newValue
            End If
            Return customSetting.Value.Equals(newValue)
        End If
    End Function

    ''' <summary>
    ''' Follows the same pattern for integer settings: the write is skipped when the current value
    ''' already matches.
    ''' </summary>
    Public Shared Function TrySetCustomInt32Value(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        newValue As Int32
        ) As Boolean
        Dim customSetting As Esprit.CustomSetting = Nothing
        Dim currentValue As Int32
        If CustomSettingUtilities.HasCustomInt32(CustomSettings, name, currentValue, customSetting) Then
            If currentValue <> newValue Then
                customSetting.Value = newValue
            End If
            Return customSetting.Value.Equals(newValue)
        End If
    End Function

    ''' <summary>
    ''' currentValue comes from Value.ToString, and the read-back Value is compared to newValue with
    ''' Equals.
    ''' </summary>
    Public Shared Function TrySetCustomStringValue(
        CustomSettings As Esprit.ICustomSettings,
        name As String,
        newValue As String
        ) As Boolean
        Dim customSetting As Esprit.CustomSetting = Nothing
        Dim currentValue As String = Nothing
        If CustomSettingUtilities.HasCustomString(CustomSettings, name, currentValue, customSetting) Then
            If currentValue <> newValue Then
                customSetting.Value = newValue
            End If
            Return customSetting.Value.Equals(newValue)
        End If
    End Function

    ''' <summary>
    ''' Unlike the TrySet functions, this always writes, because the new value always differs from
    ''' the current one. It returns False when no Boolean setting has this name.
    ''' </summary>
    Public Shared Function TryToggleCustomBooleanValue(
        CustomSettings As Esprit.ICustomSettings,
        name As String
        ) As Boolean
        Dim customSetting As Esprit.CustomSetting = Nothing
        Dim currentValue As Boolean
        If CustomSettingUtilities.HasCustomBoolean(CustomSettings, name, currentValue, customSetting) Then
            Dim newValue As Boolean = Not currentValue
            customSetting.Value = newValue
            Return customSetting.Value.Equals(newValue)
        End If
    End Function
End Class
