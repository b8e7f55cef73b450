' Adds feature identity to the graphic object snapshot: type, name and selection. The second class
' adds plane and work coordinate fields, which concrete features fill and apply. AssignFrom
' records the live feature, its type and its name before delegating to the graphic object layer;
' CopyTo delegates first and then writes the name. The type's display text is not serialized and
' is rebuilt after deserialization. Selection changes are reported to the owning package so it can
' recount references.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants
Imports Esprit

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
Public MustInherit Class IFeatureDataBase(Of T As IFeature, TdataWrapper As {New, IDataWrapper(Of T)})
    Inherits IGraphicObjectData(Of T, TdataWrapper)
    Implements IFeatureDataBase

    Public Sub New()
        MyBase.New

    End Sub

    Public Sub New(ByVal sourceFeature As T)
        MyBase.New

        Me.AssignFrom(sourceFeature)
    End Sub

    Public Overrides Sub AssignFrom(ByVal sourceFeature As T)
        Me._Feature = sourceFeature

        Me.GraphicObjectType = sourceFeature.GraphicObjectType
        Me._GraphicObjectTypeDescription = EnumDescriptions.GetGraphicObjectTypeDesctription(sourceFeature.GraphicObjectType)

        Me.Name = sourceFeature.Name

        MyBase.AssignFrom(sourceFeature)
    End Sub

    Public Overrides Sub CopyTo(ByRef destinationFeature As T)
        MyBase.CopyTo(destinationFeature)

        ' Only the name is written back at this level; GraphicObjectType is captured but not
        ' applied.
        destinationFeature.Name = Me.Name

        Try
            ' From here on Feature returns the destination.
            Me._Feature = destinationFeature
        Catch ex As Exception
        End Try
    End Sub

    <OnDeserialized>
    Protected Shadows Sub OnDeserialized(context As StreamingContext)
        MyBase.OnDeserialized(context)

        Me._GraphicObjectTypeDescription = EnumDescriptions.GetGraphicObjectTypeDesctription(Me.GraphicObjectType)
    End Sub

    <Browsable(False)>
    Public ReadOnly Property Feature As IFeature Implements IFeatureDataBase.Feature
        Get
            ' When no feature was recorded, the graphic object is returned instead; on an instance
            ' that has only been deserialized, both are Nothing.
            If Me._Feature Is Nothing Then
                Me._Feature = Me._GraphicObject
            End If

            Return Me._Feature
        End Get
    End Property

    Private _Feature As IFeature

    <Browsable(False)>
    <DataMember>
    Public Property GraphicObjectType As espGraphicObjectType Implements IFeatureDataBase.GraphicObjectType

    <CategoryResource("Type", False)>
    <DisplayNameResource("FeatureType", False)>
    Public ReadOnly Property GraphicObjectTypeDescription As String Implements IFeatureDataBase.GraphicObjectTypeDescription

    <DataMember>
    <CategoryResource("Machining", False)>
    <DisplayNameResource("Name", False)>
    Public Property Name As String Implements IFeatureDataBase.Name

    Public Overrides Property Selected As Boolean Implements IFeatureDataBase.Selected
        Get
            Return MyBase.Selected
        End Get
        Set(value As Boolean)
            ' Goes through the base setter, which defers to the reference-count rules, and then
            ' reports the change to the owning package when one is set.
            If MyBase.Selected <> value Then
                MyBase.Selected = value

                If Me.ParentPackage IsNot Nothing Then
                    Me.ParentPackage.UpdateReferenceCount(Me)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable and optional in the contract, so data without it deserializes to Nothing.
    ''' </summary>
    <Browsable(False)>
    <DataMember(IsRequired:=False)>
    Public Property Type As espFeatureType? Implements IFeatureDataBase.Type

    <CategoryResource("Type", False)>
    <DisplayNameResource("SubType", False)>
    Public ReadOnly Property TypeDescription As String Implements IFeatureDataBase.TypeDescription
End Class

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
Public MustInherit Class IFeatureData(Of T As IFeature, TdataWrapper As {New, IDataWrapper(Of T)})
    Inherits IFeatureDataBase(Of T, TdataWrapper)
    Implements IFeatureData

    ''' <summary>
    ''' Each concrete feature applies plane and work coordinate itself, because CopyTo at this level
    ''' does not write them.
    ''' </summary>
    Public MustOverride Sub SetPlane(plane As Plane) Implements IFeatureData.SetPlane

    Public MustOverride Sub SetWorkCoordinate(workCoordinate As WorkCoordinate) Implements IFeatureData.SetWorkCoordinate

    Public Sub New()
        MyBase.New
    End Sub

    <DataMember>
    <CategoryResource("Machining", False)>
    <DisplayNameResource("PlaneName", False)>
    Public Property PlaneName As String Implements IFeatureData.PlaneName

    ''' <summary>
    ''' Hidden but serialized; WorkCoordinateName is shown instead and is not a data member.
    ''' </summary>
    <Browsable(False)>
    <DataMember>
    Public Property WorkCoordinateKey As String Implements IFeatureData.WorkCoordinateKey

    <CategoryResource("Machining", False)>
    <DisplayNameResource("WorkCoordinateName", False)>
    Public Property WorkCoordinateName As String Implements IFeatureData.WorkCoordinateName
End Class
