Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritGeometry
Imports EspritSolids
Imports EspritGeometryBase

Namespace CallaNia.EspritAddIns.SolidProperties

''' <summary>
''' Surface blend data derived from an analysis of a Blend SolidFace and its neighbors.
''' </summary>
<TypeConverter(GetType(TypeConverters.ExpandableProperty))>
Public Class SurfaceBlendData
    Implements IRevolvedFaceData, TypeConverters.IExpandableProperty

    'Revolved face solid properties.
    Private _CenterAxis As ComVectorDataHoleAxis
    Private _MaximumDiameter As Nullable(Of Double)

    'Expandable property.
    Private _CollapsedValue As String = SolidSurfaceData.SurfaceTypeDescriptor(SolidSurfaceType.espBlendSurfaceType)
    <Browsable(False)>
    Public ReadOnly Property CollapsedValue As String Implements TypeConverters.IExpandableProperty.CollapsedValue
        Get
            Return _CollapsedValue
        End Get
    End Property

    ''' <summary>
    ''' The center axis and the maximum diameter are kept from the revolved face analysis. The
    ''' viewer shows the blend surface type descriptor when collapsed.
    ''' </summary>
    Public Sub New(ByVal solidFace As SolidFace, ByVal solidFaceDataParent As SolidFaceData)
        Dim innerBoundaryArcs() As ComArc = Nothing
        Dim outerBoundaryArcs() As ComArc = Nothing
        If SolidDataUtilitiesLocal.GetRevolvedFaceData(solidFace, solidFaceDataParent, _CenterAxis, innerBoundaryArcs, True, True, outerBoundaryArcs, True) Then
            'Obtain all of the radii.
            Dim radiiSorted = SolidDataUtilitiesLocal.GetRadiiSorted(innerBoundaryArcs)
            If radiiSorted IsNot Nothing Then _MaximumDiameter = 2 * radiiSorted.Max
        End If
        ' Runs whether or not the analysis succeeded. The null-conditional call in Refresh does
        ' nothing when there is no axis.
        Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)
    End Sub

    ''' <summary>
    ''' The center axis is the only member with values to round here.
    ''' </summary>
    Public Overloads Sub Refresh(ByVal displayOptions As DisplayOptions) Implements TypeConverters.IExpandableProperty.Refresh
        _CenterAxis?.Refresh(displayOptions)
    End Sub

    <Browsable(False)>
    Public ReadOnly Property CenterAxis As ComVectorDataHoleAxis Implements IRevolvedFaceData.CenterAxis
        Get
            Return _CenterAxis
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property MaximumDiameter As Nullable(Of Double) Implements IRevolvedFaceData.MaximumDiameter
        Get
            Return _MaximumDiameter
        End Get
    End Property
End Class
End Namespace
