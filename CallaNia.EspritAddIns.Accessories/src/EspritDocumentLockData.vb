' Records who holds a lock on a document, and is serialized with DataContract to a lock XML file.
' The constructor fills in the current user, machine, process ID and time. The DisplayNameResource
' attributes and read-only flags describe how a property grid shows these fields.
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.example/xmlns")>
Public Class EspritDocumentLockData

    ''' <summary>
    ''' The private field is serialized under the name Handle, and the read-only Handle property
    ''' exposes it.
    ''' </summary>
    <DataMember(Name:="Handle")>
    Private _Handle As Integer

    Public Sub New(handle As Integer, Optional userSetReadOnly As Boolean = False)
        _Handle = handle
        UserName = Environment.UserName
        MachineName = Environment.MachineName
        LastLockTime = Now
        ProcessId = Process.GetCurrentProcess().Id
        _UserSetReadOnly = userSetReadOnly
    End Sub

    <DataMember, DisplayNameResource("UserName", False), ComponentModel.ReadOnly(True)>
    Public Property UserName As String

    <DataMember, DisplayNameResource("MachineName", False), ComponentModel.ReadOnly(True)>
    Public Property MachineName As String

    <DataMember, DisplayNameResource("LastLockTime", False), ComponentModel.ReadOnly(True)>
    Public Property LastLockTime As Date

    <DataMember, DisplayNameResource("ProcessId", False), ComponentModel.ReadOnly(True)>
    Public Property ProcessId As Integer

    ''' <summary>
    ''' IsRequired False lets lock files that lack this element still load, with False as the value.
    ''' </summary>
    <ComponentModel.Browsable(False), DataMember(IsRequired:=False), ComponentModel.ReadOnly(True)>
    Public Property UserSetReadOnly As Boolean

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property Handle As Integer
        Get
            Return _Handle
        End Get
    End Property

End Class
