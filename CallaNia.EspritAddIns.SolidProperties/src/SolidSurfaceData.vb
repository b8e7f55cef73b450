' Wraps a solid surface for display. SetEntity records the tags of the faces that use the surface
' and a text name for its surface type. The names come from a dictionary shared by all instances,
' and callers can override individual entries. The bounding box is built lazily and rebuilt when
' invalidated.
Imports System.ComponentModel
Imports EspritSolids
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.EspritAnnex.SolidAnalysis

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public Class SolidSurfaceData
    Inherits SolidEntityData(Of SolidSurface)

    Public Sub New()
    End Sub

    Public Overrides Sub Refresh(displayOptions As SolidPropertyOptions)
        BoundingBox.Refresh(displayOptions)
    End Sub

    Public Overrides Sub SetEntity(solidSurface As SolidSurface, solidSession As ISolidSession)
        MyBase.SetEntity(solidSurface, solidSession)
        With solidSurface
            _SolidFaceTags = SolidEntityUtilities.GetTags(.SolidFaces, True)
            ' The name is fixed when the entity is set. A surface type missing from the dictionary
            ' makes the indexer throw KeyNotFoundException.
            _SurfaceType = SurfaceTypeDescriptor(.SurfaceType)
        End With
    End Sub

    Private Shared ReadOnly _SurfaceTypeDescriptor As New Dictionary(Of SolidSurfaceType, String) From {
        {SolidSurfaceType.swsBlendSurface, "Blend"},
        {SolidSurfaceType.swsConeSurface, "Cone"},
        {SolidSurfaceType.swsCylinderSurface, "Cylinder"},
        {SolidSurfaceType.swsNurbSurface, "Nurb"},
        {SolidSurfaceType.swsOffsetSurface, "Offset"},
        {SolidSurfaceType.swsPlaneSurface, "Plane"},
        {SolidSurfaceType.swsSphereSurface, "Sphere"},
        {SolidSurfaceType.swsSpunSurface, "Spun"},
        {SolidSurfaceType.swsSweptSurface, "Swept"},
        {SolidSurfaceType.swsTorusSurface, "Torus"},
        {SolidSurfaceType.swsUnknownSurface, "Unknown"}
    }
    ''' <summary>
    ''' The setter merges rather than replaces. Each given pair adds or overwrites one entry, and
    ''' the rest are kept. For example, assigning {Plane → "Flat"} changes only the Plane text for
    ''' every later SetEntity. Passing Nothing throws.
    ''' </summary>
    Public Shared Property SurfaceTypeDescriptor As Dictionary(Of SolidSurfaceType, String)
        Get
            Return _SurfaceTypeDescriptor
        End Get
        Set(value As Dictionary(Of SolidSurfaceType, String))
            For Each keyValuePair In value
                _SurfaceTypeDescriptor(keyValuePair.Key) = keyValuePair.Value
            Next
        End Set
    End Property

    Private _BoundingBox As BoundingBoxData
    <DisplayNameResource("BoundingBox", False)>
    Public Overrides ReadOnly Property BoundingBox As BoundingBoxData
        Get
            If _BoundingBox Is Nothing OrElse _BoundingBox.Invalidated Then
                _BoundingBox = New BoundingBoxData(TryGetEntity)
            End If
            Return _BoundingBox
        End Get
    End Property

#Region " Browsable False "

    Private _SolidFaceTags As List(Of Integer)
    <Browsable(False)>
    Public ReadOnly Property SolidFaceTags As List(Of Integer)
        Get
            Return _SolidFaceTags
        End Get
    End Property

    Private _SurfaceType As String
    ''' <summary>
    ''' Unlike its neighbours, this property has no Browsable(False), so the grid shows it.
    ''' </summary>
    Public ReadOnly Property SurfaceType As String
        Get
            Return _SurfaceType
        End Get
    End Property

#End Region

End Class
End Namespace
