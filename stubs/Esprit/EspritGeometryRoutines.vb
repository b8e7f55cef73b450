' Plain stand-in of the host CAM program's API (not the maker's code): geometric routines.
' Products, arcs and circles through three points and the crossing of two straight elements are
' computed; fillets, arcs tangent to elements and trims need the host's kernel and throw
' NotSupportedException.

Imports System.Runtime.InteropServices
Imports EspritGeometry
Imports EspritGeometryBase

Namespace EspritGeometryRoutines

  <ComImport, Guid("5B1C2A10-0100-4C6E-9E10-5A17AD000100"), CoClass(GetType(GeoUtilityClass))>
  Partial Public Interface GeoUtility
    Function DotProduct(u As IComVector, v As IComVector) As Double
    Function CrossProduct(u As IComVector, v As IComVector) As ComVector
    Function Arc3(point1 As IComPoint, element1 As Object, point2 As IComPoint, element2 As Object, point3 As IComPoint, element3 As Object) As ComArc
    Function Circle3(point1 As IComPoint, element1 As Object, point2 As IComPoint, element2 As Object, point3 As IComPoint, element3 As Object) As ComCircle
    Function Intersect(element1 As Object, element2 As Object) As Object()
    Function Arc2(element1 As Object, point1 As IComPoint, element2 As Object, point2 As IComPoint, pointNear As IComPoint, radius As Double) As ComArc
    Function Fillet(element1 As Object, point1 As IComPoint, element2 As Object, point2 As IComPoint, radius As Double) As Object()
    Function QuickKeep(element As Object, keepAtPoint As IComPoint, keepFrom As IComPoint, keepTo As IComPoint) As Object
  End Interface

  Partial Public Class GeoUtilityClass
    Implements GeoUtility

    Public Function DotProduct(u As IComVector, v As IComVector) As Double Implements GeoUtility.DotProduct
      Return u.X * v.X + u.Y * v.Y + u.Z * v.Z
    End Function

    Public Function CrossProduct(u As IComVector, v As IComVector) As ComVector Implements GeoUtility.CrossProduct
      Return New ComVectorClass(u.Y * v.Z - u.Z * v.Y, u.Z * v.X - u.X * v.Z, u.X * v.Y - u.Y * v.X)
    End Function

    ''' <summary>The arc from point1 through point2 to point3 (points in a line throw).</summary>
    Public Function Arc3(point1 As IComPoint, element1 As Object, point2 As IComPoint, element2 As Object, point3 As IComPoint, element3 As Object) As ComArc Implements GeoUtility.Arc3
      Dim circle = Circle3(point1, element1, point2, element2, point3, element3)
      Dim angle = Function(p As IComPoint) Math.Atan2((p.X - circle.CenterPoint.X) * circle.V.X + (p.Y - circle.CenterPoint.Y) * circle.V.Y + (p.Z - circle.CenterPoint.Z) * circle.V.Z,
                                                      (p.X - circle.CenterPoint.X) * circle.U.X + (p.Y - circle.CenterPoint.Y) * circle.U.Y + (p.Z - circle.CenterPoint.Z) * circle.U.Z)
      Dim startAngle = angle(point1), endAngle = angle(point3)
      If endAngle <= startAngle Then endAngle += 2 * Math.PI
      Return New ComArcClass() With {.CenterPoint = circle.CenterPoint, .Radius = circle.Radius, .U = circle.U, .V = circle.V,
                                     .StartAngle = startAngle, .EndAngle = endAngle}
    End Function

    ''' <summary>The circle through three points, turning from point1 through point2 (U towards point1).</summary>
    Public Function Circle3(point1 As IComPoint, element1 As Object, point2 As IComPoint, element2 As Object, point3 As IComPoint, element3 As Object) As ComCircle Implements GeoUtility.Circle3
      Dim a = New ComVectorClass(point2.X - point1.X, point2.Y - point1.Y, point2.Z - point1.Z)
      Dim b = New ComVectorClass(point3.X - point1.X, point3.Y - point1.Y, point3.Z - point1.Z)
      Dim n = CrossProduct(a, b)
      Dim nn = DotProduct(n, n)
      If nn < 0.000000000001 Then Throw New ArgumentException("The points are in a line.")
      Dim aa = DotProduct(a, a), bb = DotProduct(b, b)
      Dim nxa = CrossProduct(n, a), bxn = CrossProduct(b, n)
      Dim cx = (aa * bxn.X + bb * nxa.X) / (2 * nn), cy = (aa * bxn.Y + bb * nxa.Y) / (2 * nn), cz = (aa * bxn.Z + bb * nxa.Z) / (2 * nn)
      Dim center = New ComPointClass(point1.X + cx, point1.Y + cy, point1.Z + cz)
      Dim u = New ComVectorClass(-cx, -cy, -cz)
      u.Normalize()
      n.Normalize()
      Dim v = CrossProduct(n, u)
      Return New ComCircleClass() With {.CenterPoint = center, .Radius = Math.Sqrt(cx * cx + cy * cy + cz * cz), .U = u, .V = v}
    End Function

    ''' <summary>Where two segments or lines cross (none when they do not); other elements need the kernel.</summary>
    Public Function Intersect(element1 As Object, element2 As Object) As Object() Implements GeoUtility.Intersect
      Dim p1 As IComPoint = Nothing, d1 As IComVector = Nothing, p2 As IComPoint = Nothing, d2 As IComVector = Nothing
      Dim bounded1 = Straight(element1, p1, d1), bounded2 = Straight(element2, p2, d2)
      Dim n = CrossProduct(d1, d2)
      Dim nn = DotProduct(n, n)
      If nn < 0.000000000001 Then Return New Object() {}
      Dim w = New ComVectorClass(p2.X - p1.X, p2.Y - p1.Y, p2.Z - p1.Z)
      Dim t = DotProduct(CrossProduct(w, d2), n) / nn, s = DotProduct(CrossProduct(w, d1), n) / nn
      Dim q1 = New ComPointClass(p1.X + t * d1.X, p1.Y + t * d1.Y, p1.Z + t * d1.Z)
      Dim q2 = New ComPointClass(p2.X + s * d2.X, p2.Y + s * d2.Y, p2.Z + s * d2.Z)
      If Not q1.IsSameTolerance(q2, 0.000001) Then Return New Object() {}
      If (bounded1 AndAlso (t < -0.000000001 OrElse t > 1.000000001)) OrElse (bounded2 AndAlso (s < -0.000000001 OrElse s > 1.000000001)) Then Return New Object() {}
      Return New Object() {q1}
    End Function

    ''' <summary>A segment (True, direction spanning it) or a line (False); anything else throws.</summary>
    Private Shared Function Straight(element As Object, ByRef point As IComPoint, ByRef direction As IComVector) As Boolean
      If TypeOf element Is IComSegment Then
        Dim segment = CType(element, IComSegment)
        point = segment.StartPoint
        direction = New ComVectorClass(segment.EndPoint.X - segment.StartPoint.X, segment.EndPoint.Y - segment.StartPoint.Y, segment.EndPoint.Z - segment.StartPoint.Z)
        Return True
      End If
      If TypeOf element Is IComLine Then
        Dim line = CType(element, IComLine)
        point = line.Point
        direction = line.Vector
        Return False
      End If
      Throw New NotSupportedException("Crossings of curved elements need the host's geometry kernel.")
    End Function

    Public Function Arc2(element1 As Object, point1 As IComPoint, element2 As Object, point2 As IComPoint, pointNear As IComPoint, radius As Double) As ComArc Implements GeoUtility.Arc2
      Throw New NotSupportedException("Tangent arcs need the host's geometry kernel.")
    End Function

    Public Function Fillet(element1 As Object, point1 As IComPoint, element2 As Object, point2 As IComPoint, radius As Double) As Object() Implements GeoUtility.Fillet
      Throw New NotSupportedException("Fillets need the host's geometry kernel.")
    End Function

    Public Function QuickKeep(element As Object, keepAtPoint As IComPoint, keepFrom As IComPoint, keepTo As IComPoint) As Object Implements GeoUtility.QuickKeep
      Throw New NotSupportedException("Trimming needs the host's geometry kernel.")
    End Function
  End Class

End Namespace
