' Snapshots a holes feature for the serialized package. AssignFrom wraps the host's COM holes
' object in a ComFeatureHolesData before the base class captures the common feature data. CopyTo
' reverses that order: the base class writes the common data first, and then the hole data is
' applied to the target's COM object.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports Esprit
Imports EspritConstants
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class HolesFeatureData
    Inherits IFeatureDataBase(Of IHolesFeature, HolesFeatureData)

    Public Sub New()
    End Sub

    Public Sub New(holesFeature As IHolesFeature)
        MyClass.New()
        AssignFrom(holesFeature)
    End Sub

    Public Overrides Sub AssignFrom(holesFeature As IHolesFeature)
        Dim feature As EspritFeatures.ComFeatureHoles = CType(holesFeature.ComGraphicObject, EspritFeatures.ComFeatureHoles)
        HolesData = New ComFeatureHolesData(CType(feature, EspritFeatures.IComFeatureHoles))
        MyBase.AssignFrom(holesFeature)
    End Sub

    Public Overrides Sub CopyTo(ByRef holesFeature As IHolesFeature)
        MyBase.CopyTo(holesFeature)
        Dim comFeature As EspritFeatures.IComFeatureHoles = CType(holesFeature.ComGraphicObject, EspritFeatures.IComFeatureHoles)
        Me.HolesData.CopyTo(comFeature)
    End Sub


    <Browsable(False)>
    <DataMember()>
    Public Property HolesData As ComFeatureHolesData
End Class
