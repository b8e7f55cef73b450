' Stores a point's X, Y and Z for display in a property grid, where the expandable type converter
' lets the grid show the point as a nested object. The full-precision coordinates are hidden from
' the grid. Instead, the grid shows read-only copies rounded to the default display options'
' decimal places, labelled through the X, Y and Z display name resources.
Imports System.ComponentModel

#Region "Class Attributes"

#End Region
<TypeConverter(GetType(TypeConverters.ExpandableProperty))>
Public Class XYZCoordinates

    Public Sub New()
    End Sub

    Public Sub New(ByVal X As Double, _
                   ByVal Y As Double, _
                   ByVal Z As Double)
        SetXYZ(X, Y, Z)
    End Sub

    Public Sub SetXYZ(ByVal X As Double, _
                      ByVal Y As Double, _
                      ByVal Z As Double)
        _X = X
        _Y = Y
        _Z = Z
    End Sub

#Region "X Property"

#Region "Property Attributes"

#End Region
    ''' <summary>
    ''' Hidden from the grid, but code still sets and reads the full-precision value here.
    ''' RefreshProperties.All asks the grid to refresh every property after a set, so the rounded
    ''' values update too.
    ''' </summary>
    <Browsable(False)>
    <RefreshProperties(RefreshProperties.All)>
    Public Property X As Double
        Set(ByVal value As Double)
            _X = value
        End Set
        Get
            Return _X
        End Get
    End Property

#End Region

#Region "Y Property"

#Region "Property Attributes"

#End Region
    <Browsable(False)>
    <RefreshProperties(RefreshProperties.All)>
    Public Property Y As Double
        Set(ByVal value As Double)
            _Y = value
        End Set
        Get
            Return _Y
        End Get
    End Property

#End Region

#Region "Z Property"

#Region "Property Attributes"

#End Region
    <Browsable(False)>
    <RefreshProperties(RefreshProperties.All)>
    Public Property Z As Double
        Set(ByVal value As Double)
            _Z = value
        End Set
        Get
            Return _Z
        End Get
    End Property

#End Region

#Region "XRounded Property"

#Region "Property Attributes"

#End Region
    <DisplayNameResource("X")>
    Public ReadOnly Property XRounded As Double
        Get
            ' Rounds on every read using the current decimal setting and Math.Round's default
            ' round-half-to-even rule. With 3 places, 1.23456 gives 1.235; with 0 places, 2.5
            ' gives 2 and 3.5 gives 4. A decimal count outside 0 to 15 makes Math.Round throw.
            Return Math.Round(_X, DefaultDisplayOptionsProvider.DefaultDisplayOptions.NumberOfDecimalPlaces)
        End Get
    End Property

#End Region

#Region "YRounded Property"

#Region "Property Attributes"

#End Region
    <DisplayNameResource("Y")>
    Public ReadOnly Property YRounded As Double
        Get
            Return Math.Round(_Y, DefaultDisplayOptionsProvider.DefaultDisplayOptions.NumberOfDecimalPlaces)
        End Get
    End Property

#End Region

#Region "ZRounded Property"

#Region "Property Attributes"

#End Region
    <DisplayNameResource("Z")>
    Public ReadOnly Property ZRounded As Double
        Get
            Return Math.Round(_Z, DefaultDisplayOptionsProvider.DefaultDisplayOptions.NumberOfDecimalPlaces)
        End Get
    End Property

#End Region

#Region "Instance Variables"

    Private _X As Double
    Private _Y As Double
    Private _Z As Double

#End Region

End Class
