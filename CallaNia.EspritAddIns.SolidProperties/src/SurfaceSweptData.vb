' Describes a swept solid face for a property grid by its centre axis. The constructor fills the
' axis from the revolved-face lookup without checking the result. Refresh passes display options
' on to that axis.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports EspritGeometry
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public Class SurfaceSweptData
    Implements IRevolvedFaceData
    Implements IExpandableProperty

    Public Sub New(ByVal solidFace As SolidFace, ByVal solidFaceDataParent As SolidFaceData)

        Dim centerLines As ComArc() = Nothing
        Dim revolvedCurves As ComArc() = Nothing

        ' The constructor does not call Refresh, so the axis is formatted only when a caller
        ' refreshes it.
        SolidDataUtilitiesLocal.GetRevolvedFaceData(solidFace, solidFaceDataParent, _CenterAxis, centerLines, True, True, revolvedCurves, True)

    End Sub

    Public Sub Refresh(ByVal displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh

        ' Guarded so that refreshing works when the lookup left no axis.
        If _CenterAxis IsNot Nothing Then _CenterAxis.Refresh(displayOptions)

    End Sub

    Private _CollapsedValue As String = SolidSurfaceData.SurfaceTypeDescriptor(SolidSurfaceType.Swept)
    Private _CenterAxis As ComVectorDataHoleAxis
    Private _MaximumDiameter As Double?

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

    <DisplayOrder(1)>
    Public ReadOnly Property MaximumDiameter() As Double? Implements IRevolvedFaceData.MaximumDiameter
        Get
            Return _MaximumDiameter
        End Get
    End Property


End Class
End Namespace
