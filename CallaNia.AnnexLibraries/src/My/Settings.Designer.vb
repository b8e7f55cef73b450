Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The add-in base's own settings: the trace level of the host output window and the last
    ''' language the host ran in (-1 until one is saved).
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Off")>
        Public ReadOnly Property OutputWindowTraceLevel() As Global.System.Diagnostics.TraceLevel
            Get
                Return CType(Me("OutputWindowTraceLevel"), Global.System.Diagnostics.TraceLevel)
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("-1")>
        Public Property PreviousLanguage() As Integer
            Get
                Return CType(Me("PreviousLanguage"), Integer)
            End Get
            Set(value As Integer)
                Me("PreviousLanguage") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.CallaNia.AnnexLibraries.My.MySettings
            Get
                Return Global.CallaNia.AnnexLibraries.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
