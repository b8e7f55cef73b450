' Two snappable location types are defined here. LocationOnCurve pins a point to a curve. Its
' constructor gives the base class the curve's length, the digitized point's distance along the
' curve, and the point itself, then picks a starting snap mode. Its distance and percent setters
' check the range and pass valid values to base-class handlers. SetLocation then turns the stored
' percent or distance into a point, either a curve extremity or a point along the curve.
' LocationIndexable holds a point with an optional element index and an optional maximum index.
Imports System.ComponentModel

Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritConstants
Imports EspritGeometryBase

''' <summary>
''' Represents a location that is defined by whether it is placed onto a curve (once applied).
''' <para>Elements that should use this class are Splines, Beziers, NURBS and Fitted Polylines.</para>
''' </summary>
Public Class LocationOnCurve
    Inherits LocationOnElementBoundedBase

    ''' <summary>
    ''' The curve is kept so SetLocation can later ask it for extremities and points along it.
    ''' </summary>
    Private _Element As Esprit.ICurve

    ''' <summary>
    ''' Creates a new instance.
    ''' </summary>
    ''' <param name="curve">The element to locate.</param>
    ''' <param name="digitizedPoint">The point under the cursor.</param>
    Public Sub New(ByVal curve As Esprit.ICurve, ByVal digitizedPoint As IComPoint)
        ' MyBase.New must come first in a VB constructor. It receives the curve length and the
        ' distance along the curve of the digitized point. _RawLength and
        ' initialDistanceAlongFromStart, which are read below, are base-class members.
        MyBase.New(curve.Length, MeasurementUtilities.GetLengthAlong(curve, digitizedPoint), digitizedPoint)
        Me._Element = curve

        ' A NearestExtremity default is turned into a concrete snap by comparing the digitized
        ' distance with half the length. For a length of 10, a distance of 3 gives StartPoint, 7
        ' gives EndPoint, and exactly 5 gives MidPoint. halfLengthAlong holds the full distance
        ' from the start, not half of it.
        If DefaultMeasureOptionsProvider.DefaultMeasureOptions.DefaultSnapLocation = SnapType.NearestExtremity Then
            Dim halfLength = Me._RawLength / 2
            Dim halfLengthAlong = Me.initialDistanceAlongFromStart
            If halfLengthAlong < halfLength Then
                SnapLocation = SnapType.StartPoint
            ElseIf halfLengthAlong > halfLength Then
                SnapLocation = SnapType.EndPoint
            Else
                SnapLocation = SnapType.MidPoint
            End If
        Else
            ' Any other default snap type is applied unchanged.
            SnapLocation = DefaultMeasureOptionsProvider.DefaultMeasureOptions.DefaultSnapLocation
        End If
    End Sub

    Public Overrides Function Clone() As ILocationSnappable
        ' MemberwiseClone copies fields shallowly, so the copied location reference is replaced
        ' with the point's own Clone result.
        Dim copy = CType(MyBase.MemberwiseClone(), LocationOnCurve)
        copy._Location = CType(copy.Location.Clone(), IComPoint)
        Return copy
    End Function

    <Browsable(False)>
    Public ReadOnly Property Element As Esprit.ICurve
        Get
            Return Me._Element
        End Get
    End Property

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
            Return Me._DistanceAlongFromStart
        End Get
        Set(ByVal value As Double?)
            ' The setter acts only when the new value differs from the raw distance. Assigning
            ' Nothing clears only the displayed value, not the raw one. Values outside 0 to
            ' _RawLength are silently ignored: on a curve of length 20, setting 25 changes
            ' nothing.
            If Nullable.Compare(Of Double)(value, Me._RawDistanceAlongFromStart) <> 0 Then
                If value Is Nothing Then
                    Me._DistanceAlongFromStart = Nothing
                Else
                    If value >= 0 AndAlso value <= Me._RawLength Then
                        Me.OnDistanceAlongFromStartChanged(CDbl(value))
                    End If
                End If
            End If
        End Set
    End Property

    <Category(vbTab)>
    <DisplayNameResource("PercentFromStart", False)>
    <RefreshProperties(RefreshProperties.All)>
    Public Overrides Property PercentAlongFromStart As Double?
        Get
            Return Me._PercentAlongFromStart
        End Get
        Set(ByVal value As Double?)
            ' Same pattern as the distance setter, but the valid range is 0 to 100 percent.
            If Nullable.Compare(Of Double)(value, Me._RawPercentAlongFromStart) <> 0 Then
                If value Is Nothing Then
                    Me._PercentAlongFromStart = Nothing
                Else
                    If value >= 0 AndAlso value <= 100 Then
                        Me.OnPercentAlongFromStartChanged(CDbl(value))
                    End If
                End If
            End If
        End Set
    End Property


    <Category(vbTab)>
    <DisplayNameResource("DistanceFromEnd", False)>
    <RefreshProperties(RefreshProperties.All)>
    Public Overrides Property DistanceAlongFromEnd As Double?
        Get
            Return Me._DistanceAlongFromEnd
        End Get
        Set(ByVal value As Double?)
            ' Mirrors the from-start distance setter, comparing against the raw distance from the
            ' end.
            If Nullable.Compare(Of Double)(value, Me._RawDistanceAlongFromEnd) <> 0 Then
                If value Is Nothing Then
                    Me._DistanceAlongFromEnd = Nothing
                Else
                    If value >= 0 AndAlso value <= Me._RawLength Then
                        Me.OnDistanceAlongFromEndChanged(CDbl(value))
                    End If
                End If
            End If
        End Set
    End Property

    <Category(vbTab)>
    <DisplayNameResource("PercentFromEnd", False)>
    <RefreshProperties(RefreshProperties.All)>
    Public Overrides Property PercentAlongFromEnd As Double?
        Get
            Return Me._PercentAlongFromEnd
        End Get
        Set(ByVal value As Double?)
            ' Mirrors the from-start percent setter, comparing against the raw percent from the
            ' end and accepting 0 to 100.
            If Nullable.Compare(Of Double)(value, Me._RawPercentAlongFromEnd) <> 0 Then
                If value Is Nothing Then
                    Me._PercentAlongFromEnd = Nothing
                Else
                    If value >= 0 AndAlso value <= 100 Then
                        Me.OnPercentAlongFromEndChanged(CDbl(value))
                    End If
                End If
            End If
        End Set
    End Property

    <Browsable(False)>
    <DisplayNameResource("SnapLocation", False)>
    <RefreshProperties(RefreshProperties.All)>
    Public Overrides Property SnapLocation As SnapType
        Get
            ' The stored snap field is exposed as SnapType. The arc location exposes the same kind
            ' of field as SnapTypeWithCenter.
            Return CType(Me._SnapLocation, SnapType)
        End Get
        Set(ByVal value As SnapType)
            MyBase.SnapLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Converts the curve's COM extremity to an IComPoint. Any exception or null result gives False
    ''' with a Nothing out value, so SetLocation leaves the current location untouched.
    ''' </summary>
    Private Function TryGetExtremity(ByVal extremityType As espExtremityType, ByRef returnExtremity As IComPoint) As Boolean
        returnExtremity = Nothing

        Try
            returnExtremity = ComGeometryUtilities.CComPoint(CType(Me._Element.Extremity(extremityType), Esprit.IPoint))
            Return returnExtremity IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works the same way as TryGetExtremity, but asks the curve for the point at the given
    ''' distance from its start.
    ''' </summary>
    Private Function TryGetPointAlong(ByVal distance As Double, ByRef returnPoint As IComPoint) As Boolean
        returnPoint = Nothing

        Try
            returnPoint = ComGeometryUtilities.CComPoint(CType(Me._Element.PointAlong(distance), Esprit.IPoint))
            Return returnPoint IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    Protected Overrides Sub SetLocation()
        Dim newLocation As IComPoint = Nothing

        ' An exact percent of 0, 50 or 100 is taken from the curve's start, middle or end
        ' extremity, and the matching snap is recorded. Any other percent falls through to a
        ' lookup by raw distance.
        Select Case Me._PercentAlongFromStart
            Case 0
                Dim tryGetExtremityResult = Me.TryGetExtremity(espExtremityType.espExtremityStart, newLocation)
                If tryGetExtremityResult Then
                    Me._Location = newLocation
                    Me._SnapLocation = SnapType.StartPoint
                End If
            Case 50
                Dim tryGetExtremityResult = Me.TryGetExtremity(espExtremityType.espExtremityMiddle, newLocation)
                If tryGetExtremityResult Then
                    Me._Location = newLocation
                    Me._SnapLocation = SnapType.MidPoint
                End If
            Case 100
                Dim tryGetExtremityResult = Me.TryGetExtremity(espExtremityType.espExtremityEnd, newLocation)
                If tryGetExtremityResult Then
                    Me._Location = newLocation
                    Me._SnapLocation = SnapType.EndPoint
                End If
            Case Else
                Dim tryGetPointAlongResult = Me.TryGetPointAlong(Me._RawDistanceAlongFromStart, newLocation)
                If tryGetPointAlongResult Then
                    Me._Location = newLocation

                    ' If the raw distance no longer equals the originally digitized distance, the
                    ' point was moved by editing, and the snap is marked NearestExtremity.
                    ' Otherwise it stays Digitized.
                    If Me._RawDistanceAlongFromStart <> Me.initialDistanceAlongFromStart Then
                        Me._SnapLocation = SnapType.NearestExtremity
                    Else
                        Me._SnapLocation = SnapType.Digitized
                    End If
                End If
        End Select

        ' The change notification is raised even when the lookup failed and the location was left
        ' as it was.
        Me.OnLocationChanged()
    End Sub
