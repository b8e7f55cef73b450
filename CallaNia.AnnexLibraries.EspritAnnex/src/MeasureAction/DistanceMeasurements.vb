Imports System.ComponentModel
Imports Esprit

Namespace MeasureAction

    ''' <summary>The differences of two locations along the X, Y and Z axes of each frame.</summary>
    Public Class DistanceMeasurements
        Inherits Measurements

        ''' <summary>
        ''' The base constructor sets the plane and work coordinate, and each of those setters calls
        ''' Refresh. FrameDeltas stays Nothing per frame until both locations are set.
        ''' </summary>
        Public Sub New(activePlane As Plane, activeWorkCoordinate As WorkCoordinate)
            MyBase.New(activePlane, activeWorkCoordinate)
        End Sub

        ''' <summary>
        ''' Picks one value from FrameDeltas by frame (0 global, 1 active plane, 2 active work
        ''' coordinate) and axis (0 X, 1 Y, 2 Z). The result is Nothing while a location is missing.
        ''' Values are absolute, so locations (1,5,0) and (4,2,0) give X 3, Y 3, Z 0.
        ''' </summary>
        Private Function Delta(frame As Integer, axis As Integer) As Double?
            If FrameDeltas(frame) Is Nothing Then Return Nothing
            Return FrameDeltas(frame)(axis)
        End Function

        ''' <summary>
        ''' Category groups the nine properties by frame in a property grid, and DisplayName repeats
        ''' X, Y and Z within each group.
        ''' </summary>
        <Category("Global"), DisplayName("X")>
        Public ReadOnly Property DeltaX As Double?
            Get
                Return Delta(0, 0)
            End Get
        End Property

        <Category("Global"), DisplayName("Y")>
        Public ReadOnly Property DeltaY As Double?
            Get
                Return Delta(0, 1)
            End Get
        End Property

        <Category("Global"), DisplayName("Z")>
        Public ReadOnly Property DeltaZ As Double?
            Get
                Return Delta(0, 2)
            End Get
        End Property

        ''' <summary>
        ''' With no ActivePlane, frame 1 is computed with the global XYZ matrix, so these values
        ''' equal the global ones.
        ''' </summary>
        <Category("Active Plane"), DisplayName("X")>
        Public ReadOnly Property DeltaXActivePlane As Double?
            Get
                Return Delta(1, 0)
            End Get
        End Property

        <Category("Active Plane"), DisplayName("Y")>
        Public ReadOnly Property DeltaYActivePlane As Double?
            Get
                Return Delta(1, 1)
            End Get
        End Property

        <Category("Active Plane"), DisplayName("Z")>
        Public ReadOnly Property DeltaZActivePlane As Double?
            Get
                Return Delta(1, 2)
            End Get
        End Property

        ''' <summary>
        ''' Frame 2 uses the work coordinate's plane. Without a work coordinate it falls back to the
        ''' global XYZ matrix like the active plane does.
        ''' </summary>
        <Category("Active Work Coordinate"), DisplayName("X")>
        Public ReadOnly Property DeltaXActiveWorkCoordinate As Double?
            Get
                Return Delta(2, 0)
            End Get
        End Property

        <Category("Active Work Coordinate"), DisplayName("Y")>
        Public ReadOnly Property DeltaYActiveWorkCoordinate As Double?
            Get
                Return Delta(2, 1)
            End Get
        End Property

        <Category("Active Work Coordinate"), DisplayName("Z")>
        Public ReadOnly Property DeltaZActiveWorkCoordinate As Double?
            Get
                Return Delta(2, 2)
            End Get
        End Property

    End Class

End Namespace
