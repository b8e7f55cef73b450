' Lets callers switch the culture used for this assembly's resource lookups.
Imports System.Globalization

<HideModuleName>
Public Module ResourcesManager

    Public Sub SetCulture(ByVal culture As CultureInfo)
        My.Resources.Culture = culture
    End Sub

End Module
