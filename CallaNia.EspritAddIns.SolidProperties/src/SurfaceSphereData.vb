' Describes a spherical solid face for a property grid by its centre axis, radius and diameter.
' The constructor fetches the revolved-face data and averages the revolved curves' radii, doubling
' the average for the diameter. Refresh then rounds both to the display precision, and only the
' rounded copies are shown; the raw values stay reachable from code.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports EspritGeometry
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public Class SurfaceSphereData
    Implements IRevolvedFaceData
    Implements IExpandableProperty

    Public Sub New(ByVal solidFace As SolidFace, ByVal solidFaceDataParent As SolidFaceData)

        Dim centerLines As ComArc() = Nothing
        Dim revolvedCurves As ComArc() = Nothing

        ' When no revolved-face data is found, the constructor returns before Refresh. The radius,
        ' the diameter and their rounded copies all stay Nothing.
        If Not SolidDataUtilitiesLocal.GetRevolvedFaceData(solidFace, solidFaceDataParent, _CenterAxis, centerLines, revolvedCurves) Then Return

        _Radius = SolidDataUtilitiesLocal.GetRadiusAverage(revolvedCurves)
        ' A missing average radius keeps the diameter Nothing.
        _Diameter = If(_Radius Is Nothing, Nothing, 2R * _Radius)

        Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)

    End Sub

    Public Sub Refresh(ByVal displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh

        ' Guarded so that a face without an axis still refreshes.
        If _CenterAxis IsNot Nothing Then _CenterAxis.Refresh(displayOptions)

        With displayOptions

            ' The diameter is rounded from its raw value, not from the rounded radius. A radius of
            ' 12.34567 at three places shows as 12.346, with a diameter of 24.691 rather than
            ' 24.692.
            If _Diameter IsNot Nothing Then
                _DiameterRounded = Math.Round(CDbl(_Diameter), .NumberOfDecimalPlaces)
            End If

            If _Radius IsNot Nothing Then
                _RadiusRounded = Math.Round(CDbl(_Radius), .NumberOfDecimalPlaces)
            End If

        End With

    End Sub

    Private _CollapsedValue As String = SolidSurfaceData.SurfaceTypeDescriptor(SolidSurfaceType.Sphere)
    Private _CenterAxis As ComVectorDataHoleAxis

    Private _Diameter As Double?


    Private _Radius As Double?
    Private _DiameterRounded As Double?
    Private _RadiusRounded As Double?


    <CollapsedValue()>
    <Browsable(False)>
    Public ReadOnly Property CollapsedValue() As String Implements IExpandableProperty.CollapsedValue
        Get
            Return _CollapsedValue
        End Get
    End Property

    <DisplayOrder(0)>
    Public ReadOnly Property CenterAxis() As ComVectorDataHoleAxis Implements IRevolvedFaceData.CenterAxis
        Get
            Return _CenterAxis
        End Get
    End Property

    ''' <summary>
    ''' Supplies the interface's maximum diameter as the raw sphere diameter, hidden from the grid.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property MaximumDiameter() As Double? Implements IRevolvedFaceData.MaximumDiameter
        Get
            Return _Diameter
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Radius() As Double?
        Get
            Return _Radius
        End Get
    End Property

    <DisplayNameResource("Diameter", False)>
    Public ReadOnly Property DiameterRounded() As Double?
        Get
            Return _DiameterRounded
        End Get
    End Property

    <DisplayNameResource("Radius", False)>
    Public ReadOnly Property RadiusRounded() As Double?
        Get
            Return _RadiusRounded
        End Get
    End Property

End Class
End Namespace
