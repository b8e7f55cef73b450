' A named group whose technology types sit in a change-notifying BindingList.
Imports System.ComponentModel

Public Interface ITechnologyTypeGroup
    Property Name As String

    Property TechnologyTypes As BindingList(Of EspritConstants.espTechnologyType)
End Interface
