Imports Esprit
Imports EspritGeometry
Imports EspritGeometryBase

''' <summary>
''' Turns COM geometry into host objects: a virtual object is made by the document but not added
''' to it; the others are added to the graphics collection with their attributes checked.
''' </summary>
Partial Public Class ComConversionUtilities

    Public Shared Function ConvertToVirtualPoint(comPoint As IComPoint) As Point
        Return EspritManager.Document.GetPoint(comPoint.X, comPoint.Y, comPoint.Z)
    End Function

    Public Shared Function ConvertToVirtualPoints(comPoints As IEnumerable(Of IComPoint)) As Point()
        Return comPoints.Select(Function(p) ConvertToVirtualPoint(p)).ToArray()
    End Function

    Public Shared Function ConvertToPoint(comPoint As IComPoint) As Point
        Return AttributesUtilities.CheckAttributes(CType(EspritManager.GraphicsCollection.Add(comPoint), Point))
    End Function

    Public Shared Function ConvertToVirtualSegment(comSegment As IComSegment) As Segment
        Return EspritManager.Document.GetSegment(ConvertToVirtualPoint(comSegment.StartPoint), ConvertToVirtualPoint(comSegment.EndPoint))
    End Function

    Public Shared Function ConvertToVirtualSegments(comSegments As IEnumerable(Of IComSegment)) As Segment()
        Return comSegments.Select(Function(s) ConvertToVirtualSegment(s)).ToArray()
    End Function

    ''' <summary>A virtual arc with the centre, radius, angles and U, V axes of the COM arc.</summary>
    Public Shared Function ConvertToVirtualArc(comArc As IComArc) As Arc
        Dim arc As Arc = EspritManager.Document.GetArc(ConvertToVirtualPoint(comArc.CenterPoint), comArc.Radius, comArc.StartAngle, comArc.EndAngle)
        With arc
            .Ux = comArc.U.X : .Uy = comArc.U.Y : .Uz = comArc.U.Z
            .Vx = comArc.V.X : .Vy = comArc.V.Y : .Vz = comArc.V.Z
        End With
        Return arc
    End Function

    Public Shared Function ConvertToVirtualLine(comLine As IComLine) As Line
        Return EspritManager.Document.GetLine(ConvertToVirtualPoint(comLine.Point), comLine.Vector.X, comLine.Vector.Y, comLine.Vector.Z)
    End Function

    ''' <summary>The COM arc of a host arc.</summary>
    Public Shared Function ConvertToComArc(arc As Arc) As ComArc
        With arc
            Return ComGeometryUtilities.GetComArc(ComGeometryUtilities.GetComPoint(.CenterPoint.X, .CenterPoint.Y, .CenterPoint.Z),
                                                  .Radius, .StartAngle, .EndAngle,
                                                  ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz), ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz))
        End With
    End Function

    ''' <summary>A complex arc that follows the arc, with equal radii and no rise.</summary>
    Public Shared Function ConvertToComComplexArc(comArc As ComArc) As ComComplexArc
        With comArc
            Return ComGeometryUtilities.GetComComplexArc(.CenterPoint, .Radius, .StartAngle, .EndAngle, 0, .Radius, .U, .V)
        End With
    End Function

End Class
