' Custom-cycle variant of the caption group, telling custom-cycle captions apart from ordinary
' ones. It overrides Captions with its own backing field and then, once the base constructor has
' set the name, flag and types, stores a CustomSettingCaptionsForCustomCycle there.
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
<KnownType(GetType(CustomSettingCaptionsForCustomCycle))> _
Public Class CustomSettingCaptionsGroupForCustomCycle
    Inherits CustomSettingCaptionsGroup

    'Member implements interface (class just extends upon the single caption object it was already using)
    Private Shadows _Captions As ICustomSettingCaptions
    <DataMember()> _
    Public Overrides Property Captions As ICustomSettingCaptions
        Get
            Return _Captions
        End Get
        Set(value As ICustomSettingCaptions)
            _Captions = value
        End Set
    End Property

    Public Sub New(technologyTypeGroup As ITechnologyTypeGroup, hideCustomSettingsWithEmptyCaption As Boolean)
        MyBase.New(technologyTypeGroup, hideCustomSettingsWithEmptyCaption)
        ' Done after MyBase.New, so the custom-cycle captions type is the one this group holds and
        ' serializes.
        Captions = New CustomSettingCaptionsForCustomCycle()
    End Sub
End Class
