' LocationOnElementBoundedArc pins a point to an arc, with most of its work done in the arc base
' class. Its object overload casts the element to IComArc before the typed constructor runs.
' Distance and percent setters follow the same range-checked pattern as the curve location and
' hand valid values to base-class handlers. The arc's geometry (direction, radius, start and end
' angles, sweep) is exposed read-only from base fields. An Angle setter is limited to the raw
' start and end angles.
Imports System.ComponentModel

Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritGeometryBase

Public Class LocationOnElementBoundedArc
    Inherits LocationOnElementBoundedArcBase

    Public Sub New(ByVal element As Object, ByVal digitizedPoint As IComPoint)
        ' CType throws InvalidCastException when the element cannot be converted to IComArc, so
        ' only arcs get past this point.
        Me.New(CType(element, IComArc), digitizedPoint)
    End Sub

    ''' <summary>
    ''' Creates a new instance.
    ''' </summary>
    ''' <param name="element">The element to locate.</param>
    Public Sub New(ByVal element As IComArc, ByVal digitizedPoint As IComPoint)
        MyBase.New(element, digitizedPoint)
    End Sub

    Public Overrides Function Clone() As ILocationSnappable
        ' MemberwiseClone shares the location reference, so the copy's location is replaced with
        ' the point's Clone result.
        Dim copy = CType(MyBase.MemberwiseClone(), LocationOnElementBoundedArc)
        copy._Location = CType(copy.Location.Clone(), IComPoint)
        Return copy
    End Function

    <Category(vbTab)>
    Public Overrides ReadOnly Property Length As Double
        Get
            ' The getter returns _Length, not _RawLength, which is the value the setters validate
            ' against.
            Return Me._Length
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
            ' Runs only when the value differs from the raw distance. Nothing clears the displayed
            ' value. Values outside 0 to _RawLength are ignored: on an arc of length 12, setting
            ' 15 changes nothing.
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
            ' Runs only when the value differs from the raw percent, and accepts 0 to 100. Setting
            ' 40 on an arc of length 12 passes 40 to the base handler.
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
            ' end.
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

    ''' <summary>
    ''' This and the following arc properties are read-only views of base-class fields, grouped
    ''' under one resource category.
    ''' </summary>
    <CategoryResource("ArcCircleProperties", False)>
    Public Overrides ReadOnly Property Direction As ArcDirection
        Get
            Return Me._Direction
        End Get
    End Property

    <CategoryResource("ArcCircleProperties", False)>
    Public Overrides ReadOnly Property Radius As Double
        Get
            Return Me._Radius
        End Get
    End Property

    <CategoryResource("ArcCircleProperties", False)>
    <DisplayNameResource("StartAngle", False)>
    Public Overrides ReadOnly Property StartAngle As Double
        Get
            Return Me._StartAngle
        End Get
    End Property

    <CategoryResource("ArcCircleProperties", False)>
    <DisplayNameResource("EndAngle", False)>
    Public Overrides ReadOnly Property EndAngle As Double
        Get
            Return Me._EndAngle
        End Get
    End Property

    <CategoryResource("ArcCircleProperties", False)>
    Public Overrides ReadOnly Property Sweep As Double
        Get
            Return Me._Sweep
        End Get
    End Property

    <Category(vbTab)>
    <RefreshProperties(RefreshProperties.All)>
    Public Overrides Property Angle As Double?
        Get
            Return Me._Angle
        End Get
        Set(ByVal value As Double?)
            ' Unlike the distance setters, there is no comparison with a raw value first, so
            ' re-entering the current angle still calls OnAngleChanged. With raw angles 30 to 120,
            ' a value of 90 is passed on and 150 is ignored. Nothing clears _Angle.
            If value IsNot Nothing Then
                If value >= Me._RawStartAngle AndAlso value <= Me._RawEndAngle Then
                    Me.OnAngleChanged(CDbl(value))
                End If
            Else
                Me._Angle = Nothing
            End If
        End Set
    End Property

    <Category(vbTab)>
    <DisplayNameResource("SnapLocation", False)>
    <RefreshProperties(RefreshProperties.All)>
    Public Overrides Property SnapLocation As SnapTypeWithCenter
        Get
            ' The stored snap field is exposed as SnapTypeWithCenter. Unlike the curve location,
            ' this property stays visible in the property grid.
            Return CType(Me._SnapLocation, SnapTypeWithCenter)
        End Get
        Set(ByVal value As SnapTypeWithCenter)
            MyBase.SnapLocation = value
        End Set
    End Property

End Class
