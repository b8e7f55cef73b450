' Describes a solid vertex for property browsing: its bounding box, point geometry, owning body,
' and the tags of the edges, faces and loops that meet it. SetEntity reads the body and edge tags
' right away. The face and loop tags, the geometry and the bounding box are fetched through
' TryGetEntity only when first read. SolidVertexDataBrowsableItems wraps the three tag lists as
' browsable collections, and building it is what starts the face and loop lookup, so it exists
' only when the edge tags could be read.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties

    <TypeConverter(GetType(ExpandableProperty))>
    Public Class SolidVertexDataBrowsableItems

        Private ReadOnly _AdjacentEdges As SolidEntityBrowsableItems
        Private ReadOnly _AdjacentFaces As SolidEntityBrowsableItems
        Private ReadOnly _AdjacentLoops As SolidEntityBrowsableItems

        Public Sub New(parent As SolidVertexData)

            ' Reading parent.SolidFaceTags and SolidLoopTags here runs the parent's face and loop
            ' lookup. The parent must already hold its edge tags; otherwise both lists are passed
            ' on as Nothing.
            _AdjacentFaces = New SolidEntityBrowsableItems(parent, parent.SolidFaceTags, SolidEntityBrowsableItemsType.FacesAdjacentToVertex)
            _AdjacentLoops = New SolidEntityBrowsableItems(parent, parent.SolidLoopTags, SolidEntityBrowsableItemsType.LoopsContainingVertex)
            _AdjacentEdges = New SolidEntityBrowsableItems(parent, parent.SolidEdgeTags, SolidEntityBrowsableItemsType.EdgesAdjacentToVertex)

        End Sub

        <DisplayNameResource("AdjacentEdges")>
        <Editor(GetType(SolidEntityItemsBrowser), GetType(Drawing.Design.UITypeEditor))>
        Public Property AdjacentEdges As SolidEntityBrowsableItems
            Get
                Return Me._AdjacentEdges
            End Get
            Set(value As SolidEntityBrowsableItems)
                ' Only the selection index is copied from the value the editor returns. The same
                ' collection object stays in place, and its tag list is never replaced; the other
                ' two setters do the same.
                Me._AdjacentEdges.SelectedItemIndex = value.SelectedItemIndex
            End Set
        End Property
        <DisplayNameResource("AdjacentFaces")>
        <Editor(GetType(SolidEntityItemsBrowser), GetType(Drawing.Design.UITypeEditor))>
        Public Property AdjacentFaces As SolidEntityBrowsableItems
            Get
                Return Me._AdjacentFaces
            End Get
            Set(value As SolidEntityBrowsableItems)
                Me._AdjacentFaces.SelectedItemIndex = value.SelectedItemIndex
            End Set
        End Property

        <DisplayNameResource("LoopsContaining")>
        <Editor(GetType(SolidEntityItemsBrowser), GetType(Drawing.Design.UITypeEditor))>
        Public Property AdjacentLoops As SolidEntityBrowsableItems
            Get
                Return Me._AdjacentLoops
            End Get
            Set(value As SolidEntityBrowsableItems)
                Me._AdjacentLoops.SelectedItemIndex = value.SelectedItemIndex
            End Set
        End Property

    End Class

