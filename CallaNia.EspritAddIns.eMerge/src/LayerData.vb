' Captures a layer's name and visibility into a serializable record and writes them back to a
' layer. The record also takes part in merge selection: reference count and selection state live
' in a MergeSelectableBase that is created on first use, and the layer name is used as the merge
' key. AssignFrom and CopyTo are the only points where data moves between this record and the live
' layer.
Imports CallaNia.AnnexLibraries.Serialization

Imports System.Runtime.Serialization
Imports System.ComponentModel

<DataContract(Namespace:="http://www.addinvendor.example/xmlns")> _
Public Class LayerData
    Inherits AnnexLibraries.Serialization.SerializableDataWrapper(Of Esprit.ILayer, LayerData)
    Implements IMergeSelectable

    ''' <summary>
    ''' Gets the parent package for this layer
    ''' </summary>
    ''' <value></value>
    Protected Friend Property ParentPackage As eMergePackage Implements IMergeSelectable.ParentPackage

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Routes construction through AssignFrom, so building from a layer and refreshing an existing
    ''' record read the same fields.
    ''' </summary>
    Public Sub New(ByVal layer As Esprit.ILayer)
        AssignFrom(layer)
    End Sub

    Public Overrides Sub AssignFrom(ByVal layer As Esprit.ILayer)
        With layer
            Name = .Name
            Visible = .Visible
        End With
    End Sub


    ''' <summary>
    ''' Only name and visibility are written back; ParentPackage, reference count and the selection
    ''' flags stay on this record and never reach the layer.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef layer As Esprit.ILayer)
        With layer
            .Name = Name
            .Visible = Visible
        End With
    End Sub

    <DataMember()> <DisplayNameResource("Name")> _
    <Browsable(False)> _
    Public Property Name As String

    <DataMember()> <DisplayNameResource("Visible")> _
    Public Property Visible As Boolean

    Private _MergeSelectableContainer As MergeSelectableBase

    ''' <summary>
    ''' Created on first access from either the ReferenceCount or the Selected accessor, so a
    ''' deserialized instance gets its container when the serializer sets ReferenceCount.
    ''' </summary>
    Private ReadOnly Property MergeSelectableContainer As MergeSelectableBase
        Get
            If Me._MergeSelectableContainer Is Nothing Then
                Me._MergeSelectableContainer = New MergeSelectableBase()
            End If

            Return Me._MergeSelectableContainer
        End Get
    End Property

    <CategoryResource("Attributes")> <DisplayNameResource("Name")> _
    Public ReadOnly Property Key As String Implements IMergeSelectable.Key
        Get
            ' The key is only the layer name, so two layers with the same name produce the same
            ' key.
            Return Name
        End Get
    End Property

    <CategoryResource("MergeStatus")> <DisplayNameResource("ReferenceCount")> <DataMember()> _
    <[ReadOnly](True)> <RefreshProperties(RefreshProperties.All)> _
    Public Property ReferenceCount As Integer Implements IMergeSelectable.ReferenceCount
        Get
            Return Me.MergeSelectableContainer.ReferenceCount
        End Get
        Set(value As Integer)
            Me.MergeSelectableContainer.ReferenceCount = value
        End Set
    End Property

    <DataMember()> <Browsable(False)> _
    Public Property AutoSelected As Boolean Implements IMergeSelectable.AutoSelected

    ''' <summary>
    ''' Unlike AutoSelected, this has no DataMember, so the selection state is held only in the
    ''' container and is not serialized.
    ''' </summary>
    Public Property Selected As Boolean Implements IMergeSelectable.Selected
        Get
            Return Me.MergeSelectableContainer.Selected
        End Get
        Set(value As Boolean)
            Me.MergeSelectableContainer.Selected = value
        End Set
    End Property

End Class
