Imports Esprit
Imports EspritGeometry

Partial Public Class ComConversionUtilities

    ''' <summary>The COM arc of a host arc, or the full-turn arc of a host circle.</summary>
    Public Shared Function ConvertToComArc(graphicObject As IGraphicObject) As ComArc
        Dim circle As Circle = TryCast(graphicObject, Circle)
        If circle Is Nothing Then Return ConvertToComArc(CType(graphicObject, Arc))
        With circle
            Return ComGeometryUtilities.GetComArc(ComGeometryUtilities.GetComPoint(.CenterPoint.X, .CenterPoint.Y, .CenterPoint.Z),
                                                  .Radius, 0, 2 * Math.PI,
                                                  ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz), ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz))
        End With
    End Function

End Class
