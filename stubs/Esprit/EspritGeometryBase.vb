' Plain stand-in of the host CAM program's API (not the maker's code): the base types of the COM
' geometry (points, vectors, segments, arcs, ...). The classes in EspritGeometry implement them
' and compute simple answers from their stored values.

Namespace EspritGeometryBase

  Public Enum geoElementType
    geoPoint = 1
    geoVector = 2
    geoSegment = 3
    geoLine = 4
    geoCircle = 5
    geoArc = 6
    geoCurve = 7
    geoMatrix = 8
    geoEllipse = 10
    geoEllipseArc = 11
    geoComplexArc = 12
  End Enum

  Public Enum geoExtremityType
    geoStart = 0
    geoMiddle = 1
    geoEnd = 2
  End Enum

  Public Enum geoSnapType
    geoSnapStart = 0
    geoSnapMean = 1
    geoSnapEnd = 2
    geoSnapToStart = 3
    geoSnapToEnd = 4
  End Enum

  Partial Public Interface IComPoint
    ReadOnly Property X As Double
    ReadOnly Property Y As Double
    ReadOnly Property Z As Double
    Sub GetXyz(ByRef x As Double, ByRef y As Double, ByRef z As Double)
    Sub SetXyz(x As Double, y As Double, z As Double)
    Function IsSame(point As IComPoint) As Boolean
    Function IsSameTolerance(point As IComPoint, tolerance As Double) As Boolean
  End Interface

  Partial Public Interface IComVector
    ReadOnly Property X As Double
    ReadOnly Property Y As Double
    ReadOnly Property Z As Double
    Function Clone() As Global.EspritGeometry.ComVector
    Sub Normalize()
    Sub Reverse()
    Sub SetXyz(x As Double, y As Double, z As Double)
  End Interface

  Partial Public Interface IComSegment
    ReadOnly Property StartPoint As IComPoint
    ReadOnly Property EndPoint As IComPoint
  End Interface

  Partial Public Interface IComArc
    ReadOnly Property CenterPoint As IComPoint
    ReadOnly Property Radius As Double
    ReadOnly Property StartAngle As Double
    ReadOnly Property EndAngle As Double
    ReadOnly Property U As IComVector
    ReadOnly Property V As IComVector
    Function SnapPoint(snapType As geoSnapType) As Global.EspritGeometry.ComPoint
  End Interface

  Partial Public Interface IComCircle
    ReadOnly Property CenterPoint As IComPoint
    ReadOnly Property Radius As Double
    ReadOnly Property U As IComVector
    ReadOnly Property V As IComVector
  End Interface

  Partial Public Interface IComComplexArc
    ReadOnly Property CenterPoint As IComPoint
  End Interface

  Partial Public Interface IComCurve
  End Interface

  Partial Public Interface IComLine
    ReadOnly Property Point As IComPoint
    ReadOnly Property Vector As IComVector
  End Interface

  Partial Public Interface IComMatrix
    Property P As IComPoint
    ReadOnly Property U As IComVector
    ReadOnly Property V As IComVector
    ReadOnly Property W As IComVector
  End Interface

  ''' <summary>Moving and copying geometry by matrix, rotation, scale, symmetry and translation.</summary>
  Partial Public Interface IManipulation
    Function ManipulateByMatrix(matrix As IComMatrix, createCopy As Boolean) As Object
    Function Mirror(line As Object, createCopy As Boolean) As Object
    Function ProjectW(createCopy As Boolean) As Object
    Function Rotate(line As Object, angle As Double, createCopy As Boolean) As Object
    Function Scale(point As Object, factor As Double, createCopy As Boolean) As Object
    Function ScaleXYZ(point As Object, fx As Double, fy As Double, fz As Double) As Object
    Function SymmetryByLine(line As Object, createCopy As Boolean) As Object
    Function SymmetryByPoint(point As Object, createCopy As Boolean) As Object
    Function Translate(vector As Object, createCopy As Boolean) As Object
  End Interface

  ''' <summary>All COM geometry: its element type and a copy of itself.</summary>
  Partial Public MustInherit Class ComGeoBase
    Public MustOverride ReadOnly Property Type As geoElementType
    Public MustOverride Function Clone() As ComGeoBase
  End Class

  ''' <summary>Geometry with ends: length, points along it, snap points and tangents.</summary>
  Partial Public MustInherit Class ComGeoBounded
    Inherits ComGeoBase

    Public MustOverride ReadOnly Property Length As Double

    ''' <summary>The point at a parameter from 0 (start) to 1 (end).</summary>
    Public MustOverride Function PointAlong(Optional parameter As Double = 0.5) As Global.EspritGeometry.ComPoint

    ''' <summary>The unit tangent at a parameter from 0 (start) to 1 (end).</summary>
    Public MustOverride Function TangentAlong(parameter As Double) As Global.EspritGeometry.ComVector

    Public Function ExtremityPoint(extremity As geoExtremityType) As Global.EspritGeometry.ComPoint
      Return PointAlong(CInt(extremity) / 2)
    End Function

    Public Function ExtremityTangent(extremity As geoExtremityType) As Global.EspritGeometry.ComVector
      Return TangentAlong(CInt(extremity) / 2)
    End Function

    Public Function SnapPoint(Optional snapType As geoSnapType = geoSnapType.geoSnapMean) As Global.EspritGeometry.ComPoint
      Select Case snapType
        Case geoSnapType.geoSnapStart, geoSnapType.geoSnapToStart
          Return PointAlong(0)
        Case geoSnapType.geoSnapEnd, geoSnapType.geoSnapToEnd
          Return PointAlong(1)
        Case Else
          Return PointAlong(0.5)
      End Select
    End Function

    Public Function SnapTangent(snapType As geoSnapType) As Global.EspritGeometry.ComVector
      Select Case snapType
        Case geoSnapType.geoSnapStart, geoSnapType.geoSnapToStart
          Return TangentAlong(0)
        Case geoSnapType.geoSnapEnd, geoSnapType.geoSnapToEnd
          Return TangentAlong(1)
        Case Else
          Return TangentAlong(0.5)
      End Select
    End Function

    ''' <summary>The length from the start to the point of the element nearest to a point.</summary>
    Public Function LengthAlong(point As IComPoint) As Double
      Return ParameterOf(point) * Length
    End Function

    ''' <summary>True when a point lies on the element within a tolerance.</summary>
    Public Function IsPointOn(point As IComPoint, tolerance As Double, Optional ByRef parameter As Double = 0, Optional extended As Boolean = False) As Boolean
      parameter = ParameterOf(point)
      Return PointAlong(parameter).IsSameTolerance(point, tolerance)
    End Function

    ''' <summary>Bounds the element to its part between two parameters (needs the kernel for curves).</summary>
    Public Overridable Sub Limit(startParameter As Double, endParameter As Double)
    End Sub

    ''' <summary>The corners of the box around the element, from sample points along it.</summary>
    Public Sub Box(ByRef minimumPoint As Global.EspritGeometry.ComPoint, ByRef maximumPoint As Global.EspritGeometry.ComPoint)
      Dim points = Enumerable.Range(0, 33).Select(Function(i) PointAlong(i / 32)).ToList()
      minimumPoint = New Global.EspritGeometry.ComPointClass(points.Min(Function(p) p.X), points.Min(Function(p) p.Y), points.Min(Function(p) p.Z))
      maximumPoint = New Global.EspritGeometry.ComPointClass(points.Max(Function(p) p.X), points.Max(Function(p) p.Y), points.Max(Function(p) p.Z))
    End Sub

    ''' <summary>The parameter of the nearest of 257 sample points along the element.</summary>
    Protected Overridable Function ParameterOf(point As IComPoint) As Double
      Dim best As Double, bestDistance = Double.MaxValue
      For i = 0 To 256
        Dim p = PointAlong(i / 256)
        Dim d = (p.X - point.X) ^ 2 + (p.Y - point.Y) ^ 2 + (p.Z - point.Z) ^ 2
        If d < bestDistance Then bestDistance = d : best = i / 256
      Next
      Return best
    End Function
  End Class

  ''' <summary>Bounded geometry that has an unbounded form (a segment's line, an arc's circle).</summary>
  Partial Public MustInherit Class ComGeoBoundUnbound
    Inherits ComGeoBounded

    Public MustOverride Function Unbound() As ComGeoBase
  End Class

End Namespace
