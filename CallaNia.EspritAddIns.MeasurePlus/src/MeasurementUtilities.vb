' Finds how far along a curve or bounded element a given point lies. The Try overloads return
' success as a Boolean and the length through ByRef. GetLengthAlong turns any failure into 0, so 0
' can mean either failure or a point at the start. A length above the system tolerance is accepted
' at once. A near-zero length is accepted only if the point at that length matches the given point
' within 0.0001. Any exception makes the function return False.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports Esprit

Public Class MeasurementUtilities

    Public Shared Function GetLengthAlong(curve As ICurve, point As EspritGeometryBase.IComPoint) As Double
        Dim lengthAlong As Double
        If TryGetLengthAlong(curve, point, lengthAlong) Then
            Return lengthAlong
        End If
        Return 0
    End Function

    Public Shared Function TryGetLengthAlong(curve As ICurve, point As EspritGeometryBase.IComPoint, ByRef returnLengthAlong As Double) As Boolean
        ' The ESPRIT curve API measures against an Esprit.Point, so the COM point is converted
        ' first.
        Dim virtualLine As Esprit.Point = ComConversionUtilities.ConvertToVirtualPoint(point)
        Try
            returnLengthAlong = curve.LengthAlong(virtualLine)
            ' A near-zero result is ambiguous: the point may sit at the curve's start, or it may
            ' not project onto the curve at all. The check below resolves that.
            If returnLengthAlong > SystemToleranceProvider.DefaultSystemTolerance.Value Then
                Return True
            End If
            ' If PointAlong returns something that is not an IComPoint, testPoint is Nothing and
            ' the result is False.
            Dim testPoint As EspritGeometryBase.IComPoint = TryCast(curve.PointAlong(returnLengthAlong), EspritGeometryBase.IComPoint)
            Return testPoint IsNot Nothing AndAlso testPoint.IsSameTolerance(point, 0.0001)
        Catch ex As Exception
        End Try
    End Function

    Public Shared Function TryGetLengthAlong(element As EspritGeometryBase.ComGeoBounded, point As EspritGeometryBase.IComPoint, ByRef returnLengthAlong As Double) As Boolean
        Try
            ' This overload works on ComGeoBounded directly, so no conversion is needed. If an
            ' exception occurs, returnLengthAlong may already hold a value even though the
            ' function returns False.
            returnLengthAlong = element.LengthAlong(point)
            If returnLengthAlong > SystemToleranceProvider.DefaultSystemTolerance.Value Then
                Return True

            End If

            Return element.PointAlong(returnLengthAlong).IsSameTolerance(point, 0.0001)
        Catch ex As Exception
        End Try
    End Function
End Class
