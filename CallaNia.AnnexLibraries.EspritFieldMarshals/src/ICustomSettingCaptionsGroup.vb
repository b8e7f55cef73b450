''' <summary>
''' A technology-type group with captions and a flag for empty captions.
''' </summary>
Public Interface ICustomSettingCaptionsGroup
    Inherits ITechnologyTypeGroup

    Property Captions As ICustomSettingCaptions

    Property HideCustomSettingsWithEmptyCaption As Boolean
End Interface
