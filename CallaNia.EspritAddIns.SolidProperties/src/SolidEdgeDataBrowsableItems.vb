Imports System.ComponentModel
Imports System.Drawing.Design
Imports EspritAnnex = CallaNia.AnnexLibraries.EspritAnnex
Imports EspritFieldMarshals = CallaNia.AnnexLibraries.EspritFieldMarshals


Namespace CallaNia.EspritAddIns.SolidProperties

    ''' <summary>
    ''' Browsable lists of the faces, loops and vertices related to an edge.
    ''' </summary>
    <TypeConverter(GetType(EspritFieldMarshals.TypeConverters.ExpandableProperty))>
    Public Class SolidEdgeDataBrowsableItems

        ''' <summary>
        ''' Each is built only in the constructor. The edge's SetEntity creates a new instance each
        ''' time, so these always match the edge's current entity.
        ''' </summary>
        Private ReadOnly _AdjacentFaces As SolidEntityBrowsableItems
        Private ReadOnly _LoopsContaining As SolidEntityBrowsableItems
        Private ReadOnly _VerticesOnEdge As SolidEntityBrowsableItems

        Public Sub New(ByVal parent As SolidEdgeData)
            ' SolidLoopTags and SolidVertexTags are filled by the edge's GetTags on first read.
            ' SolidFaceTags must already be set by SetEntity.
            Me._AdjacentFaces = New SolidEntityBrowsableItems(parent, parent.SolidFaceTags, SolidEntityBrowsableItemsType.FacesAdjacentToEdge)
            ' Reading SolidLoopTags runs the edge's GetTags, which fills the loop edge, loop and
            ' vertex tags in one pass. An unresolved edge gives empty lists here, not Nothing.
            Me._LoopsContaining = New SolidEntityBrowsableItems(parent, parent.SolidLoopTags, SolidEntityBrowsableItemsType.LoopsContainingEdge)
            ' GetTags has already run on the line above, so this read returns the cached sorted
            ' vertex list without resolving the edge again.
            Me._VerticesOnEdge = New SolidEntityBrowsableItems(parent, parent.SolidVertexTags, SolidEntityBrowsableItemsType.VerticesOnEdge)
        End Sub

        ''' <summary>
        ''' The Editor attribute makes the grid open SolidEntityItemsBrowser for this value. The
        ''' edited object then comes back through the setter.
        ''' </summary>
        <DisplayNameResource("AdjacentFaces")>
        <Editor(GetType(SolidEntityItemsBrowser), GetType(UITypeEditor))>
        Public Property AdjacentFaces() As SolidEntityBrowsableItems
            Get
                Return _AdjacentFaces
            End Get
            Set(ByVal value As SolidEntityBrowsableItems)
                ' Only the selection index is copied. Each list built in the constructor stays in
                ' use.
                _AdjacentFaces.SelectedItemIndex = value.SelectedItemIndex
            End Set
        End Property

        <DisplayNameResource("LoopsContaining")>
        <Editor(GetType(SolidEntityItemsBrowser), GetType(UITypeEditor))>
        Public Property LoopsContaining() As SolidEntityBrowsableItems
            Get
                Return _LoopsContaining
            End Get
            Set(ByVal value As SolidEntityBrowsableItems)
                ' The incoming object is read directly, so passing Nothing throws
                ' NullReferenceException. Only its index is kept, so the loop list is not
                ' replaced.
                _LoopsContaining.SelectedItemIndex = value.SelectedItemIndex
            End Set
        End Property

        <DisplayNameResource("VerticesOnEdge")>
        <Editor(GetType(SolidEntityItemsBrowser), GetType(UITypeEditor))>
        Public Property VerticesOnEdge() As SolidEntityBrowsableItems
            Get
                Return _VerticesOnEdge
            End Get
            Set(ByVal value As SolidEntityBrowsableItems)
                ' Same rule as the other setters: the vertex list built from SolidVertexTags
                ' stays, and only the chosen vertex changes.
                _VerticesOnEdge.SelectedItemIndex = value.SelectedItemIndex
            End Set
        End Property

    End Class

End Namespace
