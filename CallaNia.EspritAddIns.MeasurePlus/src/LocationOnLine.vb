' Represents a location on a line, stored as a signed distance from the line's base point. The
' constructor measures the digitized point's distance from line.Point and gives it the sign of its
' direction along line.Vector. Setting DistanceAlong recomputes the point as Point plus distance
' times Vector and raises LocationChanged. Refresh and the RawDistanceAlong setter keep the
' rounded display value in step with the raw one.
Imports EspritGeometryBase
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports System.ComponentModel
Public Class LocationOnLine
    Inherits LocationBase
    Implements ILocationOnElement

    Sub New(ByVal line As Object, ByVal digitizedPoint As EspritGeometryBase.IComPoint)
        ' Casts to IComLine, so any other object throws InvalidCastException.
        Me.New(DirectCast(line, IComLine), digitizedPoint)
    End Sub

    Sub New(ByVal line As IComLine, ByVal digitizedPoint As EspritGeometryBase.IComPoint)
        MyBase.New(digitizedPoint)
        _Element = line
        _Location = digitizedPoint
        _RawDistanceAlong = ComGeometryUtilities.Distance2Points(line.Point, digitizedPoint)
        ' The sign comes from the dot product of (digitized minus Point) with Vector: with Point
        ' (0,0,0), Vector (1,0,0) and a point at (-3,0,0), distance 3 becomes -3.
        If (digitizedPoint.X - line.Point.X) * line.Vector.X + (digitizedPoint.Y - line.Point.Y) * line.Vector.Y + (digitizedPoint.Z - line.Point.Z) * line.Vector.Z < 0 Then _RawDistanceAlong = -_RawDistanceAlong
        Me.Refresh()
    End Sub

    Private ReadOnly Property ILocationOnElement_Element() As ComGeoBase Implements ILocationOnElement.Element
        Get
            Return _Element
        End Get
    End Property

    Public Overrides Function Clone() As ILocation
        ' The base clone replaces the location and clears the original's LocationChanged handlers.
        Dim cloned As LocationOnLine = DirectCast(MyBase.Clone(), LocationOnLine)
        Return cloned
    End Function

    <Browsable(False)>
    Public ReadOnly Property Element() As IComLine
        Get
            Return _Element
        End Get
    End Property

    Public Overridable Sub Refresh() Implements ILocationOnElement.Refresh
        MyBase.Refresh()

        _DistanceAlong = Math.Round(_RawDistanceAlong, NumberOfDecimalPlaces)
    End Sub

    Protected Property RawDistanceAlong() As Double
        Get
            Return _RawDistanceAlong
        End Get
        Set(ByVal value As Double)
            _RawDistanceAlong = value
            _DistanceAlong = Math.Round(_RawDistanceAlong, NumberOfDecimalPlaces)
        End Set
    End Property


    <Category(vbTab) _
    ,
     DisplayNameResource("DistanceAlong", False) _
    ,
     RefreshProperties(RefreshProperties.All) _
    >
    Public Property DistanceAlong() As Double
        Get
            Return _DistanceAlong
        End Get
        Set(ByVal value As Double)
            ' Compared with the raw value, so an unchanged entry does not move the point; both
            ' stored values are updated before the move.
            If _RawDistanceAlong <> value Then
                Me.RawDistanceAlong = value
                Me.SetLocation()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Moves the existing point object in place rather than replacing it; the constructor stored
    ''' the caller's digitizedPoint there, so that object moves until the location is replaced. With
    ''' Point (1,2,0), Vector (0,1,0) and distance 5, the result is (1,7,0), and it matches the
    ''' constructor's distance only when Vector has unit length.
    ''' </summary>
    Protected Overridable Sub SetLocation()
        With DirectCast(_Element, IComLine)
            _Location.SetXyz(.Point.X + _RawDistanceAlong * .Vector.X, .Point.Y + _RawDistanceAlong * .Vector.Y, .Point.Z + _RawDistanceAlong * .Vector.Z)
        End With
        OnLocationChanged()
    End Sub

    Protected _Element As IComLine
    Private _RawDistanceAlong As Double = 0
    Private _DistanceAlong As Double
End Class
