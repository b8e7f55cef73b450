' Plain stand-in of the host CAM program's API (not the maker's code): the solid model. Solid
' topology comes from the host's geometry kernel, which is not rebuilt: the stand-in has the
' interfaces the suite uses and one plain solid body, a box between two corners, which answers
' its box and has no faces.

Imports EspritGeometry
Imports EspritGeometryBase

Namespace EspritSolids

  Public Enum SolidEntityType
    seBody = 2001
    seFace = 2002
    seLoop = 2004
    seEdge = 2005
    seVertex = 2010
    seFin = 2006
    ' The names Solid Properties uses, with the host's numbers that its tables are keyed by.
    espNONE = 2000
    Body = 2001
    Face = 2002
    [Loop] = 2004
    Edge = 2005
    Vertex = 2010
    espBody = 2001
    espFace = 2002
    espLoop = 2004
    espEdge = 2005
    espVertex = 2010
    espSolidBody = 2001
    espSolidFace = 2002
    espSolidLoop = 2004
    espSolidEdge = 2005
    espSolidVertex = 2010
    esoSolidLoop = 2004
    igSolidEdge = 2005
    igSolidFace = 2002
    igSolidLoop = 2004
    igSolidVertex = 2010
  End Enum

  Public Enum SolidSurfaceType
    stPlane = 0
    geoSurfaceTypeBoundedPlane = 1
    geoSurfaceTypeCylinder = 2
    geoSurfaceTypeCone = 3
    geoSurfaceTypeSphere = 4
    geoSurfaceTypeTorus = 5
    ' The names Solid Properties uses (bare, esp...SurfaceType, geoSurface..., sws...Surface).
    Plane = 0
    Cylinder = 2
    Cone = 3
    Sphere = 4
    Torus = 5
    Blend = 6
    Nurb = 7
    Offset = 8
    Spun = 9
    Swept = 10
    Unknown = 11
    espBlendSurfaceType = 6
    espConeSurfaceType = 3
    espCylinderSurfaceType = 2
    espOffsetSurfaceType = 8
    espNURBSurfaceType = 7
    geoSurfacePlane = 0
    swsPlaneSurface = 0
    geoSurfaceCylinder = 2
    swsCylinderSurface = 2
    geoSurfaceCone = 3
    swsConeSurface = 3
    geoSurfaceSphere = 4
    swsSphereSurface = 4
    geoSurfaceTorus = 5
    swsTorusSurface = 5
    geoSurfaceBlend = 6
    swsBlendSurface = 6
    geoSurfaceNurbs = 7
    swsNurbSurface = 7
    geoSurfaceOffset = 8
    swsOffsetSurface = 8
    geoSurfaceSpun = 9
    swsSpunSurface = 9
    geoSurfaceSwept = 10
    swsSweptSurface = 10
    geoSurfaceUnknown = 11
    swsUnknownSurface = 11
    escSolidSurfaceCylindrical = 12
  End Enum

  Partial Public Interface ISolidEntity
    ReadOnly Property Tag As Integer
    ReadOnly Property Identity As Integer
    ReadOnly Property Type As SolidEntityType
  End Interface

  Partial Public Interface SolidEntity
    Inherits ISolidEntity
  End Interface

  ''' <summary>A collection of solid entities, numbered from 1.</summary>
  Partial Public Interface ISolidCollection(Of T)
    Inherits IEnumerable
    ReadOnly Property Count As Integer
    Default ReadOnly Property Item(index As Integer) As T
  End Interface

  Partial Public Interface ISolidBodies
    Inherits ISolidCollection(Of SolidBody)
  End Interface
  Partial Public Interface ISolidFaces
    Inherits ISolidCollection(Of SolidFace)
  End Interface
  Partial Public Interface SolidFaces
    Inherits ISolidFaces
  End Interface
  Partial Public Interface ISolidLoops
    Inherits ISolidCollection(Of SolidLoop)
  End Interface
  Partial Public Interface ISolidEdges
    Inherits ISolidCollection(Of SolidEdge)
  End Interface
  Partial Public Interface ISolidVertices
    Inherits ISolidCollection(Of SolidVertex)
  End Interface
  Partial Public Interface ISolidFins
    Inherits ISolidCollection(Of SolidFin)
  End Interface
  Partial Public Interface ISolidPartitions
    Inherits ISolidCollection(Of SolidPartition)
  End Interface
  Partial Public Interface ISolidSelections
    Inherits IEnumerable
  End Interface

  Partial Public Interface ISolidBody
    Inherits ISolidEntity
    ReadOnly Property SolidFaces As SolidFaces
    ReadOnly Property SolidLoops As ISolidLoops
    Function TagFromIdentity(entityType As SolidEntityType, identity As Integer) As Integer
    Sub Box(matrix As IComMatrix, ByRef minimumPoint As IComPoint, ByRef maximumPoint As IComPoint)
  End Interface
  Partial Public Interface SolidBody
    Inherits ISolidBody, SolidEntity
  End Interface

  Partial Public Interface ISolidFace
    Inherits ISolidEntity
    ReadOnly Property SolidBody As SolidBody
    ReadOnly Property SolidLoops As ISolidLoops
    ReadOnly Property SolidVertices As ISolidVertices
    ReadOnly Property SolidSurface As SolidSurface
    ReadOnly Property SameSenseAsSurface As Boolean
    ReadOnly Property Color As Integer
    Sub FaceLimits(ByRef uMinimum As Double, ByRef uMaximum As Double, ByRef vMinimum As Double, ByRef vMaximum As Double)
    Sub Box(matrix As IComMatrix, ByRef minimumPoint As IComPoint, ByRef maximumPoint As IComPoint)
  End Interface
  Partial Public Interface SolidFace
    Inherits ISolidFace, SolidEntity
  End Interface

  Partial Public Interface ISolidLoop
    Inherits ISolidEntity
    ReadOnly Property SolidBody As SolidBody
    ReadOnly Property SolidFace As SolidFace
    ReadOnly Property SolidEdges As ISolidEdges
    ReadOnly Property AdjacentSolidFaces As ISolidFaces
  End Interface
  Partial Public Interface SolidLoop
    Inherits ISolidLoop, SolidEntity
  End Interface

  Partial Public Interface ISolidEdge
    Inherits ISolidEntity
    ReadOnly Property SolidBody As SolidBody
    ReadOnly Property SolidFaces As ISolidFaces
    ReadOnly Property EdgeGeometry As ComGeoBase
  End Interface
  Partial Public Interface SolidEdge
    Inherits ISolidEdge, SolidEntity
  End Interface

  Partial Public Interface ISolidVertex
    Inherits ISolidEntity
    ReadOnly Property SolidBody As SolidBody
    ReadOnly Property SolidEdges As ISolidEdges
    ReadOnly Property Geometry As ComPoint
  End Interface
  Partial Public Interface SolidVertex
    Inherits ISolidVertex, SolidEntity
  End Interface

  Partial Public Interface ISolidFin
    Inherits ISolidEntity
    ReadOnly Property SolidBody As SolidBody
  End Interface
  Partial Public Interface SolidFin
    Inherits ISolidFin, SolidEntity
  End Interface

  Partial Public Interface SolidPartition
    Inherits SolidEntity
  End Interface

  Partial Public Interface ISolidSurface
    ReadOnly Property SolidFaces As ISolidFaces
  End Interface
  Partial Public Interface SolidSurface
    Inherits ISolidSurface
    ReadOnly Property SurfaceType As SolidSurfaceType
    Function PointAlong(u As Double, v As Double) As ComPoint
    Function NormalAlong(u As Double, v As Double) As ComVector
    Function Evaluate(u As Double, v As Double, uDerivatives As Integer, vDerivatives As Integer) As Array
  End Interface

  ''' <summary>A list of solid entities (a stand-in helper).</summary>
  Public Class SolidCollection(Of T)
    Implements ISolidBodies, SolidFaces, ISolidLoops, ISolidEdges, ISolidVertices, ISolidFins, ISolidPartitions

    Public ReadOnly Property Items As New List(Of Object)

    Public ReadOnly Property Count As Integer Implements ISolidCollection(Of SolidBody).Count, ISolidCollection(Of SolidFace).Count,
      ISolidCollection(Of SolidLoop).Count, ISolidCollection(Of SolidEdge).Count, ISolidCollection(Of SolidVertex).Count,
      ISolidCollection(Of SolidFin).Count, ISolidCollection(Of SolidPartition).Count
      Get
        Return Items.Count
      End Get
    End Property

    Private Function ItemAt(index As Integer) As Object
      Return Items(index - 1)
    End Function
    Private ReadOnly Property BodyItem(index As Integer) As SolidBody Implements ISolidCollection(Of SolidBody).Item
      Get
        Return CType(ItemAt(index), SolidBody)
      End Get
    End Property
    Private ReadOnly Property FaceItem(index As Integer) As SolidFace Implements ISolidCollection(Of SolidFace).Item
      Get
        Return CType(ItemAt(index), SolidFace)
      End Get
    End Property
    Private ReadOnly Property LoopItem(index As Integer) As SolidLoop Implements ISolidCollection(Of SolidLoop).Item
      Get
        Return CType(ItemAt(index), SolidLoop)
      End Get
    End Property
    Private ReadOnly Property EdgeItem(index As Integer) As SolidEdge Implements ISolidCollection(Of SolidEdge).Item
      Get
        Return CType(ItemAt(index), SolidEdge)
      End Get
    End Property
    Private ReadOnly Property VertexItem(index As Integer) As SolidVertex Implements ISolidCollection(Of SolidVertex).Item
      Get
        Return CType(ItemAt(index), SolidVertex)
      End Get
    End Property
    Private ReadOnly Property FinItem(index As Integer) As SolidFin Implements ISolidCollection(Of SolidFin).Item
      Get
        Return CType(ItemAt(index), SolidFin)
      End Get
    End Property
    Private ReadOnly Property PartitionItem(index As Integer) As SolidPartition Implements ISolidCollection(Of SolidPartition).Item
      Get
        Return CType(ItemAt(index), SolidPartition)
      End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return Items.GetEnumerator()
    End Function
  End Class

  ''' <summary>
  ''' A box-shaped body between two corners, made with its faces, loops, edges and vertices
  ''' (ForSolidProperties.vb).
  ''' </summary>
  Public Class SolidBodyClass
    Implements SolidBody

    Private Shared _nextTag As Integer

    Public Sub New(minimumCorner As IComPoint, maximumCorner As IComPoint)
      Me.MinimumCorner = minimumCorner
      Me.MaximumCorner = maximumCorner
      _nextTag += 1
      Tag = _nextTag
      BuildTopology(Nothing)
    End Sub

    Public ReadOnly Property MinimumCorner As IComPoint
    Public ReadOnly Property MaximumCorner As IComPoint
    Public ReadOnly Property Tag As Integer Implements ISolidEntity.Tag
    Public ReadOnly Property Identity As Integer Implements ISolidEntity.Identity
    ''' <summary>
    ''' Type is never set, so a body here reads as 0, which is no member of SolidEntityType; a body
    ''' of the host reports its body entity type.
    ''' </summary>
    Public ReadOnly Property Type As SolidEntityType Implements ISolidEntity.Type
    Public ReadOnly Property SolidFaces As SolidFaces = New SolidCollection(Of SolidFace)() Implements ISolidBody.SolidFaces
    Public ReadOnly Property SolidLoops As ISolidLoops = New SolidCollection(Of SolidLoop)() Implements ISolidBody.SolidLoops

    Public Function TagFromIdentity(entityType As SolidEntityType, identity As Integer) As Integer Implements ISolidBody.TagFromIdentity
      ' This stub resolves only the body itself, giving its tag when the identity matches and -1
      ' for any other type or identity, whereas the host's TagFromIdentity also finds the faces,
      ' edges, loops and vertices of the body.
      Return If(entityType = SolidEntityType.seBody AndAlso identity = Me.Identity, Tag, -1)
    End Function

    ''' <summary>The box of the eight corners, in the coordinates of a frame.</summary>
    Public Sub Box(matrix As IComMatrix, ByRef minimumPoint As IComPoint, ByRef maximumPoint As IComPoint) Implements ISolidBody.Box
      Dim xs = {MinimumCorner.X, MaximumCorner.X}, ys = {MinimumCorner.Y, MaximumCorner.Y}, zs = {MinimumCorner.Z, MaximumCorner.Z}
      Dim local As New List(Of Double())
      For Each x In xs
        For Each y In ys
          For Each z In zs
            Dim dx = x - matrix.P.X, dy = y - matrix.P.Y, dz = z - matrix.P.Z
            local.Add({dx * matrix.U.X + dy * matrix.U.Y + dz * matrix.U.Z, dx * matrix.V.X + dy * matrix.V.Y + dz * matrix.V.Z, dx * matrix.W.X + dy * matrix.W.Y + dz * matrix.W.Z})
          Next
        Next
      Next
      minimumPoint = New ComPointClass(local.Min(Function(p) p(0)), local.Min(Function(p) p(1)), local.Min(Function(p) p(2)))
      maximumPoint = New ComPointClass(local.Max(Function(p) p(0)), local.Max(Function(p) p(1)), local.Max(Function(p) p(2)))
    End Sub
  End Class

  ''' <summary>The solid session: finds the solid entities of the document's solids by tag.</summary>
  Partial Public Class SolidSession
    Implements ISolidSelections

    Public ReadOnly Property Entities As New Dictionary(Of Integer, SolidEntity)

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return Entities.Values.GetEnumerator()
    End Function

    Public Function GetSolidEntity(tag As Integer) As SolidEntity
      Dim entity As SolidEntity = Nothing
      If Not Entities.TryGetValue(tag, entity) Then Throw New ArgumentException("No solid entity " & tag)
      Return entity
    End Function
  End Class

End Namespace
