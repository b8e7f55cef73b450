' Wraps one solid face so a property grid can show it as an expandable entry. SetEntity takes a
' snapshot of tags from the face: its body, loops, adjacent faces and vertices, plus its sense
' flag. It then builds the face-limit, General and browsable-item helpers, and the last two read
' their data back through this object. The bounding box, face type details and edge tags are built
' lazily from the live entity when first read. The U/V helpers turn a percentage into a parameter
' value through the face limits, and V is mirrored when the face runs against its surface.
Imports System.ComponentModel
Imports EspritSolids
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.EspritAnnex.SolidAnalysis

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public Class SolidFaceData
    Inherits SolidEntityData(Of SolidFace)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The tag lists are captured once here, so later changes to the model are not seen until
    ''' SetEntity runs again.
    ''' </summary>
    Public Overrides Sub SetEntity(solidFace As SolidFace, solidSession As ISolidSession)
        MyBase.SetEntity(solidFace, solidSession)
        With solidFace
            _SolidBodyTag = .SolidBody.Tag
            _SolidLoopTags = SolidEntityUtilities.GetTags(.SolidLoops, True)
            _SolidFaceTags = SolidEntityUtilities.GetTags(SolidEntityUtilities.GetAdjacentFaces(solidFace))
            _SolidVertexTags = SolidEntityUtilities.GetTags(.SolidVertices)
            _SameSenseAsSurface = .SameSenseAsSurface
        End With
        ' The steps must stay in this order. The browsable-items constructor reads the tag lists
        ' set above and triggers the lazy SolidEdgeTags. Refresh needs _FaceLimits, which is only
        ' assigned here.
        _FaceLimits = New FaceLimitsDisplay(solidFace)
        _General = New SolidFaceDataGeneral(Me)
        _BrowsableItems = New SolidFaceDataBrowsableItems(Me)
        Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)
    End Sub

#Region " Browsable Properties "

#Region " Browsable Items "
    Private _BrowsableItems As SolidFaceDataBrowsableItems
    <DisplayNameResource("BrowsableItems", True)>
    Public ReadOnly Property BrowsableItems As SolidFaceDataBrowsableItems
        Get
            Return _BrowsableItems
        End Get
    End Property
#End Region

#Region " BoundingBox "
    Private _BoundingBox As BoundingBoxData
    <DisplayNameResource("BoundingBox", False)>
    Public Overrides ReadOnly Property BoundingBox As BoundingBoxData
        Get
            ' The box is rebuilt whenever it is missing or has been flagged as invalidated, so a
            ' stale box is replaced on the next read.
            If _BoundingBox Is Nothing OrElse _BoundingBox.Invalidated Then
                _BoundingBox = New BoundingBoxData(TryGetEntity)
            End If
            Return _BoundingBox
        End Get
    End Property
#End Region

#Region " FaceLimits "
    Private _FaceLimits As FaceLimitsDisplay

    <DisplayNameResource("FaceLimits", False), Browsable(False)>
    Public ReadOnly Property FaceLimits As FaceLimitsDisplay
        Get
            Return _FaceLimits
        End Get
    End Property

#End Region

#Region " FaceTypeDetails "
    Private _FaceTypeDetails As IExpandableProperty
    <DisplayNameResource("FaceTypeDetails", False)>
    Public ReadOnly Property FaceTypeDetails As IExpandableProperty
        Get
            ' If the entity is unavailable, the field stays Nothing and the lookup is tried again
            ' on the next read. For this reason Refresh calls it with ?.
            If _FaceTypeDetails Is Nothing Then
                Dim solidFace = TryGetEntity()
                If solidFace IsNot Nothing Then
                    _FaceTypeDetails = SolidDataUtilitiesLocal.GetSurfaceTypeData(solidFace, Me)
                End If
            End If
            Return _FaceTypeDetails
        End Get
    End Property

    Private _FaceTypeDetailsNested As SolidFaceDataFaceTypeDetails
    <Browsable(False)>
    Public ReadOnly Property FaceTypeDetailsNested As SolidFaceDataFaceTypeDetails
        Get
            If _FaceTypeDetailsNested Is Nothing Then
                _FaceTypeDetailsNested = New SolidFaceDataFaceTypeDetails(Me)
            End If
            Return _FaceTypeDetailsNested
        End Get
    End Property

