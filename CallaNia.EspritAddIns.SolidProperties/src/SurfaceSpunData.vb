' Describes a spun solid face for a property grid by its centre axis, start and end radii and
' maximum diameter. When the revolved-face lookup succeeds, the constructor sorts the centre
' lines' radii. The smallest becomes the start radius, the largest the end radius, and twice the
' largest the maximum diameter. Refresh runs even after a failed lookup and rounds only the raw
' values that are present.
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
Public Class SurfaceSpunData
    Implements IRevolvedFaceData
    Implements IExpandableProperty

    Public Sub New(ByVal solidFace As SolidFace, ByVal solidFaceDataParent As SolidFaceData)

        Dim centerLines As ComArc() = Nothing
        Dim revolvedCurves As ComArc() = Nothing

        ' This overload passes extra flags and also fills the centre lines, whose radii drive the
        ' values below.
        If SolidDataUtilitiesLocal.GetRevolvedFaceData(solidFace, solidFaceDataParent, _CenterAxis, centerLines, True, True, revolvedCurves, True) Then

            Dim radii As IEnumerable(Of Double) = SolidDataUtilitiesLocal.GetRadiiSorted(centerLines)
            ' With no radii, every radius and the diameter stay Nothing. Radii of 5 and 12.5 give
            ' a start of 5, an end of 12.5 and a maximum diameter of 25.
            If radii.Any Then
                _StartRadius = radii.Min
                _EndRadius = radii.Max
                _MaximumDiameter = 2 * radii.Max
            End If

        End If

        Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)

    End Sub

    Public Sub Refresh(ByVal displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh

        If _CenterAxis IsNot Nothing Then _CenterAxis.Refresh(displayOptions)

        With displayOptions

            ' Each value is rounded only when set, so an absent raw value leaves its rounded copy
            ' Nothing rather than zero.
            If _Length IsNot Nothing Then
                _LengthRounded = Math.Round(CDbl(_Length), .NumberOfDecimalPlaces)
            End If

            If _SpunAngle IsNot Nothing Then
                ' The spun angle is held in radians and converted to degrees before rounding. For
                ' example, 1.5708 at two places shows as 90.
                _SpunAngleRounded = Math.Round(TrigonometryUtilities.R2D(CDbl(_SpunAngle)), .NumberOfDecimalPlaces)
            End If

            If _StartRadius IsNot Nothing Then
                _StartRadiusRounded = Math.Round(CDbl(_StartRadius), .NumberOfDecimalPlaces)
            End If

            If _EndRadius IsNot Nothing Then
                _EndRadiusRounded = Math.Round(CDbl(_EndRadius), .NumberOfDecimalPlaces)
            End If

        End With

    End Sub

    Private _CollapsedValue As String = SolidSurfaceData.SurfaceTypeDescriptor(SolidSurfaceType.Spun)
    Private _CenterAxis As ComVectorDataHoleAxis
    ''' <summary>
    ''' The raw values are hidden from the grid, and their rounded copies are the ones displayed.
    ''' </summary>
    Private _Length As Double?
    Private _MaximumDiameter As Double?
    Private _SpunAngle As Double?
    Private _StartRadius As Double?
    Private _EndRadius As Double?
    Private _LengthRounded As Double?
    Private _SpunAngleRounded As Double?
    Private _StartRadiusRounded As Double?
    Private _EndRadiusRounded As Double?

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

    <Browsable(False)>
    Public ReadOnly Property Length() As Double?
        Get
            Return _Length
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property MaximumDiameter() As Double? Implements IRevolvedFaceData.MaximumDiameter
        Get
            Return _MaximumDiameter
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property SpunAngle() As Double?
        Get
            Return _SpunAngle
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property StartRadius() As Double?
        Get
            Return _StartRadius
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property EndRadius() As Double?
        Get
            Return _EndRadius
        End Get
    End Property

    <DisplayNameResource("Length", False)>
    Public ReadOnly Property LengthRounded() As Double?
        Get
            Return _LengthRounded
        End Get
    End Property

    ''' <summary>
    ''' Marked not browsable, so the spun angle stays out of the grid despite having a display name.
    ''' </summary>
    <Browsable(False)>
    <DisplayNameResource("SpunAngle", False)>
    Public ReadOnly Property SpunAngleRounded() As Double?
        Get
            Return _SpunAngleRounded
        End Get
    End Property

    <DisplayNameResource("StartRadius", False)>
    Public ReadOnly Property StartRadiusRounded() As Double?
        Get
            Return _StartRadiusRounded
        End Get
    End Property

    <DisplayNameResource("EndRadius", False)>
    Public ReadOnly Property EndRadiusRounded() As Double?
        Get
            Return _EndRadiusRounded
        End Get
    End Property

End Class
End Namespace
