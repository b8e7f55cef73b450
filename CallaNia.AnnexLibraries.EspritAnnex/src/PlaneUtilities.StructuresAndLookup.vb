Imports Esprit

Partial Public Class PlaneUtilities

    ''' <summary>The plane structure of a plane: its origin and U, V, W axes.</summary>
    Public Shared Function GetPlaneStructure(plane As Plane) As ESPPLANE
        With plane
            Return GetPlaneStructure(.X, .Y, .Z, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz, .Wx, .Wy, .Wz)
        End With
    End Function

    Public Shared Function GetPlaneStructure(x As Double, y As Double, z As Double,
                                             ux As Double, uy As Double, uz As Double,
                                             vx As Double, vy As Double, vz As Double,
                                             wx As Double, wy As Double, wz As Double) As ESPPLANE
        Return New ESPPLANE With {.X = x, .Y = y, .Z = z, .Ux = ux, .Uy = uy, .Uz = uz, .Vx = vx, .Vy = vy, .Vz = vz, .Wx = wx, .Wy = wy, .Wz = wz}
    End Function

    ''' <summary>True when the plane is the global XYZ plane, within the system tolerance.</summary>
    Public Shared Function IsXYZ(planeStructure As ESPPLANE) As Boolean
        Return PlaneStructureComparerProvider.PlaneStructureComparer.Equals(planeStructure, GetPlaneStructure(0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 1))
    End Function

    ''' <summary>The plane of the active document with that name.</summary>
    Public Shared Function PlaneExists(name As String, Optional ByRef returnPlane As Plane = Nothing) As Boolean
        returnPlane = EspritManager.Document.Planes.Cast(Of Plane)().FirstOrDefault(Function(plane) plane.Name = name)
        Return returnPlane IsNot Nothing
    End Function

    ''' <summary>A work plane of the active document with the same origin and axes.</summary>
    Public Shared Function TryGetWorkPlane(planeStructure As ESPPLANE, ByRef returnPlane As Plane) As Boolean
        returnPlane = EspritManager.Document.Planes.Cast(Of Plane)().FirstOrDefault(
            Function(plane) plane.IsWork AndAlso PlaneStructureComparerProvider.PlaneStructureComparer.Equals(GetPlaneStructure(plane), planeStructure))
        Return returnPlane IsNot Nothing
    End Function

End Class
