Imports Esprit
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritSolids

''' <summary>
''' Parametric curves on a solid face: curves along U (or V) at steps of the other parameter,
''' made of points of the face's surface and added to the document in one undo step per
''' direction; and the range of their curvature.
''' </summary>
Public Class FeatureRecognitionUtilities

    ''' <summary>Points taken along each curve.</summary>
    Private Const PointsPerCurve As Integer = 21

    ''' <summary>Curves along U spaced by vIncrementPercent, then curves along V spaced by uIncrementPercent.</summary>
    Public Shared Function TryCreateParametricCurveMesh(solidFace As SolidFace, uIncrementPercent As Decimal, vIncrementPercent As Decimal,
                                                        ByRef returnCurves As List(Of IComCurve)()) As Boolean
        Dim uCurves As List(Of IComCurve) = Nothing, vCurves As List(Of IComCurve) = Nothing
        returnCurves = Nothing
        If Not TryCreateParametricCurves(solidFace, espParametricCuttingDirection.espU, vIncrementPercent, uCurves) Then Return False
        If Not TryCreateParametricCurves(solidFace, espParametricCuttingDirection.espV, uIncrementPercent, vCurves) Then Return False
        returnCurves = {uCurves, vCurves}
        Return True
    End Function

    ''' <summary>Curves along the direction at 0%, the increment, twice the increment ... 100% of the other parameter.</summary>
    Public Shared Function TryCreateParametricCurves(solidFace As SolidFace, direction As espParametricCuttingDirection, incrementPercent As Decimal,
                                                     ByRef returnCurves As List(Of IComCurve)) As Boolean
        returnCurves = Nothing
        If incrementPercent <= 0 Then Return False
        Dim percents As New List(Of Decimal)
        Dim percent As Decimal = 0
        While percent < 100
            percents.Add(percent)
            percent += incrementPercent
        End While
        percents.Add(100)
        returnCurves = AddCurves(solidFace, direction, percents)
        Return returnCurves.Any()
    End Function

    ''' <summary>One curve along the direction at a percent of the other parameter.</summary>
    Public Shared Function TryCreateParametricCurvesAt(solidFace As SolidFace, direction As espParametricCuttingDirection, percent As Decimal,
                                                       ByRef returnCurves As IEnumerable(Of IComCurve)) As Boolean
        returnCurves = Nothing
        If percent < 0 OrElse percent > 100 Then Return False
        returnCurves = AddCurves(solidFace, direction, {percent})
        Return returnCurves.Any()
    End Function

    ''' <summary>
    ''' The curvatures of the curves: element 0 holds the least curvature of each curve, element 1
    ''' the greatest. The curves are COM geometry, so there are no document curves to survey.
    ''' </summary>
    Public Shared Function GetCurvatureRange(curves As IEnumerable(Of IComCurve), ByRef returnSurveys As IEnumerable(Of Curve)) As IEnumerable(Of Double)()
        returnSurveys = Enumerable.Empty(Of Curve)()
        Dim curveCurvatures = curves.Select(Function(curve) CurvaturesAlong(curve)).ToList()
        Return {curveCurvatures.Select(Function(c) c.Min()).ToList(), curveCurvatures.Select(Function(c) c.Max()).ToList()}
    End Function

    ''' <summary>The curvature at each inner point of a curve: one over the radius of the circle through it and its neighbours.</summary>
    Private Shared Function CurvaturesAlong(curve As IComCurve) As List(Of Double)
        Dim points As List(Of IComPoint) = Enumerable.Range(0, PointsPerCurve).Select(Function(i) CType(curve.PointAlong(curve.Length * i / (PointsPerCurve - 1)), IComPoint)).ToList()
        Dim result As New List(Of Double)
        For i As Integer = 1 To points.Count - 2
            Dim a = ComGeometryUtilities.Distance2Points(points(i - 1), points(i))
            Dim b = ComGeometryUtilities.Distance2Points(points(i), points(i + 1))
            Dim c = ComGeometryUtilities.Distance2Points(points(i - 1), points(i + 1))
            Dim s = (a + b + c) / 2
            Dim area = Math.Sqrt(Math.Max(0, s * (s - a) * (s - b) * (s - c)))
            result.Add(If(a * b * c = 0, 0, 4 * area / (a * b * c)))
        Next
        If Not result.Any() Then result.Add(0)
        Return result
    End Function

    Private Shared Function AddCurves(solidFace As SolidFace, direction As espParametricCuttingDirection, percents As IEnumerable(Of Decimal)) As List(Of IComCurve)
        Dim limits As New SolidAnalysis.FaceLimits(solidFace)
        Dim surface As SolidSurface = solidFace.SolidSurface
        Dim document As Document = EspritManager.Document
        Dim curves As New List(Of IComCurve)
        document.OpenUndoTransaction()
        For Each percent As Decimal In percents
            Dim curve As New ComCurveClass()
            For i As Integer = 0 To PointsPerCurve - 1
                Dim along As Decimal = CDec(i * 100 / (PointsPerCurve - 1))
                If direction = espParametricCuttingDirection.espU Then
                    curve.Points.Add(surface.PointAlong(limits.U.GetCoordinate(along), limits.V.GetCoordinate(percent)))
                Else
                    curve.Points.Add(surface.PointAlong(limits.U.GetCoordinate(percent), limits.V.GetCoordinate(along)))
                End If
            Next
            AttributesUtilities.CheckAttributes(CType(document.GraphicsCollection.Add(curve), IGraphicObject))
            curves.Add(curve)
        Next
        document.CloseUndoTransaction()
        Return curves
    End Function

End Class
