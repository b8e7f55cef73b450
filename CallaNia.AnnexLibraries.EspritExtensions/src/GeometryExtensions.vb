Imports Esprit
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritGeometry
Imports EspritGeometryBase
Imports System.Collections.Generic
Imports System.Linq
Imports System.Runtime.CompilerServices
Public Module GeometryExtensions

#Region "Geometry Extensions"

    ''' <summary>
    ''' Returns the end point of the specified object.
    ''' </summary>
    ''' <param name="graphicObject"></param>
    ''' <returns>The end point.</returns>
    <Extension>
    Public Function EndPoint(graphicObject As IGraphicObject) As Esprit.Point

        ' EndPoint, MidPoint and StartPoint only hand the object to GeometryUtilities. Object
        ' types that are not supported are handled there.
        Return GeometryUtilities.GetEndPoint(graphicObject)

    End Function

    ''' <summary>
    ''' Returns whether point1 is the same as point2.
    ''' </summary>
    ''' <param name="point1">The point1.</param>
    ''' <param name="point2">The point2.</param>
    ''' <returns>Whether point1 is the same as point2.</returns>
    <Extension>
    Public Function IsSame(point1 As IPoint, point2 As IPoint) As Boolean

        ' Cast is lazy, so an argument that is not a ComPoint throws only when ElementAtOrDefault
        ' enumerates it. The comparison uses the default system tolerance, not exact equality.
        Dim comPoints As IEnumerable(Of ComPoint) = (New IPoint() {point1, point2}).Cast(Of ComPoint)()

        Return comPoints.ElementAtOrDefault(0).IsSameTolerance(comPoints.ElementAtOrDefault(1), SystemToleranceProvider.DefaultSystemTolerance.Value)

    End Function

    ''' <summary>
    ''' Returns the middle point of the specified object.
    ''' </summary>
    ''' <param name="graphicObject"></param>
    ''' <returns>The mid point.</returns>
    <Extension>
    Public Function MidPoint(graphicObject As IGraphicObject) As Point

        Return GeometryUtilities.GetMiddlePointAlong(graphicObject)

    End Function

    ''' <summary>
    ''' Returns the start point of the specified object.
    ''' </summary>
    ''' <param name="graphicObject"></param>
    ''' <returns>The start point.</returns>
    <Extension>
    Public Function StartPoint(graphicObject As IGraphicObject) As Point

        Return GeometryUtilities.GetStartPoint(graphicObject)

    End Function

    ''' <summary>
    ''' Converts the line to a segment.
    ''' </summary>
    ''' <param name="line"></param>
    ''' <returns>The segment.</returns>
    <Extension>
    Public Function ToSegment(line As Line) As Segment

        ' Returns an Esprit.Segment produced by GeometryUtilities. This is not the
        ' ToSegment(IComSegment) conversion in ComConversionExtensions.
        Return GeometryUtilities.ConvertToSegment(line)

    End Function

    ''' <summary>
    ''' Removes the limit from the arc.
    ''' </summary>
    ''' <param name="arc">Arc to unbound.</param>
    ''' <returns>The circle.</returns>
    <Extension>
    Public Function Unbound(arc As IArc) As Circle

        ' Returns an Esprit.Circle from GeometryUtilities, whereas ToComCircle(IArc) returns a
        ' ComCircle from the arc's own Unbound.
        Return GeometryUtilities.Unbound(arc)

    End Function

    ''' <summary>
    ''' Removes the limit from the segment.
    ''' </summary>
    ''' <param name="segment">Segment to unbound.</param>
    ''' <returns>The line.</returns>
    <Extension>
    Public Function Unbound(segment As ISegment) As Line

        ' Returns an Esprit.Line from GeometryUtilities, whereas ToComLine(ISegment) returns a
        ' ComLine from the segment's own Unbound.
        Return GeometryUtilities.Unbound(segment)

    End Function

#End Region

End Module
