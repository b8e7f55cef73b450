' Bundles four sections of an Esprit IConfiguration (annotation, dimension, hatch and leader) into
' one serializable object by holding a child data wrapper for each. AssignFrom builds fresh
' children from the matching sub-objects of the configuration. CopyTo hands each child its
' matching target sub-object, so the whole group round-trips through the children's own capture
' and copy methods.
#Region " Imports "

Imports System.Runtime.Serialization

#End Region

Namespace Configuration

#Region " class DimensioningParametersData "

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class DimensioningParametersData
    Inherits Serialization.SerializableDataWrapper(Of Esprit.IConfiguration,
                                                      DimensioningParametersData)

#Region " Properties "

#Region " Data "

    '#####################################################################################################

    <DataMember()> Public ConfigurationAnnotationData As ConfigurationAnnotationData

    <DataMember()> Public ConfigurationDimensionData As ConfigurationDimensionData

    <DataMember()> Public ConfigurationHatchData As ConfigurationHatchData

    <DataMember()> Public ConfigurationLeaderData As ConfigurationLeaderData

    '#####################################################################################################

#End Region

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves all four child wrappers as Nothing. AssignFrom or deserialization must fill them
    ''' before CopyTo is called, because CopyTo dereferences each one.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal configuration As Esprit.Configuration)
        MyBase.New()

        AssignFrom(configuration)

    End Sub

#End Region

#Region " Methods "

#Region " AssignFrom( Configuration ) "

    ''' <summary>
    ''' Replaces any earlier children with new instances, so repeated calls never mix values from
    ''' two configurations.
    ''' </summary>
    Public Overrides Sub AssignFrom(ByVal configuration As Esprit.IConfiguration)

        With configuration
            Me.ConfigurationAnnotationData = New ConfigurationAnnotationData(.ConfigurationAnnotation)

            Me.ConfigurationDimensionData = New ConfigurationDimensionData(.ConfigurationDimension)

            Me.ConfigurationHatchData = New ConfigurationHatchData(.ConfigurationHatch)

            Me.ConfigurationLeaderData = New ConfigurationLeaderData(.ConfigurationLeader)

        End With

    End Sub

#End Region

#Region " CopyTo( Configuration ) "

    ''' <summary>
    ''' Writes the children in the same order AssignFrom captured them: annotation, dimension,
    ''' hatch, then leader.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef configuration As Esprit.IConfiguration)

        With configuration
            Me.ConfigurationAnnotationData.CopyTo(.ConfigurationAnnotation)

            Me.ConfigurationDimensionData.CopyTo(.ConfigurationDimension)

            Me.ConfigurationHatchData.CopyTo(.ConfigurationHatch)

            Me.ConfigurationLeaderData.CopyTo(.ConfigurationLeader)

        End With

    End Sub

#End Region

#End Region

End Class

#End Region

End Namespace
