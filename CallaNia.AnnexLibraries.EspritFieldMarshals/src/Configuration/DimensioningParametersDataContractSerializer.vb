' Pairs DimensioningParametersData with the DataContractDataWrapperSerializer base, so an Esprit
' configuration's dimensioning settings can be handled through that serializer. Each constructor
' sets SerializableData: the parameterless one to an empty wrapper, and the other to a wrapper
' captured from the given configuration.
#Region " Imports "

Imports System.Runtime.Serialization

#End Region

Namespace Configuration

#Region " class DimensioningParametersDataContractSerializer "

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class DimensioningParametersDataContractSerializer
    Inherits Serialization.DataContractDataWrapperSerializer(Of Esprit.IConfiguration,
                                                               DimensioningParametersData,
                                                               DimensioningParametersDataContractSerializer)

#Region " Constructors "

    Public Sub New()
        MyBase.New()

        Me.SerializableData = New DimensioningParametersData()

    End Sub

    Public Sub New(ByVal configuration As Esprit.Configuration)
        MyBase.New()

        Me.SerializableData = New DimensioningParametersData(configuration)

    End Sub

#End Region

End Class

#End Region

End Namespace
