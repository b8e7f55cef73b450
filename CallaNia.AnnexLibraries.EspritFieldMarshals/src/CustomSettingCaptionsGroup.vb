' Holds one set of custom-setting captions for a named group of technology types, plus a flag for
' hiding settings whose caption is empty. The group's name and technology types are taken from an
' existing group, and the whole object is serialized as a data contract.
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
<KnownType(GetType(CustomSettingCaptions))> _
Public Class CustomSettingCaptionsGroup
    Inherits TechnologyTypeGroup
    Implements ICustomSettingCaptionsGroup

    'Member implements interface (class just extends upon the single caption object it was already using)
    <DataMember()> _
    Public Overridable Property Captions As ICustomSettingCaptions = New CustomSettingCaptions() Implements ICustomSettingCaptionsGroup.Captions

    <DataMember()> _
    Public Property HideCustomSettingsWithEmptyCaption As Boolean Implements ICustomSettingCaptionsGroup.HideCustomSettingsWithEmptyCaption

    ''' <summary>
    ''' Captions is filled by its initializer before this body runs, so only the name, flag and
    ''' types come from the arguments.
    ''' </summary>
    Public Sub New(technologyTypeGroup As ITechnologyTypeGroup, hideCustomSettingsWithEmptyCaption As Boolean)
        Name = technologyTypeGroup.Name
        Me.HideCustomSettingsWithEmptyCaption = hideCustomSettingsWithEmptyCaption
        TechnologyTypes = technologyTypeGroup.TechnologyTypes
    End Sub
End Class
