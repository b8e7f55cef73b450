' Groups four lists of related solid entities (adjacent faces, loops, edges and vertices of a
' face) for browsing in a property grid. Each list is built once from the parent's tag lists and
' is edited through the SolidEntityItemsBrowser type editor. Assigning a property copies only the
' selection index into the existing list, so its tags and identity are kept.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public Class SolidFaceDataBrowsableItems
    Private ReadOnly _AdjacentFaces As SolidEntityBrowsableItems
    Private ReadOnly _LoopsOnFace As SolidEntityBrowsableItems
    Private ReadOnly _EdgesOnFace As SolidEntityBrowsableItems
    Private ReadOnly _VerticesOnFace As SolidEntityBrowsableItems

    ''' <summary>
    ''' Each list receives the parent and the tag list current at construction. The parent must
    ''' therefore have its tags filled in first, which SolidFaceData.SetEntity ensures.
    ''' </summary>
    Public Sub New(parent As SolidFaceData)
        _AdjacentFaces = New SolidEntityBrowsableItems(parent, parent.SolidFaceTags, SolidEntityBrowsableItemsType.FacesAdjacentToFace)
        _LoopsOnFace = New SolidEntityBrowsableItems(parent, parent.SolidLoopTags, SolidEntityBrowsableItemsType.LoopsOnFace)
        _EdgesOnFace = New SolidEntityBrowsableItems(parent, parent.SolidEdgeTags, SolidEntityBrowsableItemsType.EdgesOnFace)
        _VerticesOnFace = New SolidEntityBrowsableItems(parent, parent.SolidVertexTags, SolidEntityBrowsableItemsType.VerticesOnFace)
    End Sub

    <DisplayNameResource("AdjacentFaces", False), Editor(GetType(SolidEntityItemsBrowser), GetType(Drawing.Design.UITypeEditor))>
    Public Property AdjacentFaces As SolidEntityBrowsableItems
        Get
            Return _AdjacentFaces
        End Get
        Set(ByVal value As SolidEntityBrowsableItems)
            ' Only the chosen index is taken from the edited value, and the stored instance is
            ' never replaced. A Nothing value throws here. The other three setters follow the same
            ' pattern.
            _AdjacentFaces.SelectedItemIndex = value.SelectedItemIndex
        End Set
    End Property

    <DisplayNameResource("LoopsOnFace", False), Editor(GetType(SolidEntityItemsBrowser), GetType(Drawing.Design.UITypeEditor))>
    Public Property LoopsOnFace As SolidEntityBrowsableItems
        Get
            Return _LoopsOnFace
        End Get
        Set(ByVal value As SolidEntityBrowsableItems)
            _LoopsOnFace.SelectedItemIndex = value.SelectedItemIndex
        End Set
    End Property

    <DisplayNameResource("EdgesOnFace", False), Editor(GetType(SolidEntityItemsBrowser), GetType(Drawing.Design.UITypeEditor))>
    Public Property EdgesOnFace As SolidEntityBrowsableItems
        Get
            Return _EdgesOnFace
        End Get
        Set(ByVal value As SolidEntityBrowsableItems)
            _EdgesOnFace.SelectedItemIndex = value.SelectedItemIndex
        End Set
    End Property

    <DisplayNameResource("VerticesOnFace", False), Editor(GetType(SolidEntityItemsBrowser), GetType(Drawing.Design.UITypeEditor))>
    Public Property VerticesOnFace As SolidEntityBrowsableItems
        Get
            Return _VerticesOnFace
        End Get
        Set(ByVal value As SolidEntityBrowsableItems)
            _VerticesOnFace.SelectedItemIndex = value.SelectedItemIndex
        End Set
    End Property

End Class
End Namespace
