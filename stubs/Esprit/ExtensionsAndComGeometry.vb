' Plain stand-in of the host CAM program's API (not the maker's code): the .NET extension
' contract that the host finds its add-ins by (MEF Export(GetType(IExtension))), and the COM
' geometry types that its points, segments, arcs, circles and lines also are.

Namespace ESPRIT.NetApi.Extensions

  Partial Public Interface IExtension
    ReadOnly Property Publisher As String
    ReadOnly Property Url As String
  End Interface

End Namespace

Namespace Esprit

  ' A segment, an arc or a line of the document is also the COM geometry that the suite casts it
  ' to (EspritExtensions' conversions); the members are those of its COM interface (ForMeasurePlus.vb).

  Partial Public Class Segment
    Implements Global.EspritGeometry.ComSegment
  End Class

  Partial Public Class Arc
    Implements Global.EspritGeometry.ComArc
  End Class

  Partial Public Class Line
    Implements Global.EspritGeometry.ComLine
  End Class

  ''' <summary>A circle of the document is also a COM circle: its answers are those of a COM copy.</summary>
  Partial Public Class Circle
    Implements Global.EspritGeometry.ComCircle

    Private Function AsComCircle() As Global.EspritGeometry.ComCircleClass
      Return New Global.EspritGeometry.ComCircleClass() With {.CenterPoint = New Global.EspritGeometry.ComPointClass(CenterPoint.X, CenterPoint.Y, CenterPoint.Z), .Radius = Radius,
                                                              .U = New Global.EspritGeometry.ComVectorClass(Ux, Uy, Uz), .V = New Global.EspritGeometry.ComVectorClass(Vx, Vy, Vz)}
    End Function

    Private Sub SetFrom(com As Global.EspritGeometry.ComCircleClass)
      CenterPoint = New Point(com.CenterPoint.X, com.CenterPoint.Y, com.CenterPoint.Z) With {.Document = Document}
      Radius = com.Radius
      Ux = com.U.X : Uy = com.U.Y : Uz = com.U.Z : Vx = com.V.X : Vy = com.V.Y : Vz = com.V.Z
    End Sub

    Private Property ComCenterPoint As Global.EspritGeometry.ComPoint Implements Global.EspritGeometryBase.IComCircle.CenterPoint
      Get
        Return AsComCircle().CenterPoint
      End Get
      Set(value As Global.EspritGeometry.ComPoint)
        CenterPoint = New Point(value.X, value.Y, value.Z) With {.Document = Document}
      End Set
    End Property

    Private Property ComU As Global.EspritGeometry.ComVector Implements Global.EspritGeometryBase.IComCircle.U
      Get
        Return AsComCircle().U
      End Get
      Set(value As Global.EspritGeometry.ComVector)
        Ux = value.X : Uy = value.Y : Uz = value.Z
      End Set
    End Property

    Private Property ComV As Global.EspritGeometry.ComVector Implements Global.EspritGeometryBase.IComCircle.V
      Get
        Return AsComCircle().V
      End Get
      Set(value As Global.EspritGeometry.ComVector)
        Vx = value.X : Vy = value.Y : Vz = value.Z
      End Set
    End Property

    Protected Overrides Function AsComGeometry() As Global.EspritGeometry.ComBoundedGeometry
      Return AsComCircle()
    End Function

    Protected Overrides Sub SetFromComGeometry(com As Global.EspritGeometry.ComBoundedGeometry)
      SetFrom(CType(com, Global.EspritGeometry.ComCircleClass))
    End Sub
  End Class

  ''' <summary>A point of the document is also a COM point: its answers are those of a COM copy.</summary>
  Partial Public Class Point
    Implements Global.EspritGeometry.ComPoint

    Private Function AsComPoint() As Global.EspritGeometry.ComPoint
      Return New Global.EspritGeometry.ComPointClass(X, Y, Z)
    End Function

    Private ReadOnly Property ComType As Global.EspritGeometryBase.geoElementType Implements Global.EspritGeometryBase.ComGeoBase.Type
      Get
        Return Global.EspritGeometryBase.geoElementType.geoPoint
      End Get
    End Property

    Private Function ComClone() As Global.EspritGeometryBase.ComGeoBase Implements Global.EspritGeometryBase.ComGeoBase.Clone
      Return AsComPoint()
    End Function

    Private Sub ComGetXyz(ByRef x As Double, ByRef y As Double, ByRef z As Double) Implements Global.EspritGeometryBase.IComPoint.GetXyz
      x = Me.X : y = Me.Y : z = Me.Z
    End Sub

    Private Sub ComSetXyz(x As Double, y As Double, z As Double) Implements Global.EspritGeometryBase.IComPoint.SetXyz
      Me.X = x : Me.Y = y : Me.Z = z
    End Sub

    Private Function ComIsSame(point As Global.EspritGeometryBase.IComPoint) As Boolean Implements Global.EspritGeometryBase.IComPoint.IsSame
      Return AsComPoint().IsSame(point)
    End Function

    Private Function ComIsSameTolerance(point As Global.EspritGeometryBase.IComPoint, tolerance As Double) As Boolean Implements Global.EspritGeometryBase.IComPoint.IsSameTolerance
      Return AsComPoint().IsSameTolerance(point, tolerance)
    End Function

    Private Function ComLocalPoint(matrix As Global.EspritGeometryBase.IComMatrix) As Global.EspritGeometry.ComPoint Implements Global.EspritGeometryBase.IComPoint.LocalPoint
      Return AsComPoint().LocalPoint(matrix)
    End Function
  End Class

End Namespace
