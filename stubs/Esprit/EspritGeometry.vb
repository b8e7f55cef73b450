' Plain stand-in of the host CAM program's API (not the maker's code): COM geometry kept in
' memory. Each interface Xxx is created through its class XxxClass. Lengths, points along,
' snap points and moves (matrix, translation, rotation, scale, symmetry) are computed from the
' stored values.

Imports System.Runtime.InteropServices
Imports EspritGeometryBase

Namespace EspritGeometry

  <ComImport, Guid("5B1C2A10-0001-4C6E-9E10-5A17AD000001"), CoClass(GetType(ComPointClass))>
  Partial Public Interface ComPoint
    Inherits IComPoint
  End Interface

  <ComImport, Guid("5B1C2A10-0002-4C6E-9E10-5A17AD000002"), CoClass(GetType(ComVectorClass))>
  Partial Public Interface ComVector
    Inherits IComVector
  End Interface

  <ComImport, Guid("5B1C2A10-0003-4C6E-9E10-5A17AD000003"), CoClass(GetType(ComSegmentClass))>
  Partial Public Interface ComSegment
    Inherits IComSegment
  End Interface

  <ComImport, Guid("5B1C2A10-0004-4C6E-9E10-5A17AD000004"), CoClass(GetType(ComArcClass))>
  Partial Public Interface ComArc
    Inherits IComArc
  End Interface

  <ComImport, Guid("5B1C2A10-0005-4C6E-9E10-5A17AD000005"), CoClass(GetType(ComCircleClass))>
  Partial Public Interface ComCircle
    Inherits IComCircle
  End Interface

  <ComImport, Guid("5B1C2A10-0006-4C6E-9E10-5A17AD000006"), CoClass(GetType(ComLineClass))>
  Partial Public Interface ComLine
    Inherits IComLine
  End Interface

  <ComImport, Guid("5B1C2A10-0007-4C6E-9E10-5A17AD000007"), CoClass(GetType(ComMatrixClass))>
  Partial Public Interface ComMatrix
    Inherits IComMatrix
  End Interface

  <ComImport, Guid("5B1C2A10-0008-4C6E-9E10-5A17AD000008"), CoClass(GetType(ComEllipseClass))>
  Partial Public Interface ComEllipse
    Inherits IComComplexArc
  End Interface

  <ComImport, Guid("5B1C2A10-0009-4C6E-9E10-5A17AD000009"), CoClass(GetType(ComEllipseArcClass))>
  Partial Public Interface ComEllipseArc
    Inherits ComEllipse
  End Interface

  <ComImport, Guid("5B1C2A10-000A-4C6E-9E10-5A17AD00000A"), CoClass(GetType(ComComplexArcClass))>
  Partial Public Interface ComComplexArc
    Inherits ComEllipse
  End Interface

  <ComImport, Guid("5B1C2A10-000B-4C6E-9E10-5A17AD00000B"), CoClass(GetType(ComCurveClass))>
  Partial Public Interface ComCurve
    Inherits IComCurve
  End Interface

  ''' <summary>
  ''' What the geometry classes share (a stand-in helper): moves are made by mapping every point
  ''' and direction the object holds.
  ''' </summary>
  Public MustInherit Class ComGeometry
    Implements ComGeoBase, IManipulation

    Public MustOverride ReadOnly Property Type As geoElementType Implements ComGeoBase.Type

    Public Function Clone() As ComGeoBase Implements ComGeoBase.Clone
      Dim copy = CType(MemberwiseClone(), ComGeometry)
      copy.CopyParts()
      Return copy
    End Function

    ''' <summary>Replaces the points and vectors held by copies of them (after MemberwiseClone).</summary>
    Protected MustOverride Sub CopyParts()

    ''' <summary>Maps every point and direction the object holds.</summary>
    Protected MustOverride Sub Map(mapPoint As Func(Of IComPoint, ComPoint), mapVector As Func(Of IComVector, ComVector))

    ''' <summary>Multiplies the lengths (radii) the object holds.</summary>
    Protected Overridable Sub ScaleLengths(factor As Double)
    End Sub

    Private Function Moved(createCopy As Boolean, mapPoint As Func(Of IComPoint, ComPoint), mapVector As Func(Of IComVector, ComVector)) As Object
      Dim target As ComGeometry = If(createCopy, CType(Clone(), ComGeometry), Me)
      target.Map(mapPoint, mapVector)
      Return target
    End Function

    Friend Shared Function NewPoint(x As Double, y As Double, z As Double) As ComPoint
      Return New ComPointClass(x, y, z)
    End Function

    Friend Shared Function NewVector(x As Double, y As Double, z As Double) As ComVector
      Return New ComVectorClass(x, y, z)
    End Function

    Public Function ManipulateByMatrix(matrix As IComMatrix, createCopy As Boolean) As Object Implements IManipulation.ManipulateByMatrix
      Return Moved(createCopy,
                   Function(p) NewPoint(matrix.P.X + p.X * matrix.U.X + p.Y * matrix.V.X + p.Z * matrix.W.X,
                                        matrix.P.Y + p.X * matrix.U.Y + p.Y * matrix.V.Y + p.Z * matrix.W.Y,
                                        matrix.P.Z + p.X * matrix.U.Z + p.Y * matrix.V.Z + p.Z * matrix.W.Z),
                   Function(v) NewVector(v.X * matrix.U.X + v.Y * matrix.V.X + v.Z * matrix.W.X,
                                         v.X * matrix.U.Y + v.Y * matrix.V.Y + v.Z * matrix.W.Y,
                                         v.X * matrix.U.Z + v.Y * matrix.V.Z + v.Z * matrix.W.Z))
    End Function

    Public Function Translate(vector As Object, createCopy As Boolean) As Object Implements IManipulation.Translate
      Dim t = CType(vector, IComVector)
      Return Moved(createCopy, Function(p) NewPoint(p.X + t.X, p.Y + t.Y, p.Z + t.Z), Function(v) NewVector(v.X, v.Y, v.Z))
    End Function

    ''' <summary>A copy flattened along the W axis of a frame onto its U, V plane.</summary>
    Public Function ProjectW(matrix As IComMatrix) As Object Implements IManipulation.ProjectW
      Dim w = Unit(matrix.W)
      Return Moved(True,
                   Function(p)
                     Dim h = (p.X - matrix.P.X) * w(0) + (p.Y - matrix.P.Y) * w(1) + (p.Z - matrix.P.Z) * w(2)
                     Return NewPoint(p.X - h * w(0), p.Y - h * w(1), p.Z - h * w(2))
                   End Function,
                   Function(v) NewVector(v.X, v.Y, v.Z))
    End Function

    ''' <summary>Turns by an angle (radians, right-handed) about a line.</summary>
    Public Function Rotate(line As Object, angle As Double, createCopy As Boolean) As Object Implements IManipulation.Rotate
      Dim axis = CType(line, IComLine)
      Dim k = Unit(axis.Vector), c = Math.Cos(angle), s = Math.Sin(angle)
      Dim turn As Func(Of Double, Double, Double, Double()) =
        Function(x, y, z)
          Dim d = k(0) * x + k(1) * y + k(2) * z
          Return {x * c + (k(1) * z - k(2) * y) * s + k(0) * d * (1 - c),
                  y * c + (k(2) * x - k(0) * z) * s + k(1) * d * (1 - c),
                  z * c + (k(0) * y - k(1) * x) * s + k(2) * d * (1 - c)}
        End Function
      Dim o = axis.Point
      Return Moved(createCopy,
                   Function(p)
                     Dim r = turn(p.X - o.X, p.Y - o.Y, p.Z - o.Z)
                     Return NewPoint(o.X + r(0), o.Y + r(1), o.Z + r(2))
                   End Function,
                   Function(v)
                     Dim r = turn(v.X, v.Y, v.Z)
                     Return NewVector(r(0), r(1), r(2))
                   End Function)
    End Function

    Public Function Scale(point As Object, factor As Double, createCopy As Boolean) As Object Implements IManipulation.Scale
      Dim c = CType(point, IComPoint)
      Dim target = CType(Moved(createCopy, Function(p) NewPoint(c.X + (p.X - c.X) * factor, c.Y + (p.Y - c.Y) * factor, c.Z + (p.Z - c.Z) * factor),
                               Function(v) NewVector(v.X, v.Y, v.Z)), ComGeometry)
      target.ScaleLengths(factor)
      Return target
    End Function

    ''' <summary>Scales each axis by its own factor about a point (points only; radii stay).</summary>
    Public Function ScaleXYZ(point As Object, fx As Double, fy As Double, fz As Double) As Object Implements IManipulation.ScaleXYZ
      Dim c = CType(point, IComPoint)
      Return Moved(False, Function(p) NewPoint(c.X + (p.X - c.X) * fx, c.Y + (p.Y - c.Y) * fy, c.Z + (p.Z - c.Z) * fz), Function(v) NewVector(v.X, v.Y, v.Z))
    End Function

    Public Function SymmetryByPoint(point As Object, createCopy As Boolean) As Object Implements IManipulation.SymmetryByPoint
      Dim c = CType(point, IComPoint)
      Return Moved(createCopy, Function(p) NewPoint(2 * c.X - p.X, 2 * c.Y - p.Y, 2 * c.Z - p.Z), Function(v) NewVector(-v.X, -v.Y, -v.Z))
    End Function

    ''' <summary>The half-turn about a line.</summary>
    Public Function SymmetryByLine(line As Object, createCopy As Boolean) As Object Implements IManipulation.SymmetryByLine
      Return Rotate(line, Math.PI, createCopy)
    End Function

    ''' <summary>Mirrors in a plane given as a matrix (its U, V plane), or about a line.</summary>
    Public Function Mirror(line As Object, createCopy As Boolean) As Object Implements IManipulation.Mirror
      Dim plane = TryCast(line, IComMatrix)
      If plane Is Nothing Then Return SymmetryByLine(line, createCopy)
      Dim w = Unit(plane.W)
      Return Moved(createCopy,
                   Function(p)
                     Dim h = (p.X - plane.P.X) * w(0) + (p.Y - plane.P.Y) * w(1) + (p.Z - plane.P.Z) * w(2)
                     Return NewPoint(p.X - 2 * h * w(0), p.Y - 2 * h * w(1), p.Z - 2 * h * w(2))
                   End Function,
                   Function(v)
                     Dim h = v.X * w(0) + v.Y * w(1) + v.Z * w(2)
                     Return NewVector(v.X - 2 * h * w(0), v.Y - 2 * h * w(1), v.Z - 2 * h * w(2))
                   End Function)
    End Function

    Friend Shared Function Unit(v As IComVector) As Double()
      Dim length = Math.Sqrt(v.X * v.X + v.Y * v.Y + v.Z * v.Z)
      If length = 0 Then Return {0, 0, 0}
      Return {v.X / length, v.Y / length, v.Z / length}
    End Function
  End Class

  Partial Public Class ComPointClass
    Inherits ComGeometry
    Implements ComPoint

    Public Sub New()
    End Sub

    Public Sub New(x As Double, y As Double, z As Double)
      SetXyz(x, y, z)
    End Sub

    Public Property X As Double Implements IComPoint.X
    Public Property Y As Double Implements IComPoint.Y
    Public Property Z As Double Implements IComPoint.Z

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoPoint
      End Get
    End Property

    Protected Overrides Sub CopyParts()
    End Sub

    Protected Overrides Sub Map(mapPoint As Func(Of IComPoint, ComPoint), mapVector As Func(Of IComVector, ComVector))
      Dim moved = mapPoint(Me)
      SetXyz(moved.X, moved.Y, moved.Z)
    End Sub

    Public Sub GetXyz(ByRef x As Double, ByRef y As Double, ByRef z As Double) Implements IComPoint.GetXyz
      x = Me.X : y = Me.Y : z = Me.Z
    End Sub

    Public Sub SetXyz(x As Double, y As Double, z As Double) Implements IComPoint.SetXyz
      Me.X = x : Me.Y = y : Me.Z = z
    End Sub

    Public Function IsSame(point As IComPoint) As Boolean Implements IComPoint.IsSame
      Return IsSameTolerance(point, 0.000001)
    End Function

    Public Function IsSameTolerance(point As IComPoint, tolerance As Double) As Boolean Implements IComPoint.IsSameTolerance
      Return point IsNot Nothing AndAlso Math.Sqrt((X - point.X) ^ 2 + (Y - point.Y) ^ 2 + (Z - point.Z) ^ 2) <= tolerance
    End Function
  End Class

  Partial Public Class ComVectorClass
    Inherits ComGeometry
    Implements ComVector

    Public Sub New()
    End Sub

    Public Sub New(x As Double, y As Double, z As Double)
      SetXyz(x, y, z)
    End Sub

    Public Property X As Double Implements IComVector.X
    Public Property Y As Double Implements IComVector.Y
    Public Property Z As Double Implements IComVector.Z

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoVector
      End Get
    End Property

    Protected Overrides Sub CopyParts()
    End Sub

    Protected Overrides Sub Map(mapPoint As Func(Of IComPoint, ComPoint), mapVector As Func(Of IComVector, ComVector))
      Dim moved = mapVector(Me)
      SetXyz(moved.X, moved.Y, moved.Z)
    End Sub

    Public Sub SetXyz(x As Double, y As Double, z As Double) Implements IComVector.SetXyz
      Me.X = x : Me.Y = y : Me.Z = z
    End Sub

    Public Sub Normalize() Implements IComVector.Normalize
      Dim u = Unit(Me)
      SetXyz(u(0), u(1), u(2))
    End Sub

    Public Sub Reverse() Implements IComVector.Reverse
      SetXyz(-X, -Y, -Z)
    End Sub

    Public Function IsSame(vector As IComVector) As Boolean Implements IComVector.IsSame
      Return IsSameTolerance(vector, 0.000001)
    End Function

    Public Function IsSameTolerance(vector As IComVector, tolerance As Double) As Boolean Implements IComVector.IsSameTolerance
      Return vector IsNot Nothing AndAlso Math.Sqrt((X - vector.X) ^ 2 + (Y - vector.Y) ^ 2 + (Z - vector.Z) ^ 2) <= tolerance
    End Function
  End Class

  ''' <summary>
  ''' Bounded geometry (a stand-in helper): points along it come from PointAt (0 at the start, 1
  ''' at the end); lengths from 64 chords unless a class knows its length.
  ''' </summary>
  Partial Public MustInherit Class ComBoundedGeometry
    Inherits ComGeometry
    Implements ComGeoBounded

    ''' <summary>The point at a fraction (0 to 1) of the way along.</summary>
    Protected MustOverride Function PointAt(fraction As Double) As ComPoint

    Public Overridable ReadOnly Property Length As Double Implements ComGeoBounded.Length
      Get
        ' The sum of 64 chords is a little shorter than the true length of a curved element, while
        ' the host's kernel measures along the curve itself.
        Dim total As Double, previous = PointAt(0)
        For i = 1 To 64
          Dim p = PointAt(i / 64)
          total += Distance(p, previous)
          previous = p
        Next
        Return total
      End Get
    End Property

    Protected Shared Function Distance(a As IComPoint, b As IComPoint) As Double
      Return Math.Sqrt((a.X - b.X) ^ 2 + (a.Y - b.Y) ^ 2 + (a.Z - b.Z) ^ 2)
    End Function

    Private Function Fraction(lengthAlong As Double) As Double
      Dim total = Length
      Return If(total = 0, 0, Math.Min(Math.Max(lengthAlong / total, 0), 1))
    End Function

    Public Function PointAlong(Optional lengthAlong As Double = 0) As ComPoint Implements ComGeoBounded.PointAlong
      Return PointAt(Fraction(lengthAlong))
    End Function

    ''' <summary>The length from the start to the point of the element nearest to a point.</summary>
    Public Function LengthAlong(point As IComPoint) As Double Implements ComGeoBounded.LengthAlong
      Return NearestFraction(point) * Length
    End Function

    ''' <summary>
    ''' The fraction of the point of the element nearest to a point: the nearest of 1025 samples,
    ''' then the span between its neighbours narrowed down to the nearest point itself.
    ''' </summary>
    Protected Overridable Function NearestFraction(point As IComPoint) As Double
      Dim best As Double, bestDistance = Double.MaxValue
      For i = 0 To 1024
        Dim d = Distance(PointAt(i / 1024), point)
        If d < bestDistance Then bestDistance = d : best = i / 1024
      Next
      Dim low = Math.Max(best - 1 / 1024, 0), high = Math.Min(best + 1 / 1024, 1)
      For i = 1 To 80
        Dim a = (2 * low + high) / 3, b = (low + 2 * high) / 3
        If Distance(PointAt(a), point) <= Distance(PointAt(b), point) Then high = b Else low = a
      Next
      Return (low + high) / 2
    End Function

    Private Function TangentAt(fraction As Double) As ComVector
      Dim a = PointAt(Math.Max(fraction - 0.0001, 0)), b = PointAt(Math.Min(fraction + 0.0001, 1))
      Dim v = NewVector(b.X - a.X, b.Y - a.Y, b.Z - a.Z)
      v.Normalize()
      Return v
    End Function

    Public Function ExtremityPoint(extremity As geoExtremityType) As ComPoint Implements ComGeoBounded.ExtremityPoint
      Return PointAt(CInt(extremity) / 2)
    End Function

    Public Function ExtremityTangent(extremity As geoExtremityType) As ComVector Implements ComGeoBounded.ExtremityTangent
      Return TangentAt(CInt(extremity) / 2)
    End Function

    Private Shared Function SnapFraction(snapType As geoSnapType) As Double
      Select Case snapType
        Case geoSnapType.geoSnapStart, geoSnapType.geoSnapToStart
          Return 0
        Case geoSnapType.geoSnapEnd, geoSnapType.geoSnapToEnd
          Return 1
        Case Else
          Return 0.5
      End Select
    End Function

    Public Function SnapPoint(Optional snapType As geoSnapType = geoSnapType.geoSnapMean) As ComPoint Implements ComGeoBounded.SnapPoint
      Return PointAt(SnapFraction(snapType))
    End Function

    Public Function SnapTangent(snapType As geoSnapType) As ComVector Implements ComGeoBounded.SnapTangent
      Return TangentAt(SnapFraction(snapType))
    End Function

    Public Function IsPointOn(point As IComPoint, tolerance As Double, Optional lengthTolerance As Double = 0, Optional ByRef returnPointOn As IComPoint = Nothing) As Boolean Implements ComGeoBounded.IsPointOn
      returnPointOn = PointAt(NearestFraction(point))
      Return Distance(returnPointOn, point) <= tolerance
    End Function

    ''' <summary>
    ''' Moves one end (start or end) to a point on the element. Only segments and arcs are cut here;
    ''' other elements need the geometry kernel and stay whole.
    ''' </summary>
    Public Overridable Sub Limit(point As IComPoint, extremity As geoExtremityType) Implements ComGeoBounded.Limit
    End Sub

    ''' <summary>Runs the element the other way.</summary>
    Public MustOverride Sub Reverse() Implements ComGeoBounded.Reverse

    ''' <summary>The corners of the box around 65 points along the element.</summary>
    Public Sub Box(ByRef minimumPoint As IComPoint, ByRef maximumPoint As IComPoint) Implements ComGeoBounded.Box
      ' Sampling only 65 points can miss an extreme that falls between two samples, so this box
      ' may be slightly smaller than the element, whereas the host gives the box around the whole
      ' element.
      Dim points = Enumerable.Range(0, 65).Select(Function(i) PointAt(i / 64)).ToList()
      minimumPoint = NewPoint(points.Min(Function(p) p.X), points.Min(Function(p) p.Y), points.Min(Function(p) p.Z))
      maximumPoint = NewPoint(points.Max(Function(p) p.X), points.Max(Function(p) p.Y), points.Max(Function(p) p.Z))
    End Sub
  End Class

  Partial Public Class ComSegmentClass
    Inherits ComBoundedGeometry
    Implements ComSegment

    Public Property StartPoint As ComPoint = New ComPointClass() Implements IComSegment.StartPoint
    Public Property EndPoint As ComPoint = New ComPointClass() Implements IComSegment.EndPoint

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoSegment
      End Get
    End Property

    Protected Overrides Sub CopyParts()
      StartPoint = NewPoint(StartPoint.X, StartPoint.Y, StartPoint.Z)
      EndPoint = NewPoint(EndPoint.X, EndPoint.Y, EndPoint.Z)
    End Sub

    Protected Overrides Sub Map(mapPoint As Func(Of IComPoint, ComPoint), mapVector As Func(Of IComVector, ComVector))
      StartPoint = mapPoint(StartPoint)
      EndPoint = mapPoint(EndPoint)
    End Sub

    Public Overrides ReadOnly Property Length As Double
      Get
        Return Distance(StartPoint, EndPoint)
      End Get
    End Property

    Protected Overrides Function PointAt(fraction As Double) As ComPoint
      Return NewPoint(StartPoint.X + (EndPoint.X - StartPoint.X) * fraction,
                      StartPoint.Y + (EndPoint.Y - StartPoint.Y) * fraction,
                      StartPoint.Z + (EndPoint.Z - StartPoint.Z) * fraction)
    End Function

    Public Function Unbound() As ComGeoBase Implements ComGeoBoundUnbound.Unbound
      Return New ComLineClass() With {.Point = NewPoint(StartPoint.X, StartPoint.Y, StartPoint.Z),
                                      .Vector = NewVector(EndPoint.X - StartPoint.X, EndPoint.Y - StartPoint.Y, EndPoint.Z - StartPoint.Z)}
    End Function

    Public Overrides Sub Reverse()
      Dim s = StartPoint
      StartPoint = EndPoint
      EndPoint = s
    End Sub

    ''' <summary>The foot of the point on the segment (its projection, kept between the ends).</summary>
    Protected Overrides Function NearestFraction(point As IComPoint) As Double
      Dim dx = EndPoint.X - StartPoint.X, dy = EndPoint.Y - StartPoint.Y, dz = EndPoint.Z - StartPoint.Z
      Dim squared = dx * dx + dy * dy + dz * dz
      If squared = 0 Then Return 0
      Return Math.Min(Math.Max(((point.X - StartPoint.X) * dx + (point.Y - StartPoint.Y) * dy + (point.Z - StartPoint.Z) * dz) / squared, 0), 1)
    End Function

    Public Overrides Sub Limit(point As IComPoint, extremity As geoExtremityType)
      If extremity = geoExtremityType.geoStart Then StartPoint = NewPoint(point.X, point.Y, point.Z)
      If extremity = geoExtremityType.geoEnd Then EndPoint = NewPoint(point.X, point.Y, point.Z)
    End Sub
  End Class

  ''' <summary>An arc in the plane of its U, V axes; angles in radians, counter-clockwise.</summary>
  Partial Public Class ComArcClass
    Inherits ComBoundedGeometry
    Implements ComArc

    Public Property CenterPoint As ComPoint = New ComPointClass() Implements IComArc.CenterPoint
    Public Property Radius As Double Implements IComArc.Radius
    Public Property StartAngle As Double Implements IComArc.StartAngle
    Public Property EndAngle As Double Implements IComArc.EndAngle
    Public Property U As ComVector = New ComVectorClass(1, 0, 0) Implements IComArc.U
    Public Property V As ComVector = New ComVectorClass(0, 1, 0) Implements IComArc.V

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoArc
      End Get
    End Property

    Protected Overrides Sub CopyParts()
      CenterPoint = NewPoint(CenterPoint.X, CenterPoint.Y, CenterPoint.Z)
      U = NewVector(U.X, U.Y, U.Z)
      V = NewVector(V.X, V.Y, V.Z)
    End Sub

    Protected Overrides Sub Map(mapPoint As Func(Of IComPoint, ComPoint), mapVector As Func(Of IComVector, ComVector))
      CenterPoint = mapPoint(CenterPoint)
      U = mapVector(U)
      V = mapVector(V)
    End Sub

    Protected Overrides Sub ScaleLengths(factor As Double)
      Radius *= factor
    End Sub

    Private ReadOnly Property Sweep As Double
      Get
        Dim s = EndAngle - StartAngle
        While s <= 0
          s += 2 * Math.PI
        End While
        Return s
      End Get
    End Property

    Public Overrides ReadOnly Property Length As Double
      Get
        Return Radius * Sweep
      End Get
    End Property

    Protected Overrides Function PointAt(fraction As Double) As ComPoint
      Dim a = StartAngle + Sweep * fraction
      Dim c = Math.Cos(a) * Radius, s = Math.Sin(a) * Radius
      Return NewPoint(CenterPoint.X + c * U.X + s * V.X, CenterPoint.Y + c * U.Y + s * V.Y, CenterPoint.Z + c * U.Z + s * V.Z)
    End Function

    ''' <summary>The same arc run clockwise: V turned round and the angles negated and swapped.</summary>
    Public Overrides Sub Reverse()
      V = NewVector(-V.X, -V.Y, -V.Z)
      Dim s = StartAngle
      StartAngle = -EndAngle
      EndAngle = -s
    End Sub

    ''' <summary>Moves the start or end angle to the point's angle in the U, V axes (taken at or after the start).</summary>
    Public Overrides Sub Limit(point As IComPoint, extremity As geoExtremityType)
      Dim dx = point.X - CenterPoint.X, dy = point.Y - CenterPoint.Y, dz = point.Z - CenterPoint.Z
      Dim a = Math.Atan2(dx * V.X + dy * V.Y + dz * V.Z, dx * U.X + dy * U.Y + dz * U.Z) - StartAngle
      a = StartAngle + a - 2 * Math.PI * Math.Floor(a / (2 * Math.PI))
      If extremity = geoExtremityType.geoStart Then StartAngle = a
      If extremity = geoExtremityType.geoEnd Then EndAngle = a
    End Sub

    Public Function Unbound() As ComGeoBase Implements ComGeoBoundUnbound.Unbound
      Return New ComCircleClass() With {.CenterPoint = NewPoint(CenterPoint.X, CenterPoint.Y, CenterPoint.Z), .Radius = Radius,
                                        .U = NewVector(U.X, U.Y, U.Z), .V = NewVector(V.X, V.Y, V.Z)}
    End Function
  End Class

  Partial Public Class ComCircleClass
    Inherits ComBoundedGeometry
    Implements ComCircle

    Public Property CenterPoint As ComPoint = New ComPointClass() Implements IComCircle.CenterPoint
    Public Property Radius As Double Implements IComCircle.Radius
    Public Property U As ComVector = New ComVectorClass(1, 0, 0) Implements IComCircle.U
    Public Property V As ComVector = New ComVectorClass(0, 1, 0) Implements IComCircle.V

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoCircle
      End Get
    End Property

    Protected Overrides Sub CopyParts()
      CenterPoint = NewPoint(CenterPoint.X, CenterPoint.Y, CenterPoint.Z)
      U = NewVector(U.X, U.Y, U.Z)
      V = NewVector(V.X, V.Y, V.Z)
    End Sub

    Protected Overrides Sub Map(mapPoint As Func(Of IComPoint, ComPoint), mapVector As Func(Of IComVector, ComVector))
      CenterPoint = mapPoint(CenterPoint)
      U = mapVector(U)
      V = mapVector(V)
    End Sub

    Protected Overrides Sub ScaleLengths(factor As Double)
      Radius *= factor
    End Sub

    Public Overrides ReadOnly Property Length As Double
      Get
        Return 2 * Math.PI * Radius
      End Get
    End Property

    Public Overrides Sub Reverse()
      V = NewVector(-V.X, -V.Y, -V.Z)
    End Sub

    Protected Overrides Function PointAt(fraction As Double) As ComPoint
      Dim a = 2 * Math.PI * fraction
      Dim c = Math.Cos(a) * Radius, s = Math.Sin(a) * Radius
      Return NewPoint(CenterPoint.X + c * U.X + s * V.X, CenterPoint.Y + c * U.Y + s * V.Y, CenterPoint.Z + c * U.Z + s * V.Z)
    End Function
  End Class

  ''' <summary>An ellipse arc in the plane of U, V (U along the major radius) rising by DeltaZ.</summary>
  Partial Public Class ComEllipseClass
    Inherits ComBoundedGeometry
    Implements ComEllipse

    Public Property CenterPoint As ComPoint = New ComPointClass() Implements IComComplexArc.CenterPoint
    Public Property MajorRadius As Double Implements IComComplexArc.MajorRadius
    Public Property MinorRadius As Double Implements IComComplexArc.MinorRadius
    Public Property StartParameter As Double Implements IComComplexArc.StartParameter
    Public Property EndParameter As Double = 2 * Math.PI Implements IComComplexArc.EndParameter
    Public Property DeltaZ As Double Implements IComComplexArc.DeltaZ
    Public Property U As ComVector = New ComVectorClass(1, 0, 0) Implements IComComplexArc.U
    Public Property V As ComVector = New ComVectorClass(0, 1, 0) Implements IComComplexArc.V

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoEllipse
      End Get
    End Property

    Protected Overrides Sub CopyParts()
      CenterPoint = NewPoint(CenterPoint.X, CenterPoint.Y, CenterPoint.Z)
      U = NewVector(U.X, U.Y, U.Z)
      V = NewVector(V.X, V.Y, V.Z)
    End Sub

    Protected Overrides Sub Map(mapPoint As Func(Of IComPoint, ComPoint), mapVector As Func(Of IComVector, ComVector))
      CenterPoint = mapPoint(CenterPoint)
      U = mapVector(U)
      V = mapVector(V)
    End Sub

    Public Overrides Sub Reverse()
      V = NewVector(-V.X, -V.Y, -V.Z)
      Dim s = StartParameter
      StartParameter = -EndParameter
      EndParameter = -s
    End Sub

    Protected Overrides Sub ScaleLengths(factor As Double)
      MajorRadius *= factor
      MinorRadius *= factor
      DeltaZ *= factor
    End Sub

    Protected Overrides Function PointAt(fraction As Double) As ComPoint
      Dim t = StartParameter + (EndParameter - StartParameter) * fraction
      Dim c = Math.Cos(t) * MajorRadius, s = Math.Sin(t) * If(MinorRadius = 0, MajorRadius, MinorRadius)
      Dim w = Unit(NewVector(U.Y * V.Z - U.Z * V.Y, U.Z * V.X - U.X * V.Z, U.X * V.Y - U.Y * V.X))
      Dim h = DeltaZ * fraction
      Return NewPoint(CenterPoint.X + c * U.X + s * V.X + h * w(0), CenterPoint.Y + c * U.Y + s * V.Y + h * w(1), CenterPoint.Z + c * U.Z + s * V.Z + h * w(2))
    End Function
  End Class

  Partial Public Class ComEllipseArcClass
    Inherits ComEllipseClass
    Implements ComEllipseArc

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoEllipseArc
      End Get
    End Property
  End Class

  Partial Public Class ComComplexArcClass
    Inherits ComEllipseClass
    Implements ComComplexArc

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoComplexArc
      End Get
    End Property
  End Class

  ''' <summary>A curve through its points, in order (a polyline; smoothing needs the kernel).</summary>
  Partial Public Class ComCurveClass
    Inherits ComBoundedGeometry
    Implements ComCurve

    Public Property Points As New List(Of ComPoint)

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoCurve
      End Get
    End Property

    Protected Overrides Sub CopyParts()
      Points = Points.Select(Function(p) NewPoint(p.X, p.Y, p.Z)).ToList()
    End Sub

    Protected Overrides Sub Map(mapPoint As Func(Of IComPoint, ComPoint), mapVector As Func(Of IComVector, ComVector))
      Points = Points.Select(Function(p) mapPoint(p)).ToList()
    End Sub

    Public Overrides Sub Reverse()
      Points.Reverse()
    End Sub

    Protected Overrides Function PointAt(fraction As Double) As ComPoint
      If Points.Count = 0 Then Return NewPoint(0, 0, 0)
      If Points.Count = 1 Then Return Points(0)
      Dim position = fraction * (Points.Count - 1)
      Dim i = Math.Min(CInt(Math.Floor(position)), Points.Count - 2)
      Dim f = position - i
      Dim a = Points(i), b = Points(i + 1)
      Return NewPoint(a.X + (b.X - a.X) * f, a.Y + (b.Y - a.Y) * f, a.Z + (b.Z - a.Z) * f)
    End Function
  End Class

  Partial Public Class ComLineClass
    Inherits ComGeometry
    Implements ComLine

    Public Property Point As ComPoint = New ComPointClass() Implements IComLine.Point
    Public Property Vector As ComVector = New ComVectorClass(1, 0, 0) Implements IComLine.Vector

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoLine
      End Get
    End Property

    Protected Overrides Sub CopyParts()
      Point = NewPoint(Point.X, Point.Y, Point.Z)
      Vector = NewVector(Vector.X, Vector.Y, Vector.Z)
    End Sub

    Protected Overrides Sub Map(mapPoint As Func(Of IComPoint, ComPoint), mapVector As Func(Of IComVector, ComVector))
      Point = mapPoint(Point)
      Vector = mapVector(Vector)
    End Sub

    ''' <summary>True when both are the same line (parallel, the other's point on this one).</summary>
    Public Function IsCoincident(line As IComLine) As Boolean Implements IComLine.IsCoincident
      Dim a = Unit(Vector), b = Unit(line.Vector)
      Dim cross = Math.Abs(a(1) * b(2) - a(2) * b(1)) + Math.Abs(a(2) * b(0) - a(0) * b(2)) + Math.Abs(a(0) * b(1) - a(1) * b(0))
      If cross > 0.000001 Then Return False
      Dim dx = line.Point.X - Point.X, dy = line.Point.Y - Point.Y, dz = line.Point.Z - Point.Z
      Return Math.Abs(dy * a(2) - dz * a(1)) + Math.Abs(dz * a(0) - dx * a(2)) + Math.Abs(dx * a(1) - dy * a(0)) < 0.000001
    End Function
  End Class

  Partial Public Class ComMatrixClass
    Inherits ComGeometry
    Implements ComMatrix

    Public Property P As IComPoint = New ComPointClass() Implements IComMatrix.P
    Public Property U As ComVector = New ComVectorClass(1, 0, 0) Implements IComMatrix.U
    Public Property V As ComVector = New ComVectorClass(0, 1, 0) Implements IComMatrix.V
    Public Property W As ComVector = New ComVectorClass(0, 0, 1) Implements IComMatrix.W

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoMatrix
      End Get
    End Property

    Protected Overrides Sub CopyParts()
      P = NewPoint(P.X, P.Y, P.Z)
      U = NewVector(U.X, U.Y, U.Z)
      V = NewVector(V.X, V.Y, V.Z)
      W = NewVector(W.X, W.Y, W.Z)
    End Sub

    Protected Overrides Sub Map(mapPoint As Func(Of IComPoint, ComPoint), mapVector As Func(Of IComVector, ComVector))
      P = mapPoint(P)
      U = mapVector(U)
      V = mapVector(V)
      W = mapVector(W)
    End Sub

    ''' <summary>The inverse of an orthonormal frame: transposed axes and the origin moved back.</summary>
    Public Function Inverse() As ComMatrix Implements IComMatrix.Inverse
      Return New ComMatrixClass() With {
        .U = NewVector(U.X, V.X, W.X), .V = NewVector(U.Y, V.Y, W.Y), .W = NewVector(U.Z, V.Z, W.Z),
        .P = NewPoint(-(P.X * U.X + P.Y * U.Y + P.Z * U.Z), -(P.X * V.X + P.Y * V.Y + P.Z * V.Z), -(P.X * W.X + P.Y * W.Y + P.Z * W.Z))}
    End Function
  End Class

End Namespace
