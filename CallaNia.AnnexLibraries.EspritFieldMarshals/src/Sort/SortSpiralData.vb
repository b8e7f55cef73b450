' Holds spiral sort settings: a center point, a radial band width, a start angle and a turning
' direction, with Type reporting the Spiral kind. Setters store values as given, except the band
' width, which must be positive.
Imports EspritConstants
Imports System.ComponentModel

Namespace Sort
  Public Class SortSpiralData
    Implements ISortData

    Public Sub New(ByVal centerX As Double, ByVal centerY As Double, ByVal radialBandWidth As Double, ByVal startAngle As Double, ByVal direction As espClockDirection)
      Me.CenterX = centerX
      Me.CenterY = centerY
      Me.RadialBandWidth = radialBandWidth
      Me.StartAngle = startAngle
      Me.ClockDirection = direction
    End Sub

    ''' <summary>
    ''' The backing field is public and holds full precision; only the property rounds, so
    ''' 1.23456789 reads as 1.234568.
    ''' </summary>
    Public _CenterX As Double
    <DisplayNameResource("CenterX")>
    Public Property CenterX As Double
      Get
        Return Math.Round(_CenterX, 6)
      End Get
      Set(value As Double)
        _CenterX = value
      End Set
    End Property

    Public _CenterY As Double
    <DisplayNameResource("CenterY")>
    Public Property CenterY As Double
      Get
        Return Math.Round(_CenterY, 6)
      End Get
      Set(value As Double)
        _CenterY = value
      End Set
    End Property

    Private _RadialBandWidth As Double
    <DisplayNameResource("RadialBandWidth")>
    Public Property RadialBandWidth As Double
      Get
        Return _RadialBandWidth
      End Get
      Set(value As Double)
        ' Zero or negative widths are ignored, so a non-positive constructor argument leaves the
        ' default of 0.
        If value > 0 Then
          _RadialBandWidth = value
        End If
      End Set
    End Property

    Private _StartAngle As Double
    <DisplayNameResource("StartAngle")>
    Public Property StartAngle As Double
      Get
        Return _StartAngle
      End Get
      Set(value As Double)
        _StartAngle = value
      End Set
    End Property

    ''' <summary>
    ''' Stored as ClockDirection for display. The constructor's espClockDirection is converted on
    ''' assignment, and Direction converts it back for callers that need the original type.
    ''' </summary>
    Private _ClockDirection As ClockDirection
    <DisplayNameResource("Direction")>
    Public Property ClockDirection As ClockDirection
      Get
        Return _ClockDirection
      End Get
      Set(value As ClockDirection)
        _ClockDirection = value
      End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property Direction As espClockDirection
      Get
        Return ClockDirection
      End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Type As SortDataType Implements ISortData.Type
      Get
        Return SortDataType.Spiral
      End Get
    End Property

  End Class
End Namespace
