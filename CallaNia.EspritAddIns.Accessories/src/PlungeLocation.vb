Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritGeometry
Imports EspritGeometryBase
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Models one plunge as a straight segment from a top point to a bottom point, and keeps the
''' bottom's local Z and an entry flag beside it. The constructor builds the segment once, and
''' TotalDepth and PointAlong both come from it. The tool-edge circle is built only when SetEdge is
''' first called, and GetEdge returns Nothing until then.
''' </summary>
Public Class PlungeLocation
    Private ReadOnly plungeSegment As ComSegment
    Protected _BottomLocalZ As Double
    Protected _BottomPoint As IComPoint
    Protected _Edge As ComCircle
    Private _IsEntry As Boolean
    Protected _TopPoint As IComPoint
    Protected _TotalDepth As Double

    Public Sub New(topPoint As IComPoint, bottomPoint As IComPoint, bottomLocalZ As Double, Optional isEntry As Boolean = False)
        _TopPoint = topPoint
        _BottomPoint = bottomPoint
        _BottomLocalZ = bottomLocalZ
        _IsEntry = isEntry
        ' The segment is built once from the two points, so TotalDepth is fixed here. For example,
        ' a top point 6 units above the bottom point on the same axis gives a depth of 6.
        plungeSegment = New ComSegment With {.StartPoint = topPoint, .EndPoint = bottomPoint}
        _TotalDepth = plungeSegment.Length
    End Sub


    Public ReadOnly Property BottomLocalZ As Double
        Get
            Return _BottomLocalZ
        End Get
    End Property

    Public ReadOnly Property BottomPoint As IComPoint
        Get
            Return _BottomPoint
        End Get
    End Property

    Public Function GetEdge() As ComCircle
        Return _Edge
    End Function

    Public Function SetEdge(toolRadius As Double, uVector As ComVector, vVector As ComVector) As ComCircle
        ' Only the first call builds the circle from the top point. Later calls return that same
        ' circle and ignore the radius and vectors they are given.
        If _Edge Is Nothing Then _Edge = ComGeometryUtilities.GetComCircle(_TopPoint, toolRadius, uVector, vVector)
        Return _Edge
    End Function

    Public Property IsEntry As Boolean
        Get
            Return _IsEntry
        End Get
        Set
            _IsEntry = Value
        End Set
    End Property

    ''' <returns>
    '''   The plunge location on the curve.
    ''' </returns>
    ''' <param name="distance">The distance to the plunge location from the plunge location start point.</param>
    Public Function PointAlong(distance As Double) As IComPoint
        ' This calls the stored segment, so the distance is measured from the top point toward the
        ' bottom point.
        Return plungeSegment.PointAlong(distance)
    End Function


    Public ReadOnly Property TopPoint As IComPoint
        Get
            Return _TopPoint
        End Get
    End Property

    ''' <returns>
    '''   The full depth of the plunge location. A.K.A total depth.
    ''' </returns>
    Public ReadOnly Property TotalDepth As Double
        Get
            Return _TotalDepth
        End Get
    End Property
End Class
