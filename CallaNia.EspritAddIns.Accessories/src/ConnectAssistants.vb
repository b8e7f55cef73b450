Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports SDR = System.Runtime.InteropServices.DefaultParameterValueAttribute
Imports SOA = System.Runtime.InteropServices.OptionalAttribute

Partial Public Class Connect
    ''' <summary>
    ''' Built by appending a fixed suffix to SettingGroupPrefix. As a Const, the prefix must also be
    ''' a compile-time constant. Changing either part changes the resulting group name.
    ''' </summary>
    Private Const SettingGroupConnectionAssistant As String = SettingGroupPrefix & ".ConnectionAssistant"

    Partial Private Class Assistants
        ''' <summary>
        ''' Contains connection assistants.<br/>
        ''' Key = DisplayName from the .addin file<br/>
        ''' Value = <see cref="Action"/>
        ''' </summary>
        ''' <remarks>
        ''' IMPORTANT:  If a connection assistant requires SolidWorks data, add the shaded form to the dictionary returned by WrapUpDummyForms.<br/>
        '''             This ensures that it will be properly disposed and that events handled by the form will be properly detached.
        ''' </remarks>
        Private Shared ReadOnly l_Assistants As New Lazy(Of Dictionary(Of String, Action))(AddressOf CreateAssistantMap)
    End Class

End Class