#Region "Solid Vertex Data"

    <TypeConverter(GetType(ExpandableProperty))>
    Public Class SolidVertexData
        Inherits SolidEntityData(Of SolidVertex)

        Private _BrowsableItems As SolidVertexDataBrowsableItems
        Protected _BoundingBox As BoundingBoxData
        Private _Geometry As ComPointData
        Private _SolidBodyTag As Integer
        Private _SolidEdgeTags As List(Of Integer)
        Private _SolidFaceTags As List(Of Integer)
        Private _SolidLoopTags As List(Of Integer)

        ''' <summary>
        ''' Reading BoundingBox through its getter rebuilds the box first if it is missing or
        ''' invalidated. Geometry is skipped when the vertex can no longer be fetched.
        ''' </summary>
        Public Overloads Overrides Sub Refresh(displayOptions As SolidPropertyOptions)

            Me.BoundingBox.Refresh(displayOptions)
            If Me.Geometry IsNot Nothing Then Me.Geometry.Refresh(displayOptions)

        End Sub

        Public Overloads Overrides Sub SetEntity(solidVertex As SolidVertex, solidSession As ISolidSession)

            MyBase.SetEntity(solidVertex, solidSession)

            With solidVertex
                ' The body tag is read outside the Try, so a failure here is not caught by it.
                Me._SolidBodyTag = .SolidBody.Tag
                ' If the edges cannot be read, the edge tags are cleared, so no browsable items are
                ' built and BrowsableItems is Nothing.
                Try
                    Me._SolidEdgeTags = SolidEntityUtilities.GetTags(.SolidEdges, True)
                Catch ex As Exception
                    Me._SolidEdgeTags = Nothing
                End Try
            End With
            ' The edge tags must be set before this point, because the browsable items constructor
            ' reads tags from this object, and the face and loop lookup returns early while the
            ' edge tags are Nothing.
            If Me._SolidEdgeTags IsNot Nothing Then
                Me._BrowsableItems = New SolidVertexDataBrowsableItems(Me)
            Else
                Me._BrowsableItems = Nothing
            End If
        End Sub

        <DisplayNameResource("BrowsableItems", True)>
        Public ReadOnly Property BrowsableItems As SolidVertexDataBrowsableItems
            Get
                Return Me._BrowsableItems
            End Get
        End Property

        <Browsable(False)>
        Public Overrides ReadOnly Property BoundingBox As BoundingBoxData
            Get
                ' A new BoundingBoxData is built from a fresh entity lookup whenever there is none
                ' yet or the cached one reports Invalidated.
                If Me._BoundingBox Is Nothing OrElse Me._BoundingBox.Invalidated Then
                    Me._BoundingBox = New BoundingBoxData(Me.TryGetEntity)
                End If
                Return Me._BoundingBox
            End Get
        End Property

        <DisplayNameResource("Geometry")>
        Public ReadOnly Property Geometry As ComPointData
            Get
                ' The point data is cached after the first successful lookup. While the vertex
                ' cannot be fetched, Nothing is returned and the lookup is tried again on each
                ' read.
                If Me._Geometry Is Nothing Then
                    Dim solidVertex As SolidVertex = Me.TryGetEntity
                    If solidVertex IsNot Nothing Then
                        Me._Geometry = New ComPointData(solidVertex.Geometry, Nothing)
                    End If
                End If
                Return Me._Geometry
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property SolidBodyTag As Integer
            Get
                Return Me._SolidBodyTag
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property SolidEdgeTags As List(Of Integer)
            Get
                Return Me._SolidEdgeTags
            End Get
        End Property

        ''' <summary>
        ''' Faces and loops are looked up together, so reading either tag property fills both.
        ''' containingLoops starts as Nothing and is passed into GetFacesContaining so the call can
        ''' return the loops along with the faces; both tag lists are stored sorted.
        ''' </summary>
        Private Sub SetFaceAndLoopTags()

            ' Without edge tags or a retrievable vertex, both lists stay Nothing, and the next
            ' read of either property tries again.
            If Me._SolidEdgeTags IsNot Nothing Then
                Dim solidVertex As SolidVertex = Me.TryGetEntity
                If solidVertex IsNot Nothing Then
                    Dim containingLoops As IEnumerable(Of SolidLoop) = Nothing
                    Dim containingFaces = SolidEntityUtilities.GetFacesContaining(solidVertex, containingLoops)
                    Me._SolidFaceTags = SolidEntityUtilities.GetTagsSorted(containingFaces)
                    Me._SolidLoopTags = SolidEntityUtilities.GetTagsSorted(containingLoops)

                End If
            End If

        End Sub


        <Browsable(False)>
        Public ReadOnly Property SolidFaceTags As List(Of Integer)
            Get
                ' A Nothing value starts the lookup on every read, so a vertex whose lookup keeps
                ' failing repeats that work each time.
                If Me._SolidFaceTags Is Nothing Then
                    Me.SetFaceAndLoopTags()
                End If
                Return Me._SolidFaceTags
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property SolidLoopTags As List(Of Integer)
            Get
                If Me._SolidLoopTags Is Nothing Then
                    Me.SetFaceAndLoopTags()
                End If
                Return Me._SolidLoopTags
            End Get
        End Property

    End Class

#End Region

End Namespace
