' Carries a turning feature chain's axis line and its profile, side and work types through
' serialization, and writes them back to a chain in the host. The three enums are serialized but
' hidden from property browsing, and read-only text descriptions of them are shown instead. Those
' descriptions are not data members, so they are filled both when capturing from a live chain and
' after deserialization.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports Esprit
Imports EspritConstants
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class TurningFeatureChainData
    Inherits IFeatureDataBase(Of ITurningFeatureChain, TurningFeatureChainData)

    Public Sub New()
    End Sub

    Public Sub New(turningFeatureChain As ITurningFeatureChain)
        MyClass.New()
        AssignFrom(turningFeatureChain)
    End Sub

    Public Overrides Sub AssignFrom(turningFeatureChain As ITurningFeatureChain)
        With turningFeatureChain
            Axis = New ComLineData(CType(.Axis, EspritGeometryBase.IComLine))
            ProfileType = .ProfileType
            SideType = .SideType
            WorkType = .WorkType
            ' The descriptions are cached from the source values at capture time, so setting the
            ' enum properties later does not update them until the next capture or
            ' deserialization.
            _ProfileTypeDescription = EnumDescriptions.GetTurningFeatureProfileTypeDescription(.ProfileType)
            _SideTypeDescription = EnumDescriptions.GetTurningFeaturePartSideTypeDescription(.SideType)
            _WorkTypeDescription = EnumDescriptions.GetTurningFeatureWorkTypeDescription(.WorkType)
        End With

        MyBase.AssignFrom(turningFeatureChain)
    End Sub

    Public Overrides Sub CopyTo(ByRef turningFeatureChain As ITurningFeatureChain)
        MyBase.CopyTo(turningFeatureChain)
        With turningFeatureChain
            ' The axis is rebuilt from the stored ComLineData through CopyToNew; descriptions are
            ' not written back because they only mirror the enums.
            .Axis = Axis.CopyToNew()
            .ProfileType = ProfileType
            .SideType = SideType
            .WorkType = WorkType
        End With
    End Sub

    <OnDeserialized()>
    Protected Sub OnDeserialized(context As StreamingContext)
        MyBase.OnDeserialized(context)
        _ProfileTypeDescription = EnumDescriptions.GetTurningFeatureProfileTypeDescription(ProfileType)
        _SideTypeDescription = EnumDescriptions.GetTurningFeaturePartSideTypeDescription(SideType)
        _WorkTypeDescription = EnumDescriptions.GetTurningFeatureWorkTypeDescription(WorkType)
    End Sub

    <Browsable(False)>
    <DataMember()>
    Public Property Axis As ComLineData

    <Browsable(False)>
    <DataMember()>
    Public Property ProfileType As espTurningFeatureProfileType

    Private _ProfileTypeDescription As String
    <DisplayNameResource("TurningFeatureProfileType", False)>
    Public ReadOnly Property ProfileTypeDescription As String
        Get
            Return _ProfileTypeDescription
        End Get
    End Property

    <Browsable(False)>
    <DataMember()>
    Public Property SideType As espTurningFeaturePartSideType

    Private _SideTypeDescription As String
    <DisplayNameResource("TurningFeaturePartSideType", False)> _
    Public ReadOnly Property SideTypeDescription As String
        Get
            Return _SideTypeDescription
        End Get
    End Property

    <Browsable(False)>
    <DataMember()>
    Public Property WorkType As espTurningFeatureWorkType

    Private _WorkTypeDescription As String
    <DisplayNameResource("TurningFeatureWorkType", False)> _
    Public ReadOnly Property WorkTypeDescription As String
        Get
            Return _WorkTypeDescription
        End Get
    End Property
End Class
