' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace EspritSolids

  Partial Public Interface ISolidBodies
    Inherits IEnumerable
  End Interface

  Partial Public Interface ISolidBody
    Property SolidFaces As Global.EspritSolids.SolidFaces
    Property SolidLoops As Global.EspritSolids.ISolidLoops
    Property Tag As Integer
    Function TagFromIdentity(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
  End Interface

  Partial Public Interface ISolidEdge
    Property EdgeGeometry As Object
    Property SolidBody As Global.EspritSolids.SolidBody
  End Interface

  Partial Public Interface ISolidEdges
    Inherits IEnumerable
    ReadOnly Property Count As Integer
    Default ReadOnly Property Item(index As Object) As Global.EspritSolids.SolidEdge
  End Interface

  Partial Public Interface ISolidEntity
    Property Identity As Integer
    Property Type As Object
  End Interface

  Partial Public Interface ISolidFace
    Function FaceLimits(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing, Optional arg4 As Object = Nothing) As Object
    Property SolidBody As Global.EspritSolids.SolidBody
    Function SolidLoops() As Global.EspritSolids.ISolidLoops
    Property SolidSurface As Global.EspritSolids.SolidSurface
    Property SolidVertices As Global.EspritSolids.ISolidVertices
  End Interface

  Partial Public Interface ISolidFaces
    Inherits IEnumerable
    ReadOnly Property Count As Integer
  End Interface

  Partial Public Interface ISolidFin
    Property SolidBody As Global.EspritSolids.SolidBody
  End Interface

  Partial Public Interface ISolidFins
    Inherits IEnumerable
  End Interface

  Partial Public Interface ISolidLoop
    Property AdjacentSolidFaces As Object
    Property SolidBody As Global.EspritSolids.SolidBody
    Function SolidEdges() As Global.EspritSolids.ISolidEdges
    Property SolidFace As Global.EspritSolids.SolidFace
  End Interface

  Partial Public Interface ISolidLoops
    Inherits IEnumerable
    ReadOnly Property Count As Integer
    Default ReadOnly Property Item(index As Object) As Global.EspritSolids.SolidLoop
  End Interface

  Partial Public Interface ISolidPartitions
    Inherits IEnumerable
  End Interface

  Partial Public Interface ISolids
  End Interface

  Partial Public Interface ISolidSelections
  End Interface

  Partial Public Interface ISolidSurface
    Property SolidFaces As Global.EspritSolids.SolidFaces
  End Interface

  Partial Public Interface ISolidVertex
    Property Geometry As Global.EspritTechnology.IGeometry
    Property SolidBody As Global.EspritSolids.SolidBody
    Property SolidEdges As Global.EspritSolids.ISolidEdges
  End Interface

  Partial Public Interface ISolidVertices
    Inherits IEnumerable
  End Interface

  Partial Public Class SolidBody
    Public Function Box(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property Identity As Integer
    Public Property SolidFaces As Global.EspritSolids.SolidFaces
    Public Property Tag As Integer
    Public Function TagFromIdentity(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
  End Class

  Partial Public Class SolidEdge
    Public Property EdgeGeometry As Object
    Public Property SolidFaces As Global.EspritSolids.SolidFaces
  End Class

  Partial Public Class SolidEntity
    Public Property Type As Object
  End Class

  Public Enum SolidEntityType
    seEdge = 0
    seFace = 1
    seFin = 2
    seLoop = 3
    seVertex = 4
  End Enum

  Partial Public Class SolidFace
    Public Function Box(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property Color As Integer
    Public Function FaceLimits(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing, Optional arg4 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property SameSenseAsSurface As Boolean
    Public Property SolidBody As Global.EspritSolids.SolidBody
    Public Property SolidLoops As Global.EspritSolids.ISolidLoops
    Public Property SolidSurface As Global.EspritSolids.SolidSurface
    Public Property Tag As Integer
  End Class

  Partial Public Class SolidFaces
    Inherits Global.Esprit.HostCollection
  End Class

  Partial Public Class SolidFin
  End Class

  Partial Public Class SolidLoop
    Public Property SolidEdges As Global.EspritSolids.ISolidEdges
    Public Property SolidFace As Global.EspritSolids.SolidFace
  End Class

  Partial Public Class SolidPartition
  End Class

  Partial Public Class SolidSession
    Public Function GetSolidEntity(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
  End Class

  Partial Public Class SolidSurface
    Public Function Evaluate(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing, Optional arg4 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function NormalAlong(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function PointAlong(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property SurfaceType As Object
  End Class

  Public Enum SolidSurfaceType
    geoSurfaceTypeBoundedPlane = 0
    geoSurfaceTypeCone = 1
    geoSurfaceTypeCylinder = 2
    geoSurfaceTypeSphere = 3
    geoSurfaceTypeTorus = 4
    stPlane = 5
  End Enum

  Partial Public Class SolidVertex
    Public Property SolidEdges As Global.EspritSolids.ISolidEdges
  End Class

End Namespace
