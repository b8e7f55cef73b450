''' <summary>
''' Supplies caption text through a string-to-string dictionary.
''' </summary>
Public Interface ICustomSettingCaptions
    ReadOnly Property CaptionDictionary As Dictionary(Of String, String)
End Interface
