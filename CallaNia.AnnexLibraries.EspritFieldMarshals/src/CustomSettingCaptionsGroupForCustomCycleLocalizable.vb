' Custom-cycle variant of the localizable caption group. It keeps all of the base behaviour and
' changes only which captions type AddCaptions creates, so each newly added language gets a
' CustomSettingCaptionsForCustomCycleLocalizable. The KnownType attributes let the serializer
' accept that type and the language enum.
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
<KnownType(GetType(CustomSettingCaptionsForCustomCycleLocalizable))> _
<KnownType(GetType(EspritConstants.espLanguage))> _
Public Class CustomSettingCaptionsGroupForCustomCycleLocalizable
    Inherits CustomSettingCaptionsGroupLocalizable

    Public Sub New(technologyTypeGroup As ITechnologyTypeGroup, hideCustomSettingsWithEmptyCaption As Boolean)
        MyBase.New(technologyTypeGroup, hideCustomSettingsWithEmptyCaption)
    End Sub

    Public Overrides Function AddCaptions(language As EspritConstants.espLanguage) As ICustomSettingCaptionsLocalizable
        Dim newCaptions As ICustomSettingCaptionsLocalizable = Nothing
        ' An existing entry for the language is returned unchanged, so repeated calls never create
        ' a duplicate or replace captions already entered.
        If (Not Me._LocalizedCaptions.TryGetValue(language, newCaptions)) Then
            newCaptions = New CustomSettingCaptionsForCustomCycleLocalizable(language)
            Me._LocalizedCaptions.Add(language, newCaptions)
        End If
        Return newCaptions
    End Function
End Class
