Option Strict On
Imports System.Globalization

#Region " Using list"
#End Region

'''<summary>Allows the localization of strings within ESPRIT based solutions based upon the thread culture setting.</summary>
<HideModuleName()>
Public Module ResourcesManager
	Public Sub SetCulture(ByVal culture As CultureInfo)
		' This applies to later resource lookups on all threads. Nothing falls back to the current
		' UI culture.
		My.Resources.Resources.Culture = culture
	End Sub
End Module
