' Extends the caption group with per-language caption sets. AddCaptions returns the set for one
' language, and LocalizedCaptions maps each language to its set, whose TrySetCaption reports
' success as a Boolean.
Imports EspritConstants.espLanguage

Public Interface ICustomSettingCaptionsGroupLocalizable
    Inherits ICustomSettingCaptionsGroup

    Function AddCaptions(language As EspritConstants.espLanguage) As ICustomSettingCaptionsLocalizable

    ReadOnly Property LocalizedCaptions As Dictionary(Of EspritConstants.espLanguage, ICustomSettingCaptionsLocalizable)
End Interface

Public Interface ICustomSettingCaptionsLocalizable
    Inherits ICustomSettingCaptions
    ReadOnly Property Language As EspritConstants.espLanguage

    Function TrySetCaption(propertyName As String, captionText As String) As Boolean
End Interface
