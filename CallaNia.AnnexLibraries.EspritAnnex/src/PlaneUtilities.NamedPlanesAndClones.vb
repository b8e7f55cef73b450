Imports Esprit
Imports EspritGeometryBase

Partial Public Class PlaneUtilities

    ''' <summary>The plane of that name in the active document, added when missing; made active when asked.</summary>
    Public Shared Function GetPlane(name As String, Optional activate As Boolean = False) As Plane
        Dim plane As Plane = Nothing
        If Not PlaneExists(name, plane) Then plane = EspritManager.Document.Planes.Add(name)
        If activate Then plane.Activate()
        Return plane
    End Function

    ''' <summary>The document's XYZ plane (the one with the global axes).</summary>
    Public Shared Function GetXYZPlane() As Plane
        Return GetPlane("XYZ")
    End Function

    ''' <summary>A copy of a plane, added to the document under a name of its own.</summary>
    Public Shared Function ClonePlane(plane As Plane) As Plane
        Return plane.ClonePlane()
    End Function

    Public Shared Sub SetOriginAndVectors(plane As Plane, origin As IComPoint, u As IComVector, v As IComVector, w As IComVector)
        plane.SetOriginAndVectors(origin.X, origin.Y, origin.Z, u, v, w)
    End Sub

End Class
