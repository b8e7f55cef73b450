Imports System.Globalization

''' <summary>
''' Resources manager of this program.
''' </summary>
<HideModuleName()>
Public Module ResourcesManager
    ''' <summary>
    ''' Sets the culture of this program's resources; Nothing falls back to the thread's UI culture.
    ''' </summary>
    Public Sub SetCulture(culture As CultureInfo)
        My.Resources.Culture = culture
    End Sub
End Module
