Imports Esprit
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase

Partial Public Class GeometryUtilities

    ''' <summary>The start and end points of a segment, arc or feature.</summary>
    Public Shared Function GetExtremityPoints(graphicObject As Object) As Point()
        Return {GetStartPoint(graphicObject), GetEndPoint(graphicObject)}
    End Function

    ''' <summary>
    ''' Adds to the document the edges of the box between two corners given in the coordinates of
    ''' a matrix, with points at the centres of its sides and at its centre when asked.
    ''' </summary>
    Public Shared Function CreateBox(corner0 As IComPoint, corner1 As IComPoint, matrix As IComMatrix,
                                     Optional sideCenters As Boolean = False, Optional boxCenter As Boolean = False) As List(Of IGraphicObject)
        Dim centers As New List(Of ComPoint)
        Dim segments As ComSegment(,) = ComGeometryUtilities.CreateBoxLocal(corner0, corner1, matrix, centers)
        Dim elements As New List(Of Object)
        For Each segment As ComSegment In segments
            If segment IsNot Nothing Then elements.Add(segment)
        Next
        If sideCenters Then elements.AddRange(centers)
        If boxCenter Then
            Dim center As ComPoint = ComGeometryUtilities.GetComPoint((corner0.X + corner1.X) / 2, (corner0.Y + corner1.Y) / 2, (corner0.Z + corner1.Z) / 2)
            CType(center, IManipulation).ManipulateByMatrix(matrix, False)
            elements.Add(center)
        End If
        Dim document As Document = EspritManager.Document
        Return elements.Select(Function(element) AttributesUtilities.CheckAttributes(CType(document.GraphicsCollection.Add(element), IGraphicObject))).ToList()
    End Function

End Class
