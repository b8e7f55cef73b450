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
  ' to (006's conversions); the members are those of its COM interface (Part017.vb).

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

    Private Property ComRadius As Double Implements Global.EspritGeometryBase.IComCircle.Radius
      Get
        Return Radius
      End Get
      Set(value As Double)
        Radius = value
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

    Private ReadOnly Property ComType As Global.EspritGeometryBase.geoElementType Implements Global.EspritGeometryBase.ComGeoBase.Type
      Get
        Return Global.EspritGeometryBase.geoElementType.geoCircle
      End Get
    End Property

    Private Function ComClone() As Global.EspritGeometryBase.ComGeoBase Implements Global.EspritGeometryBase.ComGeoBase.Clone
      Return AsComCircle()
    End Function

    Private ReadOnly Property ComLength As Double Implements Global.EspritGeometryBase.ComGeoBounded.Length
      Get
        Return AsComCircle().Length
      End Get
    End Property

    Private Function ComPointAlong(Optional lengthAlong As Double = 0) As Global.EspritGeometry.ComPoint Implements Global.EspritGeometryBase.ComGeoBounded.PointAlong
      Return AsComCircle().PointAlong(lengthAlong)
    End Function

    Private Function ComLengthAlong(point As Global.EspritGeometryBase.IComPoint) As Double Implements Global.EspritGeometryBase.ComGeoBounded.LengthAlong
      Return AsComCircle().LengthAlong(point)
    End Function

    Private Function ComTangentAlong(lengthAlong As Double) As Global.EspritGeometry.ComVector Implements Global.EspritGeometryBase.ComGeoBounded.TangentAlong
      Return AsComCircle().TangentAlong(lengthAlong)
    End Function

    Private Function ComExtremityPoint(extremity As Global.EspritGeometryBase.geoExtremityType) As Global.EspritGeometry.ComPoint Implements Global.EspritGeometryBase.ComGeoBounded.ExtremityPoint
      Return AsComCircle().ExtremityPoint(extremity)
    End Function

    Private Function ComExtremityTangent(extremity As Global.EspritGeometryBase.geoExtremityType) As Global.EspritGeometry.ComVector Implements Global.EspritGeometryBase.ComGeoBounded.ExtremityTangent
      Return AsComCircle().ExtremityTangent(extremity)
    End Function

    Private Function ComSnapPoint(Optional snapType As Global.EspritGeometryBase.geoSnapType = Global.EspritGeometryBase.geoSnapType.geoSnapMean) As Global.EspritGeometry.ComPoint Implements Global.EspritGeometryBase.ComGeoBounded.SnapPoint
      Return AsComCircle().SnapPoint(snapType)
    End Function

    Private Function ComSnapTangent(snapType As Global.EspritGeometryBase.geoSnapType) As Global.EspritGeometry.ComVector Implements Global.EspritGeometryBase.ComGeoBounded.SnapTangent
      Return AsComCircle().SnapTangent(snapType)
    End Function

    Private Function ComIsPointOn(point As Global.EspritGeometryBase.IComPoint, tolerance As Double, Optional lengthTolerance As Double = 0, Optional ByRef returnPointOn As Global.EspritGeometryBase.IComPoint = Nothing) As Boolean Implements Global.EspritGeometryBase.ComGeoBounded.IsPointOn
      Return AsComCircle().IsPointOn(point, tolerance, lengthTolerance, returnPointOn)
    End Function

    Private Sub ComLimit(point As Global.EspritGeometryBase.IComPoint, extremity As Global.EspritGeometryBase.geoExtremityType) Implements Global.EspritGeometryBase.ComGeoBounded.Limit
      Dim com = AsComCircle()
      com.Limit(point, extremity)
      SetFrom(com)
    End Sub

    Private Sub ComReverse() Implements Global.EspritGeometryBase.ComGeoBounded.Reverse
      Dim com = AsComCircle()
      com.Reverse()
      SetFrom(com)
    End Sub

    Private Sub ComBox(ByRef minimumPoint As Global.EspritGeometryBase.IComPoint, ByRef maximumPoint As Global.EspritGeometryBase.IComPoint) Implements Global.EspritGeometryBase.ComGeoBounded.Box
      AsComCircle().Box(minimumPoint, maximumPoint)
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