End Class

''' <summary>
''' Represents a location that is defined by whether it is indexable (ElementIndex, MaximumeIndex)
''' Elements that should use this class are:
''' Slots, Solid Corners
''' </summary>
Public Class LocationIndexable
    Inherits LocationSnappableBase

    ''' <summary>
    ''' Both indexes are nullable and stored as given. No check ties ElementIndex to
    ''' MaximumElementIndex.
    ''' </summary>
    Private _ElementIndex As Integer?
    Private _MaximumElementIndex As Integer?

    Public Sub New(ByVal location As IComPoint, ByVal elementIndex As Integer?, ByVal maximumElementIndex As Integer?)
        MyBase.New(location)
        ' The indexes are assigned through their properties. _Location is assigned again after the
        ' base constructor has already received the same point.
        Me.ElementIndex = elementIndex
        Me._Location = location
        Me.MaximumElementIndex = maximumElementIndex
    End Sub

    Public Overrides Function Clone() As ILocationSnappable
        Dim copy = CType(MyBase.MemberwiseClone(), LocationIndexable)
        ' Replaces the shallow-copied location reference with the point's Clone result.
        copy._Location = CType(copy.Location.Clone(), IComPoint)
        Return copy
    End Function

    Public Property ElementIndex As Integer?
        Get
            Return Me._ElementIndex
        End Get
        Set(ByVal value As Integer?)
            Me._ElementIndex = value
        End Set
    End Property

    Public Property MaximumElementIndex As Integer?
        Get
            Return Me._MaximumElementIndex
        End Get
        Set(ByVal value As Integer?)
            Me._MaximumElementIndex = value
        End Set
    End Property

End Class
