Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants
Imports System.Globalization
Imports Esprit
Public Module ApplicationExtensions

#Region "Application Extensions"

    ''' <summary>
    ''' Gets the active language of the current user selection.
    ''' </summary>
    ''' <param name="espritApplication">The current application.</param>
    ''' <returns>The current language property.</returns>
    <System.Runtime.CompilerServices.Extension>
    Public Function ActiveLanguage(espritApplication As Esprit.Application) As espLanguage

        Return espritApplication.Configuration.Language

    End Function

    ''' <summary>
    ''' Looks up the culture for the configured language through ApplicationUtilities. The language
    ''' is read again on each call, so a later change in configuration is picked up.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function ActiveCultureInfo(espritApplication As Esprit.Application) As CultureInfo

        Return ApplicationUtilities.GetCultureInfo(espritApplication.Configuration.Language)

    End Function

#End Region

End Module
