' Wraps Esprit toolpath items from turning operations, sorts each into rapid, feed or other
' movement, and groups consecutive items into profiles by movement. GetProfiles builds one
' TurningToolPathItem per input item. It opens a profile with the first non-Other movement, then
' starts a new profile whenever a non-Other item's movement differs from the current one. Other
' items join whichever profile is open. Each item computes its bounding box, end points and vector
' from its geometry on first request and caches the result, even Nothing. Each profile caches its
' derived sequences and extents and discards them whenever its item count changes.
Imports CallaNia.AnnexLibraries.EspritAnnex

Public Class TurningToolPathItem
	''' <summary>
	''' The tried flags record that a lookup has already run, so a Nothing result is cached instead
	''' of being recomputed on every access.
	''' </summary>
	Private triedGetBoundingBox As Boolean
	Private _BoundingBox As BoundingBoxData
	Private triedGetEndPoint As Boolean
	Private _EndPoint As EspritGeometryBase.IComPoint
	Private _Geometry As EspritGeometryBase.ComGeoBounded
	Private _IsRapid As Boolean
	Private _Movement As MovementType
	Private triedGetStartPoint As Boolean
	Private _StartPoint As EspritGeometryBase.IComPoint
	Private _ToolPathItem As Esprit.ToolPathItem
	Private triedGetVector As Boolean
	Private _Vector As EspritGeometry.ComVector

	Public Sub New(toolPathItem As Esprit.ToolPathItem)
		' GetMovementType sets _Geometry through its ByRef argument to the item's data as bounded
		' geometry, or to Nothing.
		Me._Movement = GetMovementType(toolPathItem, Me._Geometry)
        Me._IsRapid = Me._Movement = MovementType.Rapid
        ' A rapid item whose data is a single point gets a segment from that point to itself, so
        ' the lazy box and point properties have geometry to work with.
        If Me._IsRapid AndAlso Me._Geometry Is Nothing Then
            Dim vertex As EspritGeometryBase.IComPoint = TryCast(toolPathItem.data, EspritGeometryBase.IComPoint)
            If vertex IsNot Nothing Then
                Me._Geometry = ComGeometryUtilities.GetComSegment(vertex, vertex)
            End If
        End If
        Me._ToolPathItem = toolPathItem
	End Sub

	Public Enum MovementType
		Other = -1
		Rapid = 0
		Feed = 1
	End Enum

	''' <summary>
	''' The three turning rapid item types count as Rapid whatever their data holds. Any other item
	''' is Feed if its data is bounded geometry and Other if not. The geometry is returned through
	''' the ByRef argument in every case.
	''' </summary>
	Public Shared Function GetMovementType(toolPathItem As Esprit.ToolPathItem, ByRef returnComGeoBounded As EspritGeometryBase.ComGeoBounded) As MovementType

		returnComGeoBounded = TryCast(toolPathItem.data, EspritGeometryBase.ComGeoBounded)

		Select Case toolPathItem.Type
			Case EspritConstants.espToolPathItemType.espTPITurnFastApproach, EspritConstants.espToolPathItemType.espTPITraverse, EspritConstants.espToolPathItemType.espTPITurnFastDepart
				Return MovementType.Rapid
		End Select
		Return If(returnComGeoBounded IsNot Nothing, MovementType.Feed, MovementType.Other)

	End Function

	''' <summary>
	''' An exception from Box, or a missing corner, gives False, so BoundingBox stays Nothing
	''' instead of throwing.
	''' </summary>
	Private Function TryGetBoundingBox(ByRef returnMinPoint As EspritGeometryBase.IComPoint, ByRef returnMaxPoint As EspritGeometryBase.IComPoint) As Boolean
		Try
			_Geometry.Box(returnMinPoint, returnMaxPoint)
			Return returnMinPoint IsNot Nothing AndAlso returnMaxPoint IsNot Nothing
		Catch ex As Exception
			Return False
		End Try
	End Function

	Public ReadOnly Property BoundingBox() As BoundingBoxData
		Get
			' This is computed once; if there is no geometry or the box fails, every later access
			' returns Nothing.
			If Not triedGetBoundingBox Then
				If _Geometry IsNot Nothing Then
					Dim minPoint As EspritGeometryBase.IComPoint = Nothing, maxPoint As EspritGeometryBase.IComPoint = Nothing
					If TryGetBoundingBox(minPoint, maxPoint) Then
						_BoundingBox = New BoundingBoxData(minPoint, maxPoint)
					End If
				End If
				triedGetBoundingBox = True
			End If
			Return _BoundingBox
		End Get
	End Property

	Public ReadOnly Property EndPoint() As EspritGeometryBase.IComPoint
		Get
			If Not triedGetEndPoint Then
				If _Geometry IsNot Nothing Then
					' The right snap point of the geometry serves as the end point, and StartPoint
					' uses the left one.
					_EndPoint = _Geometry.SnapPoint(EspritGeometryBase.geoSnapType.snapRight)
				End If
				triedGetEndPoint = True
			End If
			Return _EndPoint
		End Get
	End Property

	Public ReadOnly Property Geometry() As EspritGeometryBase.ComGeoBounded
		Get
			Return _Geometry
		End Get
	End Property

	Public ReadOnly Property IsRapid() As Boolean
		Get
			Return _IsRapid
		End Get
	End Property

	Public ReadOnly Property Movement() As MovementType
		Get
			Return _Movement
		End Get
	End Property

	Public ReadOnly Property StartPoint() As EspritGeometryBase.IComPoint
		Get
			If Not triedGetStartPoint Then
				If _Geometry IsNot Nothing Then
					_StartPoint = _Geometry.SnapPoint(EspritGeometryBase.geoSnapType.snapLeft)
				End If
				triedGetStartPoint = True
			End If
			Return _StartPoint
		End Get
	End Property

	Public ReadOnly Property ToolPathItem() As Esprit.ToolPathItem
		Get
			Return _ToolPathItem
		End Get
	End Property

	Public ReadOnly Property Vector() As EspritGeometry.ComVector
		Get
			If Not triedGetVector Then
				If _Geometry IsNot Nothing Then
					' The vector runs from StartPoint to EndPoint. Reading those properties here
					' also resolves and caches them.
					_Vector = ComGeometryUtilities.GetComVector(Me.StartPoint, Me.EndPoint, True)
				End If
				triedGetVector = True
			End If
			Return _Vector
		End Get
	End Property
End Class

Public Class TurningToolPathProfile
	''' <summary>
	''' This holds the item count when the caches were last built. Comparing it with the current
	''' count is the only change check, so caches are rebuilt only when Items grows or shrinks.
	''' </summary>
	Private cachedItemCount As Integer = 0
	Private _ItemsQueue As Queue(Of TurningToolPathItem)
	Private _BoundingBoxes As IEnumerable(Of BoundingBoxData)
	Private _Items As List(Of TurningToolPathItem)
	Private _MaximumX As Double?
	Private _MaximumY As Double?
	Private _MaximumZ As Double?
	Private _MinimumX As Double?
	Private _MinimumY As Double?
	Private _MinimumZ As Double?
	Private _Movement As TurningToolPathItem.MovementType
	Private _ToolPathItems As IEnumerable(Of Esprit.ToolPathItem)

	Public Sub New(movement As TurningToolPathItem.MovementType)
		Me._Movement = movement
		Me._Items = New List(Of TurningToolPathItem)()
	End Sub

	Public ReadOnly Property ItemsQueue() As Queue(Of TurningToolPathItem)
		Get
			' The queue is a copy of the items made when it is built. Dequeuing does not change
			' Items or the count, so later calls return the same partly consumed queue.
			If Me.CacheInvalidated() OrElse Me._ItemsQueue Is Nothing Then
				cachedItemCount = Me._Items.Count
				Me._ItemsQueue = New Queue(Of TurningToolPathItem)(Me._Items)
			End If
			Return Me._ItemsQueue
		End Get
	End Property

	Public ReadOnly Property BoundingBoxes() As IEnumerable(Of BoundingBoxData)
		Get
			If Me.CacheInvalidated() OrElse Me._BoundingBoxes Is Nothing Then
				' This is a deferred query: items without a box are skipped, and the filter runs
				' again on each enumeration.
				Me._BoundingBoxes = Me._Items.Where(Function(item) item.BoundingBox IsNot Nothing).[Select](Function(item) item.BoundingBox)
				cachedItemCount = Me._Items.Count
			End If
			Return Me._BoundingBoxes
		End Get
	End Property

    ''' <summary>
    ''' When the count differs, this records the new count, clears every cache and returns True so
    ''' the caller rebuilds the value it needs. Calling it from one property also clears caches that
    ''' other properties would use.
    ''' </summary>
    Private Function CacheInvalidated() As Boolean

        If cachedItemCount = _Items.Count Then Return False
        cachedItemCount = _Items.Count
        _ItemsQueue = Nothing
        _BoundingBoxes = Nothing
        _MaximumX = Nothing
        _MaximumY = Nothing
        _MaximumZ = Nothing
        _MinimumX = Nothing
        _MinimumY = Nothing
        _MinimumZ = Nothing
        _ToolPathItems = Nothing
        Return True

    End Function

	Public ReadOnly Property Items() As List(Of TurningToolPathItem)
		Get
			Return Me._Items
		End Get
	End Property

	Public ReadOnly Property MaximumX() As Double
		Get
			If Me.CacheInvalidated() OrElse Not Me._MaximumX.HasValue Then
				' This is the largest MaximumX over all item boxes, cached until the item count
				' changes. The other extents work the same way with their own axis and Max or Min.
				Me._MaximumX = Me.BoundingBoxes.[Select](Function(item) item.MaximumX).Max()
			End If
			Return CType(Me._MaximumX, Double)
		End Get
	End Property

	Public ReadOnly Property MaximumY() As Double
		Get
			If Me.CacheInvalidated() OrElse Not Me._MaximumY.HasValue Then
				Me._MaximumY = Me.BoundingBoxes.[Select](Function(item) item.MaximumY).Max()
			End If
			Return CType(Me._MaximumY, Double)
		End Get
	End Property

	Public ReadOnly Property MaximumZ() As Double
		Get
			If Me.CacheInvalidated() OrElse Not Me._MaximumZ.HasValue Then
				Me._MaximumZ = Me.BoundingBoxes.[Select](Function(item) item.MaximumZ).Max()
			End If
			Return CType(Me._MaximumZ, Double)
		End Get
	End Property

	Public ReadOnly Property MinimumX() As Double
		Get
			If Me.CacheInvalidated() OrElse Not Me._MinimumX.HasValue Then
				Me._MinimumX = Me.BoundingBoxes.[Select](Function(item) item.MinimumX).Min()
			End If
			Return CType(Me._MinimumX, Double)
		End Get
	End Property

	Public ReadOnly Property MinimumY() As Double
		Get
			If Me.CacheInvalidated() OrElse Not Me._MinimumY.HasValue Then
				Me._MinimumY = Me.BoundingBoxes.[Select](Function(item) item.MinimumY).Min()
			End If
			Return CType(Me._MinimumY, Double)
		End Get
	End Property

	Public ReadOnly Property MinimumZ() As Double
		Get
			If Me.CacheInvalidated() OrElse Not Me._MinimumZ.HasValue Then
				Me._MinimumZ = Me.BoundingBoxes.[Select](Function(item) item.MinimumZ).Min()
			End If
			Return CType(Me._MinimumZ, Double)
		End Get
	End Property

	Public ReadOnly Property Movement() As TurningToolPathItem.MovementType
		Get
			Return Me._Movement
		End Get
	End Property

	Public ReadOnly Property ToolPathItems() As IEnumerable(Of Esprit.ToolPathItem)
		Get
			If Me.CacheInvalidated() OrElse Me._ToolPathItems Is Nothing Then
				cachedItemCount = Me._Items.Count
				' This is a deferred projection back to the underlying Esprit items, in list
				' order.
				Me._ToolPathItems = Me._Items.[Select](Function(item) item.ToolPathItem)
			End If
			Return Me._ToolPathItems
		End Get
	End Property
