' Localizable counterpart of the caption scheme, managing groups whose captions are kept per
' language, either CustomSettingCaptionsGroupLocalizable or its custom-cycle variant. Its pool
' holds the technology types the descriptor utilities return for the All filter. IsForCustomCycle
' tells the two group kinds apart by runtime type. After deserialization the pool is restored
' before the base runs its own step, and DefaultGroupName is then taken from the first group that
' has no technology types.
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
<KnownType(GetType(CustomSettingCaptionsGroupLocalizable))> _
<KnownType(GetType(CustomSettingCaptionsGroupForCustomCycleLocalizable))> _
<KnownType(GetType(EspritConstants.espLanguage))> _
Public Class CustomSettingCaptionsSchemeLocalizable
    Inherits TechnologyTypeGroupManager(Of ICustomSettingCaptionsGroupLocalizable)

    ''' <summary>
    ''' Computed once for the class and shared by every instance, both on construction and again
    ''' after deserialization.
    ''' </summary>
    Private Shared ReadOnly defaultAvailablePool As List(Of EspritConstants.espTechnologyType) = TechnologyTypeDescriptorUtilities.GetTechnologyTypes(TechnologyTypeDescriptorUtilities.TechnologyTypeDescriptors(TechnologyTypeDescriptorFilter.All))

    Public DefaultGroupName As String = Nothing

    Public Sub New()
        MyBase.New(defaultAvailablePool)
    End Sub

    Public Shared Function IsForCustomCycle(groupCaptions As ICustomSettingCaptionsGroupLocalizable) As Boolean
        Return TypeOf groupCaptions Is CustomSettingCaptionsGroupForCustomCycleLocalizable
    End Function

#Region " Serialization "
    <OnDeserialized()>
    Protected Overloads Sub OnDeserialized(streamingContext As StreamingContext)
        'FIRST overwrite the pool
        AvailableTechnologyTypesPool = defaultAvailablePool

        'THEN finish deserialization on the base object, which will then rely on the property above
        MyBase.OnDeserialized(streamingContext)

        'Set default group - newly added for DBST=5
        Dim groupWithNoTechTypes As ICustomSettingCaptionsGroupLocalizable = Groups.Values.FirstOrDefault(Function(group) Not group.TechnologyTypes.Any())
        ' Left unset when every group has at least one technology type, since FirstOrDefault then
        ' returns Nothing.
        If groupWithNoTechTypes IsNot Nothing Then
            DefaultGroupName = groupWithNoTechTypes.Name
        End If
    End Sub
#End Region
End Class
