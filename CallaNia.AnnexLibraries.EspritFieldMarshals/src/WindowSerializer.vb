' Data-contract serializer for one Esprit window that keeps its state in a WindowData. One
' constructor starts from an empty WindowData, and the other captures the given window.
Imports CallaNia.AnnexLibraries.Serialization
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class WindowSerializer
    Inherits DataContractDataWrapperSerializer(Of Esprit.IWindow, WindowData, WindowSerializer)
    Public Sub New()
        SerializableData = New WindowData
    End Sub
    Public Sub New(ByVal window As Esprit.Window)
        SerializableData = New WindowData(window)
    End Sub
End Class
