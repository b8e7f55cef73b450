' Holds the property-grid data for one solid body. SetEntity binds the body, clears the cached
' lookups and builds the General and BrowsableItems sections. The bounding box, physical
' properties, color palette and face and vertex tags are computed from TryGetEntity the first time
' they are read. The face tags, vertex tags and physical properties each pair their cache with a
' tried flag, so a Nothing result from a missing entity is remembered rather than retried. Refresh
' re-applies display options to the bounding box and to the physical properties.
Imports System.ComponentModel
Imports EspritAnnex = CallaNia.AnnexLibraries.EspritAnnex


Namespace CallaNia.EspritAddIns.SolidProperties

    <TypeConverter(GetType(AnnexLibraries.EspritFieldMarshals.TypeConverters.ExpandableProperty))> _
    Public Class SolidBodyData
        Inherits SolidEntityData(Of EspritSolids.SolidBody)


        Private _BrowsableItems As SolidBodyDataBrowsableItems

        Private _BoundingBox As BoundingBoxData

        ''' <summary>
        ''' Maps each face color to a list of integers, built by GetColorPalette from the body's
        ''' faces. It is left Nothing when no entity is available and is retried on the next read.
        ''' </summary>
        Private _ColorPalette As Dictionary(Of System.Drawing.Color, List(Of Integer))


        Private _General As SolidBodyDataGeneral

        ''' <summary>
        ''' Tried flags let a Nothing result be cached: once a flag is set, the getter returns the
        ''' stored field even when it is Nothing, until SetEntity clears the flag.
        ''' </summary>
        Private triedGetPhysicalProperties As Boolean = False
        Private _PhysicalProperties As SolidBodyDataPhysicalProperties

        Private triedGetSolidFaceTags As Boolean = False
        Private _SolidFaceTags As List(Of Integer)

        Private triedGetSolidVertexTags As Boolean = False
        Private _SolidVertexTags As List(Of Integer)

        Public Overloads Overrides Sub Refresh(displayOptions As SolidPropertyOptions)
            Me.BoundingBox.Refresh(displayOptions)
            ' Reading PhysicalProperties here creates that section on first use when an entity is
            ' present, so Refresh can be what builds it. Its numbers stay at zero until Expand
            ' reads them.
            If Me.PhysicalProperties IsNot Nothing Then
                Me.PhysicalProperties.Refresh(displayOptions)
            End If
        End Sub

        Public Overrides Sub SetEntity(solidBody As EspritSolids.SolidBody, solidSession As EspritSolids.ISolidSession)
            MyBase.SetEntity(solidBody, solidSession)
            ' Caches and flags are reset before General and BrowsableItems are built, because the
            ' BrowsableItems constructor reads SolidFaceTags. With the old flag still set, it
            ' would get the previous body's face tags.
            Me._ColorPalette = Nothing
            Me._PhysicalProperties = Nothing
            Me.triedGetPhysicalProperties = False
            Me._SolidFaceTags = Nothing
            Me.triedGetSolidFaceTags = False
            Me._SolidVertexTags = Nothing
            Me.triedGetSolidVertexTags = False
            Me._General = New SolidBodyDataGeneral(Me, solidBody)
            Me._BrowsableItems = New SolidBodyDataBrowsableItems(Me)
        End Sub

        <DisplayNameResource("BrowsableItems", True)> _
        Public ReadOnly Property BrowsableItems() As SolidBodyDataBrowsableItems
            Get
                Return Me._BrowsableItems
            End Get
        End Property

        <DisplayNameResource("BoundingBox")>
        Public Overrides ReadOnly Property BoundingBox() As BoundingBoxData
            Get
                ' The box is rebuilt when it was never built or is flagged Invalidated, so a stale
                ' box is replaced on the next read.
                If (Me._BoundingBox Is Nothing) OrElse (Me._BoundingBox.Invalidated) Then
                    Me._BoundingBox = New BoundingBoxData(Me.TryGetEntity)
                End If
                Return Me._BoundingBox
            End Get
        End Property

        ''' <summary>
        ''' Colors contained in the Body's faces.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property ColorPalette() As Dictionary(Of System.Drawing.Color, List(Of Integer))
            Get
                If Me._ColorPalette Is Nothing Then
                    Dim solidBody As EspritSolids.SolidBody = Me.TryGetEntity
                    If solidBody IsNot Nothing Then
                        Me._ColorPalette = EspritAnnex.SolidEntityUtilities.GetColorPalette(solidBody.SolidFaces)
                    End If
                End If
                Return Me._ColorPalette
            End Get
        End Property


        <DisplayNameResource("General")> _
        Public ReadOnly Property General() As SolidBodyDataGeneral
            Get
                Return Me._General
            End Get
        End Property


        <DisplayNameResource("PhysicalProperties")> _
        Public ReadOnly Property PhysicalProperties() As SolidBodyDataPhysicalProperties
            Get
                If Not triedGetPhysicalProperties Then
                    If Me.TryGetEntity IsNot Nothing Then
                        Me._PhysicalProperties = New SolidBodyDataPhysicalProperties(Me)
                    End If
                    triedGetPhysicalProperties = True
                End If
                Return Me._PhysicalProperties
            End Get
        End Property


        <Browsable(False)> _
        Public ReadOnly Property SolidFaceTags() As List(Of Integer)
            Get
                If Not triedGetSolidFaceTags Then
                    Dim solidBody As EspritSolids.SolidBody = Me.TryGetEntity
                    If solidBody IsNot Nothing Then
                        Me._SolidFaceTags = EspritAnnex.SolidEntityUtilities.GetTags(solidBody.SolidFaces, True)
                    End If
                    triedGetSolidFaceTags = True
                End If
                Return Me._SolidFaceTags
            End Get
        End Property


        <Browsable(False)> _
        Public ReadOnly Property SolidVertexTags() As List(Of Integer)
            Get
                If Not triedGetSolidVertexTags Then
                    Dim solidBody As EspritSolids.SolidBody = Me.TryGetEntity
                    If solidBody IsNot Nothing Then
                        Me._SolidVertexTags = EspritAnnex.SolidEntityUtilities.GetTags(solidBody.SolidVertices, True)
                    End If
                    triedGetSolidVertexTags = True
                End If
                Return Me._SolidVertexTags
            End Get
        End Property


    End Class

End Namespace
