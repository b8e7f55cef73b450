' Extends loop data with the geometry of the edge at index 1 of the loop's edge collection. It
' replaces the bounding box with one that rebuilds when invalidated.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public Class SolidLoopDataSingleEdge
    Inherits SolidLoopData

    ''' <summary>
    ''' The base call refreshes the base-class BoundingBox, because a Shadows member does not take
    ''' part in virtual dispatch.
    ''' </summary>
    Public Overrides Sub Refresh(displayOptions As SolidPropertyOptions)
        MyBase.Refresh(displayOptions)
        EdgeGeometry?.Refresh(displayOptions)
    End Sub

#Region " Browsable Properties "

    <DisplayNameResource("BrowsableItems", True)>
    Public Shadows ReadOnly Property BrowsableItems As SolidLoopDataBrowsableItems
        Get
            Return _BrowsableItems
        End Get
    End Property

#Region " BoundingBox "
    ''' <summary>
    ''' This hides the base property only for callers that hold this type. Both versions write the
    ''' shared _BoundingBox field, so a later first read of Length replaces it via the base routine.
    ''' </summary>
    <DisplayNameResource("BoundingBox", False)>
    Public Shadows ReadOnly Property BoundingBox As BoundingBoxData
        Get
            If _BoundingBox Is Nothing OrElse _BoundingBox.Invalidated Then
                _BoundingBox = New BoundingBoxData(TryGetEntity)
            End If
            Return _BoundingBox
        End Get
    End Property
#End Region

#Region " General "
    Private _EdgeGeometry As IExpandableProperty
    <DisplayNameResource("EdgeGeometry", False)>
    Public ReadOnly Property EdgeGeometry As IExpandableProperty
        Get
            ' The geometry is built once. If the entity is unavailable, the field stays Nothing
            ' and is retried on the next read.
            If _EdgeGeometry Is Nothing Then

                Dim solidLoop = TryGetEntity()
                If solidLoop IsNot Nothing Then
                    Dim edgeGeometryBase = CType(CType(solidLoop.SolidEdges(1), EspritSolids.ISolidEdge).EdgeGeometry, EspritGeometryBase.ComGeoBase)
                    _EdgeGeometry = AnnexLibraries.EspritFieldMarshals.ComGeometryDataUtilities.GetComGeoBaseData(edgeGeometryBase)
                End If
            End If
            Return _EdgeGeometry
        End Get
    End Property
#End Region
#End Region

End Class
End Namespace
