Imports Esprit

Partial Public Class GeometryManipulation

    ''' <summary>
    ''' Gives an arc lying in the plane the plane's U and V axes, its angles measured from the new U:
    ''' the arc keeps its place. False when the arc does not lie in a plane parallel to it.
    ''' </summary>
    Public Shared Function ResetArc(arc As Arc, plane As Plane) As Boolean
        Dim tolerance As Double = SystemToleranceProvider.DefaultSystemTolerance.Value
        Dim wx As Double = arc.Uy * arc.Vz - arc.Uz * arc.Vy, wy As Double = arc.Uz * arc.Vx - arc.Ux * arc.Vz, wz As Double = arc.Ux * arc.Vy - arc.Uy * arc.Vx
        Dim dot As Double = wx * plane.Wx + wy * plane.Wy + wz * plane.Wz
        If Math.Abs(Math.Abs(dot) - 1) > tolerance Then Return False
        ' The angle of the old U axis in the plane, measured from the plane's U.
        Dim offset As Double = Math.Atan2(arc.Ux * plane.Vx + arc.Uy * plane.Vy + arc.Uz * plane.Vz,
                                          arc.Ux * plane.Ux + arc.Uy * plane.Uy + arc.Uz * plane.Uz)
        Dim sense As Double = Math.Sign(dot)
        Dim startAngle As Double = offset + sense * arc.StartAngle, endAngle As Double = offset + sense * arc.EndAngle
        If sense < 0 Then
            Dim swap As Double = startAngle : startAngle = endAngle : endAngle = swap
        End If
        arc.Ux = plane.Ux : arc.Uy = plane.Uy : arc.Uz = plane.Uz
        arc.Vx = plane.Vx : arc.Vy = plane.Vy : arc.Vz = plane.Vz
        arc.StartAngle = Normalize(startAngle)
        arc.EndAngle = Normalize(endAngle)
        If arc.EndAngle <= arc.StartAngle Then arc.EndAngle += 2 * Math.PI
        Return True
    End Function

    Private Shared Function Normalize(angle As Double) As Double
        angle = angle Mod (2 * Math.PI)
        Return If(angle < 0, angle + 2 * Math.PI, angle)
    End Function

End Class
