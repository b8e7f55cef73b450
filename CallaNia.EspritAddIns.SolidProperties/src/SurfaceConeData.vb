' Analyses a cone face and works out its length, major and minor radius and diameter, draft angle
' and slant length. The constructor asks SolidDataUtilitiesLocal for the center axis and the inner
' boundary arcs. It takes the radii from those arcs, computes the derived values and rounds them
' once with the default options. Unrounded values are hidden from the viewer. Refresh copies them
' into the rounded fields that the viewer shows, and it also refreshes the center axis. If the
' analysis fails, every value stays Nothing.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritGeometry
Imports EspritSolids
Imports EspritGeometryBase

Namespace CallaNia.EspritAddIns.SolidProperties


''' <summary>
''' Surface cone data derived from an analysis of a Cone SolidFace and its neighbors.
''' </summary>
<TypeConverter(GetType(TypeConverters.ExpandableProperty))>
Public Class SurfaceConeData
    Implements IRevolvedFaceData, TypeConverters.IExpandableProperty

    'Revolved face solid properties.
    Private _CenterAxis As ComVectorDataHoleAxis

    'Cone properties.
    Private _DraftAngle As Nullable(Of Double)
    ''' <summary>
    ''' These unrounded results are set only in the constructor and stay Nothing when
    ''' GetRevolvedFaceData returns False.
    ''' </summary>
    Private _Length As Nullable(Of Double)
    Private _MajorDiameter As Nullable(Of Double)
    Private _MajorRadius As Nullable(Of Double)
    Private _MinorDiameter As Nullable(Of Double)
    Private _MinorRadius As Nullable(Of Double)
    Private _SlantLength As Nullable(Of Double)

    'Expandable property.
    Private _CollapsedValue As String = SolidSurfaceData.SurfaceTypeDescriptor(SolidSurfaceType.espConeSurfaceType)
    <Browsable(False)>
    Public ReadOnly Property CollapsedValue As String Implements TypeConverters.IExpandableProperty.CollapsedValue
        Get
            Return _CollapsedValue
        End Get
    End Property

    Public Sub New(ByVal solidFace As SolidFace, ByVal solidFaceDataParent As SolidFaceData)
        Dim innerBoundaryArcs() As ComArc = Nothing
        Dim outerBoundaryArcs() As ComArc = Nothing
        ' GetRevolvedFaceData fills _CenterAxis and innerBoundaryArcs by reference. When it
        ' returns False, nothing below runs and Refresh is not called from here, so the rounded
        ' properties also stay Nothing.
        If SolidDataUtilitiesLocal.GetRevolvedFaceData(solidFace, solidFaceDataParent, _CenterAxis, innerBoundaryArcs, True, False, outerBoundaryArcs, False) Then
            _Length = _CenterAxis.Length
            'Obtain all of the radii.
            Dim radiiSorted = SolidDataUtilitiesLocal.GetRadiiSorted(innerBoundaryArcs)
            ' The radii come back in ascending order, so Last is the largest boundary radius and
            ' becomes the major radius.
            _MajorRadius = radiiSorted.Last()
            Dim minorBoundaryIndex = 1
            ' When there are exactly as many radii as inner boundary arcs, the smallest one is the
            ' minor radius and arc 0 supplies the minor center. Otherwise the minor radius is 0
            ' and arc 1 supplies the minor center instead.
            If radiiSorted.Count() = innerBoundaryArcs.Count() Then
                'The cone's MinorRadius is the smaller of the two radii.
                _MinorRadius = radiiSorted.First()
                minorBoundaryIndex = 0
            Else
                _MinorRadius = 0
            End If
            'Center points of major and minor boundaries on the given (non-planar) face.
            Dim coneCenterPoints(1) As IComPoint
            ' The last boundary arc is always taken as the major boundary, whichever index was
            ' chosen for the minor one.
            coneCenterPoints(0) = CType(innerBoundaryArcs(minorBoundaryIndex), IComArc).CenterPoint 'Minor boundary center point.
            coneCenterPoints(1) = CType(innerBoundaryArcs.Last(), IComArc).CenterPoint 'Major boundary center point.
            'DraftAngle rise = major radius - minor radius over horizontal distance between major and minor center points.
            Dim draftAngleRise = _MajorRadius.Value - _MinorRadius.Value
            ' The run is the straight distance between the two boundary centers, measured along
            ' the cone rather than across it.
            Dim draftAngleRun = ComGeometryUtilities.Distance2Points(coneCenterPoints(0), coneCenterPoints(1))
            ' With a major radius of 10, a minor radius of 5 and a run of 20, this gives atan(5 /
            ' 20) ≈ 0.245 radians. A zero run, where both centers coincide, gives 0 instead of
            ' dividing by zero.
            Dim draftAngleAtan = If(draftAngleRun <> 0, Math.Atan(draftAngleRise / draftAngleRun), 0)
            ' The radian value, not the converted angle, feeds the cosine for the slant length.
            ' With the numbers above and a Length of 20, the slant length is 20 / cos(0.245) ≈
            ' 20.62, the hypotenuse of the 5 by 20 triangle.
            _DraftAngle = TrigonometryUtilities.R2D(draftAngleAtan)
            'Slant length is most easily derived from the draft angle.
            _SlantLength = _Length.Value / Math.Cos(draftAngleAtan)
            ' This is nullable arithmetic, so each diameter is simply twice its radius. The minor
            ' diameter is 0 whenever the minor radius was set to 0.
            _MajorDiameter = 2.0 * _MajorRadius
            _MinorDiameter = 2.0 * _MinorRadius
            ' Rounding happens only after every value is set, so all rounded copies come from the
            ' same finished results.
            Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)
        End If
    End Sub

    ''' <summary>
    ''' Each value is rounded to NumberOfDecimalPlaces only when it has one, and the center axis is
    ''' refreshed only when it exists. Calling this before a successful analysis leaves everything
    ''' Nothing.
    ''' </summary>
    Public Overloads Sub Refresh(ByVal displayOptions As DisplayOptions) Implements TypeConverters.IExpandableProperty.Refresh
        _CenterAxis?.Refresh(displayOptions)
        With displayOptions
            If _DraftAngle.HasValue Then _DraftAngleRounded = Math.Round(_DraftAngle.Value, .NumberOfDecimalPlaces)
            If _Length.HasValue Then _LengthRounded = Math.Round(_Length.Value, .NumberOfDecimalPlaces)
            If _MajorDiameter.HasValue Then _MajorDiameterRounded = Math.Round(_MajorDiameter.Value, .NumberOfDecimalPlaces)
            If _MajorRadius.HasValue Then _MajorRadiusRounded = Math.Round(_MajorRadius.Value, .NumberOfDecimalPlaces)
            If _MinorDiameter.HasValue Then _MinorDiameterRounded = Math.Round(_MinorDiameter.Value, .NumberOfDecimalPlaces)
            If _MinorRadius.HasValue Then _MinorRadiusRounded = Math.Round(_MinorRadius.Value, .NumberOfDecimalPlaces)
            If _SlantLength.HasValue Then _SlantLengthRounded = Math.Round(_SlantLength.Value, .NumberOfDecimalPlaces)
        End With
    End Sub

    <Browsable(False)>
    Public ReadOnly Property CenterAxis As ComVectorDataHoleAxis Implements IRevolvedFaceData.CenterAxis
        Get
            Return _CenterAxis
        End Get
    End Property

    ''' <summary>
    ''' Browsable(False) hides the raw values from the property grid; the viewer shows the rounded
    ''' copies in the region below instead.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property DraftAngle As Nullable(Of Double)
        Get
            Return _DraftAngle
        End Get
    End Property
    <Browsable(False)>
    Public ReadOnly Property Length As Nullable(Of Double)
        Get
            Return _Length
        End Get
    End Property
    ''' <summary>
    ''' For the shared revolved face interface, the maximum diameter of a cone is its major
    ''' diameter.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property MaximumDiameter As Nullable(Of Double) Implements IRevolvedFaceData.MaximumDiameter
        Get
            Return _MajorDiameter
        End Get
    End Property
    <Browsable(False)>
    Public ReadOnly Property MajorRadius As Nullable(Of Double)
        Get
            Return _MajorRadius
        End Get
    End Property
    <Browsable(False)>
    Public ReadOnly Property MinorDiameter As Nullable(Of Double)
        Get
            Return _MinorDiameter
        End Get
    End Property
    <Browsable(False)>
    Public ReadOnly Property MinorRadius As Nullable(Of Double)
        Get
            Return _MinorRadius
        End Get
    End Property
    <Browsable(False)>
    Public ReadOnly Property SlantLength As Nullable(Of Double)
        Get
            Return _SlantLength
        End Get
    End Property

