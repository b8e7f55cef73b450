' Pairs DimensioningParametersData with the XmlDataWrapperSerializer base. The parameterless
' constructor starts from an empty wrapper. Passing a configuration captures its annotation,
' dimension, hatch and leader settings into SerializableData at once.
#Region " Imports "

Imports System.Runtime.Serialization

#End Region

Namespace Configuration

#Region " class DimensioningParametersSerializer "

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class DimensioningParametersSerializer
    Inherits Serialization.XmlDataWrapperSerializer(Of Esprit.IConfiguration,
                                                       DimensioningParametersData,
                                                       DimensioningParametersSerializer)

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
