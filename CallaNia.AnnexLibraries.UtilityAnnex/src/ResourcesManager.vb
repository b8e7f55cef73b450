Imports System.Globalization

''' <summary>
''' Resources manager.
''' </summary>
''' <remarks></remarks>
<HideModuleName()>
Public Module ResourcesManager
    ''' <summary>
    ''' Sets language culture of resources.
    ''' </summary>
    Public Sub SetCulture(culture As CultureInfo)
        ' This is shared state. It affects every later My.Resources lookup on all threads, and
        ' Nothing falls back to the thread's UI culture.
        My.Resources.Culture = culture
    End Sub
End Module
