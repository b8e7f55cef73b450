' Plain stand-in of the host CAM program's API (not the maker's code): COM geometry kept in
' memory. Each XxxClass is the creatable form of Xxx. Lengths, points along, snap points and
' matrix moves are computed from the stored values; curves and ellipses keep what is set.

Imports EspritGeometryBase

Namespace EspritGeometry

  Partial Public Class ComPoint
    Inherits ComGeoBase
    Implements IComPoint, IManipulation

    Public Sub New()
    End Sub

    Public Sub New(x As Double, y As Double, z As Double)
      SetXyz(x, y, z)
    End Sub

    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoPoint
      End Get
    End Property

    Public Overrides Function Clone() As ComGeoBase
      Return New ComPointClass(X, Y, Z)
    End Function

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

    Private ReadOnly Property IComPoint_X As Double Implements IComPoint.X
      Get
        Return X
      End Get
    End Property
    Private ReadOnly Property IComPoint_Y As Double Implements IComPoint.Y
      Get
        Return Y
      End Get
    End Property
    Private ReadOnly Property IComPoint_Z As Double Implements IComPoint.Z
      Get
        Return Z
      End Get
    End Property

    ''' <summary>This point moved by a matrix (rotation by U, V, W, then translation by P).</summary>
    Friend Function Transformed(m As IComMatrix) As ComPoint
      Return New ComPointClass(m.P.X + X * m.U.X + Y * m.V.X + Z * m.W.X,
                               m.P.Y + X * m.U.Y + Y * m.V.Y + Z * m.W.Y,
                               m.P.Z + X * m.U.Z + Y * m.V.Z + Z * m.W.Z)
    End Function

    Public Function ManipulateByMatrix(matrix As IComMatrix, createCopy As Boolean) As Object Implements IManipulation.ManipulateByMatrix
      Dim moved = Transformed(matrix)
      If createCopy Then Return moved
      SetXyz(moved.X, moved.Y, moved.Z)
      Return Me
    End Function

    Public Function Translate(vector As Object, createCopy As Boolean) As Object Implements IManipulation.Translate
      Dim v = CType(vector, IComVector)
      Dim target = If(createCopy, New ComPointClass(X, Y, Z), Me)
      target.SetXyz(X + v.X, Y + v.Y, Z + v.Z)
      Return target
    End Function

    Public Function ProjectW(createCopy As Boolean) As Object Implements IManipulation.ProjectW
      Dim target = If(createCopy, New ComPointClass(X, Y, Z), Me)
      target.Z = 0
      Return target
    End Function

    Public Function Scale(point As Object, factor As Double, createCopy As Boolean) As Object Implements IManipulation.Scale
      Return ScaleXYZ(point, factor, factor, factor)
    End Function

    Public Function ScaleXYZ(point As Object, fx As Double, fy As Double, fz As Double) As Object Implements IManipulation.ScaleXYZ
      Dim c = CType(point, IComPoint)
      SetXyz(c.X + (X - c.X) * fx, c.Y + (Y - c.Y) * fy, c.Z + (Z - c.Z) * fz)
      Return Me
    End Function

    Public Function SymmetryByPoint(point As Object, createCopy As Boolean) As Object Implements IManipulation.SymmetryByPoint
      Dim c = CType(point, IComPoint)
      Dim target = If(createCopy, New ComPointClass(X, Y, Z), Me)
      target.SetXyz(2 * c.X - X, 2 * c.Y - Y, 2 * c.Z - Z)
      Return target
    End Function

    ''' <summary>Rotations and mirrors about a line need the geometry kernel: the point is left as it is.</summary>
    Public Function Rotate(line As Object, angle As Double, createCopy As Boolean) As Object Implements IManipulation.Rotate
      Return If(createCopy, Clone(), Me)
    End Function

    Public Function Mirror(line As Object, createCopy As Boolean) As Object Implements IManipulation.Mirror
      Return If(createCopy, Clone(), Me)
    End Function

    Public Function SymmetryByLine(line As Object, createCopy As Boolean) As Object Implements IManipulation.SymmetryByLine
      Return If(createCopy, Clone(), Me)
    End Function
  End Class

  Partial Public Class ComPointClass
    Inherits ComPoint

    Public Sub New()
    End Sub

    Public Sub New(x As Double, y As Double, z As Double)
      MyBase.New(x, y, z)
    End Sub
  End Class

  Partial Public Class ComVector
    Inherits ComGeoBase
    Implements IComVector

    Public Sub New()
    End Sub

    Public Sub New(x As Double, y As Double, z As Double)
      SetXyz(x, y, z)
    End Sub

    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoVector
      End Get
    End Property

    Public Overrides Function Clone() As ComGeoBase
      Return New ComVectorClass(X, Y, Z)
    End Function

    Private Function IComVector_Clone() As ComVector Implements IComVector.Clone
      Return New ComVectorClass(X, Y, Z)
    End Function

    Public Sub SetXyz(x As Double, y As Double, z As Double) Implements IComVector.SetXyz
      Me.X = x : Me.Y = y : Me.Z = z
    End Sub

    Public Sub Normalize() Implements IComVector.Normalize
      Dim length = Math.Sqrt(X * X + Y * Y + Z * Z)
      If length > 0 Then SetXyz(X / length, Y / length, Z / length)
    End Sub

    Public Sub Reverse() Implements IComVector.Reverse
      SetXyz(-X, -Y, -Z)
    End Sub

    Private ReadOnly Property IComVector_X As Double Implements IComVector.X
      Get
        Return X
      End Get
    End Property
    Private ReadOnly Property IComVector_Y As Double Implements IComVector.Y
      Get
        Return Y
      End Get
    End Property
    Private ReadOnly Property IComVector_Z As Double Implements IComVector.Z
      Get
        Return Z
      End Get
    End Property
  End Class

  Partial Public Class ComVectorClass
    Inherits ComVector

    Public Sub New()
    End Sub

    Public Sub New(x As Double, y As Double, z As Double)
      MyBase.New(x, y, z)
    End Sub
  End Class

  Partial Public Class ComSegment
    Inherits ComGeoBoundUnbound
    Implements IComSegment

    Public Property StartPoint As ComPoint = New ComPointClass()
    Public Property EndPoint As ComPoint = New ComPointClass()

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoSegment
      End Get
    End Property

    Public Overrides Function Clone() As ComGeoBase
      Return New ComSegmentClass() With {.StartPoint = CType(StartPoint.Clone(), ComPoint), .EndPoint = CType(EndPoint.Clone(), ComPoint)}
    End Function

    Public Overrides ReadOnly Property Length As Double
      Get
        Return Math.Sqrt((EndPoint.X - StartPoint.X) ^ 2 + (EndPoint.Y - StartPoint.Y) ^ 2 + (EndPoint.Z - StartPoint.Z) ^ 2)
      End Get
    End Property

    Public Overrides Function PointAlong(Optional parameter As Double = 0.5) As ComPoint
      Return New ComPointClass(StartPoint.X + (EndPoint.X - StartPoint.X) * parameter,
                               StartPoint.Y + (EndPoint.Y - StartPoint.Y) * parameter,
                               StartPoint.Z + (EndPoint.Z - StartPoint.Z) * parameter)
    End Function

    Public Overrides Function TangentAlong(parameter As Double) As ComVector
      Dim v = New ComVectorClass(EndPoint.X - StartPoint.X, EndPoint.Y - StartPoint.Y, EndPoint.Z - StartPoint.Z)
      v.Normalize()
      Return v
    End Function

    Public Overrides Function Unbound() As ComGeoBase
      Return New ComLineClass() With {.Point = CType(StartPoint.Clone(), ComPoint), .Vector = TangentAlong(0)}
    End Function

    Public Sub Reverse()
      Dim s = StartPoint
      StartPoint = EndPoint
      EndPoint = s
    End Sub

    Private ReadOnly Property IComSegment_StartPoint As IComPoint Implements IComSegment.StartPoint
      Get
        Return StartPoint
      End Get
    End Property
    Private ReadOnly Property IComSegment_EndPoint As IComPoint Implements IComSegment.EndPoint
      Get
        Return EndPoint
      End Get
    End Property
  End Class

  Partial Public Class ComSegmentClass
    Inherits ComSegment
  End Class

  ''' <summary>An arc in the plane of its U, V axes; angles in radians, counter-clockwise.</summary>
  Partial Public Class ComArc
    Inherits ComGeoBoundUnbound
    Implements IComArc

    Public Property CenterPoint As ComPoint = New ComPointClass()
    Public Property Radius As Double
    Public Property StartAngle As Double
    Public Property EndAngle As Double
    Public Property U As ComVector = New ComVectorClass(1, 0, 0)
    Public Property V As ComVector = New ComVectorClass(0, 1, 0)

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoArc
      End Get
    End Property

    Public Overrides Function Clone() As ComGeoBase
      Return New ComArcClass() With {.CenterPoint = CType(CenterPoint.Clone(), ComPoint), .Radius = Radius, .StartAngle = StartAngle, .EndAngle = EndAngle,
                                     .U = CType(U.Clone(), ComVector), .V = CType(V.Clone(), ComVector)}
    End Function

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

    Public Overrides Function PointAlong(Optional parameter As Double = 0.5) As ComPoint
      Dim a = StartAngle + Sweep * parameter
      Dim c = Math.Cos(a) * Radius, s = Math.Sin(a) * Radius
      Return New ComPointClass(CenterPoint.X + c * U.X + s * V.X, CenterPoint.Y + c * U.Y + s * V.Y, CenterPoint.Z + c * U.Z + s * V.Z)
    End Function

    Public Overrides Function TangentAlong(parameter As Double) As ComVector
      Dim a = StartAngle + Sweep * parameter
      Dim c = -Math.Sin(a), s = Math.Cos(a)
      Return New ComVectorClass(c * U.X + s * V.X, c * U.Y + s * V.Y, c * U.Z + s * V.Z)
    End Function

    Public Overrides Function Unbound() As ComGeoBase
      Return New ComCircleClass() With {.CenterPoint = CType(CenterPoint.Clone(), ComPoint), .Radius = Radius, .U = CType(U.Clone(), ComVector), .V = CType(V.Clone(), ComVector)}
    End Function

    Private Function IComArc_SnapPoint(snapType As geoSnapType) As ComPoint Implements IComArc.SnapPoint
      Return SnapPoint(snapType)
    End Function
    Private ReadOnly Property IComArc_CenterPoint As IComPoint Implements IComArc.CenterPoint
      Get
        Return CenterPoint
      End Get
    End Property
    Private ReadOnly Property IComArc_Radius As Double Implements IComArc.Radius
      Get
        Return Radius
      End Get
    End Property
    Private ReadOnly Property IComArc_StartAngle As Double Implements IComArc.StartAngle
      Get
        Return StartAngle
      End Get
    End Property
    Private ReadOnly Property IComArc_EndAngle As Double Implements IComArc.EndAngle
      Get
        Return EndAngle
      End Get
    End Property
    Private ReadOnly Property IComArc_U As IComVector Implements IComArc.U
      Get
        Return U
      End Get
    End Property
    Private ReadOnly Property IComArc_V As IComVector Implements IComArc.V
      Get
        Return V
      End Get
    End Property
  End Class

  Partial Public Class ComArcClass
    Inherits ComArc
  End Class

  Partial Public Class ComCircle
    Inherits ComGeoBounded
    Implements IComCircle

    Public Property CenterPoint As ComPoint = New ComPointClass()
    Public Property Radius As Double
    Public Property U As ComVector = New ComVectorClass(1, 0, 0)
    Public Property V As ComVector = New ComVectorClass(0, 1, 0)

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoCircle
      End Get
    End Property

    Public Overrides Function Clone() As ComGeoBase
      Return New ComCircleClass() With {.CenterPoint = CType(CenterPoint.Clone(), ComPoint), .Radius = Radius, .U = CType(U.Clone(), ComVector), .V = CType(V.Clone(), ComVector)}
    End Function

    Public Overrides ReadOnly Property Length As Double
      Get
        Return 2 * Math.PI * Radius
      End Get
    End Property

    Public Overrides Function PointAlong(Optional parameter As Double = 0.5) As ComPoint
      Dim a = 2 * Math.PI * parameter
      Dim c = Math.Cos(a) * Radius, s = Math.Sin(a) * Radius
      Return New ComPointClass(CenterPoint.X + c * U.X + s * V.X, CenterPoint.Y + c * U.Y + s * V.Y, CenterPoint.Z + c * U.Z + s * V.Z)
    End Function

    Public Overrides Function TangentAlong(parameter As Double) As ComVector
      Dim a = 2 * Math.PI * parameter
      Return New ComVectorClass(-Math.Sin(a) * U.X + Math.Cos(a) * V.X, -Math.Sin(a) * U.Y + Math.Cos(a) * V.Y, -Math.Sin(a) * U.Z + Math.Cos(a) * V.Z)
    End Function

    Private ReadOnly Property IComCircle_CenterPoint As IComPoint Implements IComCircle.CenterPoint
      Get
        Return CenterPoint
      End Get
    End Property
    Private ReadOnly Property IComCircle_Radius As Double Implements IComCircle.Radius
      Get
        Return Radius
      End Get
    End Property
    Private ReadOnly Property IComCircle_U As IComVector Implements IComCircle.U
      Get
        Return U
      End Get
    End Property
    Private ReadOnly Property IComCircle_V As IComVector Implements IComCircle.V
      Get
        Return V
      End Get
    End Property
  End Class

  Partial Public Class ComCircleClass
    Inherits ComCircle
  End Class

  Partial Public Class ComLine
    Inherits ComGeoBase
    Implements IComLine

    Public Property Point As ComPoint = New ComPointClass()
    Public Property Vector As ComVector = New ComVectorClass(1, 0, 0)

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoLine
      End Get
    End Property

    Public Overrides Function Clone() As ComGeoBase
      Return New ComLineClass() With {.Point = CType(Point.Clone(), ComPoint), .Vector = CType(Vector.Clone(), ComVector)}
    End Function

    ''' <summary>True when both lines are the same line (parallel, and the other's point lies on this one).</summary>
    Public Function IsCoincident(other As ComLine) As Boolean
      Dim a = CType(Vector.Clone(), ComVector), b = CType(other.Vector.Clone(), ComVector)
      a.Normalize() : b.Normalize()
      Dim cross = Math.Abs(a.Y * b.Z - a.Z * b.Y) + Math.Abs(a.Z * b.X - a.X * b.Z) + Math.Abs(a.X * b.Y - a.Y * b.X)
      If cross > 0.000001 Then Return False
      Dim dx = other.Point.X - Point.X, dy = other.Point.Y - Point.Y, dz = other.Point.Z - Point.Z
      Return Math.Abs(dy * a.Z - dz * a.Y) + Math.Abs(dz * a.X - dx * a.Z) + Math.Abs(dx * a.Y - dy * a.X) < 0.000001
    End Function

    Private ReadOnly Property IComLine_Point As IComPoint Implements IComLine.Point
      Get
        Return Point
      End Get
    End Property
    Private ReadOnly Property IComLine_Vector As IComVector Implements IComLine.Vector
      Get
        Return Vector
      End Get
    End Property
  End Class

  Partial Public Class ComLineClass
    Inherits ComLine
  End Class

  ''' <summary>A frame: origin P and axes U, V, W.</summary>
  Partial Public Class ComMatrix
    Inherits ComGeoBase
    Implements IComMatrix

    Public Property P As IComPoint = New ComPointClass() Implements IComMatrix.P
    Public Property U As ComVector = New ComVectorClass(1, 0, 0)
    Public Property V As ComVector = New ComVectorClass(0, 1, 0)
    Public Property W As ComVector = New ComVectorClass(0, 0, 1)

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoMatrix
      End Get
    End Property

    Public Overrides Function Clone() As ComGeoBase
      Return New ComMatrixClass() With {.P = New ComPointClass(P.X, P.Y, P.Z), .U = CType(U.Clone(), ComVector), .V = CType(V.Clone(), ComVector), .W = CType(W.Clone(), ComVector)}
    End Function

    ''' <summary>The inverse of an orthonormal frame: transposed axes and the origin moved back.</summary>
    Public Function Inverse() As ComMatrix
      Dim m = New ComMatrixClass()
      m.U = New ComVectorClass(U.X, V.X, W.X)
      m.V = New ComVectorClass(U.Y, V.Y, W.Y)
      m.W = New ComVectorClass(U.Z, V.Z, W.Z)
      m.P = New ComPointClass(-(P.X * U.X + P.Y * U.Y + P.Z * U.Z), -(P.X * V.X + P.Y * V.Y + P.Z * V.Z), -(P.X * W.X + P.Y * W.Y + P.Z * W.Z))
      Return m
    End Function

    Private ReadOnly Property IComMatrix_U As IComVector Implements IComMatrix.U
      Get
        Return U
      End Get
    End Property
    Private ReadOnly Property IComMatrix_V As IComVector Implements IComMatrix.V
      Get
        Return V
      End Get
    End Property
    Private ReadOnly Property IComMatrix_W As IComVector Implements IComMatrix.W
      Get
        Return W
      End Get
    End Property
  End Class

  Partial Public Class ComMatrixClass
    Inherits ComMatrix
  End Class

  Partial Public Class ComCurve
    Inherits ComGeoBase
    Implements IComCurve

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoCurve
      End Get
    End Property

    Public Overrides Function Clone() As ComGeoBase
      Return New ComCurve()
    End Function
  End Class

  ''' <summary>An ellipse in the plane of its U, V axes (U along the major radius).</summary>
  Partial Public Class ComEllipse
    Inherits ComGeoBounded

    Public Property CenterPoint As ComPoint = New ComPointClass()
    Public Property MajorRadius As Double
    Public Property MinorRadius As Double
    Public Property StartParameter As Double
    Public Property EndParameter As Double = 2 * Math.PI
    Public Property DeltaZ As Double
    Public Property U As ComVector = New ComVectorClass(1, 0, 0)
    Public Property V As ComVector = New ComVectorClass(0, 1, 0)

    Public Overrides ReadOnly Property Type As geoElementType
      Get
        Return geoElementType.geoEllipse
      End Get
    End Property

    Public Overrides Function Clone() As ComGeoBase
      Dim copy = CType(MemberwiseClone(), ComEllipse)
      copy.CenterPoint = CType(CenterPoint.Clone(), ComPoint)
      Return copy
    End Function

    Public Overrides ReadOnly Property Length As Double
      Get
        Dim total As Double, previous = PointAlong(0)
        For i = 1 To 256
          Dim p = PointAlong(i / 256)
          total += Math.Sqrt((p.X - previous.X) ^ 2 + (p.Y - previous.Y) ^ 2 + (p.Z - previous.Z) ^ 2)
          previous = p
        Next
        Return total
      End Get
    End Property

    Public Overrides Function PointAlong(Optional parameter As Double = 0.5) As ComPoint
      Dim t = StartParameter + (EndParameter - StartParameter) * parameter
      Dim c = Math.Cos(t) * MajorRadius, s = Math.Sin(t) * MinorRadius
      Return New ComPointClass(CenterPoint.X + c * U.X + s * V.X, CenterPoint.Y + c * U.Y + s * V.Y, CenterPoint.Z + c * U.Z + s * V.Z + DeltaZ * parameter)
    End Function

    Public Overrides Function TangentAlong(parameter As Double) As ComVector
      Dim a = PointAlong(Math.Max(parameter - 0.001, 0)), b = PointAlong(Math.Min(parameter + 0.001, 1))
      Dim v = New ComVectorClass(b.X - a.X, b.Y - a.Y, b.Z - a.Z)
      v.Normalize()
      Return v
    End Function
  End Class

  Partial Public Class ComEllipseClass
    Inherits ComEllipse
  End Class

  Partial Public Class ComEllipseArc
    Inherits ComEllipse
  End Class

  Partial Public Class ComEllipseArcClass
    Inherits ComEllipseArc
  End Class

  ''' <summary>An arc that climbs by DeltaZ (an ellipse arc whose radii may differ).</summary>
  Partial Public Class ComComplexArc
    Inherits ComEllipse
    Implements IComComplexArc

    Private ReadOnly Property IComComplexArc_CenterPoint As IComPoint Implements IComComplexArc.CenterPoint
      Get
        Return CenterPoint
      End Get
    End Property
  End Class

  Partial Public Class ComComplexArcClass
    Inherits ComComplexArc
  End Class

End Namespace
