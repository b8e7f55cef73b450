' Holds a coordinate frame, an origin point and three direction vectors, and shows each component
' as a read-only property rounded for display. PlaneMatrixWithCurvatureData adds two optional
' curvatures and the radii derived from them. SolidFaceCurvature keeps a curvature range and its
' matching radius range. All rounding uses the decimal-place count from
' DefaultSolidPropertyOptionsProvider, but the base class rounds on every read while the curvature
' class rounds once, in Refresh. The shown members never change the raw values after construction.
Imports System.ComponentModel
Imports EspritGeometryBase

Namespace CallaNia.EspritAddIns.SolidProperties
Public Class PlaneMatrixData

    ''' <summary>
    ''' Raw origin coordinates, then the U, V and W components. They are kept unrounded so that each
    ''' property read can round them again with the current option.
    ''' </summary>
    Protected _X As Double
    Protected _Y As Double
    Protected _Z As Double
    Protected _Ux As Double
    Protected _Uy As Double
    Protected _Uz As Double
    Protected _Vx As Double
    Protected _Vy As Double
    Protected _Vz As Double
    Protected _Wx As Double
    Protected _Wy As Double
    Protected _Wz As Double

    ''' <summary>
    ''' Each GetXyz call writes three components straight into the matching fields. The vectors are
    ''' stored as given, with no normalisation and no check that they are perpendicular.
    ''' </summary>
    Public Sub New(P As IComPoint, U As IComVector, V As IComVector, W As IComVector)

        P.GetXyz(Me._X, Me._Y, Me._Z)
        U.GetXyz(Me._Ux, Me._Uy, Me._Uz)
        V.GetXyz(Me._Vx, Me._Vy, Me._Vz)
        W.GetXyz(Me._Wx, Me._Wy, Me._Wz)

    End Sub

    <CategoryResource("OriginP")>
    <DisplayNameResource("X")>
    Public ReadOnly Property X As Double
        Get
            ' Rounding runs on every read, so a change to NumberOfDecimalPlaces shows on the next
            ' read. With 3 places, a stored 12.34567 reads as 12.346. The other eleven properties
            ' work the same way.
            Return Math.Round(Me._X, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("OriginP")>
    <DisplayNameResource("Y")>
    Public ReadOnly Property Y As Double
        Get
            Return Math.Round(Me._Y, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("OriginP")>
    <DisplayNameResource("Z")>
    Public ReadOnly Property Z As Double
        Get
            Return Math.Round(Me._Z, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    ''' <summary>
    ''' The U, V and W groups share the same XComponent, YComponent and ZComponent display-name keys
    ''' and differ only by category key.
    ''' </summary>
    <CategoryResource("UVector")>
    <DisplayNameResource("XComponent")>
    Public ReadOnly Property Ux As Double
        Get
            Return Math.Round(Me._Ux, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("UVector")>
    <DisplayNameResource("YComponent")>
    Public ReadOnly Property Uy As Double
        Get
            Return Math.Round(Me._Uy, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("UVector")>
    <DisplayNameResource("ZComponent")>
    Public ReadOnly Property Uz As Double
        Get
            Return Math.Round(Me._Uz, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("VVector")>
    <DisplayNameResource("XComponent")>
    Public ReadOnly Property Vx As Double
        Get
            Return Math.Round(Me._Vx, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("VVector")>
    <DisplayNameResource("YComponent")>
    Public ReadOnly Property Vy As Double
        Get
            Return Math.Round(Me._Vy, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("VVector")>
    <DisplayNameResource("ZComponent")>
    Public ReadOnly Property Vz As Double
        Get
            Return Math.Round(Me._Vz, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("WVector")>
    <DisplayNameResource("XComponent")>
    Public ReadOnly Property Wx As Double
        Get
            Return Math.Round(Me._Wx, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("WVector")>
    <DisplayNameResource("YComponent")>
    Public ReadOnly Property Wy As Double
        Get
            Return Math.Round(Me._Wy, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
        End Get
    End Property

    <CategoryResource("WVector")>
    <DisplayNameResource("ZComponent")>
    Public ReadOnly Property Wz As Double
        Get
            Return Math.Round(Me._Wz, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
        End Get
    End Property

End Class

''' <summary>
''' Adds two optional curvature values to the frame. Either may be Nothing, and the values derived
''' from it then stay Nothing as well.
''' </summary>
Public Class PlaneMatrixWithCurvatureData
    Inherits PlaneMatrixData

    Protected _UCurvature As Double?
    Protected _UCurvatureRounded As Double?
    Protected _URadiusRounded As Double?
    Protected _VCurvature As Double?
    Protected _VCurvatureRounded As Double?
    Protected _VRadiusRounded As Double?

    Public Sub New(P As IComPoint, U As IComVector, V As IComVector, W As IComVector, curvatureU As Double?, curvatureV As Double?)

        MyBase.New(P, U, V, W)
        Me._UCurvature = curvatureU
        Me._VCurvature = curvatureV
        ' Refresh runs after the base constructor has filled the frame. Because Refresh is
        ' Overridable, an override in a further derived class runs here, before that class's own
        ' constructor body.
        Me.Refresh()

    End Sub

    <CategoryResource("Curvature")>
    <DisplayNameResource("UCurvature")>
    Public ReadOnly Property UCurvature As Double?
        Get
            ' Returns the snapshot taken by Refresh. Unlike the frame properties, it does not
            ' follow a later change of the decimal-place option until Refresh runs again.
            Return Me._UCurvatureRounded
        End Get
    End Property

    <CategoryResource("Curvature")>
    <DisplayNameResource("URadius")>
    Public ReadOnly Property URadius As Double?
        Get
            Return Me._URadiusRounded
        End Get
    End Property

    <CategoryResource("Curvature")>
    <DisplayNameResource("VCurvature")>
    Public ReadOnly Property VCurvature As Double?
        Get
            Return Me._VCurvatureRounded
        End Get
    End Property

    <CategoryResource("Curvature")>
    <DisplayNameResource("VRadius")>
    Public ReadOnly Property VRadius As Double?
        Get
            Return Me._VRadiusRounded
        End Get
    End Property

    Protected Overridable Sub Refresh()

        ' A Nothing curvature leaves both the rounded curvature and the radius as Nothing.
        If Me._UCurvature IsNot Nothing Then
            Me._UCurvatureRounded = Math.Round(Me._UCurvature.Value, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
            ' A zero curvature has no finite radius, so the radius stays Nothing while the rounded
            ' curvature is 0. Otherwise radius = 1 / curvature: with 3 places, 0.04 gives 25 and
            ' -0.2 gives -5, so the sign carries over.
            If Me._UCurvature.Value <> 0 Then
                Me._URadiusRounded = Math.Round(1 / Me._UCurvature.Value, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
            End If
        End If
        If Me._VCurvature IsNot Nothing Then
            Me._VCurvatureRounded = Math.Round(Me._VCurvature.Value, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
            If Me._VCurvature.Value <> 0 Then
                Me._VRadiusRounded = Math.Round(1 / Me._VCurvature.Value, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
            End If
        End If

    End Sub

End Class

''' <summary>
''' Radius is the reciprocal of curvature, so the largest curvature gives the smallest radius and
''' the smallest curvature gives the largest radius.
''' </summary>
Public Class SolidFaceCurvature

    ''' <summary>
    ''' Any curvature at or below this threshold is treated as absent rather than inverted. This
    ''' keeps 1 / curvature away from division by zero and from huge radii.
    ''' </summary>
    Private Const defaultCurvature As Double = 0.00001
    Private _IncrementPercent As Double
    Private _MaximumCurvature As Double
    Private _MinimumCurvature As Double
    Private _MaximumRadius As Double?
    Private _MinimumRadius As Double?

    Public Sub New(ByVal incrementPercent As Double, ByVal maximumCurvature As Double, ByVal minimumCurvature As Double)

        Me._IncrementPercent = incrementPercent
        ' Zero, negative or tiny values leave the curvature at 0 and the radius at Nothing. For
        ' example, maximumCurvature 0.5 gives MinimumRadius 2, while minimumCurvature 0.000005
        ' leaves MinimumCurvature 0 and MaximumRadius Nothing.
        If maximumCurvature > defaultCurvature Then
            Me._MaximumCurvature = maximumCurvature
            Me._MinimumRadius = 1 / maximumCurvature
        End If
        If minimumCurvature > defaultCurvature Then
            Me._MinimumCurvature = minimumCurvature
            Me._MaximumRadius = 1 / minimumCurvature
        End If

    End Sub

    ''' <summary>
    ''' Browsable(False) hides this and the four properties below from the property grid.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property IncrementPercent As Double
        Get
            Return Me._IncrementPercent
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property MaximumCurvature As Double
        Get
            Return Me._MaximumCurvature
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property MinimumCurvature As Double
        Get
            Return Me._MinimumCurvature
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property MaximumRadius As Double?
        Get
            Return Me._MaximumRadius
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property MinimumRadius As Double?
        Get
            Return Me._MinimumRadius
        End Get
    End Property

End Class
End Namespace
