Imports Esprit
Imports EspritConstants

Partial Public Class GeometryUtilities

    ''' <summary>The distance between two points.</summary>
    Public Shared Function Distance2Points(point1 As IPoint, point2 As IPoint) As Double
        Return Distance(point1, point2)
    End Function

    ''' <summary>The points a user snaps to on an object: its ends, and its middle for a segment or arc.</summary>
    Public Shared Function GetSnapPoints(graphicObject As IGraphicObject) As Point()
        Select Case graphicObject.GraphicObjectType
            Case espGraphicObjectType.espPoint
                Return {CType(graphicObject, Point)}
            Case espGraphicObjectType.espSegment, espGraphicObjectType.espArc
                Return {GetStartPoint(graphicObject), GetMiddlePointAlong(graphicObject), GetEndPoint(graphicObject)}
            Case Else
                Return GetExtremityPoints(graphicObject).Where(Function(point) point IsNot Nothing).ToArray()
        End Select
    End Function

    ''' <summary>True when the segment runs along X (no change in Y and Z).</summary>
    Public Shared Function IsHorizontal(segment As Segment) As Boolean
        Return IsZero(segment.YEnd - segment.YStart) AndAlso IsZero(segment.ZEnd - segment.ZStart)
    End Function

    ''' <summary>True when the line runs along X.</summary>
    Public Shared Function IsHorizontal(line As Line) As Boolean
        Return IsZero(line.Uy) AndAlso IsZero(line.Uz)
    End Function

    ''' <summary>True when the segment runs along Z in the ZX plane (no change in X and Y): a turning profile's horizontal.</summary>
    Public Shared Function IsHorizontalZX(segment As Segment) As Boolean
        Return IsZero(segment.XEnd - segment.XStart) AndAlso IsZero(segment.YEnd - segment.YStart)
    End Function

    Public Shared Function IsHorizontalZX(line As Line) As Boolean
        Return IsZero(line.Ux) AndAlso IsZero(line.Uy)
    End Function

    ''' <summary>
    ''' The box as CreateBox makes it; with group, the objects made are also added to the group.
    ''' </summary>
    Public Shared Function CreateBox(corner0 As EspritGeometryBase.IComPoint, corner1 As EspritGeometryBase.IComPoint, matrix As EspritGeometryBase.IComMatrix,
                                     sideCenters As Boolean, boxCenter As Boolean, group As Boolean) As List(Of IGraphicObject)
        Dim created = CreateBox(corner0, corner1, matrix, sideCenters, boxCenter)
        If group Then
            For Each graphicObject In created
                EspritManager.Document.Group.Add(graphicObject)
            Next
        End If
        Return created
    End Function

    Private Shared Function IsZero(value As Double) As Boolean
        Return Math.Abs(value) <= SystemToleranceProvider.DefaultSystemTolerance.Value
    End Function

End Class
