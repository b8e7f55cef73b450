Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritGeometryBase

Partial Public Class Accessories

#Region "Utilities"

    ''' <summary>
    ''' The turn back of FlipUtoVtoW: the new U is the old W, V the old U and W the old V. The
    ''' plane passed in changes and is returned.
    ''' </summary>
    Friend Shared Function FlipWtoVtoU(ByVal plane As Esprit.Plane) As Esprit.Plane
        Dim matrix As EspritGeometry.ComMatrix = ComGeometryUtilities.FlipWtoVtoU(PlaneUtilities.GetPlaneMatrix(plane))
        Return SetPlaneVectors(plane, matrix.U, matrix.V, matrix.W)
    End Function

    ''' <summary>Turns the plane half a turn about its V axis: U and W point the other way.</summary>
    Friend Shared Function ReverseWU(ByVal plane As Esprit.Plane) As Esprit.Plane
        Return SetPlaneVectors(plane, ComGeometryUtilities.Reverse(PlaneUtilities.GetUVector(plane)),
                               PlaneUtilities.GetVVector(plane),
                               ComGeometryUtilities.Reverse(PlaneUtilities.GetWVector(plane)))
    End Function

    ''' <summary>Turns the plane half a turn about its U axis: V and W point the other way.</summary>
    Friend Shared Function ReverseWV(ByVal plane As Esprit.Plane) As Esprit.Plane
        Return SetPlaneVectors(plane, PlaneUtilities.GetUVector(plane),
                               ComGeometryUtilities.Reverse(PlaneUtilities.GetVVector(plane)),
                               ComGeometryUtilities.Reverse(PlaneUtilities.GetWVector(plane)))
    End Function

    ''' <summary>Turns the plane 90 degrees about its W axis, from U towards V: the new U is the old V.</summary>
    Friend Shared Function RotatePlanePlus90(ByVal plane As Esprit.Plane) As Esprit.Plane
        Return SetPlaneVectors(plane, PlaneUtilities.GetVVector(plane),
                               ComGeometryUtilities.Reverse(PlaneUtilities.GetUVector(plane)),
                               PlaneUtilities.GetWVector(plane))
    End Function

    ''' <summary>Turns the plane 90 degrees about its W axis, from V towards U: the new V is the old U.</summary>
    Friend Shared Function RotatePlaneMinus90(ByVal plane As Esprit.Plane) As Esprit.Plane
        Return SetPlaneVectors(plane, ComGeometryUtilities.Reverse(PlaneUtilities.GetVVector(plane)),
                               PlaneUtilities.GetUVector(plane),
                               PlaneUtilities.GetWVector(plane))
    End Function

    ''' <summary>The plane keeps its origin and takes the three axes.</summary>
    Private Shared Function SetPlaneVectors(ByVal plane As Esprit.Plane, ByVal u As IComVector, ByVal v As IComVector, ByVal w As IComVector) As Esprit.Plane
        PlaneUtilities.SetOriginAndVectors(plane, ComGeometryUtilities.GetComPoint(plane.X, plane.Y, plane.Z), u, v, w)
        Return plane
    End Function

#End Region

End Class