#End Region

#Region " General "
    Private _General As SolidFaceDataGeneral
    <DisplayNameResource("General", False)>
    Public ReadOnly Property General As SolidFaceDataGeneral
        Get
            Return _General
        End Get
    End Property

#End Region

#End Region

#Region " Utilities "
    ''' <summary>
    ''' The percent goes straight to the U limits. GetVCoordinate mirrors V when needed.
    ''' </summary>
    Public Function GetUCoordinate(percent As Decimal) As Double
        Return _FaceLimits.U.GetCoordinate(percent)
    End Function
    Public Function GetVCoordinate(percent As Decimal) As Double
        ' When the face sense is opposite to its surface, V is measured from the other end. For
        ' example, 25 becomes 75 before the lookup, and 0 becomes 100.
        If Not _SameSenseAsSurface Then
            Return _FaceLimits.V.GetCoordinate(100D - percent)
        Else
            Return _FaceLimits.V.GetCoordinate(percent)
        End If
    End Function
#End Region

#Region " IRefreshSolidProperty Implementation "
    ''' <summary>
    ''' Reading BoundingBox and FaceTypeDetails here also creates them if they don't exist yet. This
    ''' fails with a null reference if SetEntity has not assigned _FaceLimits first.
    ''' </summary>
    Public Overrides Sub Refresh(displayOptions As SolidPropertyOptions)
        BoundingBox.Refresh(displayOptions)
        FaceTypeDetails?.Refresh(displayOptions)
        FaceTypeDetailsNested?.FaceTypeDetails?.Refresh(displayOptions)
        With _FaceLimits
            .UDisplay.Refresh(displayOptions)
            .VDisplay.Refresh(displayOptions)
        End With
    End Sub
#End Region

#Region " Browsable False "

    Private _SameSenseAsSurface As Boolean
    <DisplayNameResource("SameSenseAsSurface", False), Browsable(False)>
    Public ReadOnly Property SameSenseAsSurface As Boolean
        Get
            Return _SameSenseAsSurface
        End Get
    End Property

    Private _SolidBodyTag As Integer
    <Browsable(False)>
    Public ReadOnly Property SolidBodyTag As Integer
        Get
            Return _SolidBodyTag
        End Get
    End Property

    Private _SolidFaceTags As List(Of Integer)
    <Browsable(False)>
    Public ReadOnly Property SolidFaceTags As List(Of Integer)
        Get
            Return _SolidFaceTags
        End Get
    End Property

    Private _SolidLoopTags As List(Of Integer)
    <Browsable(False)>
    Public ReadOnly Property SolidLoopTags As List(Of Integer)
        Get
            Return _SolidLoopTags
        End Get
    End Property

    Private _SolidVertexTags As List(Of Integer)
    <Browsable(False)>
    Public ReadOnly Property SolidVertexTags As List(Of Integer)
        Get
            Return _SolidVertexTags
        End Get
    End Property

    Private _SolidEdgeTags As List(Of Integer)
    <Browsable(False)>
    Public ReadOnly Property SolidEdgeTags As List(Of Integer)
        Get
            ' The list is built on the first read, which SetEntity triggers through the
            ' browsable-items constructor. It stays Nothing, and is retried, if no entity is
            ' available.
            If _SolidEdgeTags Is Nothing Then
                Dim solidFace = TryGetEntity()
                If solidFace IsNot Nothing Then
                    Dim edges = SolidEntityUtilities.GetEdges(solidFace)
                    _SolidEdgeTags = SolidEntityUtilities.GetTags(edges)
                End If
            End If
            Return _SolidEdgeTags
        End Get
    End Property

#End Region

End Class
End Namespace
