' Tracks a point's position along a bounded geometry element in four linked forms: distance from
' the start, distance from the end, and percent of the length from each end. Every change goes
' through one of the four On...Changed methods, whether it comes from typed text, a property or a
' chosen snap. Those methods recompute all raw values from the element length, then call
' SetLocation to place the point and pick the matching snap type. Each raw value has a rounded
' twin for display, kept current by its setter or by Refresh. LocationOnElementBounded is the
' concrete form shown in a property grid.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritGeometryBase
Imports CallaNia.AnnexLibraries.MathAnnex

Public MustInherit Class LocationOnElementBoundedBase : Inherits LocationSnappableBase : Implements ILocationOnElementBounded

    Sub New(element As Object, digitizedPoint As IComPoint)
        Me.New(CType(element, ComGeoBounded), digitizedPoint)
    End Sub
    ''' <summary>
    ''' Reads the length once. When a point was digitized and its distance along the element can be
    ''' found, that distance becomes the digitized position; otherwise initialDistanceAlongFromStart
    ''' stays 0. Refresh runs before the snap is chosen, and setting SnapLocation then places the
    ''' point.
    ''' </summary>
    Sub New(element As ComGeoBounded, digitizedPoint As IComPoint)
        MyBase.New(digitizedPoint)

        g = element
        _RawLength = element.Length

        _WasDigitized = digitizedPoint IsNot Nothing
        Dim IComPointLengthAlong As Double
        If _WasDigitized AndAlso MeasurementUtilities.TryGetLengthAlong(element, digitizedPoint, IComPointLengthAlong) Then
            initialDistanceAlongFromStart = IComPointLengthAlong
        End If

        ' With a length of 40, percentFactor is 0.4, so 25 percent maps to a distance of 10. The
        ' percent methods multiply by it and the distance methods divide by it.
        percentFactor = _RawLength / 100

        Refresh()

        ' A default of 0 picks a snap from the digitized distance. On a length of 40 the half is
        ' 20: a distance of 12 gives StartPoint, 28 gives EndPoint and exactly 20 gives MidPoint.
        ' Without a digitized point the distance is 0, which gives StartPoint whenever the length
        ' is positive.
        If DefaultMeasureOptionsProvider.DefaultMeasureOptions.DefaultSnapLocation = 0 Then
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
            SnapLocation = DefaultMeasureOptionsProvider.DefaultMeasureOptions.DefaultSnapLocation
        End If
    End Sub

    ''' <summary>
    ''' Builds a location from a known length and distance without an element, so g stays unset and
    ''' no snap location is chosen. WasDigitized stays False, so Refresh leaves the
    ''' LocationOnElement text alone.
    ''' </summary>
    Protected Sub New(elementLength As Double, initialDistanceAlongFromStart As Double, digitizedPoint As IComPoint)
        MyBase.New(digitizedPoint)

        _RawLength = elementLength
        Me.initialDistanceAlongFromStart = initialDistanceAlongFromStart

        percentFactor = _RawLength / 100

        Refresh()
    End Sub

    Public MustOverride ReadOnly Property Length As Double Implements ILocationOnElementBounded.Length

    Public MustOverride Property DistanceAlongFromStart As Double? Implements ILocationOnElementBounded.DistanceAlongFromStart

    Public MustOverride Property PercentAlongFromStart As Double? Implements ILocationOnElementBounded.PercentAlongFromStart

    Public MustOverride Property DistanceAlongFromEnd As Double? Implements ILocationOnElementBounded.DistanceAlongFromEnd

    Public MustOverride Property PercentAlongFromEnd As Double? Implements ILocationOnElementBounded.PercentAlongFromEnd

    Private Shadows ReadOnly Property IILocationOnElement_Element As ComGeoBase Implements ILocationOnElement.Element
        Get
            Return g
        End Get
    End Property

    Public Shadows ReadOnly Property Element As ComGeoBounded
        Get
            Return g
        End Get
    End Property

    Public Property ElementIndex As Integer? Implements ILocationOnElementBounded.ElementIndex
    Public Property MaximumElementIndex As Integer? Implements ILocationOnElementBounded.MaximumElementIndex

    Public Property LocationOnElement As String Implements ILocationOnElementBounded.LocationOnElement
        Get
            Return _LocationOnElement
        End Get
        Set(value As String)
            ' A plain number is a distance and a number ending in % is a percent. A positive value
            ' measures from the start, and a negative or zero value from the end, so "0" and "0%"
            ' land on the end. On a length of 40, "12.5" is 12.5 from the start, "-12.5" is 12.5
            ' from the end and "-25%" is 25 percent from the end. Values past the length or over
            ' 100 percent, and unparsable text, leave both the position and the stored text
            ' unchanged.
            If _LocationOnElement = value Then Return
            Dim result As Double
            Select Case ValidateLocationOnValue(value, result)
                Case ValidateLocationOnResult.DistanceValue
                    Dim absoluteResult As Double = Math.Abs(result)
                    If absoluteResult < _RawLength Then
                        If result > 0 Then
                            OnDistanceAlongFromStartChanged(result)
                        Else
                            OnDistanceAlongFromEndChanged(absoluteResult)
                        End If
                        _LocationOnElement = value
                    ElseIf SystemToleranceProvider.EqualWithinTolerance(absoluteResult, _Length) Then
                        If result > 0 Then
                            OnDistanceAlongFromStartChanged(_RawLength)
                        Else
                            OnDistanceAlongFromEndChanged(_RawLength)
                        End If
                        _LocationOnElement = value
                    End If
                Case ValidateLocationOnResult.PercentValue
                    Dim absoluteResult As Double = Math.Abs(result)
                    If absoluteResult <= 100 Then
                        If result > 0 Then
                            OnPercentAlongFromStartChanged(result)
                        Else
                            OnPercentAlongFromEndChanged(absoluteResult)
                        End If
                        _LocationOnElement = value
                    End If
            End Select
        End Set
    End Property

    Protected Enum ValidateLocationOnResult
        InvalidValue
        DistanceValue
        PercentValue
    End Enum

    ''' <summary>
    ''' Only trailing whitespace is removed, and % must be the last character. Double.TryParse reads
    ''' the number by the current culture's rules. For "12%", returnValue is 12 and the result is
    ''' PercentValue.
    ''' </summary>
    Protected Function ValidateLocationOnValue(text As String, ByRef returnValue As Double) As ValidateLocationOnResult
        text = text.TrimEnd
        If text.EndsWith("%") AndAlso Double.TryParse(text.Remove(text.Count - 1), returnValue) Then
            ValidateLocationOnValue = ValidateLocationOnResult.PercentValue
        ElseIf Double.TryParse(text, returnValue) Then
            ValidateLocationOnValue = ValidateLocationOnResult.DistanceValue
        Else
            ValidateLocationOnValue = ValidateLocationOnResult.InvalidValue
        End If
    End Function

    ''' <summary>
    ''' Rebuilds every rounded display value from its raw value. When a point was digitized, it also
    ''' resets the LocationOnElement text to the digitized distance. The point itself is not moved.
    ''' </summary>
    Public Overridable Overloads Sub Refresh() Implements ILocationOnElement.Refresh
        MyBase.Refresh()

        _DistanceAlongFromStart = Math.Round(_RawDistanceAlongFromStart, NumberOfDecimalPlaces)
        _DistanceAlongFromEnd = Math.Round(_RawDistanceAlongFromEnd, NumberOfDecimalPlaces)
        _Length = Math.Round(_RawLength, NumberOfDecimalPlaces)
        _PercentAlongFromStart = Math.Round(_RawPercentAlongFromStart, NumberOfDecimalPlacesForPercent)
        _PercentAlongFromEnd = Math.Round(_RawPercentAlongFromEnd, NumberOfDecimalPlacesForPercent)

        If _WasDigitized Then _LocationOnElement = Math.Round(initialDistanceAlongFromStart, NumberOfDecimalPlaces).ToString
    End Sub

    Public Overridable Shadows Property SnapLocation As SnapType
        Get
            Return _SnapLocation
        End Get
        Set(value As SnapType)
            ' Setting the snap it already has does nothing, so reselecting the same snap does not
            ' move the point back.
            If _SnapLocation = value Then Return
            ' Only StartPoint, MidPoint, EndPoint and Digitized move the point; any other value,
            ' including 0, is ignored.
            Select Case value
                Case SnapType.StartPoint, SnapType.MidPoint, SnapType.EndPoint
                    _SnapLocation = value
                    ' (value - 1) * 50 gives 0, 50 and 100 percent only while StartPoint,
                    ' MidPoint and EndPoint are 1, 2 and 3.
                    OnPercentAlongFromStartChanged((value - 1) * 50)
                Case SnapType.Digitized
                    _SnapLocation = value
                    ' Digitized returns to the digitized distance.
                    OnDistanceAlongFromStartChanged(initialDistanceAlongFromStart)
            End Select
        End Set
    End Property

    Private Sub OnSnapLocationChanged(newSnapLocation As Integer) Handles MyBase.SnapLocationChanged
        ' Event values above 4 are dropped here, and the setter then ignores anything that is not
        ' one of its four snap types.
        If newSnapLocation > 4 Then Return
        SnapLocation = newSnapLocation
    End Sub

    ''' <summary>
    ''' Keeps all four raw values consistent from a distance measured from the start. On a length of
    ''' 40, a value of 10 gives 30 from the end, 25 percent from the start and 75 percent from the
    ''' end. Each Raw setter also updates its rounded twin, which SetLocation reads next.
    ''' </summary>
    Protected Overridable Sub OnDistanceAlongFromStartChanged(value As Double) Implements ILocationOnElementBounded.OnDistanceAlongFromStartChanged
        RawDistanceAlongFromStart = value
        RawDistanceAlongFromEnd = _RawLength - _RawDistanceAlongFromStart
        RawPercentAlongFromStart = _RawDistanceAlongFromStart / percentFactor
        RawPercentAlongFromEnd = 100 - _RawPercentAlongFromStart
        SetLocation()
    End Sub

    ''' <summary>
    ''' Mirror of the start case: on a length of 40, 10 from the end gives 30 from the start, 75
    ''' percent from the start and 25 percent from the end.
    ''' </summary>
    Protected Overridable Sub OnDistanceAlongFromEndChanged(value As Double) Implements ILocationOnElementBounded.OnDistanceAlongFromEndChanged
        RawDistanceAlongFromEnd = value
        RawDistanceAlongFromStart = _RawLength - _RawDistanceAlongFromEnd
        RawPercentAlongFromStart = _RawDistanceAlongFromStart / percentFactor
        RawPercentAlongFromEnd = 100 - _RawPercentAlongFromStart
        SetLocation()
    End Sub

    ''' <summary>
    ''' Percent becomes distance through percentFactor: 25 percent on a length of 40 gives 10 from
    ''' the start and 30 from the end.
    ''' </summary>
    Protected Overridable Sub OnPercentAlongFromStartChanged(value As Double) Implements ILocationOnElementBounded.OnPercentAlongFromStartChanged
        RawPercentAlongFromStart = value
        RawDistanceAlongFromStart = value * percentFactor
        RawDistanceAlongFromEnd = _RawLength - _RawDistanceAlongFromStart
        RawPercentAlongFromEnd = 100 - _RawPercentAlongFromStart
        SetLocation()
    End Sub

    ''' <summary>
    ''' On a length of 40, 25 percent from the end gives 10 from the end, 30 from the start and 75
    ''' percent from the start.
    ''' </summary>
    Protected Overridable Sub OnPercentAlongFromEndChanged(value As Double) Implements ILocationOnElementBounded.OnPercentAlongFromEndChanged
        RawPercentAlongFromEnd = value
        RawDistanceAlongFromEnd = value * percentFactor
        RawDistanceAlongFromStart = _RawLength - _RawDistanceAlongFromEnd
        RawPercentAlongFromStart = 100 - _RawPercentAlongFromEnd
        SetLocation()
    End Sub

    ''' <summary>
    ''' Each Raw property stores the full-precision value used in later arithmetic and rounds it
    ''' into the nullable field that callers see. Code that writes the underscore fields directly
    ''' must keep both in step itself.
    ''' </summary>
    Protected Property RawDistanceAlongFromStart As Double
        Get
            Return _RawDistanceAlongFromStart
        End Get
        Set(value As Double)
            _RawDistanceAlongFromStart = value
            _DistanceAlongFromStart = Math.Round(_RawDistanceAlongFromStart, NumberOfDecimalPlaces)
        End Set
    End Property

    Protected Property RawDistanceAlongFromEnd As Double
        Get
            Return _RawDistanceAlongFromEnd
        End Get
        Set(value As Double)
            _RawDistanceAlongFromEnd = value
            _DistanceAlongFromEnd = Math.Round(_RawDistanceAlongFromEnd, NumberOfDecimalPlaces)
        End Set
    End Property

    Protected Property RawPercentAlongFromStart As Double
        Get
            Return _RawPercentAlongFromStart
        End Get
        Set(value As Double)
            _RawPercentAlongFromStart = value
            _PercentAlongFromStart = Math.Round(_RawPercentAlongFromStart, NumberOfDecimalPlacesForPercent)
        End Set
    End Property

    Protected Property RawPercentAlongFromEnd As Double
        Get
            Return _RawPercentAlongFromEnd
        End Get
        Set(value As Double)
            _RawPercentAlongFromEnd = value
            _PercentAlongFromEnd = Math.Round(value, NumberOfDecimalPlacesForPercent)
        End Set
    End Property

    ''' <summary>
    ''' Chooses the point from the rounded percent. A position that rounds to 0, 50 or 100 takes the
    ''' element's own start, center or end snap point rather than a point computed along it.
    ''' </summary>
    Protected Overridable Sub SetLocation()
        Select Case _PercentAlongFromStart
            Case 0
                _Location = g.SnapPoint(geoSnapType.geoSnapStart)
                _SnapLocation = SnapType.StartPoint
            Case 50
                _Location = g.SnapPoint(geoSnapType.geoSnapCenter)
                _SnapLocation = SnapType.MidPoint
            Case 100
                _Location = g.SnapPoint(geoSnapType.geoSnapEnd)
                _SnapLocation = SnapType.EndPoint
            Case Else
                _Location = g.PointAlong(_RawDistanceAlongFromStart)
                ' 0 marks a position entered by value. Digitized is kept only while the point
                ' sits at the digitized distance.
                If _RawDistanceAlongFromStart <> initialDistanceAlongFromStart Then
                    _SnapLocation = 0
                Else
                    _SnapLocation = SnapType.Digitized
                End If
        End Select
        ' Raised only after both _Location and _SnapLocation are set, so listeners see the final
        ' state.
        OnLocationChanged()
    End Sub

    Public ReadOnly Property WasDigitized As Boolean Implements ILocationOnElementBounded.WasDigitized

    ''' <summary>
    ''' Distance from the start of the digitized point; 0 when nothing was digitized or its distance
    ''' could not be found. SetLocation compares against it to tell the Digitized snap apart from a
    ''' typed position.
    ''' </summary>
    Protected initialDistanceAlongFromStart As Double
    ''' <summary>
    ''' One percent of the raw length, fixed at construction because it is ReadOnly.
    ''' </summary>
    Private ReadOnly percentFactor As Double
    ''' <summary>
    ''' SetLocation calls SnapPoint and PointAlong on this element each time the position moves.
    ''' </summary>
    Protected g As ComGeoBounded
    Private _LocationOnElement As String

    ''' <summary>
    ''' Full-precision length used in arithmetic. _Length is its rounded twin, and LocationOnElement
    ''' uses it in the tolerance check.
    ''' </summary>
    Protected _RawLength As Double
    Protected _Length As Double

    ''' <summary>
    ''' Rounded, nullable display values. The property setters in LocationOnElementBounded can clear
    ''' them to Nothing without changing the raw position.
    ''' </summary>
    Protected _DistanceAlongFromStart As Double?
    Protected _PercentAlongFromStart As Double?
    Protected _DistanceAlongFromEnd As Double?
    Protected _PercentAlongFromEnd As Double?

    ''' <summary>
    ''' Full-precision positions that every calculation reads; the four On...Changed methods change
    ''' them together.
    ''' </summary>
    Protected _RawDistanceAlongFromStart As Double
    Protected _RawDistanceAlongFromEnd As Double
    Protected _RawPercentAlongFromStart As Double
    Protected _RawPercentAlongFromEnd As Double
End Class

''' <summary>
''' RefreshProperties.All on the editable properties makes a property grid reread all of them, so
''' editing one shows the other three updated.
''' </summary>
Public Class LocationOnElementBounded : Inherits LocationOnElementBoundedBase

    Sub New(element As Object, digitizedPoint As IComPoint)
        Me.New(CType(element, ComGeoBounded), digitizedPoint)
    End Sub
    Sub New(element As ComGeoBounded, digitizedPoint As IComPoint)
        MyBase.New(element, digitizedPoint)
    End Sub

    ''' <summary>
    ''' MemberwiseClone copies fields only, so the clone shares the element g with the original. It
    ''' takes the point returned by Location.Clone instead of sharing the original's point object.
    ''' </summary>
    Public Overrides Function Clone() As ILocationSnappable
        Dim newLocation As LocationOnElementBounded = MemberwiseClone()
        newLocation._Location = Location.Clone
        Return newLocation
    End Function

    <Category(vbTab)>
    Public Overrides ReadOnly Property Length As Double
        Get
            Return _Length
        End Get
    End Property

    <Category(vbTab)>
    <DisplayNameResource("DistanceFromStart", False)>
    <RefreshProperties(RefreshProperties.All)>
    Public Overrides Property DistanceAlongFromStart As Double?
        Get
            Return _DistanceAlongFromStart
        End Get
        Set(value As Double?)
            ' When value is Nothing this comparison yields Nothing, which If treats as false, so
            ' the Nothing case below is still reached. Setting Nothing clears only the shown
            ' value, leaving the raw position and the point in place. Values outside 0 to the
            ' length are ignored.
            If value = _RawDistanceAlongFromStart Then Return
            If value Is Nothing Then
                _DistanceAlongFromStart = Nothing
            ElseIf value >= 0 AndAlso value <= _RawLength Then
                OnDistanceAlongFromStartChanged(value)
            End If
        End Set
    End Property

    <Category(vbTab)>
    <DisplayNameResource("PercentFromStart", False)>
    <RefreshProperties(RefreshProperties.All)>
    Public Overrides Property PercentAlongFromStart As Double?
        Get
            Return _PercentAlongFromStart
        End Get
        Set(value As Double?)
            If value = _RawPercentAlongFromStart Then Return
            If value Is Nothing Then
                _PercentAlongFromStart = Nothing
            ElseIf value >= 0 AndAlso value <= 100 Then
                OnPercentAlongFromStartChanged(value)
            End If
        End Set
    End Property

    <Category(vbTab)>
    <DisplayNameResource("DistanceFromEnd", False)>
    <RefreshProperties(RefreshProperties.All)>
    Public Overrides Property DistanceAlongFromEnd As Double?
        Get
            Return _DistanceAlongFromEnd
        End Get
        Set(value As Double?)
            If value = _RawDistanceAlongFromEnd Then Return
            If value Is Nothing Then
                _DistanceAlongFromEnd = Nothing
            ElseIf value >= 0 AndAlso value <= _RawLength Then
                OnDistanceAlongFromEndChanged(value)
            End If
        End Set
    End Property

    <Category(vbTab)>
    <DisplayNameResource("PercentFromEnd", False)>
    <RefreshProperties(RefreshProperties.All)>
    Public Overrides Property PercentAlongFromEnd As Double?
        Get
            Return _PercentAlongFromEnd
        End Get
        Set(value As Double?)
            If value = _RawPercentAlongFromEnd Then Return
            If value Is Nothing Then
                _PercentAlongFromEnd = Nothing
            ElseIf value >= 0 AndAlso value <= 100 Then
                OnPercentAlongFromEndChanged(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid; setting it goes straight to the base setter.
    ''' </summary>
    <Browsable(False)>
    <DisplayNameResource("SnapLocation", False)>
    <RefreshProperties(RefreshProperties.All)>
    Public Overrides Property SnapLocation As SnapType
        Get
            Return _SnapLocation
        End Get
        Set
            MyBase.SnapLocation = Value
        End Set
    End Property
End Class
