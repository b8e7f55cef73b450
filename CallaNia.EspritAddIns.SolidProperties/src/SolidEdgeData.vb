' Holds the property-grid data for one solid edge. SetEntity binds the edge, stores its body tag
' and face tags at once, then builds BrowsableItems. The bounding box and edge geometry are built
' on first read. The loop-edge, loop and vertex tags are filled together by GetTags the first time
' any of them is read. Refresh re-applies display options to the bounding box and, when one
' exists, to the edge geometry.
Imports System.ComponentModel
Imports EspritFieldMarshals = CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritAnnex = CallaNia.AnnexLibraries.EspritAnnex


Namespace CallaNia.EspritAddIns.SolidProperties


    <TypeConverter(GetType(EspritFieldMarshals.TypeConverters.ExpandableProperty))>
    Public Class SolidEdgeData
        Inherits SolidEntityData(Of EspritSolids.SolidEdge)

        Private _BrowsableItems As SolidEdgeDataBrowsableItems

        Private _BoundingBox As BoundingBoxData
        ''' <summary>
        ''' Typed as the interface, so whichever wrapper GetComGeoBaseData returns for the geometry
        ''' can be stored here and refreshed.
        ''' </summary>
        Private _EdgeGeometry As EspritFieldMarshals.TypeConverters.IExpandableProperty
        Private _SolidBodyTag As Integer
        Private _SolidFaceTags As List(Of Integer)

        Private _SolidLoopEdgeTags As List(Of Integer)
        Private _SolidLoopTags As List(Of Integer)
        Private _SolidVertexTags As List(Of Integer)

        Public Overloads Overrides Sub Refresh(displayOptions As SolidPropertyOptions)
            Me.BoundingBox.Refresh(displayOptions)
            ' Reading EdgeGeometry may build it here. It stays Nothing when no entity is
            ' available, hence the check.
            If Me.EdgeGeometry IsNot Nothing Then Me.EdgeGeometry.Refresh(displayOptions)
        End Sub

        Public Overrides Sub SetEntity(solidEdge As EspritSolids.SolidEdge, solidSession As EspritSolids.ISolidSession)
            MyBase.SetEntity(solidEdge, solidSession)

            With solidEdge
                ' These two are stored when the edge is bound, unlike the loop and vertex tags, so
                ' they stay fixed for the bound edge.
                Me._SolidBodyTag = .SolidBody.Tag
                Me._SolidFaceTags = EspritAnnex.SolidEntityUtilities.GetTags(.SolidFaces, True)
            End With

            ' Built after the body and face tags are stored, so anything it reads from this object
            ' sees the new edge's values.
            Me._BrowsableItems = New SolidEdgeDataBrowsableItems(Me)
        End Sub

        <DisplayNameResource("BrowsableItems", True)> _
        Public ReadOnly Property BrowsableItems() As SolidEdgeDataBrowsableItems
            Get
                Return Me._BrowsableItems
            End Get
        End Property


        <DisplayNameResource("BoundingBox")>
        Public Overrides ReadOnly Property BoundingBox() As BoundingBoxData
            Get
                ' The box is rebuilt when it is missing or flagged Invalidated; otherwise the
                ' cached box is returned.
                If (Me._BoundingBox Is Nothing) OrElse (Me._BoundingBox.Invalidated) Then
                    Me._BoundingBox = New BoundingBoxData(Me.TryGetEntity)
                End If
                Return Me._BoundingBox
            End Get
        End Property

        <DisplayNameResource("EdgeGeometry")> _
        Public ReadOnly Property EdgeGeometry() As EspritFieldMarshals.TypeConverters.IExpandableProperty
            Get
                ' The geometry is cached only once it is found. With no entity it stays Nothing,
                ' and the next read tries again.
                If Me._EdgeGeometry Is Nothing Then
                    Dim solidEdge As EspritSolids.SolidEdge = Me.TryGetEntity
                    If solidEdge IsNot Nothing Then
                        ' BUG: Has to be casted to ComGeoBase for some reason. Bug in interop?
                        Dim comGeoBase As EspritGeometryBase.ComGeoBase = solidEdge.EdgeGeometry
                        Me._EdgeGeometry = EspritFieldMarshals.ComGeometryDataUtilities.GetComGeoBaseData(comGeoBase)
                    End If
                End If
                Return Me._EdgeGeometry
            End Get
        End Property


        <Browsable(False)> _
        Public ReadOnly Property SolidBodyTag() As Integer
            Get
                Return Me._SolidBodyTag
            End Get
        End Property

        <Browsable(False)> _
        Public ReadOnly Property SolidFaceTags() As List(Of Integer)
            Get
                Return Me._SolidFaceTags
            End Get
        End Property

        Private Sub GetTags()
            ' All three lists are set to empty lists first, so after one call none of them is
            ' Nothing. The getters then never call GetTags again, even when the edge was missing
            ' and the lists stayed empty.
            Me._SolidLoopEdgeTags = New List(Of Integer)
            Me._SolidLoopTags = New List(Of Integer)
            Me._SolidVertexTags = New List(Of Integer)

            Dim solidEdge As EspritSolids.SolidEdge = Me.TryGetEntity
            If solidEdge IsNot Nothing Then
                Dim solidLoops As List(Of EspritSolids.SolidLoop) = EspritAnnex.SolidEntityUtilities.GetLoopsContaining(solidEdge)
                For Each solidLoop As EspritSolids.SolidLoop In solidLoops
                    ' Union keeps first-seen order and drops repeats. For loops with edge tags
                    ' {5,3} and {3,8}, the list becomes 5,3,8, and the Sort below turns it into
                    ' 3,5,8.
                    Me._SolidLoopEdgeTags = Me._SolidLoopEdgeTags.Union(EspritAnnex.SolidEntityUtilities.GetTags(solidLoop.SolidEdges)).ToList
                Next
                Me._SolidLoopEdgeTags = Me._SolidLoopEdgeTags.Distinct.ToList
                Me._SolidLoopEdgeTags.Sort()

                Me._SolidLoopTags = EspritAnnex.SolidEntityUtilities.GetTagsSorted(solidLoops)

                ' Cast turns the edge's vertex collection into a typed sequence for GetTagsSorted,
                ' and throws InvalidCastException if an element is not a SolidVertex.
                Dim solidVertices As IEnumerable(Of EspritSolids.SolidVertex) = solidEdge.SolidVertices.Cast(Of EspritSolids.SolidVertex)
                Me._SolidVertexTags = EspritAnnex.SolidEntityUtilities.GetTagsSorted(solidVertices)
            End If
        End Sub

        ''' <summary>
        ''' <para>Tags of loop edges containing the edge.</para>
        ''' <para>Used to check if the edge is known by a loop.</para>
        ''' <note type="note">This is loop edges, not solid edges.</note>
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property SolidLoopEdgeTags() As List(Of Integer)
            Get
                ' Any of the three getters fills all three lists in one GetTags call.
                If Me._SolidLoopEdgeTags Is Nothing Then
                    Me.GetTags()
                End If
                Return Me._SolidLoopEdgeTags
            End Get
        End Property

        ''' <summary>
        ''' Tags of solid loops containing the edge.
        ''' </summary>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property SolidLoopTags() As List(Of Integer)
            Get
                If Me._SolidLoopTags Is Nothing Then
                    Me.GetTags()
                End If
                Return Me._SolidLoopTags
            End Get
        End Property

        <Browsable(False)> _
        Public ReadOnly Property SolidVertexTags() As List(Of Integer)
            Get
                If Me._SolidVertexTags Is Nothing Then
                    Me.GetTags()
                End If
                Return Me._SolidVertexTags
            End Get
        End Property


    End Class

End Namespace
