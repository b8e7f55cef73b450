' Keeps lists of integer tags for solid bodies, edges, faces, loops and vertices, and on demand
' turns a tag back into an entity and a freshly built data object. The generic base holds the tags
' and the session. GetData creates the data object and binds it to the entity, and
' TryGetEntityData combines lookup with GetData. The typed managers only add ways to feed an
' ESPRIT collection in. SolidBodiesData also keeps a bindable list of body data in step with its
' tags, and SolidEntitiesData owns one manager per entity kind.
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties

    Public MustInherit Class SolidEntityManager(Of T As {Class, ISolidEntity}, TData As {Class, ISolidEntityData(Of T), New})
        Implements ISolidEntityManager(Of T, TData)

        Private _SolidSession As ISolidSession
        ''' <summary>
        ''' Tags may repeat, because neither Add checks for an existing tag.
        ''' </summary>
        Private _Tags As New List(Of Integer)

        Public Sub New(solidSession As ISolidSession)

            Me._SolidSession = solidSession

        End Sub

        Public Sub Add(item As T)

            Me._Tags.Add(item.Tag)

        End Sub

        ''' <summary>
        ''' Sorting after AddRange leaves the whole list ascending, but a later single Add appends
        ''' at the end and breaks that order.
        ''' </summary>
        Public Sub Add(items As IEnumerable(Of T))

            Me._Tags.AddRange(items.Select(Function(Item) Item.Tag))
            Me._Tags.Sort()

        End Sub

        Public Sub Remove(item As T)

            ' List.Remove drops only the first matching tag and does nothing when the tag is
            ' absent.
            Me._Tags.Remove(item.Tag)

        End Sub

        Public Sub Remove(items As IEnumerable(Of T))

            ' ToList takes a snapshot of the items first. Each item's tag is then removed one
            ' occurrence at a time.
            items.ToList.ForEach(Sub(item) Me._Tags.Remove(item.Tag))

        End Sub

        Protected ReadOnly Property SolidSession As ISolidSession
            Get
                Return Me._SolidSession
            End Get
        End Property

        ''' <summary>
        ''' Exposes the live list, not a copy, so callers such as SolidBodiesData.Remove change the
        ''' manager's tags directly.
        ''' </summary>
        Public ReadOnly Property Tags As List(Of Integer)
            Get
                Return Me._Tags
            End Get
        End Property

        Public Function GetData(entity As T) As TData Implements ISolidEntityManager(Of T, TData).GetData

            Dim result As TData
            ' AndAlso skips the DirectCast for anything that is not a loop. A loop with exactly
            ' one edge gets SolidLoopDataSingleEdge; the CObj lets the generic TryCast compile,
            ' and the TryCast gives Nothing when TData cannot hold that type. Every other entity
            ' gets a new TData through the New constraint.
            If entity.Type = SolidEntityType.esoSolidLoop AndAlso DirectCast(entity, SolidLoop).SolidEdges.Count = 1 Then
                result = TryCast(CObj(New SolidLoopDataSingleEdge), TData)
            Else
                result = New TData
            End If
            ' The data object is bound to the entity and to this manager's session before it is
            ' returned.
            result.SetEntity(entity, Me._SolidSession)
            Return result

        End Function

        Public Function TryGetEntity(tag As Integer) As T Implements ISolidEntityManager(Of T, TData).TryGetEntity

            ' Any exception from the session becomes Nothing, and so does an entity that is not a
            ' T.
            Try
                Return TryCast(Me._SolidSession.GetSolidEntity(tag), T)
            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        Public Function TryGetEntityData(tag As Integer, ByRef returnEntity As T, ByRef returnData As TData) As Boolean Implements ISolidEntityManager(Of T, TData).TryGetEntityData

            returnEntity = Me.TryGetEntity(tag)
            ' On failure returnData is not assigned, so the caller's variable keeps whatever it
            ' held before.
            If returnEntity Is Nothing Then
                Return False
            Else
                returnData = Me.GetData(returnEntity)
                Return True
            End If

        End Function

    End Class

    Public Class SolidBodiesData
        Inherits SolidEntityManager(Of SolidBody, SolidBodyData)

        ''' <summary>
        ''' Holds one general-data item per added body, in step with the base tag list. BindingList
        ''' raises change events on each add and remove.
        ''' </summary>
        Private _Items As New Global.System.ComponentModel.BindingList(Of SolidBodyDataGeneral)

        Public Sub New(solidSession As ISolidSession)

            MyBase.New(solidSession)

        End Sub

        Public Overloads Sub Add(solid As Esprit.ISolid)

            Dim entity As SolidBody = solid.SolidBody
            Dim data As New SolidBodyData
            ' The data is bound with the solid's own document session rather than the manager's,
            ' and only its General part is kept in Items.
            data.SetEntity(entity, solid.Document.SolidSession)
            Me._Items.Add(data.General)

            ' Uses the single-item Add, so the tag is appended without re-sorting.
            MyBase.Add(entity)


        End Sub

        Public ReadOnly Property Items As ComponentModel.BindingList(Of SolidBodyDataGeneral)
            Get
                Return Me._Items
            End Get
        End Property

        Public Overloads Sub Remove(solid As Esprit.ISolid)

            Dim tag As Integer = solid.SolidBody.Tag
            Me.Remove(tag)

        End Sub

        Public Overloads Sub Remove(tag As Integer)

            ' Finds the first item whose Tag matches. If no item matches, nothing is removed from
            ' Items, but the tag is still removed from the base list.
            Dim itemIndex As Integer = Me._Items.ToList.FindIndex(Function(item) item.Tag = tag)
            If itemIndex >= 0 Then Me._Items.RemoveAt(itemIndex)
            MyBase.Tags.Remove(tag)

        End Sub

    End Class

    Public Class SolidEdgesData
        Inherits SolidEntityManager(Of SolidEdge, SolidEdgeData)

        Public Sub New(solidSession As ISolidSession)

            MyBase.New(solidSession)

        End Sub

        Public Overloads Sub Add(edges As ISolidEdges)

            ' Cast converts each element to SolidEdge, and the range Add then sorts the tags. The
            ' face, loop and vertex managers do the same for their own types.
            MyBase.Add(edges.Cast(Of SolidEdge))

        End Sub

    End Class

    Public Class SolidFacesData
        Inherits SolidEntityManager(Of SolidFace, SolidFaceData)

        Public Sub New(solidSession As ISolidSession)

            MyBase.New(solidSession)

        End Sub

        Public Overloads Sub Add(faces As ISolidFaces)

            MyBase.Add(faces.Cast(Of SolidFace))

        End Sub

        Public Overloads Sub Remove(faces As ISolidFaces)

            MyBase.Remove(faces.Cast(Of SolidFace))

        End Sub

    End Class

    Public Class SolidLoopsData
        Inherits SolidEntityManager(Of SolidLoop, SolidLoopData)

        Public Sub New(solidSession As ISolidSession)

            MyBase.New(solidSession)

        End Sub

        Public Overloads Sub Add(loops As ISolidLoops)

            MyBase.Add(loops.Cast(Of SolidLoop))

        End Sub

    End Class

    Public Class SolidVerticesData
        Inherits SolidEntityManager(Of SolidVertex, SolidVertexData)

        Public Sub New(solidSession As ISolidSession)

            MyBase.New(solidSession)

        End Sub

        Public Overloads Sub Add(vertices As ISolidVertices)

            MyBase.Add(vertices.Cast(Of SolidVertex))

        End Sub

    End Class

    Public Class SolidEntitiesData

        Private _SolidBodiesData As SolidBodiesData
        Private _SolidEdgesData As SolidEdgesData
        Private _SolidFacesData As SolidFacesData
        Private _SolidLoopsData As SolidLoopsData
        Private _SolidVerticesData As SolidVerticesData

        Public Sub New(document As Esprit.Document)

            ' All five managers share the document's solid session.
            Dim solidSession As ISolidSession = document.SolidSession
            Me._SolidBodiesData = New SolidBodiesData(solidSession)
            Me._SolidEdgesData = New SolidEdgesData(solidSession)
            Me._SolidFacesData = New SolidFacesData(solidSession)
            Me._SolidLoopsData = New SolidLoopsData(solidSession)
            Me._SolidVerticesData = New SolidVerticesData(solidSession)

        End Sub

        Public Sub Add(solids As Esprit.ISolids)

            Me.Add(solids.Cast(Of Esprit.Solid))

        End Sub

        Public Sub Add(solids As IEnumerable(Of Esprit.Solid))

            solids.ToList.ForEach(Sub(item) Me.Add(item))

        End Sub

        ''' <summary>
        ''' Only the body manager is filled on this path. The edge, face, loop and vertex managers
        ''' receive nothing from it.
        ''' </summary>
        Private Sub Add(solid As Esprit.ISolid)

            Me.SolidBodiesData.Add(solid)
            Dim newSolid As SolidBody = solid.SolidBody

        End Sub

        Public Sub Remove(solids As IEnumerable(Of Esprit.Solid))

            solids.ToList.ForEach(Sub(item) Me.Remove(item))

        End Sub

        Private Sub Remove(solid As Esprit.ISolid)

            Me.SolidBodiesData.Remove(solid)
            Dim solidBody As SolidBody = solid.SolidBody
            ' Besides removing the body entry, this removes the tags of that body's faces from the
            ' face manager, one occurrence each.
            Me.SolidFacesData.Remove(solidBody.SolidFaces)

        End Sub

        Public ReadOnly Property SolidBodiesData As SolidBodiesData
            Get
                Return Me._SolidBodiesData
            End Get
        End Property

        Public ReadOnly Property SolidEdgesData As SolidEdgesData
            Get
                Return Me._SolidEdgesData
            End Get
        End Property

        Public ReadOnly Property SolidFacesData As SolidFacesData
            Get
                Return Me._SolidFacesData
            End Get
        End Property

        Public ReadOnly Property SolidLoopsData As SolidLoopsData
            Get
                Return Me._SolidLoopsData
            End Get
        End Property

        Public ReadOnly Property SolidVerticesData As SolidVerticesData
            Get
                Return Me._SolidVerticesData
            End Get
        End Property

    End Class

End Namespace
