Imports Esprit
Imports EspritGeometry
Imports EspritGeometryBase

''' <summary>Work planes and local coordinates: a plane is an origin with U, V and W axes.</summary>
Partial Public Class PlaneUtilities

    ''' <summary>The matrix of a plane: P at its origin, U, V, W its axes.</summary>
    Public Shared Function GetPlaneMatrix(plane As Plane) As ComMatrix
        With plane
            Return ComGeometryUtilities.GetComMatrix(ComGeometryUtilities.GetComPoint(.X, .Y, .Z),
                                                     ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz),
                                                     ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz),
                                                     ComGeometryUtilities.GetComVector(.Wx, .Wy, .Wz))
        End With
    End Function

    ''' <summary>The coordinates of a point in a frame (origin and U, V, W axes).</summary>
    Public Shared Sub GetXYZLocal(point As IComPoint, matrix As IComMatrix, ByRef x As Double, ByRef y As Double, ByRef z As Double)
        GetXYZLocal(point, matrix.P, matrix.U, matrix.V, matrix.W, x, y, z)
    End Sub

    ''' <summary>The coordinates of a point in the frame of an arc (centre, U, V and their normal).</summary>
    Public Shared Sub GetXYZLocal(point As IComPoint, arc As IComArc, ByRef x As Double, ByRef y As Double, ByRef z As Double)
        GetXYZLocal(point, arc.CenterPoint, arc.U, arc.V, ComGeometryUtilities.CrossProduct(arc.U, arc.V, True), x, y, z)
    End Sub

    Public Shared Sub GetXYZLocal(point As IComPoint, circle As IComCircle, ByRef x As Double, ByRef y As Double, ByRef z As Double)
        GetXYZLocal(point, circle.CenterPoint, circle.U, circle.V, ComGeometryUtilities.CrossProduct(circle.U, circle.V, True), x, y, z)
    End Sub

    Private Shared Sub GetXYZLocal(point As IComPoint, origin As IComPoint, u As IComVector, v As IComVector, w As IComVector,
                                   ByRef x As Double, ByRef y As Double, ByRef z As Double)
        Dim dx = point.X - origin.X, dy = point.Y - origin.Y, dz = point.Z - origin.Z
        x = dx * u.X + dy * u.Y + dz * u.Z
        y = dx * v.X + dy * v.Y + dz * v.Z
        z = dx * w.X + dy * w.Y + dz * w.Z
    End Sub

    ''' <summary>The height of a point above a plane, along its W axis.</summary>
    Public Shared Function LocalZ(point As IComPoint, plane As Plane) As Double
        Dim x, y, z As Double
        GetXYZLocal(point, GetPlaneMatrix(plane), x, y, z)
        Return z
    End Function

    Public Shared Function LocalZ(point As IPoint, plane As Plane) As Double
        Return LocalZ(ComGeometryUtilities.GetComPoint(point.X, point.Y, point.Z), plane)
    End Function

    ''' <summary>A host point may also be its COM point; either way its height is the same.</summary>
    Public Shared Function LocalZ(point As Point, plane As Plane) As Double
        Return LocalZ(CType(point, IPoint), plane)
    End Function

    ''' <summary>The plane structure with an origin and U, V, W axes.</summary>
    Public Shared Function GetPlaneStructure(point As IComPoint, u As IComVector, v As IComVector, w As IComVector) As ESPPLANE
        Return New ESPPLANE With {.X = point.X, .Y = point.Y, .Z = point.Z,
                                  .Ux = u.X, .Uy = u.Y, .Uz = u.Z, .Vx = v.X, .Vy = v.Y, .Vz = v.Z, .Wx = w.X, .Wy = w.Y, .Wz = w.Z}
    End Function

End Class
