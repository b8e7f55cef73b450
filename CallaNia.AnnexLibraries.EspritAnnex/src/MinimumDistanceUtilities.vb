Imports EspritGeometryBase
Imports EspritSolids

''' <summary>
''' The minimum distance between two objects (points and bounded geometry, as COM geometry or as
''' graphic objects): each bounded element is taken at 256 equal steps along it, and the nearest
''' pair of those points is the answer.
''' </summary>
Public Module MinimumDistanceUtilities

    Private Const Steps As Integer = 256

    Public Function TryGetMinimumDistanceData(object1 As Object, object2 As Object, ByRef returnMinimumDistanceData As MinimumDistanceData) As Boolean
        Dim points1 As List(Of IComPoint) = GetPoints(object1)
        Dim points2 As List(Of IComPoint) = GetPoints(object2)
        If points1 Is Nothing OrElse points2 Is Nothing Then Return False
        Dim best As MinimumDistanceData = Nothing
        For Each point1 As IComPoint In points1
            For Each point2 As IComPoint In points2
                Dim distance As Double = ComGeometryUtilities.Distance2Points(point1, point2)
                If best Is Nothing OrElse distance < best.Distance Then
                    best = New MinimumDistanceData With {.Distance = distance,
                                                         .Item1 = New MinimumDistanceItem With {.Point = point1},
                                                         .Item2 = New MinimumDistanceItem With {.Point = point2}}
                End If
            Next
        Next
        returnMinimumDistanceData = best
        Return best IsNot Nothing
    End Function

    ''' <summary>The points an object is taken at; Nothing for an object of another kind.</summary>
    Private Function GetPoints(entry As Object) As List(Of IComPoint)
        If TypeOf entry Is IComPoint Then Return New List(Of IComPoint) From {CType(entry, IComPoint)}
        If TypeOf entry Is Esprit.IPoint Then
            With CType(entry, Esprit.IPoint)
                Return New List(Of IComPoint) From {ComGeometryUtilities.GetComPoint(.X, .Y, .Z)}
            End With
        End If
        Dim bounded As ComGeoBounded = TryCast(entry, ComGeoBounded)
        If bounded Is Nothing Then Return Nothing
        Dim length As Double = bounded.Length
        Return Enumerable.Range(0, Steps + 1).Select(Function(i) CType(bounded.PointAlong(length * i / Steps), IComPoint)).ToList()
    End Function

End Module
