Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Class CustomIsometricViews

    ''' <summary>The view plane of the dialog in the active document, made when missing; False without a document.</summary>
    Private Function GetViewPlane() As Boolean
        document = EspritManager.Document
        If document Is Nothing Then Return False
        ' The lines of the X, Y and Z axes, which the quadrants turn the view plane about.
        Dim origin As Esprit.Point = document.GetPoint(0, 0, 0)
        axisLine = {document.GetLine(origin, 1, 0, 0), document.GetLine(origin, 0, 1, 0), document.GetLine(origin, 0, 0, 1)}
        viewPlane = PlaneUtilities.GetPlane(My.Resources.CustomIsometricPlaneName, False)
        viewPlane.IsView = True
        Return viewPlane IsNot Nothing
    End Function

    Private Shared Sub SetPlaneVectors(plane As Esprit.Plane, ux As Double, uy As Double, uz As Double,
                                       vx As Double, vy As Double, vz As Double, wx As Double, wy As Double, wz As Double)
        plane.Ux = ux : plane.Uy = uy : plane.Uz = uz
        plane.Vx = vx : plane.Vy = vy : plane.Vz = vz
        plane.Wx = wx : plane.Wy = wy : plane.Wz = wz
    End Sub

End Class
