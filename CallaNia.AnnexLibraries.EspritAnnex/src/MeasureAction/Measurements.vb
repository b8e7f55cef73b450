Imports System.ComponentModel
Imports Esprit
Imports EspritGeometryBase

Namespace MeasureAction

    ''' <summary>
    ''' What the measurements of two locations share: the locations (0 and 1), the active plane
    ''' and work coordinate they are also read in, and the frames of those two.
    ''' </summary>
    Public MustInherit Class Measurements

        Private ReadOnly locations(1) As IComPoint
        Private _ActivePlane As Plane
        Private _ActiveWorkCoordinate As WorkCoordinate

        Protected Sub New(activePlane As Plane, activeWorkCoordinate As WorkCoordinate)
            Me.ActivePlane = activePlane
            Me.ActiveWorkCoordinate = activeWorkCoordinate
        End Sub

        <Browsable(False)>
        Default Public Property Item(index As Integer) As IComPoint
            Get
                Return locations(index)
            End Get
            Set(value As IComPoint)
                locations(index) = value
                Refresh()
            End Set
        End Property

        <Browsable(False)>
        Public Property ActivePlane As Plane
            Get
                Return _ActivePlane
            End Get
            Set(value As Plane)
                _ActivePlane = value
                Refresh()
            End Set
        End Property

        <Browsable(False)>
        Public Property ActiveWorkCoordinate As WorkCoordinate
            Get
                Return _ActiveWorkCoordinate
            End Get
            Set(value As WorkCoordinate)
                _ActiveWorkCoordinate = value
                Refresh()
            End Set
        End Property

        ''' <summary>True when both locations are set.</summary>
        <Browsable(False)>
        Public ReadOnly Property LocationsSet As Boolean
            Get
                Return locations(0) IsNot Nothing AndAlso locations(1) IsNot Nothing
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property ActivePlaneMatrix As IComMatrix
            Get
                If _ActivePlane Is Nothing Then Return ComGeometryUtilities.ComXYZMatrix
                Return PlaneUtilities.GetPlaneMatrix(_ActivePlane)
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property ActiveWorkCoordinateMatrix As IComMatrix
            Get
                If _ActiveWorkCoordinate Is Nothing Then Return ComGeometryUtilities.ComXYZMatrix
                Return ComGeometryUtilities.GetComMatrix(_ActiveWorkCoordinate.Plane)
            End Get
        End Property

        ''' <summary>
        ''' The differences of the locations (see <see cref="GetDeltas"/>) in the global frame (0),
        ''' the active plane (1) and the active work coordinate (2).
        ''' </summary>
        Protected FrameDeltas As Double()() = {Nothing, Nothing, Nothing}

        ''' <summary>Works the measured values out again from the locations and frames.</summary>
        Public Overridable Sub Refresh()
            FrameDeltas = {GetDeltas(ComGeometryUtilities.ComXYZMatrix), GetDeltas(ActivePlaneMatrix), GetDeltas(ActiveWorkCoordinateMatrix)}
        End Sub

        ''' <summary>
        ''' The absolute differences of the two locations along the axes of a frame: X, Y, Z; Nothing
        ''' while a location is missing.
        ''' </summary>
        Protected Function GetDeltas(matrix As IComMatrix) As Double()
            If Not LocationsSet Then Return Nothing
            Dim first As IComPoint = ComGeometryUtilities.LocalPoint(locations(0), matrix)
            Dim second As IComPoint = ComGeometryUtilities.LocalPoint(locations(1), matrix)
            Return {Math.Abs(second.X - first.X), Math.Abs(second.Y - first.Y), Math.Abs(second.Z - first.Z)}
        End Function

    End Class

End Namespace
