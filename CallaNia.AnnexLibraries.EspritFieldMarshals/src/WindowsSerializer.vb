' Data-contract serializer for the whole Esprit window set that stores it as WindowsData. One
' constructor starts empty, and the other captures the given windows.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.Serialization
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class WindowsSerializer
    Inherits DataContractDataWrapperSerializer(Of Esprit.IWindows, WindowsData, WindowsSerializer)
    Public Sub New()
        SerializableData = New WindowsData()
    End Sub
    Public Sub New(ByVal windows As Esprit.Windows)
        SerializableData = New WindowsData(windows)
    End Sub
End Class
