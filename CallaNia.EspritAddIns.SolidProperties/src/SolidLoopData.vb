' Wraps one solid loop for display as an expandable property. SetEntity captures tags for the
' loop's body, owning face, adjacent faces, edges and vertices, then builds the browsable-items
' helper that reads those tags back. The bounding box and length are computed together, once, from
' the live entity. Length is rounded to the default decimal places each time it is read. The
' fields are protected so that SolidLoopDataSingleEdge can share them.
Imports System.ComponentModel
Imports EspritSolids
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.EspritAnnex.SolidAnalysis

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public Class SolidLoopData
    Inherits SolidEntityData(Of SolidLoop)
    Protected _BrowsableItems As SolidLoopDataBrowsableItems
    Public Sub New()
    End Sub

    ''' <summary>
    ''' BoundingBox may be Nothing if no entity was available, hence the ?.
    ''' </summary>
    Public Overrides Sub Refresh(displayOptions As SolidPropertyOptions)
        BoundingBox?.Refresh(displayOptions)
    End Sub
    Public Overrides Sub SetEntity(solidLoop As SolidLoop, solidSession As ISolidSession)
        MyBase.SetEntity(solidLoop, solidSession)
        With solidLoop
            _SolidBodyTag = .SolidBody.Tag
            _SolidFaceTag = .SolidFace.Tag
            _AdjacentSolidFaceTags = SolidEntityUtilities.GetTags(.AdjacentSolidFaces)
            _SolidEdgeTags = SolidEntityUtilities.GetTags(.SolidEdges)
            _SolidVertexTags = SolidEntityUtilities.GetTags(.SolidVertices)
        End With
        ' This must follow the tag assignments, because the constructor reads
        ' AssociatedSolidFaceTags, which combines _SolidFaceTag and _AdjacentSolidFaceTags.
        _BrowsableItems = New SolidLoopDataBrowsableItems(Me)
    End Sub

    <DisplayNameResource("BrowsableItems", True)>
    Public ReadOnly Property BrowsableItems As SolidLoopDataBrowsableItems
        Get
            Return _BrowsableItems
        End Get
    End Property

    ''' <summary>
    ''' This flag is set after the first attempt even when the entity was unavailable. The box then
    ''' stays Nothing and the length stays 0, with no retry.
    ''' </summary>
    Private gotBoundingBoxAndLength As Boolean = False
    Protected _BoundingBox As BoundingBoxData
    Protected _Length As Double
    Private Sub GetBoundingBoxAndLength()
        Dim solidLoop = TryGetEntity()
        If solidLoop IsNot Nothing Then
            _BoundingBox = New BoundingBoxData(solidLoop)
            _Length = SolidEntityUtilities.GetLength(solidLoop)
        End If
        gotBoundingBoxAndLength = True
    End Sub
    <DisplayNameResource("BoundingBox", False)>
    Public Overrides ReadOnly Property BoundingBox As BoundingBoxData
        Get
            If Not gotBoundingBoxAndLength Then
                GetBoundingBoxAndLength()
            End If
            Return _BoundingBox
        End Get
    End Property

    <DisplayNameResource("Length", False)>
    Public ReadOnly Property Length As Double
        Get
            If Not gotBoundingBoxAndLength Then
                GetBoundingBoxAndLength()
            End If
            ' Rounding uses Math.Round's default midpoint handling. For example, 12.34567 with 3
            ' places gives 12.346.
            Return Math.Round(_Length, DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions.NumberOfDecimalPlaces)
        End Get
    End Property

#Region " Browsable False "
    Private _SolidBodyTag As Integer
    <Browsable(False)>
    Public ReadOnly Property SolidBodyTag As Integer
        Get
            Return _SolidBodyTag
        End Get
    End Property

    Private _SolidFaceTag As Integer
    <Browsable(False)>
    Public ReadOnly Property SolidFaceTag As Integer
        Get
            Return _SolidFaceTag
        End Get
    End Property

    Private _AdjacentSolidFaceTags As List(Of Integer)
    <Browsable(False)>
    Public ReadOnly Property AdjacentSolidFaceTags As List(Of Integer)
        Get
            Return _AdjacentSolidFaceTags
        End Get
    End Property

    Private _AssociatedSolidFaceTags As List(Of Integer)
    <Browsable(False)>
    Public ReadOnly Property AssociatedSolidFaceTags As List(Of Integer)
        Get
            ' The list is built once: the owning face first, then the adjacent faces, with no
            ' duplicate removal. It requires SetEntity to have run, or AddRange receives Nothing
            ' and throws.
            If _AssociatedSolidFaceTags Is Nothing Then
                _AssociatedSolidFaceTags = New List(Of Integer) From {
                    _SolidFaceTag
                }
                _AssociatedSolidFaceTags.AddRange(_AdjacentSolidFaceTags)
            End If
            Return _AssociatedSolidFaceTags
        End Get
    End Property

    Private _SolidEdgeTags As List(Of Integer)
    <Browsable(False)>
    Public ReadOnly Property SolidEdgeTags As List(Of Integer)
        Get
            Return _SolidEdgeTags
        End Get
    End Property

    Private _SolidVertexTags As List(Of Integer)
    <Browsable(False)>
    Public ReadOnly Property SolidVertexTags As List(Of Integer)
        Get
            Return _SolidVertexTags
        End Get
    End Property
#End Region

End Class
End Namespace
