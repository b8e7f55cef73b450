Imports Esprit

Partial Public Class PlaneUtilities

    ''' <summary>The coordinates of a global point in a work plane.</summary>
    Public Shared Sub GetXYZLocal(plane As Plane, x As Double, y As Double, z As Double,
                                  ByRef localX As Double, ByRef localY As Double, ByRef localZ As Double)
        GetXYZLocal(ComGeometryUtilities.GetComPoint(x, y, z), GetPlaneMatrix(plane), localX, localY, localZ)
    End Sub

    ''' <summary>The coordinates of a global point in the plane of a work coordinate.</summary>
    Public Shared Sub GetXYZLocal(workCoordinate As WorkCoordinate, x As Double, y As Double, z As Double,
                                  ByRef localX As Double, ByRef localY As Double, ByRef localZ As Double)
        GetXYZLocal(ComGeometryUtilities.GetComPoint(x, y, z), ComGeometryUtilities.GetComMatrix(workCoordinate.Plane), localX, localY, localZ)
    End Sub

End Class
