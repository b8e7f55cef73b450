' Typed casts that let callers treat Esprit geometry interfaces, generic COM geometry values or
' untyped edge geometry as specific EspritGeometry COM classes such as ComArc, ComSegment or
' ComCurve. Each overload is a single DirectCast, so nothing is converted and the same reference
' comes back. A value of the wrong runtime type throws InvalidCastException, while Nothing passes
' through as Nothing. Overload resolution picks the interface, generic or Object form from the
' argument's static type.
Imports EspritGeometry
Imports EspritGeometryBase
Public Module ComGeometryCastings

#Region "COM Geometry Castings"

    Public Function CComArc(arc As Esprit.IArc) As ComArc

        Return DirectCast(arc, ComArc)

    End Function

    ''' <summary>
    ''' Boxing through CObj lets the cast compile for any T constrained to ComGeoBase and leaves the
    ''' type check to run time. The other generic overloads follow the same pattern.
    ''' </summary>
    Public Function CComArc(Of T As ComGeoBase)(comArc As T) As ComArc

        Return DirectCast(CObj(comArc), ComArc)

    End Function

    ''' <summary>
    ''' Takes Object so that untyped edge geometry can be cast without first being typed as an
    ''' Esprit interface.
    ''' </summary>
    Public Function CComArc(edgeGeometry As Object) As ComArc

        Return DirectCast(edgeGeometry, ComArc)

    End Function

    Public Function CComCircle(Of T As ComGeoBase)(comCircle As T) As ComCircle

        Return DirectCast(CObj(comCircle), ComCircle)

    End Function

    Public Function CComCircle(circle As Esprit.ICircle) As ComCircle

        Return DirectCast(circle, ComCircle)

    End Function

    Public Function CComComplexArc(Of T As ComGeoBase)(comComplexArc As T) As ComComplexArc

        Return DirectCast(CObj(comComplexArc), ComComplexArc)

    End Function

    Public Function CComCurve(Of T As ComGeoBase)(comCurve As T) As ComCurve

        Return DirectCast(CObj(comCurve), ComCurve)

    End Function

    Public Function CComCurve(edgeGeometry As Object) As ComCurve

        Return DirectCast(edgeGeometry, ComCurve)

    End Function

    Public Function CComEllipse(Of T As ComGeoBase)(comEllipse As T) As ComEllipse

        Return DirectCast(CObj(comEllipse), ComEllipse)

    End Function

    Public Function CComEllipseArc(Of T As ComGeoBase)(comEllipseArc As T) As ComEllipseArc

        Return DirectCast(CObj(comEllipseArc), ComEllipseArc)

    End Function

    Public Function CComGeoBase(graphicObject As Esprit.IGraphicObject) As ComGeoBase

        Return DirectCast(graphicObject, ComGeoBase)

    End Function

    Public Function CComLine(Of T As ComGeoBase)(comLine As T) As ComLine

        Return DirectCast(CObj(comLine), ComLine)

    End Function

    Public Function CComLine(line As Esprit.ILine) As ComLine

        Return DirectCast(line, ComLine)

    End Function

    Public Function CComPoint(Of T As ComGeoBase)(comPoint As T) As ComPoint

        Return DirectCast(CObj(comPoint), ComPoint)

    End Function

    Public Function CComPoint(point As Esprit.IPoint) As ComPoint

        Return DirectCast(point, ComPoint)

    End Function

    Public Function CComSegment(Of T As ComGeoBase)(comSegment As T) As ComSegment

        Return DirectCast(CObj(comSegment), ComSegment)

    End Function

    Public Function CComSegment(edgeGeometry As Object) As ComSegment

        Return DirectCast(edgeGeometry, ComSegment)

    End Function

    Public Function CComSegment(segment As Esprit.ISegment) As ComSegment

        Return DirectCast(segment, ComSegment)

    End Function

    Public Function CComVector(Of T As ComGeoBase)(comVector As T) As ComVector

        Return DirectCast(CObj(comVector), ComVector)

    End Function

#End Region

End Module
