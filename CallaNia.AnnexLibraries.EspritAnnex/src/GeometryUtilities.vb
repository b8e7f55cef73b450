Imports Esprit
Imports EspritConstants

''' <summary>Points, ends and unbounded forms of the host's geometry objects.</summary>
Public Class GeometryUtilities

    ''' <summary>True when both points are within the default system tolerance of each other.</summary>
    Public Shared Function IsSamePoint(point1 As IPoint, point2 As IPoint) As Boolean
        Return Distance(point1, point2) <= SystemToleranceProvider.DefaultSystemTolerance.Value
    End Function

    Public Shared Function Distance(point1 As IPoint, point2 As IPoint) As Double
        Return Math.Sqrt((point1.X - point2.X) ^ 2 + (point1.Y - point2.Y) ^ 2 + (point1.Z - point2.Z) ^ 2)
    End Function

    ''' <summary>The point halfway between two points (not added to the document).</summary>
    Public Shared Function GetMidPoint(point1 As IPoint, point2 As IPoint) As Point
        Return EspritManager.Document.GetPoint((point1.X + point2.X) / 2, (point1.Y + point2.Y) / 2, (point1.Z + point2.Z) / 2)
    End Function

    Public Shared Function GetStartPoint(graphicObject As Object) As Point
        Return GetExtremity(graphicObject, espExtremityType.espExtremityStart)
    End Function

    Public Shared Function GetEndPoint(graphicObject As Object) As Point
        Return GetExtremity(graphicObject, espExtremityType.espExtremityEnd)
    End Function

    Public Shared Function GetMiddlePointAlong(graphicObject As Object) As Point
        Return GetExtremity(graphicObject, espExtremityType.espExtremityMiddle)
    End Function

    ''' <summary>A point is its own extremity; segments, arcs and features give theirs; others Nothing.</summary>
    Private Shared Function GetExtremity(graphicObject As Object, extremityType As espExtremityType) As Point
        Select Case True
            Case TypeOf graphicObject Is Point
                Return DirectCast(graphicObject, Point)
            Case TypeOf graphicObject Is Segment
                Return DirectCast(graphicObject, Segment).Extremity(extremityType)
            Case TypeOf graphicObject Is Arc
                Return DirectCast(graphicObject, Arc).Extremity(extremityType)
            Case TypeOf graphicObject Is FeatureBase
                Return DirectCast(graphicObject, FeatureBase).Extremity(extremityType)
        End Select
        Return Nothing
    End Function

    ''' <summary>The segment of unit length from a line's point along its direction.</summary>
    Public Shared Function ConvertToSegment(line As Line) As Segment
        With line
            Dim length = Math.Sqrt(.Ux * .Ux + .Uy * .Uy + .Uz * .Uz)
            If length = 0 Then length = 1
            Return .Document.GetSegment(.Document.GetPoint(.X, .Y, .Z), .Document.GetPoint(.X + .Ux / length, .Y + .Uy / length, .Z + .Uz / length))
        End With
    End Function

    ''' <summary>The circle an arc lies on.</summary>
    Public Shared Function Unbound(arc As IArc) As Circle
        Dim theArc = DirectCast(arc, Arc)
        Dim circle As Circle = theArc.Document.GetCircle(theArc.CenterPoint, theArc.Radius)
        SetCircleVectors(circle, theArc)
        Return circle
    End Function

    ''' <summary>The line a segment lies on.</summary>
    Public Shared Function Unbound(segment As ISegment) As Line
        With DirectCast(segment, Segment)
            Return .Document.GetLine(.Document.GetPoint(.XStart, .YStart, .ZStart), .XEnd - .XStart, .YEnd - .YStart, .ZEnd - .ZStart)
        End With
    End Function

    ''' <summary>Gives a circle the U and V axes of an arc.</summary>
    Public Shared Sub SetCircleVectors(circle As Circle, arc As Arc)
        circle.Ux = arc.Ux : circle.Uy = arc.Uy : circle.Uz = arc.Uz
        circle.Vx = arc.Vx : circle.Vy = arc.Vy : circle.Vz = arc.Vz
    End Sub

    ''' <summary>The line through a point along the W axis (normal) of a plane.</summary>
    Public Shared Function NormalToPlaneThroughPoint(plane As Plane, point As Point) As Line
        Return point.Document.GetLine(point, plane.Wx, plane.Wy, plane.Wz)
    End Function

End Class
