Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono's settings provider writes a setting that was not changed as blank, and a blank
        ''' string then stands for it when the settings are read again: each string setting is
        ''' written with its value.
        ''' </summary>
        Private Sub WriteStringSettings(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each setting As Global.System.Configuration.SettingsProperty In Properties
                If setting.PropertyType Is GetType(String) Then Me(setting.Name) = Me(setting.Name)
            Next
        End Sub

    End Class

End Namespace
