' Keeps a group's custom-setting captions per language, keyed by the language enum, together with
' the group's name, technology types and a flag for hiding settings with empty captions. Callers
' get or create a language's captions through AddCaptions and read them through LocalizedCaptions.
' The dictionary itself is not a data member. Just before serialization it is flattened into the
' Captions list, keeping only languages that have at least one non-blank caption, and after
' deserialization it is rebuilt from that list, keyed by each item's language.
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
<KnownType(GetType(CustomSettingCaptionsLocalizable))> _
<KnownType(GetType(EspritConstants.espLanguage))> _
Public Class CustomSettingCaptionsGroupLocalizable
    Inherits TechnologyTypeGroup
    Implements ICustomSettingCaptionsGroupLocalizable

    'Member implements base legacy interface
    Private Property CaptionsLegacy As ICustomSettingCaptions Implements ICustomSettingCaptionsGroup.Captions

    <DataMember()> _
    Protected Captions As List(Of ICustomSettingCaptionsLocalizable) 'persisted for each localized scheme

    'Member implements base legacy interface
    <DataMember()> _
    Public Property HideCustomSettingsWithEmptyCaption As Boolean Implements ICustomSettingCaptionsGroup.HideCustomSettingsWithEmptyCaption

    'Member implements derived interface
    Protected _LocalizedCaptions As New Dictionary(Of EspritConstants.espLanguage, ICustomSettingCaptionsLocalizable)
    Public ReadOnly Property LocalizedCaptions As Dictionary(Of EspritConstants.espLanguage, ICustomSettingCaptionsLocalizable) Implements ICustomSettingCaptionsGroupLocalizable.LocalizedCaptions
        Get
            Return Me._LocalizedCaptions
        End Get
    End Property

    Public Sub New(technologyTypeGroup As ITechnologyTypeGroup, hideCustomSettingsWithEmptyCaption As Boolean)
        Name = technologyTypeGroup.Name
        Me.HideCustomSettingsWithEmptyCaption = hideCustomSettingsWithEmptyCaption
        TechnologyTypes = technologyTypeGroup.TechnologyTypes
    End Sub

    ''' <summary>
    ''' Gets or creates the captions for one language, so callers can fill them in place through the
    ''' returned object.
    ''' </summary>
    Public Overridable Function AddCaptions(language As EspritConstants.espLanguage) As ICustomSettingCaptionsLocalizable Implements ICustomSettingCaptionsGroupLocalizable.AddCaptions
        Dim newCaptions As ICustomSettingCaptionsLocalizable = Nothing
        If (Not Me._LocalizedCaptions.TryGetValue(language, newCaptions)) Then
            newCaptions = New CustomSettingCaptionsLocalizable(language)
            Me._LocalizedCaptions.Add(language, newCaptions)
        End If
        Return newCaptions
    End Function

#Region " Serialization "
    <OnSerializing()>
    Protected Sub OnSerializing(streamingContext As StreamingContext)
        ' For example, a language whose captions are all empty or whitespace is dropped, so after
        ' a round trip it is absent and AddCaptions would create it again.
        Captions = Me._LocalizedCaptions.Values.Where(Function(localizedCaptions) localizedCaptions.CaptionDictionary.Values.Any(Function(caption) Not String.IsNullOrWhiteSpace(caption))).ToList()
    End Sub

    <OnDeserialized()>
    Protected Sub OnDeserialized(streamingContext As StreamingContext)
        ' Needed because the data contract serializer does not run field initializers, so the
        ' dictionary is set only here. ToDictionary throws if two saved entries share a language.
        _LocalizedCaptions = Captions.ToDictionary(Function(item) item.Language)
    End Sub
#End Region
End Class
