' Tracks one extremity, start or end, of a bounded geometry as a gap endpoint, caching its length,
' position and a colored marker. The record can change its geometry in one of two ways: ReboundTo
' trims or extends it to an intersection, and TryConnect moves a segment end to a given point.
' WasModified then blocks any further change until Undo restores the tracked end from a clone
' taken before the first change. UpdateStart and UpdateEnd copy only the tracked end's point or
' angle into the live geometry after ValidateDirection checks orientation, and Refresh re-reads
' the cached values after each change.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.VisualAttributeUtilities
Imports CallaNia.AnnexLibraries.UtilityAnnex.ColorUtilities

Public Class GapCheckPointData

#Region "Fields"

  ''' <summary>
  ''' Clone taken on the first modification and kept afterwards; Undo copies the tracked end back
  ''' from it.
  ''' </summary>
  Private originalGeometry As EspritGeometryBase.ComGeoBounded
  Private _ExtremityType As EspritGeometryBase.geoExtremityType
  Private _Geometry As EspritGeometryBase.ComGeoBounded
  Private _Length As Double
  Private _Point As EspritGeometryBase.IComPoint
  Private _VisualAttribute As Esprit.VisualAttribute
  Private _WasModified As Boolean
  ''' <summary>
  ''' Filled by GetUnboundOrDefault on its first call and not rebuilt later.
  ''' </summary>
  Private unboundOrDefaultGeometry As EspritGeometryBase.ComGeoBase
  ''' <summary>
  ''' Nothing until IsSegment first runs. It then caches whether Geometry is a segment, with
  ''' geometrySegment holding that same object.
  ''' </summary>
  Private _IsSegment As Boolean?
  Private geometrySegment As EspritGeometry.ComSegment

#End Region

#Region "Constructors"

  Public Sub New(ByVal extremityType As EspritGeometryBase.geoExtremityType, ByVal geometry As EspritGeometryBase.ComGeoBounded)
    Me._ExtremityType = extremityType
    Me._Geometry = geometry
    ' Must run before the properties are read, since Length, Point and the marker are filled only
    ' in Refresh.
    Me.Refresh()
  End Sub

#End Region

#Region "Private Subroutines"

  Private Sub Refresh()
    Me._Length = Me.Geometry.Length
    Me._Point = Me.Geometry.ExtremityPoint(Me.ExtremityType)

    ' The marker is created once, in red. Later refreshes reuse the same object, turning it lime
    ' while modified and back to red after undo, and moving it to the current endpoint.
    If Me._VisualAttribute Is Nothing Then
      Me._VisualAttribute = GetVisualAttribute(Me.Point, Color.Red, CType(3, EspritConstants.espLineWeight), CType(0, EspritConstants.espLineType), False)
    Else
      Me._VisualAttribute.Color = ToUInt32(If(Me.WasModified, Color.Lime, Color.Red))
      Me._VisualAttribute.Object = Me.Point
    End If
  End Sub

#End Region

#Region "Public Read-Only Properties"

  <Browsable(False)>
  Public ReadOnly Property ExtremityType As EspritGeometryBase.geoExtremityType
    Get
      Return Me._ExtremityType
    End Get
  End Property

  <Browsable(False)>
  Public ReadOnly Property Geometry As EspritGeometryBase.ComGeoBounded
    Get
      Return Me._Geometry
    End Get
  End Property

  <Browsable(False)>
  Public ReadOnly Property Length As Double
    Get
      Return Me._Length
    End Get
  End Property

  <Browsable(False)>
  Public ReadOnly Property Point As EspritGeometryBase.IComPoint
    Get
      Return Me._Point
    End Get
  End Property

  <Browsable(False)>
  Public ReadOnly Property VisualAttribute As Esprit.VisualAttribute
    Get
      Return Me._VisualAttribute
    End Get
  End Property

  <Browsable(False)>
  Public ReadOnly Property WasModified As Boolean
    Get
      Return Me._WasModified
    End Get
  End Property

#End Region

#Region "Public Functions"

  ''' <summary>
  ''' Returns the unbounded form when the geometry supports one, otherwise the bounded geometry
  ''' itself; the result is computed only once.
  ''' </summary>
  Public Function GetUnboundOrDefault() As EspritGeometryBase.ComGeoBase
    If Me.unboundOrDefaultGeometry Is Nothing Then
      Dim boundUnbound As EspritGeometryBase.ComGeoBoundUnbound = TryCast(Me.Geometry, EspritGeometryBase.ComGeoBoundUnbound)
      Me.unboundOrDefaultGeometry = TryCast(boundUnbound?.Unbound(), EspritGeometryBase.ComGeoBase)
      If Me.unboundOrDefaultGeometry Is Nothing Then
        Me.unboundOrDefaultGeometry = Me.Geometry
      End If
    End If

    Return Me.unboundOrDefaultGeometry
  End Function

  ''' <summary>
  ''' Segment detection is cached in _IsSegment, and the ByRef argument receives the segment or
  ''' Nothing.
  ''' </summary>
  Public Function IsSegment(Optional ByRef returnSegment As EspritGeometry.ComSegment = Nothing) As Boolean
    If Not Me._IsSegment.HasValue Then
      Me.geometrySegment = TryCast(Me.Geometry, EspritGeometry.ComSegment)
      Me._IsSegment = Me.geometrySegment IsNot Nothing
    End If

    returnSegment = Me.geometrySegment

    Return Me._IsSegment.Value
  End Function

  Public Function ReboundTo(ByVal intersections As EspritGeometryBase.IComPoint()) As Boolean
    If Me.WasModified Then
      Return False
    End If

    Dim intersectionPoint As EspritGeometryBase.IComPoint = Nothing

    ' A single intersection is taken as is. With two, the one nearer the tracked endpoint wins:
    ' with the endpoint at (0,0) and intersections at (1,0) and (5,0), the first is chosen. Equal
    ' distances pick the second, and zero or more than two intersections fail.
    If intersections.Count = 1 Then
      intersectionPoint = intersections(0)
    ElseIf intersections.Count = 2 Then
      Dim distances = intersections.Select(Function(item) Distance2Points(item, Me.Point))
      intersectionPoint = If(distances.ElementAtOrDefault(0) < distances.ElementAtOrDefault(1), intersections(0), intersections(1))
    Else
      Return False
    End If

    ' The geometry's midpoint is passed to QuickKeep together with the two bounds.
    Dim geometryPoint = Me.Geometry.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapMid)

    ' Only the first clone is kept, so a later change made after Undo still reverts to this same
    ' state.
    If Me.originalGeometry Is Nothing Then
      Me.originalGeometry = Clone(Me.Geometry)
    End If

    ' Rebound the start
    If Me.ExtremityType = EspritGeometryBase.geoExtremityType.geoStart Then
      Dim start = Me.Geometry.ExtremityPoint(EspritGeometryBase.geoExtremityType.geoEnd)
      ' The intersection takes the first bound slot, for the moved start. The local named start,
      ' which here holds the geometry's end point, stays as the second.
      Dim rebound As EspritGeometryBase.ComGeoBounded = GeoUtility.QuickKeep(Me.Geometry, geometryPoint, intersectionPoint, start)
      ' WasModified reflects whether the live geometry accepted the new start; a failure leaves it
      ' False with the clone kept.
      Me._WasModified = UpdateStart(rebound)
      ' Rebound the end
    ElseIf Me.ExtremityType = EspritGeometryBase.geoExtremityType.geoEnd Then
      Dim start = Me.Geometry.ExtremityPoint(EspritGeometryBase.geoExtremityType.geoStart)
      ' Mirrored order: the fixed start comes first and the intersection becomes the new end.
      Dim rebound As EspritGeometryBase.ComGeoBounded = GeoUtility.QuickKeep(Me.Geometry, geometryPoint, start, intersectionPoint)
      Me._WasModified = UpdateEnd(rebound)
    End If

    If Me.WasModified Then
      Me.Refresh()
      Return True
    End If

    Return False
  End Function

  ''' <summary>
  ''' Works only on unmodified segments. It writes connectPoint straight into the tracked end of the
  ''' cached segment, which is the live Geometry object.
  ''' </summary>
  Public Function TryConnect(ByVal connectPoint As EspritGeometryBase.IComPoint) As Boolean
    If Me.WasModified Then
      Return False
    End If

    Dim segment As EspritGeometry.ComSegment = Nothing

    If Not Me.IsSegment(segment) Then
      Return False
    End If

    If Me.originalGeometry Is Nothing Then
      Me.originalGeometry = Clone(Me.Geometry)
    End If

    If Me.ExtremityType = EspritGeometryBase.geoExtremityType.geoStart Then
      Me.geometrySegment.StartPoint = connectPoint
      Me._WasModified = True
    ElseIf Me.ExtremityType = EspritGeometryBase.geoExtremityType.geoEnd Then
      Me.geometrySegment.EndPoint = connectPoint
      Me._WasModified = True
    End If

    If Me.WasModified Then
      Me.Refresh()
      Return True
    End If

    Return False
  End Function

  ''' <summary>
  ''' Returns False and stays modified if the clone cannot be applied, for instance when its
  ''' direction check fails.
  ''' </summary>
  Public Function Undo() As Boolean
    If Not Me.WasModified Then
      Return False
    End If

    If Me.ExtremityType = EspritGeometryBase.geoExtremityType.geoStart AndAlso UpdateStart(Me.originalGeometry) Then
      Me._WasModified = False
    ElseIf Me.ExtremityType = EspritGeometryBase.geoExtremityType.geoEnd AndAlso UpdateEnd(Me.originalGeometry) Then
      Me._WasModified = False
    End If

    If Not Me.WasModified Then
      Me.Refresh()
      Return True
    End If

    Return False
  End Function

  ''' <summary>
  ''' Copies only the end from updatedGeometry into the live geometry, after checking that
  ''' updatedGeometry's start matches the current start. Segments take the end point, arcs take the
  ''' end angle, and any other element type returns False.
  ''' </summary>
  Private Function UpdateEnd(ByVal updatedGeometry As EspritGeometryBase.ComGeoBounded) As Boolean
    If Me.Geometry.Type = EspritGeometryBase.geoElementType.geoSegmentType Then
      Dim segment = DirectCast(Me.Geometry, EspritGeometry.ComSegment)

      If Me.ValidateDirection(updatedGeometry, EspritGeometryBase.geoSnapType.geoSnapStart, segment.StartPoint) Then
        segment.EndPoint = updatedGeometry.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapEnd)
        Return True
      End If
    ElseIf Me.Geometry.Type = EspritGeometryBase.geoElementType.geoArcType Then
      Dim arc = DirectCast(Me.Geometry, EspritGeometry.ComArc)

      If Me.ValidateDirection(updatedGeometry, EspritGeometryBase.geoSnapType.geoSnapStart, arc.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapStart)) Then
        arc.EndAngle = DirectCast(updatedGeometry, EspritGeometry.ComArc).EndAngle
        Return True
      End If
    End If

    Return False
  End Function

  ''' <summary>
  ''' Mirror of UpdateEnd: it checks updatedGeometry's end against the current end, then copies the
  ''' start point or start angle.
  ''' </summary>
  Private Function UpdateStart(ByVal updatedGeometry As EspritGeometryBase.ComGeoBounded) As Boolean
    If Me.Geometry.Type = EspritGeometryBase.geoElementType.geoSegmentType Then
      Dim segment = DirectCast(Me.Geometry, EspritGeometry.ComSegment)

      If Me.ValidateDirection(updatedGeometry, EspritGeometryBase.geoSnapType.geoSnapEnd, segment.EndPoint) Then
        segment.StartPoint = updatedGeometry.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapStart)
        Return True
      End If
    ElseIf Me.Geometry.Type = EspritGeometryBase.geoElementType.geoArcType Then
      Dim arc = DirectCast(Me.Geometry, EspritGeometry.ComArc)

      If Me.ValidateDirection(updatedGeometry, EspritGeometryBase.geoSnapType.geoSnapEnd, arc.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapEnd)) Then
        arc.StartAngle = DirectCast(updatedGeometry, EspritGeometry.ComArc).StartAngle
        Return True
      End If
    End If

    Return False
  End Function

  ''' <summary>
  ''' Accepts updatedGeometry if its point at snapType matches checkPoint; otherwise it reverses it
  ''' and checks again. The reversal changes updatedGeometry itself and stays in effect even when
  ''' both checks fail, which also applies to the clone passed in by Undo.
  ''' </summary>
  Private Function ValidateDirection(ByVal updatedGeometry As EspritGeometryBase.ComGeoBounded, ByVal snapType As EspritGeometryBase.geoSnapType, ByVal checkPoint As EspritGeometryBase.IComPoint) As Boolean
    If checkPoint.IsSame(updatedGeometry.SnapPoint(snapType)) Then
      Return True
    End If
    updatedGeometry.Reverse()
    If checkPoint.IsSame(updatedGeometry.SnapPoint(snapType)) Then
      Return True
    End If

    Return False
  End Function

#End Region

End Class
