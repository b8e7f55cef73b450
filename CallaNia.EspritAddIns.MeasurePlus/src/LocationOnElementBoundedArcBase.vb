' Specializes the bounded location for arcs. The constructor reads the center, direction, radius,
' and start and end angles in degrees once, then derives the bisector angle, the sweep and the
' digitized point's polar angle. Snap choices other than the center set the raw angle and move the
' point through the base's distance and percent methods. The center snap instead clears every
' along-the-arc value and places the point at the stored center. Angles given directly become a
' percent of the sweep.
Imports EspritGeometryBase
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.MathAnnex

Public MustInherit Class LocationOnElementBoundedArcBase : Inherits LocationOnElementBoundedBase : Implements ILocationOnElementBoundedArc

    Sub New(element As Object, digitizedPoint As IComPoint)
        Me.New(CType(element, IComArc), digitizedPoint)
    End Sub

    ''' <summary>
    ''' The base constructor runs first, so the length, WasDigitized and the digitized distance are
    ''' set before the angles are read. For a start of 30 degrees and an end of 120, the bisector is
    ''' 75 and the sweep 90. Without a digitized point the initial angle is the start angle. The
    ''' default snap follows the base's halves rule but reads the arc option.
    ''' </summary>
    Sub New(element As IComArc, digitizedPoint As IComPoint)
        MyBase.New(CType(element, ComGeoBounded), digitizedPoint)

        Dim arc = element
        arc.CenterPoint.GetXyz(centerPointX, centerPointY, centerPointZ)
        _Direction = arc.Direction
        _RawRadius = arc.Radius
        _RawStartAngle = TrigonometryUtilities.R2D(arc.StartAngle)
        _RawEndAngle = TrigonometryUtilities.R2D(arc.EndAngle)
        bisectorAngle = (_RawStartAngle + _RawEndAngle) / 2
        _RawSweep = _RawEndAngle - _RawStartAngle
        initialRawAngle = If(WasDigitized, TrigonometryUtilities.R2D(GetPolarAngle(digitizedPoint, arc)), _RawStartAngle)

        Refresh()

        If DefaultMeasureOptionsProvider.DefaultMeasureOptions.DefaultSnapLocationArcCircle = 0 Then
            Dim half As Double = _RawLength / 2
            Select Case initialDistanceAlongFromStart
                Case Is < half
                    SnapLocation = 1
                Case Is > half
                    SnapLocation = 3
                Case Else
                    SnapLocation = 2
            End Select
        Else
            SnapLocation = DefaultMeasureOptionsProvider.DefaultMeasureOptions.DefaultSnapLocationArcCircle
        End If
    End Sub

    ''' <summary>
    ''' Converts the point into the arc's local plane and returns Atan2 of its local y and x in
    ''' radians, between -pi and pi. A local point at (0, 1) gives pi/2, which the constructor turns
    ''' into 90 degrees.
    ''' </summary>
    Public Shared Function GetPolarAngle(point As IComPoint, arc As IComArc) As Double
        Dim array(2) As Double
        PlaneUtilities.GetXYZLocal(point, arc, array(0), array(1), array(2))
        Return Math.Atan2(array(1), array(0))
    End Function

    Public MustOverride Shadows ReadOnly Property Direction As ArcDirection Implements ILocationOnElementBoundedArc.Direction

    Public MustOverride Shadows ReadOnly Property Radius As Double Implements ILocationOnElementBoundedArc.Radius

    Public MustOverride Shadows ReadOnly Property StartAngle As Double Implements ILocationOnElementBoundedArc.StartAngle

    Public MustOverride Shadows ReadOnly Property EndAngle As Double Implements ILocationOnElementBoundedArc.EndAngle

    Public MustOverride Shadows ReadOnly Property Sweep As Double Implements ILocationOnElementBoundedArc.Sweep

    Public MustOverride Shadows Property Angle As Double? Implements ILocationOnElementBoundedArc.Angle

    Public Overrides Sub Refresh()
        MyBase.Refresh()

        ' don't call BaseClass._Location.GetXyZ OR clone, as IComPoint members are very expensive

        _Radius = Math.Round(_RawRadius, NumberOfDecimalPlaces)
        _StartAngle = Math.Round(_RawStartAngle, NumberOfDecimalPlaces)
        _EndAngle = Math.Round(_RawEndAngle, NumberOfDecimalPlaces)
        _Sweep = Math.Round(_RawSweep, NumberOfDecimalPlaces)
    End Sub

    ''' <summary>
    ''' Maps an angle in degrees onto the sweep. With a start of 30 and a sweep of 90, an angle of
    ''' 75 gives 100 * 45 / 90 = 50 percent, which then sets all distances and the point. Only the
    ''' raw angle is stored here.
    ''' </summary>
    Public Sub OnAngleChanged(value As Double) Implements ILocationOnElementBoundedArc.OnAngleChanged
        _RawAngle = value
        OnPercentAlongFromStartChanged(100 * (_RawAngle - _RawStartAngle) / _RawSweep)
    End Sub

    Protected Property RawAngle As Double
        Get
            Return _RawAngle
        End Get
        Set(value As Double)
            _RawAngle = value
            _Angle = Math.Round(_RawAngle, NumberOfDecimalPlaces)
        End Set
    End Property

    Public Overridable Shadows Property SnapLocation As SnapTypeWithCenter
        Get
            Return _SnapLocation
        End Get
        Set(value As SnapTypeWithCenter)
            ' Setting the current value does nothing, and 0 is ignored.
            If _SnapLocation = value Then Return
            Select Case value
                Case 0
                ' CenterPoint has no position along the arc, so the angle and all along values
                ' read Nothing. The point moves to the center coordinates read in the constructor,
                ' and a new point is created if there is none yet.
                Case SnapTypeWithCenter.CenterPoint
                    _SnapLocation = value
                    _Angle = Nothing
                    _DistanceAlongFromStart = Nothing
                    _DistanceAlongFromEnd = Nothing
                    _PercentAlongFromStart = Nothing
                    _PercentAlongFromEnd = Nothing
                    If _Location Is Nothing Then _Location = New EspritGeometry.ComPointClass
                    _Location.SetXyz(centerPointX, centerPointY, centerPointZ)
                    OnLocationChanged()
                Case Else
                    _SnapLocation = value
                    SetAngles()
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Forwards every event value, without the base handler's cut-off above 4.
    ''' </summary>
    Private Sub OnSnapLocationChanged(newSnapLocation As Integer) Handles MyBase.SnapLocationChanged
        SnapLocation = newSnapLocation
    End Sub

    ''' <summary>
    ''' Sets the raw angle for the chosen snap before moving the point. EndPoint is placed as 0 from
    ''' the end, so its start distance comes out as the full length without percent arithmetic. Any
    ''' other value, such as CenterPoint, changes nothing here.
    ''' </summary>
    Private Sub SetAngles()
        Select Case _SnapLocation
            Case SnapTypeWithCenter.Digitized
                _RawAngle = initialRawAngle
                OnDistanceAlongFromStartChanged(initialDistanceAlongFromStart)
            Case SnapTypeWithCenter.StartPoint
                _RawAngle = _RawStartAngle
                OnDistanceAlongFromStartChanged(0)
            Case SnapTypeWithCenter.EndPoint
                _RawAngle = _RawEndAngle
                OnDistanceAlongFromEndChanged(0)
            Case SnapTypeWithCenter.MidPoint
                _RawAngle = bisectorAngle
                OnPercentAlongFromStartChanged(50)
        End Select
    End Sub

    ''' <summary>
    ''' The center coordinates are copied at construction, so the center snap needs no further calls
    ''' on the arc.
    ''' </summary>
    Private ReadOnly centerPointX As Double
    Private ReadOnly centerPointY As Double
    Private ReadOnly centerPointZ As Double
    Private ReadOnly bisectorAngle As Double
    Private ReadOnly initialRawAngle As Double

    Protected _Direction As ArcDirection
    Protected _RawRadius As Double
    Protected _Radius As Double
    Protected _RawStartAngle As Double
    Protected _StartAngle As Double
    Protected _RawEndAngle As Double
    Protected _EndAngle As Double
    Protected _RawSweep As Double
    Protected _Sweep As Double
    Protected _Angle As Double?
    Protected _RawAngle As Double
End Class
