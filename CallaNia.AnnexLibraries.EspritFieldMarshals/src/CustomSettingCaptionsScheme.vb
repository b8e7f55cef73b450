' Manages the non-localized caption groups, each a CustomSettingCaptionsGroup or its custom-cycle
' variant, on top of TechnologyTypeGroupManager. Its pool holds the technology types the
' descriptor utilities return for the All filter. IsForCustomCycle tells the two group kinds apart
' by runtime type. After deserialization the pool is restored before the base runs its own step,
' and DefaultGroupName is taken from the first group that has no technology types.
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
<KnownType(GetType(CustomSettingCaptionsGroup))> _
<KnownType(GetType(CustomSettingCaptionsGroupForCustomCycle))> _
Public Class CustomSettingCaptionsScheme
    Inherits TechnologyTypeGroupManager(Of ICustomSettingCaptionsGroup)

    ''' <summary>
    ''' Computed once for the class and handed to every instance, both on construction and again
    ''' after deserialization.
    ''' </summary>
    Private Shared ReadOnly defaultAvailablePool As List(Of EspritConstants.espTechnologyType) = TechnologyTypeDescriptorUtilities.GetTechnologyTypes(TechnologyTypeDescriptorUtilities.TechnologyTypeDescriptors(TechnologyTypeDescriptorFilter.All))

    Public DefaultGroupName As String = Nothing

    Public Sub New()
        MyBase.New(defaultAvailablePool)
    End Sub

    Public Shared Function IsForCustomCycle(groupCaptions As ICustomSettingCaptionsGroup) As Boolean
        Return TypeOf groupCaptions Is CustomSettingCaptionsGroupForCustomCycle
    End Function

#Region " Serialization "
    <OnDeserialized()>
    Protected Overloads Sub OnDeserialized(streamingContext As StreamingContext)
        'FIRST overwrite the pool
        AvailableTechnologyTypesPool = defaultAvailablePool

        'THEN finish deserialization on the base object, which will then rely on the property above
        MyBase.OnDeserialized(streamingContext)

        'Set default group - newly added for DBST=5
        Dim groupWithNoTechTypes As ICustomSettingCaptionsGroup = Groups.Values.FirstOrDefault(Function(group) Not group.TechnologyTypes.Any())
        ' Left unset when every group has at least one technology type.
        If groupWithNoTechTypes IsNot Nothing Then
            DefaultGroupName = groupWithNoTechTypes.Name
        End If
    End Sub
#End Region
End Class
