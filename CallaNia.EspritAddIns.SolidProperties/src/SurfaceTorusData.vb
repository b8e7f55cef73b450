' Describes a toroidal solid face for a property grid by its centre axis, minor and major radii,
' their ratio and a maximum diameter. The minor radius is the average radius of the revolved
' curves. The major radius is the radius of the circle through the centres of the first three
' curves. Refresh rounds the axis, ratio and radii for display, while the maximum diameter stays
' raw.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.MathAnnex
Imports EspritGeometry
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public Class SurfaceTorusData
    Implements IRevolvedFaceData
    Implements IExpandableProperty

    Public Sub New(ByVal solidFace As SolidFace, ByVal solidFaceDataParent As SolidFaceData)

        Dim centerLines As ComArc() = Nothing
        Dim revolvedCurves As ComArc() = Nothing

        ' A failed lookup returns before any radius is set or Refresh runs, so every value stays
        ' Nothing.
        If Not SolidDataUtilitiesLocal.GetRevolvedFaceData(solidFace, solidFaceDataParent, _CenterAxis, centerLines, revolvedCurves) Then Return

        _MinorRadius = SolidDataUtilitiesLocal.GetRadiusAverage(revolvedCurves)
        ' At least three revolved curves are needed. If Arc3 returns no circle, the
        ' null-conditional leaves the major radius Nothing.
        _MajorRadius = ComGeometryUtilities.Arc3(revolvedCurves(0).CenterPoint, revolvedCurves(1).CenterPoint, revolvedCurves(2).CenterPoint)?.Radius
        ' The division is lifted, so a missing radius on either side gives a Nothing ratio. A
        ' major radius of 20 over a minor radius of 5 gives 4.
        _AspectRatio = _MajorRadius / _MinorRadius
        ' The result is twice the sum of the radii: 2 × (20 + 5) = 50. Without a major radius it
        ' is four times the minor radius, so a minor radius of 5 gives 20. A missing minor radius
        ' leaves it Nothing.
        _MaximumDiameter = 2R * If(_MajorRadius Is Nothing, 2R * _MinorRadius, _MajorRadius + _MinorRadius)

        Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)

    End Sub

    Public Sub Refresh(ByVal displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh

        If _CenterAxis IsNot Nothing Then _CenterAxis.Refresh(displayOptions)

        With displayOptions
            ' Only values that are present get rounded, and the maximum diameter is not rounded
            ' here.
            If _AspectRatio IsNot Nothing Then
                _AspectRatioRounded = Math.Round(CDbl(_AspectRatio), .NumberOfDecimalPlaces)
            End If

            If _MajorRadius IsNot Nothing Then
                _MajorRadiusRounded = Math.Round(CDbl(_MajorRadius), .NumberOfDecimalPlaces)
            End If

            If _MinorRadius IsNot Nothing Then
                _MinorRadiusRounded = Math.Round(CDbl(_MinorRadius), .NumberOfDecimalPlaces)
            End If


        End With

    End Sub

    Private _CollapsedValue As String = SolidSurfaceData.SurfaceTypeDescriptor(SolidSurfaceType.Torus)
    Private _AspectRatio As Double?
    Private _CenterAxis As ComVectorDataHoleAxis


    Private _MajorRadius As Double?
    Private _MinorRadius As Double?

    Private _AspectRatioRounded As Double?
    Private _MajorRadiusRounded As Double?
    Private _MinorRadiusRounded As Double?

    Private _MaximumDiameter As Double?

    <CollapsedValue()>
    <Browsable(False)>
    Public ReadOnly Property CollapsedValue() As String Implements IExpandableProperty.CollapsedValue
        Get
            Return _CollapsedValue
        End Get
    End Property


    <Browsable(False)>
    Public ReadOnly Property AspectRatio() As Double?
        Get
            Return _AspectRatio
        End Get
    End Property

    <DisplayOrder(0)>
    Public ReadOnly Property CenterAxis() As ComVectorDataHoleAxis Implements IRevolvedFaceData.CenterAxis
        Get
            Return _CenterAxis
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property MajorRadius() As Double?
        Get
            Return _MajorRadius
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property MinorRadius() As Double?
        Get
            Return _MinorRadius
        End Get
    End Property

    <DisplayNameResource("AspectRatio", False)>
    Public ReadOnly Property AspectRatioRounded() As Double?
        Get
            Return _AspectRatioRounded
        End Get
    End Property

    <DisplayNameResource("MajorRadius", False)>
    Public ReadOnly Property MajorRadiusRounded() As Double?
        Get
            Return _MajorRadiusRounded
        End Get
    End Property

    <DisplayNameResource("MinorRadius", False)>
    Public ReadOnly Property MinorRadiusRounded() As Double?
        Get
            Return _MinorRadiusRounded
        End Get
    End Property

    ''' <summary>
    ''' Supplies the interface's maximum diameter from the raw value computed in the constructor,
    ''' hidden from the grid.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property MaximumDiameter() As Double? Implements IRevolvedFaceData.MaximumDiameter
        Get
            Return _MaximumDiameter
        End Get
    End Property

End Class
End Namespace
