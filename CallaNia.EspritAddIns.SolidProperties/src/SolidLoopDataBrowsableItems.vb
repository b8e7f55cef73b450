' Groups a loop's related faces, edges and vertices for browsing in a property grid, each as a
' list built once from the parent's tag lists. The parent reference is kept so the hidden
' SolidFaceTag can pass through to the loop's owning face.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public Class SolidLoopDataBrowsableItems
    Private ReadOnly parent As SolidLoopData
    Private ReadOnly _AdjacentFaces As SolidEntityBrowsableItems
    Private ReadOnly _EdgesOnLoop As SolidEntityBrowsableItems
    Private ReadOnly _VerticesOnLoop As SolidEntityBrowsableItems

    Public Sub New(parent As SolidLoopData)
        Me.parent = parent
        ' Because the face list comes from AssociatedSolidFaceTags, the loop's own face sits at
        ' index 0 and the adjacent faces follow it.
        _AdjacentFaces = New SolidEntityBrowsableItems(parent, parent.AssociatedSolidFaceTags, SolidEntityBrowsableItemsType.FacesAdjacentToLoop)
        _EdgesOnLoop = New SolidEntityBrowsableItems(parent, parent.SolidEdgeTags, SolidEntityBrowsableItemsType.EdgesOnLoop)
        _VerticesOnLoop = New SolidEntityBrowsableItems(parent, parent.SolidVertexTags, SolidEntityBrowsableItemsType.VerticesOnLoop)
    End Sub

    <DisplayNameResource("AdjacentFaces", False), Editor(GetType(SolidEntityItemsBrowser), GetType(Drawing.Design.UITypeEditor))>
    Public Property AdjacentFaces As SolidEntityBrowsableItems
        Get
            Return _AdjacentFaces
        End Get
        Set(ByVal value As SolidEntityBrowsableItems)
            ' Only the selection index is copied into the existing list, and a Nothing value
            ' throws. The other setters work the same way.
            _AdjacentFaces.SelectedItemIndex = value.SelectedItemIndex
        End Set
    End Property

    <DisplayNameResource("EdgesOnLoop", False), Editor(GetType(SolidEntityItemsBrowser), GetType(Drawing.Design.UITypeEditor))>
    Public Property EdgesOnLoop As SolidEntityBrowsableItems
        Get
            Return _EdgesOnLoop
        End Get
        Set(ByVal value As SolidEntityBrowsableItems)
            _EdgesOnLoop.SelectedItemIndex = value.SelectedItemIndex
        End Set
    End Property

    <DisplayNameResource("VerticesOnLoop", False), Editor(GetType(SolidEntityItemsBrowser), GetType(Drawing.Design.UITypeEditor))>
    Public Property VerticesOnLoop As SolidEntityBrowsableItems
        Get
            Return _VerticesOnLoop
        End Get
        Set(ByVal value As SolidEntityBrowsableItems)
            _VerticesOnLoop.SelectedItemIndex = value.SelectedItemIndex
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property SolidFaceTag As Integer
        Get
            Return parent.SolidFaceTag
        End Get
    End Property
End Class
End Namespace
