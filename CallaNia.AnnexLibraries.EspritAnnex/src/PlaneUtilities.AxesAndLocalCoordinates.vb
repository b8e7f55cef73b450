Imports Esprit
Imports EspritGeometry
Imports EspritGeometryBase

Partial Public Class PlaneUtilities

    ''' <summary>The structure of the XYZ plane: origin at zero, axes along X, Y and Z.</summary>
    Public Shared Function GetXYZPlaneStructure() As ESPPLANE
        Return New ESPPLANE With {.Ux = 1, .Vy = 1, .Wz = 1}
    End Function

    ''' <summary>The structure of the plane a matrix describes.</summary>
    Public Shared Function GetPlaneStructure(matrix As IComMatrix) As ESPPLANE
        Return GetPlaneStructure(matrix.P, matrix.U, matrix.V, matrix.W)
    End Function

    ''' <summary>True when the plane has the origin and axes of the structure, within the system tolerance.</summary>
    Public Shared Function OriginsAndVectorsMatch(plane As Plane, planeStructure As ESPPLANE) As Boolean
        Dim tolerance As Double = SystemToleranceProvider.DefaultSystemTolerance.Value
        Dim planeValues As Double() = {plane.X, plane.Y, plane.Z, plane.Ux, plane.Uy, plane.Uz, plane.Vx, plane.Vy, plane.Vz, plane.Wx, plane.Wy, plane.Wz}
        With planeStructure
            Dim structureValues As Double() = {.X, .Y, .Z, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz, .Wx, .Wy, .Wz}
            Return planeValues.Zip(structureValues, Function(a, b) Math.Abs(a - b) <= tolerance).All(Function(match) match)
        End With
    End Function

    ''' <summary>Gives the plane the origin and axes of the structure.</summary>
    Public Shared Sub SetOriginAndVectors(plane As Plane, planeStructure As ESPPLANE)
        With planeStructure
            plane.X = .X : plane.Y = .Y : plane.Z = .Z
            plane.Ux = .Ux : plane.Uy = .Uy : plane.Uz = .Uz
            plane.Vx = .Vx : plane.Vy = .Vy : plane.Vz = .Vz
            plane.Wx = .Wx : plane.Wy = .Wy : plane.Wz = .Wz
        End With
    End Sub

    ''' <summary>True when the plane's W axis is parallel to Z (its U and V lie in XY).</summary>
    Public Shared Function IsParallelToXYZ(plane As Plane) As Boolean
        Dim tolerance As Double = SystemToleranceProvider.DefaultSystemTolerance.Value
        Return Math.Abs(plane.Wx) <= tolerance AndAlso Math.Abs(plane.Wy) <= tolerance
    End Function

    ''' <summary>Adds a copy of the plane with its origin at the point; the axes stay.</summary>
    Public Shared Sub CopyPlaneToPoint(plane As Plane, point As IPoint)
        plane = ClonePlane(plane)
        plane.X = point.X
        plane.Y = point.Y
        plane.Z = point.Z
    End Sub

    Public Shared Function LocalX(point As IPoint, plane As Plane) As Double
        Dim x, y, z As Double
        GetXYZLocal(ComGeometryUtilities.GetComPoint(point.X, point.Y, point.Z), GetPlaneMatrix(plane), x, y, z)
        Return x
    End Function

    Public Shared Function LocalY(point As IPoint, plane As Plane) As Double
        Dim x, y, z As Double
        GetXYZLocal(ComGeometryUtilities.GetComPoint(point.X, point.Y, point.Z), GetPlaneMatrix(plane), x, y, z)
        Return y
    End Function

    ''' <summary>The coordinates of a point in a work plane.</summary>
    Public Shared Sub GetXYZLocal(point As IPoint, plane As Plane, ByRef x As Double, ByRef y As Double, ByRef z As Double)
        GetXYZLocal(ComGeometryUtilities.GetComPoint(point.X, point.Y, point.Z), GetPlaneMatrix(plane), x, y, z)
    End Sub

    Public Shared Function GetUVector(plane As Plane) As ComVector
        Return ComGeometryUtilities.GetComVector(plane.Ux, plane.Uy, plane.Uz)
    End Function

    Public Shared Function GetVVector(plane As Plane) As ComVector
        Return ComGeometryUtilities.GetComVector(plane.Vx, plane.Vy, plane.Vz)
    End Function

    Public Shared Function GetWVector(plane As Plane) As ComVector
        Return ComGeometryUtilities.GetComVector(plane.Wx, plane.Wy, plane.Wz)
    End Function

End Class
