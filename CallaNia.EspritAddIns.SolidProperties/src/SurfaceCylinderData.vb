' Analyses a cylinder face and works out its length, radius and diameter, then keeps rounded
' copies of them for display. The constructor gets the center axis and the inner boundary arcs
' from SolidDataUtilitiesLocal, takes the length from the axis and averages the arc radii. It then
' rounds everything with the default options. Refresh can round the values again for other options
' and also refreshes the center axis.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritGeometry
Imports EspritSolids
Imports EspritGeometryBase

Namespace CallaNia.EspritAddIns.SolidProperties

''' <summary>
''' Surface cylinder data derived from an analysis of a Cylinder SolidFace and its neighbors.
''' </summary>
<TypeConverter(GetType(TypeConverters.ExpandableProperty))>
Public Class SurfaceCylinderData
    Implements IRevolvedFaceData, TypeConverters.IExpandableProperty

    'Revolved face solid properties.
    Private _CenterAxis As ComVectorDataHoleAxis

    'Cylinder properties.
    Private _Diameter As Nullable(Of Double)
    Private _Length As Nullable(Of Double)
    Private _Radius As Nullable(Of Double) 'Average of all radii.

    'Expandable property.
    Private _CollapsedValue As String = SolidSurfaceData.SurfaceTypeDescriptor(SolidSurfaceType.espCylinderSurfaceType)
    <Browsable(False)>
    Public ReadOnly Property CollapsedValue As String Implements TypeConverters.IExpandableProperty.CollapsedValue
        Get
            Return _CollapsedValue
        End Get
    End Property

    Public Sub New(ByVal solidFace As SolidFace, ByVal solidFaceDataParent As SolidFaceData)
        Dim innerBoundaryArcs() As ComArc = Nothing
        Dim outerBoundaryArcs() As ComArc = Nothing
        ' When the revolved face analysis returns False, every cylinder value and every rounded
        ' copy stays Nothing.
        If SolidDataUtilitiesLocal.GetRevolvedFaceData(solidFace, solidFaceDataParent, _CenterAxis, innerBoundaryArcs, False, False, outerBoundaryArcs, False) Then
            ' If no center axis was produced, the null-conditional access leaves the length as
            ' Nothing instead of throwing.
            _Length = _CenterAxis?.Length
            ' Averaging smooths out small differences between boundaries: arcs of radius 4.99 and
            ' 5.01 give 5.00 and a diameter of 10.00.
            _Radius = SolidDataUtilitiesLocal.GetRadiusAverage(innerBoundaryArcs)
            ' The diameter is set only when an average radius exists; otherwise it stays Nothing.
            If _Radius.HasValue Then _Diameter = 2.0 * _Radius
            Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)
        End If
    End Sub

    ''' <summary>
    ''' Each value is rounded only when it has one, so a missing length or radius keeps its rounded
    ''' copy as Nothing.
    ''' </summary>
    Public Overloads Sub Refresh(ByVal displayOptions As DisplayOptions) Implements TypeConverters.IExpandableProperty.Refresh
        _CenterAxis?.Refresh(displayOptions)
        With displayOptions
            If _Diameter.HasValue Then _DiameterRounded = Math.Round(_Diameter.Value, .NumberOfDecimalPlaces)
            If _Length.HasValue Then _LengthRounded = Math.Round(_Length.Value, .NumberOfDecimalPlaces)
            If _Radius.HasValue Then _RadiusRounded = Math.Round(_Radius.Value, .NumberOfDecimalPlaces)
        End With
    End Sub

    <Browsable(False)>
    Public ReadOnly Property CenterAxis As ComVectorDataHoleAxis Implements IRevolvedFaceData.CenterAxis
        Get
            Return _CenterAxis
        End Get
    End Property

    ''' <summary>
    ''' A cylinder has one diameter, so the interface's maximum diameter is simply that value.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property MaximumDiameter As Nullable(Of Double) Implements IRevolvedFaceData.MaximumDiameter
        Get
            Return _Diameter
        End Get
    End Property
    <Browsable(False)>
    Public ReadOnly Property Length As Nullable(Of Double)
        Get
            Return _Length
        End Get
    End Property
    <Browsable(False)>
    Public ReadOnly Property Radius As Nullable(Of Double)
        Get
            Return _Radius
        End Get
    End Property

#Region "Displayed rounded properties"
    ''' <summary>
    ''' These are filled only by Refresh and are what the viewer shows under the resource names
    ''' below.
    ''' </summary>
    Private _DiameterRounded As Nullable(Of Double)
    Private _LengthRounded As Nullable(Of Double)
    Private _RadiusRounded As Nullable(Of Double)

    <DisplayNameResource("Diameter")>
    Public ReadOnly Property DiameterRounded() As Nullable(Of Double)
        Get
            Return _DiameterRounded
        End Get
    End Property
    <DisplayNameResource("Length")>
    Public ReadOnly Property LengthRounded() As Nullable(Of Double)
        Get
            Return _LengthRounded
        End Get
    End Property
    <DisplayNameResource("Radius")>
    Public ReadOnly Property RadiusRounded() As Nullable(Of Double)
        Get
            Return _RadiusRounded
        End Get
    End Property
#End Region
End Class

End Namespace
