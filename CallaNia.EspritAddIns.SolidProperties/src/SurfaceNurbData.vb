Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties

''' <summary>
''' Surface data for a NURB surface.  This is minimal, consisting really only of the system name "NURB" in the viewer.
'''   The class is here to catalog/document for the developer.
''' </summary>
<TypeConverter(GetType(TypeConverters.ExpandableProperty))>
Public Class SurfaceNurbData
    Implements TypeConverters.IExpandableProperty

    'Expandable property.
    Private _CollapsedValue As String = SolidSurfaceData.SurfaceTypeDescriptor(SolidSurfaceType.espNURBSurfaceType)
    <Browsable(False)>
    Public ReadOnly Property CollapsedValue As String Implements TypeConverters.IExpandableProperty.CollapsedValue
        Get
            Return _CollapsedValue
        End Get
    End Property

    ''' <summary>
    ''' Built like the other surface data classes, but there are no values to round. When collapsed,
    ''' the viewer shows only the NURB surface type descriptor.
    ''' </summary>
    Public Sub New()
        Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)
    End Sub

    ''' <summary>
    ''' Accepts display options like the other surface data classes so every type can be refreshed
    ''' the same way.
    ''' </summary>
    Public Overloads Sub Refresh(ByVal displayOptions As DisplayOptions) Implements TypeConverters.IExpandableProperty.Refresh
        'Nothing extra.
    End Sub
End Class
End Namespace
