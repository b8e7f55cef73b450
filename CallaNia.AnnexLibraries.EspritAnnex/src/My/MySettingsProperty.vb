Option Strict On
Option Explicit On

Namespace My

    ''' <summary>The My.Settings accessor of the designer's MySettings class.</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        ''' <summary>
        ''' Each call returns the one shared Default instance, so all callers read and change the
        ''' same settings object.
        ''' </summary>
        Friend ReadOnly Property Settings() As Global.CallaNia.AnnexLibraries.EspritAnnex.My.MySettings
            Get
                ' OutputWindowUtilities reads OutputWindowTraceLevel through here whenever no
                ' trace level has been set in code.
                Return Global.CallaNia.AnnexLibraries.EspritAnnex.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
