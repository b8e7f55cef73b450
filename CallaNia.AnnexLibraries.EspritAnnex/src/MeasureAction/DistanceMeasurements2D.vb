Imports System.ComponentModel
Imports Esprit

Namespace MeasureAction

    ''' <summary>
    ''' The distance of two locations, and its projections on the XY, YZ and ZX planes of each
    ''' frame.
    ''' </summary>
    Public Class DistanceMeasurements2D
        Inherits Measurements

        ''' <summary>
        ''' Measured values appear only after both locations are set through the default Item
        ''' property, whose setter calls Refresh.
        ''' </summary>
        Public Sub New(activePlane As Plane, activeWorkCoordinate As WorkCoordinate)
            MyBase.New(activePlane, activeWorkCoordinate)
        End Sub

        ''' <summary>The distance in the plane of two axes of a frame (0 X, 1 Y, 2 Z).</summary>
        Private Function Distance(frame As Integer, axis1 As Integer, axis2 As Integer) As Double?
            ' The result is the root of the squares of two components of one frame. With deltas
            ' (3, 4, 12), XY is 5, YZ is √160 ≈ 12.65 and ZX is √153 ≈ 12.37.
            If FrameDeltas(frame) Is Nothing Then Return Nothing
            Return Math.Sqrt(FrameDeltas(frame)(axis1) ^ 2 + FrameDeltas(frame)(axis2) ^ 2)
        End Function

        <Category("Global"), DisplayName("Total Distance")>
        Public ReadOnly Property TotalDistance As Double?
            Get
                ' The total distance is worked out only from the global deltas, so it has no
                ' active plane or work coordinate form. With deltas (3, 4, 12) it is √169 = 13.
                If FrameDeltas(0) Is Nothing Then Return Nothing
                Return Math.Sqrt(FrameDeltas(0)(0) ^ 2 + FrameDeltas(0)(1) ^ 2 + FrameDeltas(0)(2) ^ 2)
            End Get
        End Property

        ''' <summary>
        ''' The axis pairs are (0,1), (1,2) and (2,0). Because each component is squared, the order
        ''' within a pair does not change the result.
        ''' </summary>
        <Category("Global"), DisplayName("XY")>
        Public ReadOnly Property DeltaXY As Double?
            Get
                Return Distance(0, 0, 1)
            End Get
        End Property

        <Category("Global"), DisplayName("YZ")>
        Public ReadOnly Property DeltaYZ As Double?
            Get
                Return Distance(0, 1, 2)
            End Get
        End Property

        <Category("Global"), DisplayName("ZX")>
        Public ReadOnly Property DeltaZX As Double?
            Get
                Return Distance(0, 2, 0)
            End Get
        End Property

        ''' <summary>
        ''' These use frame 1, the active plane, which is the global frame when no plane is set.
        ''' </summary>
        <Category("Active Plane"), DisplayName("XY")>
        Public ReadOnly Property DeltaXYActivePlane As Double?
            Get
                Return Distance(1, 0, 1)
            End Get
        End Property

        <Category("Active Plane"), DisplayName("YZ")>
        Public ReadOnly Property DeltaYZActivePlane As Double?
            Get
                Return Distance(1, 1, 2)
            End Get
        End Property

        <Category("Active Plane"), DisplayName("ZX")>
        Public ReadOnly Property DeltaZXActivePlane As Double?
            Get
                Return Distance(1, 2, 0)
            End Get
        End Property

        ''' <summary>
        ''' These use frame 2, the active work coordinate's plane, which is the global frame when no
        ''' work coordinate is set.
        ''' </summary>
        <Category("Active Work Coordinate"), DisplayName("XY")>
        Public ReadOnly Property DeltaXYActiveWorkCoordinate As Double?
            Get
                Return Distance(2, 0, 1)
            End Get
        End Property

        <Category("Active Work Coordinate"), DisplayName("YZ")>
        Public ReadOnly Property DeltaYZActiveWorkCoordinate As Double?
            Get
                Return Distance(2, 1, 2)
            End Get
        End Property

        <Category("Active Work Coordinate"), DisplayName("ZX")>
        Public ReadOnly Property DeltaZXActiveWorkCoordinate As Double?
            Get
                Return Distance(2, 2, 0)
            End Get
        End Property

    End Class

End Namespace