End Class

Public Class TurningToolPath
	''' <summary>
	''' The filter is deferred and only enumerates the queue, so no profiles are dequeued.
	''' </summary>
	Public Shared Function GetFeedProfiles(profiles As Queue(Of TurningToolPathProfile)) As IEnumerable(Of TurningToolPathProfile)
		Return (From item In profiles Where item.Movement = TurningToolPathItem.MovementType.Feed)
	End Function

	Public Shared Function GetProfiles(toolPathItems As IEnumerable(Of Esprit.ToolPathItem)) As List(Of TurningToolPathProfile)

		Dim profiles As New List(Of TurningToolPathProfile)()

        'Assumes the toolpathitems are from Turning Traverse or Turning 2 Path.
        'With traverse, the waypoints are within the start and end points of the profile.
        'With turning 2 path, the profile is nested within many waypoints (three for toolpath,
		'three for profile waypoints.
        Dim turningToolPathItems As IEnumerable(Of TurningToolPathItem) = toolPathItems.[Select](Function(item) New TurningToolPathItem(item))
		' turningToolPathItems is a deferred Select, so the loop below builds new wrappers; this
		' pass only picks the first profile's movement. First throws if the input is empty or
		' every item is Other.
		Dim currentItem = turningToolPathItems.Where(Function(item) item.Movement <> TurningToolPathItem.MovementType.Other).First()
		Dim profile As New TurningToolPathProfile(currentItem.Movement)
        profiles.Add(profile)

        For Each currentItem In turningToolPathItems
            ' Example: Other, Rapid, Rapid, Feed, Other, Rapid gives Rapid [Other, Rapid, Rapid],
            ' then Feed [Feed, Other], then Rapid [Rapid]. A leading Other lands in the first
            ' profile because that profile already exists.
            If currentItem.Movement <> profile.Movement AndAlso currentItem.Movement <> TurningToolPathItem.MovementType.Other Then
                profile = New TurningToolPathProfile(currentItem.Movement)
                profiles.Add(profile)
            End If

            profile.Items.Add(currentItem)
        Next
        Return profiles
	End Function

	Public Shared Function GetProfileQueue(toolPathItems As IEnumerable(Of Esprit.ToolPathItem)) As Queue(Of TurningToolPathProfile)
		' The queue keeps profiles in toolpath order, so callers can dequeue them in sequence.
		Return New Queue(Of TurningToolPathProfile)(GetProfiles(toolPathItems))
	End Function
End Class
