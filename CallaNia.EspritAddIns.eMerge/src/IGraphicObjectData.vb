' Serves as the base snapshot for any graphic object. It copies color, custom properties, key,
' layer name, line type and line weight from the live object, writes them back, and keeps the
' object last read or written. Selected and ReferenceCount are delegated to a lazily created
' MergeSelectableBase, so an object referenced by others stays selected until its count returns to
' zero. Selection changes are reported to ParentPackage.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritConstants
Imports Esprit

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
Public MustInherit Class IGraphicObjectData(Of T As IGraphicObject, TdataWrapper As {New, IDataWrapper(Of T)})
    Inherits SerializableDataWrapper(Of T, TdataWrapper)
    Implements IGraphicObjectData
    Implements IMergeSelectable

    ''' <summary>
    ''' Owning package that is notified on selection changes; when Nothing, changes stay local.
    ''' </summary>
    Protected Friend Property ParentPackage As eMergePackage Implements IMergeSelectable.ParentPackage

    Protected _GraphicObject As T

    <Browsable(False)>
    <DataMember>
    Public Color As UInteger

    <Browsable(False)>
    <DataMember>
    Public CustomProperties As CustomPropertiesData

    Public Sub New()
        MyBase.New

    End Sub

    Public Sub New(ByVal sourceGraphicObject As T)
        Me.New

        Me.AssignFrom(sourceGraphicObject)
    End Sub

    Public Overrides Sub AssignFrom(sourceGraphicObject As T)
        Me._GraphicObject = sourceGraphicObject

        Me.Color = sourceGraphicObject.Color

        Me.CustomProperties = New CustomPropertiesData(sourceGraphicObject.CustomProperties)

        ' The key is captured here only and is never written by CopyTo, so it keeps identifying
        ' the source object.
        Me._Key = sourceGraphicObject.Key

        Try
            Me.LayerName = sourceGraphicObject.Layer.Name
        Catch ex As Exception
            ' If the layer cannot be read, the name of the entry at index 1 of the document's
            ' layers is recorded.
            Me.LayerName = sourceGraphicObject.Document.Layers(1).Name
        End Try

        Me.LineType = sourceGraphicObject.LineType
        Me._LineTypeDescription = EnumDescriptions.GetLineTypeDescription(sourceGraphicObject.LineType)

        Me.LineWeight = sourceGraphicObject.LineWeight
        Me._LineWeightDescription = EnumDescriptions.GetLineWeightDescription(sourceGraphicObject.LineWeight)

        ' The initial selection mirrors the object's Grouped state and runs through the Selected
        ' setter, so it obeys the reference-count rule.
        Me.Selected = sourceGraphicObject.Grouped
    End Sub

    Public Overrides Sub CopyTo(ByRef destinationGraphicObject As T)
        destinationGraphicObject.Color = Me.Color

        Try
            ' Failures here, including a CustomProperties left Nothing by deserialization, are
            ' caught so the remaining attributes are still written.
            Me.CustomProperties.CopyTo(destinationGraphicObject.CustomProperties)
        Catch ex As Exception

        End Try

        destinationGraphicObject.Layer = LayerUtilities.GetLayer(Me.LayerName, Nothing, False)
        destinationGraphicObject.LineType = Me.LineType
        destinationGraphicObject.LineWeight = Me.LineWeight

        Me._GraphicObject = destinationGraphicObject
    End Sub

    <OnDeserialized>
    Protected Sub OnDeserialized(context As StreamingContext)
        Me._LineTypeDescription = EnumDescriptions.GetLineTypeDescription(Me.LineType)
        Me._LineWeightDescription = EnumDescriptions.GetLineWeightDescription(Me.LineWeight)
    End Sub

    <Browsable(False)>
    Public ReadOnly Property GraphicObject As T
        Get
            Return Me._GraphicObject
        End Get
    End Property

    <DataMember>
    <CategoryResource("Attributes", False)>
    <DisplayNameResource("Layer", False)>
    <[ReadOnly](True)>
    Public Property LayerName As String Implements IGraphicObjectData.LayerName

    <Browsable(False)>
    <DataMember>
    Public Property LineType As espLineType

    <CategoryResource("Attributes", False)>
    <DisplayNameResource("LineType", False)>
    Public ReadOnly Property LineTypeDescription As String

    <Browsable(False)>
    <DataMember>
    Public Property LineWeight As espLineWeight

    <CategoryResource("Attributes", False)>
    <DisplayNameResource("LineWeight", False)>
    Public ReadOnly Property LineWeightDescription As String

    Private ReadOnly Property MergeSelectableContainer As MergeSelectableBase
        Get
            ' Created on first use because deserialization does not run constructors, so a field
            ' initializer would leave it Nothing.
            If Me._MergeSelectableContainer Is Nothing Then
                Me._MergeSelectableContainer = New MergeSelectableBase
            End If

            Return Me._MergeSelectableContainer
        End Get
    End Property

    Private _MergeSelectableContainer As MergeSelectableBase

    <CategoryResource("Attributes", False)>
    <DisplayNameResource("Key", False)>
    Public ReadOnly Property Key As String Implements IMergeSelectable.Key
        Get
            Return Me._Key
        End Get
    End Property

    ''' <summary>
    ''' Private field serialized under the name Key; the public property exposes it read-only.
    ''' </summary>
    <DataMember(Name:="Key")>
    Private _Key As String

    ''' <summary>
    ''' Serialized through the container, so loading a count above zero marks the object selected;
    ''' for example, a stored 2 on a fresh instance sets both the container's AutoSelected and
    ''' Selected.
    ''' </summary>
    <DataMember>
    <CategoryResource("MergeStatus", False)>
    <DisplayNameResource("ReferenceCount", False)>
    <[ReadOnly](True)>
    <RefreshProperties(RefreshProperties.All)>
    Public Property ReferenceCount As Integer Implements IMergeSelectable.ReferenceCount
        Get
            Return Me.MergeSelectableContainer.ReferenceCount
        End Get
        Set(value As Integer)
            Me.MergeSelectableContainer.ReferenceCount = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized separately from the container's own AutoSelected flag, which the container
    ''' manages when the reference count changes.
    ''' </summary>
    <Browsable(False)>
    <DataMember>
    Public Property AutoSelected As Boolean Implements IMergeSelectable.AutoSelected

    Public Overridable Property Selected As Boolean Implements IMergeSelectable.Selected
        Get
            Return Me.MergeSelectableContainer.Selected
        End Get
        Set(value As Boolean)
            ' The container ignores the new value while the reference count is above zero; the
            ' package is still told whenever a change was requested.
            If Me.MergeSelectableContainer.Selected <> value Then
                Me.MergeSelectableContainer.Selected = value

                If Me.ParentPackage IsNot Nothing Then
                    Me.ParentPackage.UpdateReferenceCount(Me)
                End If
            End If
        End Set
    End Property
End Class
