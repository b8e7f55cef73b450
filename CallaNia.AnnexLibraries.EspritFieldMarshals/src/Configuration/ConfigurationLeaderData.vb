' Captures the arrow settings of an Esprit ConfigurationLeader (height, type and width) into
' serializable fields and writes them back. AssignFrom and CopyTo move the same three members in
' opposite directions, so a value captured from one leader and copied to another reproduces its
' arrow settings. Adding a member needs a DataMember field and a line in both methods.
#Region " Imports "

Imports System.Runtime.Serialization

#End Region

Namespace Configuration

#Region " class ConfigurationLeaderData "

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class ConfigurationLeaderData
    Inherits Serialization.SerializableDataWrapper(Of Esprit.ConfigurationLeader,
                                                      ConfigurationLeaderData)

#Region " Properties "

#Region " Data "

    '#####################################################################################################

    <DataMember()> Public ArrowHeight As Double

    <DataMember()> Public ArrowType As EspritConstants.espArrowType

    <DataMember()> Public ArrowWidth As Double

    '#####################################################################################################

#End Region

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Reads the leader when the object is built, so later changes to that leader are not seen
    ''' until AssignFrom runs again.
    ''' </summary>
    Public Sub New(ByVal configurationLeader As Esprit.ConfigurationLeader)
        MyBase.New()

        AssignFrom(configurationLeader)

    End Sub

#End Region

#Region " Methods "

#Region " AssignFrom( ConfigurationLeader ) "

    Public Overrides Sub AssignFrom(ByVal configurationLeader As Esprit.ConfigurationLeader)

        With configurationLeader
            Me.ArrowHeight = .ArrowHeight

            Me.ArrowType = .ArrowType

            Me.ArrowWidth = .ArrowWidth

        End With

    End Sub

#End Region

#Region " CopyTo( ConfigurationLeader ) "

    ''' <summary>
    ''' Overwrites the target's arrow settings in place and never reassigns the ByRef reference
    ''' itself.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef configurationLeader As Esprit.ConfigurationLeader)

        With configurationLeader
            .ArrowHeight = Me.ArrowHeight

            .ArrowType = Me.ArrowType

            .ArrowWidth = Me.ArrowWidth

        End With

    End Sub

#End Region

#End Region

End Class

#End Region

End Namespace
