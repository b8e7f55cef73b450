' Adds small geometric helpers for ESPRIT circles, arcs, points and graphic objects. The
' local-coordinate functions default to the document's active plane and project the point's offset
' from that plane's origin onto one of its axis vectors.
Imports Esprit
Imports System.Runtime.CompilerServices

Public Module GraphicObjectExtensionsBonus
    <Extension()>
    Public Function Circumference(circle As ICircle) As Double
        ' Uses 2πr, so a radius of 5 gives about 31.416.
        Return 2.0R * circle.Radius * Math.PI
    End Function

    ''' <summary>
    ''' Overwrites color, line type and line weight, and the layer only when asked. Returning the
    ''' target lets the call be chained.
    ''' </summary>
    <Extension()>
    Public Function CopyAttributesFrom(Of T As IGraphicObject)(toGraphicObject As T, fromGraphicObject As IGraphicObject,
                                                               Optional includeLayerAttribute As Boolean = False) As T
        toGraphicObject.Color = fromGraphicObject.Color
        toGraphicObject.LineType = fromGraphicObject.LineType
        toGraphicObject.LineWeight = fromGraphicObject.LineWeight
        If includeLayerAttribute Then
            toGraphicObject.Layer = fromGraphicObject.Layer
        End If
        Return toGraphicObject
    End Function

    <Extension()>
    Public Function Diameter(circle As ICircle) As Double
        Return 2.0R * circle.Radius
    End Function

    <Extension()>
    Public Sub SetDiameter(circle As ICircle, diameter As Double)
        ' Abs discards the sign, so a diameter of -10 or 10 both set a radius of 5.
        circle.Radius = Math.Abs(diameter / 2.0R)
    End Sub

    <Extension()>
    Public Function SweepAngle(arc As IArc) As Double
        With arc
            ' End minus start, so the sign follows the order of the angles: start 0.5 and end 1.5
            ' give 1.0, and the swapped values give -1.0.
            Return .EndAngle - .StartAngle
        End With
    End Function

    <Extension()>
    Public Function XLocal(point As IPoint, Optional localPlane As Plane = Nothing) As Double
        If localPlane Is Nothing Then
            localPlane = point.Document.ActivePlane
        End If

        ' Dot product with the U axis. With origin (1, 2, 0), U = (1, 0, 0) and point (4, 5, 0),
        ' the result is 3 * 1 + 3 * 0 + 0 * 0 = 3, a distance along U when U has unit length.
        With localPlane
            Return (point.X - .X) * .Ux +
                   (point.Y - .Y) * .Uy +
                   (point.Z - .Z) * .Uz
        End With
    End Function

    <Extension()>
    Public Function YLocal(point As Point, Optional localPlane As Plane = Nothing) As Double
        If localPlane Is Nothing Then
            localPlane = point.Document.ActivePlane
        End If

        With localPlane
            Return (point.X - .X) * .Vx +
                   (point.Y - .Y) * .Vy +
                   (point.Z - .Z) * .Vz
        End With
    End Function

    <Extension()>
    Public Function ZLocal(point As Point, Optional localPlane As Plane = Nothing) As Double
        If localPlane Is Nothing Then
            localPlane = point.Document.ActivePlane
        End If

        With localPlane
            Return (point.X - .X) * .Wx +
                   (point.Y - .Y) * .Wy +
                   (point.Z - .Z) * .Wz
        End With
    End Function
End Module
