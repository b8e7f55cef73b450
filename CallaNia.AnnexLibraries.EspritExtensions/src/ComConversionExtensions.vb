Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase
Imports Esprit
Imports System.Runtime.CompilerServices
Public Module ComConversionExtensions

#Region "Conversion"

    ''' <summary>
    ''' Converts an arc to a COM arc.
    ''' </summary>
    ''' <param name="arc">The arc.</param>
    ''' <returns>A COM arc.</returns>
    <Extension>
    Public Function ToComArc(arc As Esprit.IArc) As ComArc

        ' The cast throws InvalidCastException unless the arc object also implements ComArc. The
        ' result goes through ComGeometryUtilities.Clone, unlike ToComCircle(IArc), which returns
        ' the Unbound result directly.
        Return ComGeometryUtilities.Clone(DirectCast(arc, ComArc))

    End Function

    ''' <summary>
    ''' Converts an arc to a COM circle.
    ''' </summary>
    ''' <param name="arc">The arc.</param>
    ''' <returns>A COM circle.</returns>
    <Extension>
    Public Function ToComCircle(arc As Esprit.IArc) As ComCircle

        ' Returns the unbounded form of the arc, cast to ComCircle, so the start and end angles
        ' play no part. This result is not passed through Clone.
        Return DirectCast(DirectCast(arc, ComArc).Unbound, ComCircle)

    End Function

    ''' <summary>
    ''' Converts a circle to a COM circle.
    ''' </summary>
    ''' <param name="circle">The circle.</param>
    ''' <returns>A COM circle.</returns>
    <Extension>
    Public Function ToComCircle(circle As Esprit.ICircle) As ComCircle

        Return ComGeometryUtilities.Clone(DirectCast(circle, ComCircle))

    End Function

    ''' <summary>
    ''' Converts a line to a COM line.
    ''' </summary>
    ''' <param name="line">The line.</param>
    ''' <returns>A COM line.</returns>
    <Extension>
    Public Function ToComLine(line As Esprit.ILine) As ComLine

        Return ComGeometryUtilities.Clone(DirectCast(line, ComLine))

    End Function

    ''' <summary>
    ''' Converts a segment to a COM line.
    ''' </summary>
    ''' <param name="segment">The segment.</param>
    ''' <returns>A COM line.</returns>
    <Extension>
    Public Function ToComLine(segment As Esprit.ISegment) As ComLine

        ' Returns the unbounded form of the segment, cast to ComLine, so its end points play no
        ' part. This result is not passed through Clone.
        Return DirectCast(DirectCast(segment, ComSegment).Unbound, ComLine)

    End Function

    ''' <summary>
    ''' Converts a point to a COM point.
    ''' </summary>
    ''' <param name="point">The point.</param>
    ''' <returns>A COM point.</returns>
    <Extension>
    Public Function ToComPoint(point As Esprit.IPoint) As ComPoint

        Return ComGeometryUtilities.Clone(DirectCast(point, ComPoint))

    End Function

    ''' <summary>
    ''' Converts a segment to a COM segment.
    ''' </summary>
    ''' <param name="segment">The segment.</param>
    ''' <returns>A COM segment.</returns>
    <Extension>
    Public Function ToComSegment(segment As Esprit.ISegment) As ComSegment

        Return ComGeometryUtilities.Clone(DirectCast(segment, ComSegment))

    End Function

    ''' <summary>
    ''' Convers an Esprit graphic object to a COM base object.
    ''' </summary>
    ''' <param name="graphicObject">The Esprit graphic object.</param>
    ''' <returns>A COM base object.</returns>
    <Extension>
    Public Function ToComGeoBase(graphicObject As Esprit.IGraphicObject) As ComGeoBase

        ' Only arcs, circles, lines, points and segments are handled. Any other object type,
        ' curves included, returns Nothing, so callers must check the result.
        Select Case graphicObject.GraphicObjectType

            Case espGraphicObjectType.espArc

                Return (DirectCast(graphicObject, Esprit.Arc)).ToComArc

            Case espGraphicObjectType.espCircle

                Return DirectCast(graphicObject, Esprit.Circle).ToComCircle

            Case espGraphicObjectType.espLine

                Return DirectCast(graphicObject, Esprit.Line).ToComLine

            Case espGraphicObjectType.espPoint

                Return (DirectCast(graphicObject, Esprit.Point)).ToComPoint

            Case espGraphicObjectType.espSegment

                Return (DirectCast(graphicObject, Esprit.Segment)).ToComSegment

            Case Else

                Return Nothing

        End Select

    End Function

    ''' <summary>
    ''' Gets a new arc in Esprit geometry with the specified start, end, and bulge radius.
    ''' </summary>
    ''' <param name="comArc">The COM geometry arc.</param>
    ''' <returns>The new Esprit arc.</returns>
    <Extension>
    Public Function ToArc(comArc As IComArc) As Esprit.Arc

        ' Adds the arc to the document's graphics collection and applies CheckAttributes to it
        ' before returning. ToVirtualArc below does neither.
        Return CheckAttributes(GraphicObjectCastings.CArc(EspritManager.GraphicsCollection.Add(comArc)))

    End Function

    ''' <summary>
    ''' Builds the arc through Document.GetArc instead of adding it to the graphics collection.
    ''' There is no Add call and no CheckAttributes call here.
    ''' </summary>
    <Extension>
    Public Function ToVirtualArc(comArc As IComArc) As Esprit.Arc

        With comArc

            Dim virtualArc As Esprit.Arc = EspritManager.Document.GetArc(EspritManager.Document.GetPoint(.CenterPoint.X, .CenterPoint.Y, .CenterPoint.Z), .Radius, .StartAngle, .EndAngle)

            ' The inner With changes what a leading dot refers to, so the source values must name
            ' comArc explicitly. The U and V axes are set after GetArc because GetArc takes only a
            ' centre, radius and angles. Without them the orientation is whatever GetArc gives,
            ' not that of comArc.
            With virtualArc
                .Ux = comArc.U.X
                .Uy = comArc.U.Y
                .Uz = comArc.U.Z
                .Vx = comArc.V.X
                .Vy = comArc.V.Y
                .Vz = comArc.V.Z
            End With

            Return virtualArc

        End With

    End Function

    ''' <summary>
    ''' Gets a new circle in Esprit geometry with the specified radius and position.
    ''' </summary>
    ''' <param name="comCircle">The COM geometry circle.</param>
    ''' <returns>The new Esprit circle.</returns>
    <Extension>
    Public Function ToCircle(comCircle As IComCircle) As Esprit.Circle

        Return CheckAttributes(GraphicObjectCastings.CCircle(EspritManager.GraphicsCollection.Add(comCircle)))

    End Function

    ''' <summary>
    ''' Same pattern as ToVirtualArc. The circle comes from Document.GetCircle, and its U and V axes
    ''' are set afterwards from comCircle.
    ''' </summary>
    <Extension>
    Public Function ToVirtualCircle(comCircle As IComCircle) As Esprit.Circle

        With comCircle

            Dim virtualCircle As Esprit.Circle = EspritManager.Document.GetCircle(EspritManager.Document.GetPoint(.CenterPoint.X, .CenterPoint.Y, .CenterPoint.Z), .Radius)

            ' Inside this block a leading dot refers to virtualCircle, so comCircle must be named
            ' for the source values.
            With virtualCircle

                .Ux = comCircle.U.X
                .Uy = comCircle.U.Y
                .Uz = comCircle.U.Z
                .Vx = comCircle.V.X
                .Vy = comCircle.V.Y
                .Vz = comCircle.V.Z

            End With

            Return virtualCircle

        End With

    End Function

    ''' <summary>
    ''' Gets a new curve in Esprit geometry with the specified radius and position.
    ''' </summary>
    ''' <param name="comCurve">The COM geometry curve.</param>
    ''' <returns>The new Esprit curve.</returns>
    <Extension>
    Public Function ToCurve(comCurve As IComCurve) As Esprit.Curve

        ' Curves are added through Document.Curves.Add, not GraphicsCollection.Add. There is no
        ' virtual counterpart, so ToVirtualGraphicObject returns Nothing for curves.
        Return CheckAttributes(GraphicObjectCastings.CCurve(EspritManager.Document.Curves.Add(comCurve)))

    End Function

    ''' <summary>
    ''' Gets a new line in Esprit geometry with the specified point and u,v,w vector.
    ''' </summary>
    ''' <param name="comLine">The COM geometry line.</param>
    ''' <returns>The new Esprit line.</returns>
    <Extension>
    Public Function ToLine(comLine As IComLine) As Esprit.Line

        Return CheckAttributes(GraphicObjectCastings.CLine(EspritManager.GraphicsCollection.Add(comLine)))

    End Function

    ''' <summary>
    ''' Only the point and direction vector are passed to GetLine. No U or V axes are copied here,
    ''' unlike arcs and circles.
    ''' </summary>
    <Extension>
    Public Function ToVirtualLine(comLine As IComLine) As Esprit.Line

        With comLine

            Return EspritManager.Document.GetLine(EspritManager.Document.GetPoint(.Point.X, .Point.Y, .Point.Z), .Vector.X, .Vector.Y, .Vector.Z)

        End With

    End Function

    ''' <summary>
    ''' Gets a new point in Esprit geometry with the specified point.
    ''' </summary>
    ''' <param name="comPoint">The COM geometry point.</param>
    ''' <returns>The new Esprit point.</returns>
    <Extension>
    Public Function ToPoint(comPoint As IComPoint) As Esprit.Point

        Return CheckAttributes(GraphicObjectCastings.CPoint(EspritManager.GraphicsCollection.Add(comPoint)))

    End Function

    <Extension>
    Public Function ToVirtualPoint(comPoint As IComPoint) As Esprit.Point

        With comPoint

            Return EspritManager.Document.GetPoint(.X, .Y, .Z)

        End With

    End Function

    ''' <summary>
    ''' Gets a new segment in Esprit geometry with the specified points.
    ''' </summary>
    ''' <param name="comSegment">The COM geometry segment.</param>
    ''' <returns>The new Esprit segment.</returns>
    <Extension>
    Public Function ToSegment(comSegment As IComSegment) As Esprit.Segment

        Return CheckAttributes(GraphicObjectCastings.CSegment(EspritManager.GraphicsCollection.Add(comSegment)))

    End Function

    ''' <summary>
    ''' Both ends are turned into document points first, because GetSegment takes point objects
    ''' rather than coordinates.
    ''' </summary>
    <Extension>
    Public Function ToVirtualSegment(comSegment As IComSegment) As Esprit.Segment

        Dim virtualPoints(1) As Esprit.Point

        With comSegment

            virtualPoints(0) = EspritManager.Document.GetPoint(.StartPoint.X, .StartPoint.Y, .StartPoint.Z)
            virtualPoints(1) = EspritManager.Document.GetPoint(.EndPoint.X, .EndPoint.Y, .EndPoint.Z)

            Return EspritManager.Document.GetSegment(virtualPoints(0), virtualPoints(1))

        End With

    End Function

    ''' <summary>
    ''' Gets a graphic object.
    ''' </summary>
    ''' <param name="baseObject">The COM geometry base object.</param>
    ''' <returns>The Esprit graphic object.</returns>
    <Extension>
    Public Function ToGraphicObject(baseObject As ComGeoBase) As Esprit.GraphicObject

        ' Each handled case goes through the matching To method, so the new object is added to the
        ' drawing. An unhandled type returns Nothing and adds nothing.
        Dim createdGraphicObject As Esprit.GraphicObject

        Select Case baseObject.Type

            Case EspritGeometryBase.geoElementType.geoArc
                createdGraphicObject = GraphicObjectCastings.CGraphicObject(ToArc(CComArc(baseObject)))
            Case EspritGeometryBase.geoElementType.geoCircle
                createdGraphicObject = GraphicObjectCastings.CGraphicObject(ToCircle(CComCircle(baseObject)))
            Case EspritGeometryBase.geoElementType.geoCurve
                createdGraphicObject = GraphicObjectCastings.CGraphicObject(ToCurve(CComCurve(baseObject)))
            Case EspritGeometryBase.geoElementType.geoLine
                createdGraphicObject = GraphicObjectCastings.CGraphicObject(ToLine(CComLine(baseObject)))
            Case EspritGeometryBase.geoElementType.geoPoint
                createdGraphicObject = GraphicObjectCastings.CGraphicObject(ToPoint(CComPoint(baseObject)))
            Case EspritGeometryBase.geoElementType.geoSegment
                createdGraphicObject = GraphicObjectCastings.CGraphicObject(ToSegment(CComSegment(baseObject)))
            Case Else
                createdGraphicObject = Nothing
        End Select

        Return createdGraphicObject

    End Function

    ''' <summary>
    ''' Gets a virtual graphic object.
    ''' </summary>
    ''' <param name="baseObject">The COM geometry base object.</param>
    ''' <returns>The Esprit graphic object.</returns>
    <Extension>
    Public Function ToVirtualGraphicObject(baseObject As ComGeoBase) As Esprit.GraphicObject

        ' There is no geoCurve case here, so a curve falls into Case Else and returns Nothing.
        Dim createdGraphicObject As Esprit.GraphicObject

        Select Case baseObject.Type

            Case EspritGeometryBase.geoElementType.geoArc
                createdGraphicObject = GraphicObjectCastings.CGraphicObject(ToVirtualArc(CComArc(baseObject)))
            Case EspritGeometryBase.geoElementType.geoCircle
                createdGraphicObject = GraphicObjectCastings.CGraphicObject(ToVirtualCircle(CComCircle(baseObject)))
            Case EspritGeometryBase.geoElementType.geoLine
                createdGraphicObject = GraphicObjectCastings.CGraphicObject(ToVirtualLine(CComLine(baseObject)))
            Case EspritGeometryBase.geoElementType.geoPoint
                createdGraphicObject = GraphicObjectCastings.CGraphicObject(ToVirtualPoint(CComPoint(baseObject)))
            Case EspritGeometryBase.geoElementType.geoSegment
                createdGraphicObject = GraphicObjectCastings.CGraphicObject(ToVirtualSegment(CComSegment(baseObject)))
            Case Else
                createdGraphicObject = Nothing
        End Select

        Return createdGraphicObject

    End Function

    ''' <summary>
    ''' Takes the same argument list as ToComEllipseArc below. The two methods differ only in the
    ''' helper they call.
    ''' </summary>
    <Extension>
    Public Function ToComComplexArc(comArc As IComArc) As EspritGeometry.ComComplexArc

        With comArc

            Return ComGeometryUtilities.GetComComplexArc(.CenterPoint, .Radius, .StartAngle, .EndAngle, 0, .Radius, .U, .V)

        End With

    End Function

    <Extension>
    Public Function ToComEllipseArc(comArc As IComArc) As EspritGeometry.ComEllipseArc

        With comArc

            Return ComGeometryUtilities.GetComEllipseArc(.CenterPoint, .Radius, .StartAngle, .EndAngle, 0, .Radius, .U, .V)

        End With

    End Function

#End Region

End Module
