Imports System.ComponentModel
Imports Esprit

Namespace MeasureAction

    ''' <summary>
    ''' The angles of a measurement: the angle between the two picked elements (set by the caller)
    ''' and the angles of the line through the two locations to the XY, YZ and ZX planes.
    ''' </summary>
    Public Class AngleMeasurements
        Inherits Measurements

        Public Sub New(activePlane As Plane, activeWorkCoordinate As WorkCoordinate)
            MyBase.New(activePlane, activeWorkCoordinate)
        End Sub

        <Category("Elements"), DisplayName("Angle Between")>
        Public Property AngleBetween As Double?

        ''' <summary>The angle in degrees of the line to the plane normal to an axis (0 X, 1 Y, 2 Z).</summary>
        Private Function AngleToPlane(normalAxis As Integer) As Double?
            Dim deltas = FrameDeltas(0)
            If deltas Is Nothing Then Return Nothing
            Dim length As Double = Math.Sqrt(deltas(0) ^ 2 + deltas(1) ^ 2 + deltas(2) ^ 2)
            If length = 0 Then Return Nothing
            Return Math.Asin(deltas(normalAxis) / length) * 180 / Math.PI
        End Function

        <Category("Measured Distance"), DisplayName("To XY Plane")>
        Public ReadOnly Property AngleToXYPlane As Double?
            Get
                Return AngleToPlane(2)
            End Get
        End Property

        <Category("Measured Distance"), DisplayName("To YZ Plane")>
        Public ReadOnly Property AngleToYZPlane As Double?
            Get
                Return AngleToPlane(0)
            End Get
        End Property

        <Category("Measured Distance"), DisplayName("To ZX Plane")>
        Public ReadOnly Property AngleToZXPlane As Double?
            Get
                Return AngleToPlane(1)
            End Get
        End Property

    End Class

End Namespace
