' Holds a solid face's curvature figures for a property viewer, keeping rounded copies for
' display. SolidFaceCurvatureDisplay gets the increment percent and the maximum and minimum
' curvature through its base class, then stores each value rounded according to DisplayOptions.
' The U, V and UV classes each own one or two of these display objects and pass Refresh on to
' them. Every display object rounds itself with the default options in its constructor, so its
' values are ready to show before any caller refreshes it. Later Refresh calls with other options
' recompute the values from the unrounded base values.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals

Namespace CallaNia.EspritAddIns.SolidProperties

''' <summary>
''' The display class for a SolidFaceCurvature (the non-display class).  
''' </summary>
<TypeConverter(GetType(TypeConverters.ExpandableProperty))>
Public Class SolidFaceCurvatureDisplay
    Inherits SolidFaceCurvature
    Implements TypeConverters.IExpandableProperty

    Private Const defaultCurvature As Double = 0.00001

    'Expandable property.
    Private _CollapsedValue As String
    <Browsable(False)>
    Public ReadOnly Property CollapsedValue As String Implements TypeConverters.IExpandableProperty.CollapsedValue
        Get
            Return _CollapsedValue
        End Get
    End Property

    ''' <summary>
    ''' The raw values go to the base class first because Refresh reads IncrementPercent,
    ''' MaximumCurvature, MinimumCurvature and both radii from it. Until that Refresh runs, the
    ''' rounded fields stay zero or Nothing.
    ''' </summary>
    Public Sub New(ByVal incrementPercent As Double, ByVal maximumCurvature As Double, ByVal minimumCurvature As Double)
        MyBase.New(incrementPercent, maximumCurvature, minimumCurvature)
        Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)
    End Sub

    ''' <summary>
    ''' Each displayed value is recomputed from its unrounded base property, so calling Refresh
    ''' again with other options never rounds an already rounded number. The percent uses
    ''' NumberOfDecimalPlacesForPercent and every other value uses NumberOfDecimalPlaces. For
    ''' example, with 3 places a maximum curvature of 0.0123456 shows as 0.012. Math.Round rounds
    ''' midpoints to the even digit.
    ''' </summary>
    Public Overloads Sub Refresh(ByVal displayOptions As DisplayOptions) Implements TypeConverters.IExpandableProperty.Refresh
        With displayOptions
            _IncrementPercentRounded = Math.Round(IncrementPercent, .NumberOfDecimalPlacesForPercent)
            _MaximumCurvatureRounded = Math.Round(MaximumCurvature, .NumberOfDecimalPlaces)
            _MinimumCurvatureRounded = Math.Round(MinimumCurvature, .NumberOfDecimalPlaces)
            ' When a radius has no value, its rounded field is not touched, so it keeps Nothing or
            ' whatever an earlier call stored there.
            If MaximumRadius.HasValue Then
                _MaximumRadiusRounded = Math.Round(MaximumRadius.Value, .NumberOfDecimalPlaces)
            End If
            If MinimumRadius.HasValue Then
                _MinimumRadiusRounded = Math.Round(MinimumRadius.Value, .NumberOfDecimalPlaces)
            End If
        End With
    End Sub

    ''' <summary>
    ''' These rounded copies are written only by Refresh and read only through the read-only
    ''' properties below.
    ''' </summary>
    Private _IncrementPercentRounded As Double
    Private _MaximumCurvatureRounded As Double
    Private _MinimumCurvatureRounded As Double
    Private _MaximumRadiusRounded As Nullable(Of Double)
    Private _MinimumRadiusRounded As Nullable(Of Double)

    ''' <summary>
    ''' The viewer shows this under the PercentIncrement resource name, and the value is the rounded
    ''' copy, not the base IncrementPercent.
    ''' </summary>
    <DisplayNameResource("PercentIncrement")>
    Public ReadOnly Property IncrementPercentRounded As Double
        Get
            Return _IncrementPercentRounded
        End Get
    End Property
    <DisplayNameResource("MaximumCurvature")>
    Public ReadOnly Property MaximumCurvatureRounded As Double
        Get
            Return _MaximumCurvatureRounded
        End Get
    End Property
    <DisplayNameResource("MinimumCurvature")>
    Public ReadOnly Property MinimumCurvatureRounded As Double
        Get
            Return _MinimumCurvatureRounded
        End Get
    End Property
    <DisplayNameResource("MaximumRadius")>
    Public ReadOnly Property MaximumRadiusRounded As Nullable(Of Double)
        Get
            Return _MaximumRadiusRounded
        End Get
    End Property
    <DisplayNameResource("MinimumRadius")>
    Public ReadOnly Property MinimumRadiusRounded As Nullable(Of Double)
        Get
            Return _MinimumRadiusRounded
        End Get
    End Property
End Class

''' <summary>
''' Wrapper for a solid face curvature of U.
''' </summary>
Public Class SolidFaceCurvatureU
    ''' <summary>
    ''' The display object rounds itself with the default options while it is built, so CurvatureU
    ''' can be shown before any Refresh call.
    ''' </summary>
    Public Sub New(ByVal incrementPercentU As Double, ByVal maximumCurvatureU As Double, ByVal minimumCurvatureU As Double)
        _CurvatureU = New SolidFaceCurvatureDisplay(incrementPercentU, maximumCurvatureU, minimumCurvatureU)
    End Sub

    ''' <summary>
    ''' Refresh must be called again after the display options change, or the shown U values keep
    ''' the old rounding.
    ''' </summary>
    Public Sub Refresh(ByVal displayOptions As DisplayOptions)
        _CurvatureU.Refresh(displayOptions)
    End Sub

    Private _CurvatureU As SolidFaceCurvatureDisplay
    <DisplayNameResource("U")>
    Public ReadOnly Property CurvatureU As SolidFaceCurvatureDisplay
        Get
            Return _CurvatureU
        End Get
    End Property