#Region "Displayed rounded properties"
    ''' <summary>
    ''' These are written only by Refresh, so they remain Nothing for a face whose analysis failed.
    ''' </summary>
    Private _DraftAngleRounded As Nullable(Of Double)
    Private _LengthRounded As Nullable(Of Double)
    Private _MajorDiameterRounded As Nullable(Of Double)
    Private _MajorRadiusRounded As Nullable(Of Double)
    Private _MinorDiameterRounded As Nullable(Of Double)
    Private _MinorRadiusRounded As Nullable(Of Double)
    Private _SlantLengthRounded As Nullable(Of Double)

    <DisplayNameResource("DraftAngle")>
    Public ReadOnly Property DraftAngleRounded() As Nullable(Of Double)
        Get
            Return _DraftAngleRounded
        End Get
    End Property
    <DisplayNameResource("Length")>
    Public ReadOnly Property LengthRounded() As Nullable(Of Double)
        Get
            Return _LengthRounded
        End Get
    End Property
    <DisplayNameResource("MajorDiameter")>
    Public ReadOnly Property MajorDiameterRounded() As Nullable(Of Double)
        Get
            Return _MajorDiameterRounded
        End Get
    End Property
    <DisplayNameResource("MajorRadius")>
    Public ReadOnly Property MajorRadiusRounded() As Nullable(Of Double)
        Get
            Return _MajorRadiusRounded
        End Get
    End Property
    <DisplayNameResource("MinorDiameter")>
    Public ReadOnly Property MinorDiameterRounded() As Nullable(Of Double)
        Get
            Return _MinorDiameterRounded
        End Get
    End Property
    <DisplayNameResource("MinorRadius")>
    Public ReadOnly Property MinorRadiusRounded() As Nullable(Of Double)
        Get
            Return _MinorRadiusRounded
        End Get
    End Property
    <DisplayNameResource("SlantLength")>
    Public ReadOnly Property SlantLengthRounded() As Nullable(Of Double)
        Get
            Return _SlantLengthRounded
        End Get
    End Property
#End Region
End Class

End Namespace
