' Wraps an Esprit ComBridges object in a data contract so it can go through the shared
' SerializableDataWrapper machinery. AssignFrom reads from a live object and CopyTo writes back
' into one. CopyToNew builds a fresh ComBridgesClass and sends it through CopyTo, so whatever
' CopyTo writes decides the new object's state.
#Region " Imports "

Imports System.Runtime.Serialization

#End Region

#Region " class ComBridgesData "

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class ComBridgesData
    Inherits Serialization.SerializableDataWrapper(Of EspritFeatures.ComBridges,
                                                      ComBridgesData)

#Region " Constructors "

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal comBridges As EspritFeatures.ComBridges)
        MyBase.New()

        AssignFrom(comBridges)

    End Sub

#End Region

#Region " Methods "

#Region " AssignFrom( ComBridges ) "

    Public Overrides Sub AssignFrom(ByVal comBridges As EspritFeatures.ComBridges)

    End Sub

#End Region

#Region " CopyTo( ComBridges ) "

    Public Overrides Sub CopyTo(ByRef comBridges As EspritFeatures.ComBridges)

    End Sub

#End Region

#Region " CopyToNew( ) "

    Public Function CopyToNew() As EspritFeatures.ComBridges

        Dim newComBridges As EspritFeatures.ComBridges = New EspritFeatures.ComBridgesClass()
        CopyTo(newComBridges)
        Return newComBridges

    End Function

#End Region

#End Region

End Class

#End Region