End Class

''' <summary>
''' Wrapper for a solid face curvature of V.
''' </summary>
Public Class SolidFaceCurvatureV
    ''' <summary>
    ''' Built the same way as the U wrapper, with the V values. It is ready to display right after
    ''' construction.
    ''' </summary>
    Public Sub New(ByVal incrementPercentV As Double, ByVal maximumCurvatureV As Double, ByVal minimumCurvatureV As Double)
        _CurvatureV = New SolidFaceCurvatureDisplay(incrementPercentV, maximumCurvatureV, minimumCurvatureV)
    End Sub

    Public Sub Refresh(ByVal displayOptions As DisplayOptions)
        _CurvatureV.Refresh(displayOptions)
    End Sub

    Private _CurvatureV As SolidFaceCurvatureDisplay
    <DisplayNameResource("V")>
    Public ReadOnly Property CurvatureV As SolidFaceCurvatureDisplay
        Get
            Return _CurvatureV
        End Get
    End Property
End Class

''' <summary>
''' Wrapper for a solid face curvature of UV.
''' </summary>
Public Class SolidFaceCurvatureUV

    ''' <summary>
    ''' The U and V triples go into two separate display objects that share no state. The only thing
    ''' they have in common is the options passed to Refresh.
    ''' </summary>
    Public Sub New(ByVal incrementPercentU As Double, ByVal maximumCurvatureU As Double, ByVal minimumCurvatureU As Double, 
                   ByVal incrementPercentV As Double, ByVal maximumCurvatureV As Double, ByVal minimumCurvatureV As Double)
        _CurvatureU = New SolidFaceCurvatureDisplay(incrementPercentU, maximumCurvatureU, minimumCurvatureU)
        _CurvatureV = New SolidFaceCurvatureDisplay(incrementPercentV, maximumCurvatureV, minimumCurvatureV)
    End Sub

    ''' <summary>
    ''' Both directions get the same options, so U and V values always show the same number of
    ''' decimal places after this call.
    ''' </summary>
    Public Sub Refresh(ByVal displayOptions As DisplayOptions)
        _CurvatureU.Refresh(displayOptions)
        _CurvatureV.Refresh(displayOptions)
    End Sub

    Private _CurvatureU As SolidFaceCurvatureDisplay
    <DisplayNameResource("U")>
    Public ReadOnly Property CurvatureU As SolidFaceCurvatureDisplay
        Get
            Return _CurvatureU
        End Get
    End Property
    Private _CurvatureV As SolidFaceCurvatureDisplay
    <DisplayNameResource("V")>
    Public ReadOnly Property CurvatureV As SolidFaceCurvatureDisplay
        Get
            Return _CurvatureV
        End Get
    End Property
End Class

End Namespace
