' A named, serializable group of technology types kept in a bindable list, which the constructor
' starts empty.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports EspritConstants

<DataContract([Namespace]:="http://www.callania.com/xmlns")> _
Public Class TechnologyTypeGroup
  Implements ITechnologyTypeGroup

  ''' <summary>
  ''' DataContractSerializer skips constructors when deserializing, so TechnologyTypes then comes
  ''' only from the stored data and stays Nothing if the data lacks it.
  ''' </summary>
  Public Sub New()
    TechnologyTypes = New BindingList(Of espTechnologyType)
  End Sub

  Private _Name As String
  <DataMember>
  Public Property Name As String Implements ITechnologyTypeGroup.Name
    Get
      Return _Name
    End Get
    Set(value As String)
      _Name = value
    End Set
  End Property

  Private _TechnologyTypes As BindingList(Of espTechnologyType)
  <DataMember()>
  Public Property TechnologyTypes As BindingList(Of espTechnologyType) Implements ITechnologyTypeGroup.TechnologyTypes
    Get
      Return _TechnologyTypes
    End Get
    Set(value As BindingList(Of espTechnologyType))
      _TechnologyTypes = value
    End Set
  End Property

End Class
