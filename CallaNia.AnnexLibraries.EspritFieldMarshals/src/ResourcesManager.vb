Imports System.Globalization
Imports CallaNia.AnnexLibraries
Imports System.Resources
<HideModuleName()>
Public Module ResourcesManager
    ''' <summary>
    ''' Sets the culture for the local resource manager.
    ''' </summary>
    Public Sub SetCulture(culture As CultureInfo)
        ' The resource attributes look up their text in their constructors, so text they have
        ' already resolved is not refreshed by this call.
        My.Resources.Resources.Culture = culture
    End Sub
End Module
