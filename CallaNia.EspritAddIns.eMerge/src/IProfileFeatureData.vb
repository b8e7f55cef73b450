' Adds the fields shared by profile-based features: the cut side with its display text, and
' optional lead-in and lead-out points, all filled and written back by concrete subclasses.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports EspritConstants
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports Esprit

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
Public MustInherit Class IProfileFeatureData(Of T As IFeature, TdataWrapper As {New, IDataWrapper(Of T)})
    Inherits IFeatureData(Of T, TdataWrapper)

    Protected Sub New()
        MyBase.New
    End Sub

    <Browsable(False)>
    <DataMember>
    Public Property CutSide As espOffsetSide

    <DisplayNameResource("CutSide", False)>
    Public ReadOnly Property CutSideDescription As String
        Get
            Return Me._CutSideDescription
        End Get
    End Property

    ''' <summary>
    ''' Not serialized; subclasses set it in AssignFrom and recompute it from CutSide after
    ''' deserialization.
    ''' </summary>
    Protected _CutSideDescription As String

    <DataMember>
    <DisplayNameResource("LeadInPoint", False)>
    Public Property LeadInPoint As ComPointData

    <DataMember>
    <DisplayNameResource("LeadOutPoint", False)>
    Public Property LeadOutPoint As ComPointData
End Class
