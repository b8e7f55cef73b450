' Pairs one OutputFileType value with an Enabled flag so it can be shown and toggled in a property
' grid and saved with a data contract. Its display Name comes from OutputTypeNames, indexed by the
' enum's numeric value. Only the standard NC code type starts enabled.
Imports System.ComponentModel,System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class PostOutputType
    Implements IEnabled
    <DataMember(Order:=0)>
    Friend value As OutputFileType
    Public Shared ReadOnly OutputTypeNames() As String = {
 My.Resources.StandardNCCode, My.Resources.LongNCCode, My.Resources.ExtendedNCCode, My.Resources.CLFileList, My.Resources.MachineSetup, My.Resources.ProcessTechnology, My.Resources.ToolLibrary
}
    <[ReadOnly](True), DisplayNameResource("OutputType", False)>
    Public ReadOnly Property Name As String
        Get
            ' The index is the enum's underlying number, so the seven names must stay in the same
            ' order as the OutputFileType values; a value outside 0 to 6 throws
            ' IndexOutOfRangeException.
            Return OutputTypeNames(value)
        End Get
    End Property
    Dim _Enabled As Boolean
    <DataMember(Order:=1), DisplayNameResource("Enabled", False)>
    Public Property Enabled As Boolean Implements IEnabled.Enabled
        Get
            Return _Enabled
        End Get
        Set(value As Boolean)
            _Enabled = value
        End Set
    End Property

    Public Sub New(value As OutputFileType)
        Me.value = value
        ' Every other type starts disabled. A data contract load does not run this constructor, so
        ' Enabled then comes from the saved data.
        If value = OutputFileType.espNCCodeStandard Then _Enabled = True
    End Sub
    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
