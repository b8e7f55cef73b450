' Finds the installed application's folders and executable, and maps its language setting to a
' .NET culture. The path properties are lazy and cached in shared fields. The install path comes
' from the EspritUtils utility object, the Prog and AddIns folders are built from it, and the
' executable is found inside Prog. Language lookups read either a running application's
' configuration or a freshly created options configuration, then pass through GetLocale to a
' Windows LCID from espCultureLCID.
Imports System.Globalization
Imports System.IO
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class EspritUtilities
    Private Shared _EspritAddInsFolder As String
    Private Shared _EspritInstallPath As String
    Private Shared _EspritExecutablePath As String
    Private Shared _EspritProgFolder As String
    ''' <summary>
    ''' Shared caches filled on first read. A Nothing result is not remembered, so it is queried
    ''' again on the next read.
    ''' </summary>
    Private Shared _EspritUtility As EspritUtils.Utility

    ''' <summary>
    ''' Windows locale identifiers handed to CultureInfo, covering exactly the languages GetLocale
    ''' maps.
    ''' </summary>
    Public Enum espCultureLCID
        espCultureBulgarian = 1026 'bg
        espCultureChinesePrc = 2052 'zh-cn(PRC)
        espCultureChineseTaiwan = 1028 'zh-tw(Taiwan)
        espCultureCzech = 1029 'cs
        espCultureDutchNetherlands = 1043 'nl-nl
        espCultureEnglish = 1033 'en-us
        espCultureFrench = 1036 'fr
        espCultureGerman = 1031 'de
        espCultureHungarian = 1038 'hu
        espCultureItalian = 1040 'it
        espCultureJapanese = 1041 'ja
        espCultureKorean = 1042 'ko
        espCulturePolish = 1045 'pl
        espCulturePortugueseBrazil = 1046 'pt-br
        espCultureRussian = 1049 'ru
        espCultureSpanish = 1034 'es
        espCultureSwedish = 1053 'sv
        espCultureTurkish = 1055 'tr
    End Enum
    ''' <summary>
    ''' Created on first use and then shared by every caller in the process.
    ''' </summary>
    Public Shared ReadOnly Property EspritUtility As EspritUtils.Utility
        Get
            If _EspritUtility Is Nothing Then
                _EspritUtility = New EspritUtils.UtilityClass
            End If
            Return _EspritUtility
        End Get
    End Property

    Public Shared ReadOnly Property EspritInstallPath As String
        Get
            If _EspritInstallPath Is Nothing Then
                ' Queried once from the utility object. The AddIns, Prog and executable paths are
                ' all built on this value.
                _EspritInstallPath = EspritUtility.GetInstallPath()
            End If
            Return _EspritInstallPath
        End Get
    End Property
    Public Shared ReadOnly Property EspritAddInsFolder As String
        Get
            If _EspritAddInsFolder Is Nothing Then
                _EspritAddInsFolder = Path.Combine(EspritInstallPath, "AddIns")
            End If
            Return _EspritAddInsFolder
        End Get
    End Property
    Public Shared ReadOnly Property EspritExecutablePath As String
        Get
            If _EspritExecutablePath Is Nothing Then
                ' Prefers esprit.exe in the Prog folder and switches to espritedge.exe only when
                ' the first is missing and the second exists. If neither exists, the esprit.exe
                ' path is still returned and cached, so File.Exists runs only on the first read.
                _EspritExecutablePath = Path.Combine(EspritProgFolder, "esprit.exe")
                If Not File.Exists(_EspritExecutablePath) Then
                    Dim espritEdgeExecutablePath = Path.Combine(EspritProgFolder, "espritedge.exe")
                    If File.Exists(espritEdgeExecutablePath) Then
                        _EspritExecutablePath = espritEdgeExecutablePath
                    End If
                End If
            End If
            Return _EspritExecutablePath
        End Get
    End Property
    Public Shared ReadOnly Property EspritProgFolder As String
        Get
            If _EspritProgFolder Is Nothing Then
                _EspritProgFolder = Path.Combine(EspritInstallPath, "Prog")
            End If
            Return _EspritProgFolder
        End Get
    End Property

    Public Shared Function GetCultureInfo(espritLanguage As EspritConstants.espLanguage) As CultureInfo
        ' Each call builds a new CultureInfo from the mapped LCID.
        Return New CultureInfo(GetLocale(espritLanguage))
    End Function
    Public Shared Function GetCurrentCulture() As CultureInfo
        Return GetCultureInfo(GetCurrentLanguage)
    End Function
    Public Shared Function GetCurrentLanguage() As EspritConstants.espLanguage
        ' Reads the language from a newly created options configuration on every call, not from a
        ' running application instance.
        Return ESPRIT.OptionsConfiguration.Factory.CreateConfiguration().General.Language
    End Function

    Public Shared Function GetLocale(espritApplication As Esprit.Application) As Integer
        ' Uses the language setting of the given running application instance.
        Return GetLocale(espritApplication.Configuration.Language)
    End Function
    ''' <summary>
    ''' Portuguese maps to Brazil and Dutch to the Netherlands, and the two Chinese settings stay
    ''' distinct. Any unlisted language falls back to English (1033), so an unmapped value still
    ''' yields an en-US culture instead of failing.
    ''' </summary>
    Public Shared Function GetLocale(espritLanguage As EspritConstants.espLanguage) As Integer
        Select Case espritLanguage
            Case EspritConstants.espLanguage.espLanguageEnglish : Return espCultureLCID.espCultureEnglish
            Case EspritConstants.espLanguage.espLanguageBulgarian : Return espCultureLCID.espCultureBulgarian
            Case EspritConstants.espLanguage.espLanguageChineseTaiwan : Return espCultureLCID.espCultureChineseTaiwan
            Case EspritConstants.espLanguage.espLanguageChinesePrc : Return espCultureLCID.espCultureChinesePrc
            Case EspritConstants.espLanguage.espLanguageCzech : Return espCultureLCID.espCultureCzech
            Case EspritConstants.espLanguage.espLanguagePolish : Return espCultureLCID.espCulturePolish
            Case EspritConstants.espLanguage.espLanguageGerman : Return espCultureLCID.espCultureGerman
            Case EspritConstants.espLanguage.espLanguageSpanish : Return espCultureLCID.espCultureSpanish
            Case EspritConstants.espLanguage.espLanguageFrench : Return espCultureLCID.espCultureFrench
            Case EspritConstants.espLanguage.espLanguageHungarian : Return espCultureLCID.espCultureHungarian
            Case EspritConstants.espLanguage.espLanguageItalian : Return espCultureLCID.espCultureItalian
            Case EspritConstants.espLanguage.espLanguageJapanese : Return espCultureLCID.espCultureJapanese
            Case EspritConstants.espLanguage.espLanguageKorean : Return espCultureLCID.espCultureKorean
            Case EspritConstants.espLanguage.espLanguageDutch : Return espCultureLCID.espCultureDutchNetherlands
            Case EspritConstants.espLanguage.espLanguagePortuguese : Return espCultureLCID.espCulturePortugueseBrazil
            Case EspritConstants.espLanguage.espLanguageRussian : Return espCultureLCID.espCultureRussian
            Case EspritConstants.espLanguage.espLanguageSwedish : Return espCultureLCID.espCultureSwedish
            Case EspritConstants.espLanguage.espLanguageTurkish : Return espCultureLCID.espCultureTurkish
        End Select
        Return espCultureLCID.espCultureEnglish
    End Function

End Class
