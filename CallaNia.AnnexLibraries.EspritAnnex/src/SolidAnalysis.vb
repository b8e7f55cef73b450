' Sorts the faces of an Esprit solid into planar faces and revolved faces (cylinder, cone, torus,
' sphere), and can group them by normal direction or by shared axis line. The overloads that take
' a solid expand it to all its faces through SolidEntityUtilities.GetAllFaces and then defer to
' the face-sequence overloads. Revolved detection samples a 3x3 grid of surface points, fits
' three-point arcs through its rows or columns, and accepts the face when one set of arcs shares
' an axis. A shape-specific subclass is then built from that generic data, and it writes its
' diameters back onto the generic object. Grid points, normals, the axis frame and the bounding
' box are computed on first read and cached; the copy constructors carry over only what the source
' has already computed.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.MathAnnex

''' <summary>
''' Holds shared entry points plus the nested face-data types; it keeps no state of its own.
''' </summary>
Public Class SolidAnalysis

	''' <summary>
	''' Obtains all the planar faces from the solid.
	''' </summary>
	Public Shared Function GetPlanarFaces(solid As Esprit.Solid) As List(Of FacePlanarData)
		' The result keeps the order of GetAllFaces; faces that are not bounded planes are
		' dropped.
		Return GetPlanarFaces(SolidEntityUtilities.GetAllFaces(solid))
	End Function

	''' <summary>
	''' Obtains the planar faces from the entities presented.
	''' </summary>
	Public Shared Function GetPlanarFaces(faces As IEnumerable(Of EspritSolids.SolidFace)) As List(Of FacePlanarData)

		Dim result As New List(Of FacePlanarData)

		For Each solidFace As EspritSolids.SolidFace In faces
			Dim planarData As FacePlanarData = Nothing
			' planarData is reset to Nothing on each pass, because IsPlanar leaves the ByRef
			' argument unchanged when it returns False.
			If FaceDataBase.IsPlanar(solidFace, planarData) Then
				result.Add(planarData)
			End If
		Next solidFace

		Return result

	End Function

	''' <summary>
	''' Obtains all the revolved faces from the solid.
	''' </summary>
	Public Shared Function TryGetRevolvedFaces(solid As Esprit.Solid) As List(Of FaceRevolvedData)
		Return TryGetRevolvedFaces(SolidEntityUtilities.GetAllFaces(solid))
	End Function

	''' <summary>
	''' Obtains the revolved faces from the entities presented.
	''' </summary>
	Public Shared Function TryGetRevolvedFaces(faces As IEnumerable(Of EspritSolids.SolidFace)) As List(Of FaceRevolvedData)

		Dim result As New List(Of FaceRevolvedData)

		For Each solidFace As EspritSolids.SolidFace In faces
			Dim revolvedData As FaceRevolvedData = Nothing
			' On success this is the generic FaceRevolvedData, already carrying the max/min
			' diameters written back by the matching subclass constructor.
			If FaceDataBase.IsRevolved(solidFace, revolvedData) Then
				result.Add(revolvedData)
			End If
		Next solidFace

		Return result

	End Function

	''' <summary>
	''' From the solid, retrieves the face with the largest maximum diameter.
	''' </summary>
	''' <param name="solid"> The solid to analyze. </param>
	''' <param name="returnOrderedFaceData"> All revolved faces, ordered by descending maximum diameter. </param>
	Public Shared Function TryGetLargestDiameterRevolvedFace(solid As Esprit.Solid,
	 Optional ByRef returnOrderedFaceData As IEnumerable(Of FaceRevolvedData) = Nothing) As FaceRevolvedData
		Return TryGetLargestDiameterRevolvedFace(SolidEntityUtilities.GetAllFaces(solid), returnOrderedFaceData)
	End Function

	''' <summary>
	''' From the entities, retrieves the face with the largest maximum diameter.
	''' </summary>
	''' <param name="faces"> The faces to analyze. </param>
	''' <param name="returnOrderedFaceData"> All revolved faces, ordered by descending maximum diameter. </param>
	Public Shared Function TryGetLargestDiameterRevolvedFace(faces As IEnumerable(Of EspritSolids.SolidFace),
	 Optional ByRef returnOrderedFaceData As IEnumerable(Of FaceRevolvedData) = Nothing) As FaceRevolvedData

		' OrderByDescending is deferred, so the ByRef sequence re-sorts each time it is
		' enumerated; the face objects stay the same because TryGetRevolvedFaces has already built
		' the list. Ties keep input order, and faces with no recorded maximum diameter sort as 0.
		returnOrderedFaceData = TryGetRevolvedFaces(faces).
			OrderByDescending(Function(item) item.MaximumDiameterAlong)
		' Gives Nothing when no face is revolved.
		Return returnOrderedFaceData.FirstOrDefault

	End Function

	''' <summary>
	''' Obtains the revolved entities, organized by axis.
	''' </summary>
	''' <param name="solid"> The solid to analyze. </param>
	''' <param name="returnPlanarFacesByVector"> Any planar faces are returned here, organized by vector. </param>
	''' <param name="returnRevolvedFacesByAxis"> All revolved faces are returned here, organized by axis. </param>
	''' <param name="maximumDiameter"> Any axis with a diameter larger than this value will be skipped. </param>
	''' <param name="primaryAxisVector"> If supplied, then Revolved faces must be perpendicular to it;
	''' otherwise they must be parallel to the Z vector. </param>
	Public Shared Function TryGetRevolvedFacesByAxis(solid As Esprit.Solid, ByRef returnPlanarFacesByVector As Dictionary(Of EspritGeometryBase.IComVector, List(Of FacePlanarData)),
	 ByRef returnRevolvedFacesByAxis As Dictionary(Of EspritGeometry.ComLine, List(Of FaceRevolvedData)),
	 Optional maximumDiameter As Double? = Nothing, Optional primaryAxisVector As EspritGeometryBase.IComVector = Nothing) As Boolean
		Return TryGetRevolvedFacesByAxis(SolidEntityUtilities.GetAllFaces(solid),
		 returnPlanarFacesByVector, returnRevolvedFacesByAxis, maximumDiameter, primaryAxisVector)
	End Function

	''' <summary>
	''' Obtains the revolved entities, organized by axis.
	''' </summary>
	''' <param name="faces"> The faces to analyze. </param>
	''' <param name="returnPlanarFacesByVector"> Any planar faces are returned here, organized by vector. </param>
	''' <param name="returnRevolvedFacesByAxis"> All revolved faces are returned here, organized by axis. </param>
	''' <param name="maximumDiameter"> Any axis with a diameter larger than this value will be skipped. </param>
	''' <param name="primaryAxisVector"> If supplied, then Revolved faces must be perpendicular to it;
	''' otherwise they must be parallel to the Z vector. </param>
	Public Shared Function TryGetRevolvedFacesByAxis(faces As IEnumerable(Of EspritSolids.SolidFace), ByRef returnPlanarFacesByVector As Dictionary(Of EspritGeometryBase.IComVector, List(Of FacePlanarData)),
	 ByRef returnRevolvedFacesByAxis As Dictionary(Of EspritGeometry.ComLine, List(Of FaceRevolvedData)),
	 Optional maximumDiameter As Double? = Nothing, Optional primaryAxisVector As EspritGeometryBase.IComVector = Nothing) As Boolean

		Dim result As Boolean

		' Both dictionaries are always replaced with new, empty ones, even when no face matches.
		returnPlanarFacesByVector = New Dictionary(Of EspritGeometryBase.IComVector, List(Of FacePlanarData))
		returnRevolvedFacesByAxis = New Dictionary(Of EspritGeometry.ComLine, List(Of FaceRevolvedData))

		For Each solidFace As EspritSolids.SolidFace In faces
			Dim planarData As FacePlanarData = Nothing
			Dim revolvedData As FaceRevolvedData = Nothing

			If FaceDataBase.IsRevolved(solidFace, revolvedData) Then
				' The return value reports whether any revolved face was found, including faces
				' that the diameter or axis filters below leave out.
				result = True
				' A face is skipped only when it has a recorded minimum diameter that is at or
				' above the limit within tolerance. For example, with a limit of 20, a minimum of
				' 20 is skipped and 19.5 is kept; a face with no minimum recorded (such as a
				' sphere) is always kept.
				If maximumDiameter Is Nothing OrElse Not revolvedData.MinimumDiameterIsOver(maximumDiameter.Value) Then
					Dim revolvedVector As EspritGeometryBase.IComVector = revolvedData.CenterAxisVector
					' With a primary vector, only axes perpendicular to it are kept; without one,
					' only axes parallel to the global Z vector are kept. Planar faces are never
					' reached for a face that tested as revolved.
					If primaryAxisVector IsNot Nothing Then
						If ComGeometryUtilities.ArePerpendicular(revolvedVector, primaryAxisVector) Then
							AddByCoincidentAxisLine(revolvedData, returnRevolvedFacesByAxis)
						End If
					ElseIf ComGeometryUtilities.AreParallel(revolvedVector, ComGeometryUtilities.ComZVector) Then
						AddByCoincidentAxisLine(revolvedData, returnRevolvedFacesByAxis)
					End If
				End If
			ElseIf FaceDataBase.IsPlanar(solidFace, planarData) Then
				' A planar face joins the first group whose key is parallel to its normal;
				' otherwise its own normal becomes a new key.
				If Not AddByParallelVector(planarData, returnPlanarFacesByVector) Then
					returnPlanarFacesByVector.Add(planarData.Normal, New List(Of FacePlanarData)({planarData}))
				End If
			End If

		Next solidFace

		Return result

	End Function

	''' <summary>
	''' Groups a revolved face under an existing axis line it coincides with in either direction, or
	''' opens a new group. Keys are ComLine objects matched by geometry, not by dictionary lookup,
	''' so the search is a linear scan.
	''' </summary>
	Private Shared Sub AddByCoincidentAxisLine(revolvedFaceData As FaceRevolvedData,
	 associatedFaces As Dictionary(Of EspritGeometry.ComLine, List(Of FaceRevolvedData)))

		Dim centerAxisVector As EspritGeometryBase.IComVector = revolvedFaceData.CenterAxisVector
		Dim centerAxisVector2 As EspritGeometry.ComVector = ComGeometryUtilities.Reverse(centerAxisVector)
		' Reading CenterAxisGlobal builds the face's axis frame and segment if they are not cached
		' yet.
		Dim centerPoint As EspritGeometryBase.IComPoint = revolvedFaceData.CenterAxisGlobal.StartPoint
		' Both directions are built because IsCoincident is tested against each; this lets an axis
		' pointing the opposite way still join the same group.
		Dim centerAxisLines() As EspritGeometry.ComLine = New EspritGeometry.ComLine() {
			ComGeometryUtilities.GetComLine(centerPoint, centerAxisVector),
			ComGeometryUtilities.GetComLine(centerPoint, centerAxisVector2)
		}

		' The scan stops at the first coincident key, so a face can never land in two groups.
		For Each faceLine As KeyValuePair(Of EspritGeometry.ComLine, List(Of FaceRevolvedData)) In associatedFaces

			If centerAxisLines(0).IsCoincident(faceLine.Key) OrElse
			 centerAxisLines(1).IsCoincident(faceLine.Key) Then
				faceLine.Value.Add(revolvedFaceData)
				Return
			End If

		Next faceLine

		' A new group is always keyed by the forward-direction line.
		associatedFaces.Add(centerAxisLines(0), New List(Of FaceRevolvedData)({revolvedFaceData}))

	End Sub

	''' <summary>
	''' Returns True when the face was added to an existing group whose key vector is parallel to
	''' the face normal. The caller adds a new key on False.
	''' </summary>
	Private Shared Function AddByParallelVector(planarFaceData As FacePlanarData,
	 associatedFaces As Dictionary(Of EspritGeometryBase.IComVector, List(Of FacePlanarData))) As Boolean

		Dim result As Boolean

		For Each faceVector As KeyValuePair(Of EspritGeometryBase.IComVector, List(Of FacePlanarData)) In associatedFaces
			If ComGeometryUtilities.AreParallel(planarFaceData.Normal, faceVector.Key) Then
				faceVector.Value.Add(planarFaceData)
				result = True
				Exit For
			End If
		Next faceVector

		Return result

	End Function

	Public Shared Function GetSurfaceTypeName(solidFace As EspritSolids.SolidFace) As String
		' Removes the enum-name prefix; for example, geoSurfaceTypeCylinder becomes
		' "TypeCylinder". String.Replace with a Nothing replacement deletes each match.
		Return solidFace.SolidSurface.SurfaceType.ToString.Replace("geoSurface", Nothing)
	End Function

	''' <summary>
	''' Captures the face's U and V parameter ranges once, when it is constructed.
	''' </summary>
	Public Class FaceLimits

		<Browsable(False)>
		Public ReadOnly Property U As ParametricLimits
			Get
				Return _U
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property V As ParametricLimits
			Get
				Return _V
			End Get
		End Property

		Private _U As ParametricLimits
		Private _V As ParametricLimits

		Public Sub New(solidFace As EspritSolids.SolidFace)
			Dim uMin, uMax, vMin, vMax As Double
			' FaceLimits fills the four Double variables ByRef; they are then wrapped into the U
			' and V ParametricLimits.
			solidFace.FaceLimits(uMin, uMax, vMin, vMax)
			_U = New ParametricLimits(uMin, uMax)
			_V = New ParametricLimits(vMin, vMax)
		End Sub

		''' <summary>
		''' The copy shares the source's ParametricLimits objects rather than rebuilding them.
		''' </summary>
		Protected Sub New(faceLimits As FaceLimits)
			With faceLimits
				_U = .U
				_V = .V
			End With ' faceLimits
		End Sub

	End Class ' FaceLimits

	''' <summary>
	''' Precomputes values derived from one parameter range: midpoint, length, both ends, and three
	''' interior sample positions.
	''' </summary>
	Public Class ParametricLimits

		<Browsable(False)>
		Public ReadOnly Property Average As Double
			Get
				Return _Average
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property Min As Double
			Get
				Return _Min
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property Max As Double
			Get
				Return _Max
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property Extremities As Double()
			Get
				Return _Extremities
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property Range As Double
			Get
				Return _Range
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property Tripod As Double()
			Get
				Return _Tripod
			End Get
		End Property

		Private _Average As Double
		Private _Min As Double
		Private _Max As Double
		Private _Extremities As Double()
		Private _Range As Double
		Private _Tripod As Double()

		Public Sub New(min As Double, max As Double)

			_Min = min
			_Max = max

			_Average = (max + min) / 2
			_Extremities = {min, max}

			_Range = max - min
			Dim thirdRange As Double = _Range / 3
			' The tripod samples the range at one third, one half and two thirds. For example, min
			' 0 and max 6 give Average 3, Range 6, Extremities {0, 6} and Tripod {2, 3, 4}. Its
			' middle value always equals Average, which is what lets grid cell (1,1) serve as the
			' face centre.
			_Tripod = {_Min + thirdRange, _Average, _Max - thirdRange}

		End Sub

		''' <summary>
		''' Maps a percentage onto the range, dividing in Decimal before converting to Double. For a
		''' 0..6 range, 75 gives 4.5; values outside 0..100 extrapolate past the limits.
		''' </summary>
		Public Function GetCoordinate(percent As Decimal) As Double
			Return _Min + (_Range * Convert.ToDouble(percent / 100D))
		End Function

	End Class ' ParametricLimits

	''' <summary>
	''' Base for all face data. It holds the face, its surface and its parameter limits, and lazily
	''' samples a 3x3 point and normal grid at the tripod positions; the first index follows U and
	''' the second follows V.
	''' </summary>
	Public Class FaceDataBase

		<Browsable(False)>
		Public ReadOnly Property FaceLimits As FaceLimits
			Get
				Return _FaceLimits
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property SameSenseAsSurface As Boolean
			Get
				Return _SameSenseAsSurface
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property SolidFace As EspritSolids.SolidFace
			Get
				Return _SolidFace
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property SolidSurface As EspritSolids.SolidSurface
			Get
				Return _SolidSurface
			End Get
		End Property

		Protected ReadOnly Property TriPointsCreated As Boolean
			Get
				Return _TriPointsCreated
			End Get
		End Property

		Protected ReadOnly Property TriPostsCreated As Boolean
			Get
				Return _TriPostsCreated
			End Get
		End Property

		Protected ReadOnly Property UVCenterCreated As Boolean
			Get
				Return _UVCenterCreated
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property TriPoint As EspritGeometryBase.IComPoint(,)
			Get
				' Evaluates nine surface points the first time only; later reads return the cached
				' array.
				If Not _TriPointsCreated Then
					With FaceLimits
						For i As Integer = 0 To 2
							For j As Integer = 0 To 2
								_TriPoint(i, j) = SolidSurface.PointAlong(.U.Tripod(i), .V.Tripod(j))
							Next j
						Next i
					End With ' FaceLimits

					_TriPointsCreated = True
					' The centre cell sits at U.Average and V.Average, so it doubles as UVCenter
					' at no extra cost.
					_UVCenter = _TriPoint(1, 1)
				End If

				Return _TriPoint
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property TriPost As EspritGeometryBase.IComVector(,)
			Get
				If Not _TriPostsCreated Then

					With FaceLimits
						' Normals are evaluated on the underlying surface, so when the face runs
						' opposite to its surface each normal is flipped in place to point along
						' the face side.
						Dim shouldReverse As Boolean = Not _SameSenseAsSurface
						For i As Integer = 0 To 2
							For j As Integer = 0 To 2
								_TriPost(i, j) = SolidSurface.NormalAlong(.U.Tripod(i), .V.Tripod(j))
								If shouldReverse Then _TriPost(i, j).Reverse()
							Next j
						Next i
					End With ' FaceLimits

					_TriPostsCreated = True
				End If

				Return _TriPost
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property UVCenter As EspritGeometryBase.IComPoint
			Get
				' Reuses the grid centre when the grid exists; otherwise it evaluates the same
				' midpoint directly, without building the whole grid.
				If _UVCenter Is Nothing Then
					' Get average of surface 
					If _TriPointsCreated Then
						_UVCenter = TriPoint(1, 1)
					Else
						With FaceLimits
							_UVCenter = SolidSurface.PointAlong(.U.Average, .V.Average)
						End With ' FaceLimits
					End If
					_UVCenterCreated = True
				End If

				Return _UVCenter

			End Get
		End Property

		Private _FaceLimits As FaceLimits
		Private _SameSenseAsSurface As Boolean
		Private _SolidFace As EspritSolids.SolidFace
		Private _SolidSurface As EspritSolids.SolidSurface
		Private _TriPointsCreated As Boolean
		Private _TriPostsCreated As Boolean
		Private _UVCenterCreated As Boolean
		Private ReadOnly _TriPoint(2, 2) As EspritGeometryBase.IComPoint
		Private ReadOnly _TriPost(2, 2) As EspritGeometryBase.IComVector
		Private _UVCenter As EspritGeometryBase.IComPoint

		''' <summary>
		''' Reads the sense flag and the surface once; other members rely on these cached values,
		''' except GetNormal, which rereads the face's sense.
		''' </summary>
		Protected Sub New(solidFace As EspritSolids.SolidFace)
			_FaceLimits = New FaceLimits(solidFace)
			_SameSenseAsSurface = solidFace.SameSenseAsSurface
			_SolidFace = solidFace
			_SolidSurface = _SolidFace.SolidSurface
		End Sub

		''' <summary>
		''' Carries over only the cached values the source has already computed. The grid arrays are
		''' taken by reference, so both objects share the same nine points or normals.
		''' </summary>
		Protected Sub New(faceDataBase As FaceDataBase)
			With faceDataBase
				_FaceLimits = .FaceLimits
				_SameSenseAsSurface = .SameSenseAsSurface
				_SolidFace = .SolidFace
				_SolidSurface = _SolidFace.SolidSurface
				If .TriPointsCreated Then
					_TriPoint = .TriPoint
					_TriPointsCreated = True
				End If
				If .TriPostsCreated Then
					_TriPost = .TriPost
					_TriPostsCreated = True
				End If
				If .UVCenterCreated Then
					_UVCenter = .UVCenter
					_UVCenterCreated = True
				End If
			End With ' faceDataBase
		End Sub

		Public Function GetBoundingBox() As EspritGeometryBase.IComPoint()
			' Measures the face box in the world XYZ frame.
			Return SolidEntityUtilities.GetBoundingBox(SolidFace, ComGeometryUtilities.ComXYZMatrix)
		End Function

		Public Function GetBoundingBox(matrix As EspritGeometryBase.IComMatrix) As EspritGeometryBase.IComPoint()
			Return SolidEntityUtilities.GetBoundingBox(SolidFace, matrix)
		End Function

		Public Enum FaceDataBaseType As Integer
			Other
			Planar
			Revolved
		End Enum

		''' <summary>
		''' Tries revolved first, then planar, then falls back to the base type. Only the Other
		''' branch assigns returnFaceDataBase; for the other two outcomes the data comes back
		''' through the matching optional ByRef argument.
		''' </summary>
		Public Shared Function GetFaceData(solidFace As EspritSolids.SolidFace,
		 ByRef returnFaceDataBase As FaceDataBase,
		 Optional ByRef returnFacePlanarData As FacePlanarData = Nothing,
		 Optional ByRef returnFaceRevolvedData As FaceRevolvedData = Nothing) As FaceDataBaseType

			Dim result As FaceDataBaseType
			If IsRevolved(solidFace, returnFaceRevolvedData) Then
				result = FaceDataBaseType.Revolved
			ElseIf IsPlanar(solidFace, returnFacePlanarData) Then
				result = FaceDataBaseType.Planar
			Else
				returnFaceDataBase = New FaceDataBase(solidFace)
				result = FaceDataBaseType.Other
			End If

			Return result

		End Function

		Public Function GetMatrix() As EspritGeometryBase.IComMatrix
			Dim normal As EspritGeometryBase.IComVector = GetNormal()
			' Builds a frame at the face's parameter midpoint, oriented by the face normal and by
			' the direction toward the point at 75% of U and 50% of V. For U over 0..6, that
			' direction runs from u=3 toward u=4.5.
			Dim centerpoint As EspritGeometryBase.IComPoint = SolidSurface.PointAlong(Me.FaceLimits.U.GetCoordinate(50), Me.FaceLimits.V.GetCoordinate(50))
			Dim point As EspritGeometryBase.IComPoint = SolidSurface.PointAlong(Me.FaceLimits.U.GetCoordinate(75), Me.FaceLimits.V.GetCoordinate(50))
			Dim v As EspritGeometry.ComVector = ComGeometryUtilities.GetComVector(centerpoint, point, True)
			Return ComGeometryUtilities.GetComMatrix(centerpoint, normal, v)
		End Function

		''' <summary> Gets the normal as positioned by SameSenseAsSurface. </summary>
		Public Function GetNormal(Optional percentU As Decimal = 50D, Optional percentV As Decimal = 50D) As EspritGeometryBase.IComVector
			Dim normal As EspritGeometryBase.IComVector

			With FaceLimits
				normal = SolidSurface.NormalAlong(.U.GetCoordinate(percentU), .V.GetCoordinate(percentV))
				' This reads SameSenseAsSurface from the face each time, rather than using the
				' cached field.
				If Not SolidFace.SameSenseAsSurface Then normal.Reverse()
			End With ' FaceLimits

			Return normal

		End Function

		Public Shared Function IsPlanar(solidFace As EspritSolids.SolidFace, ByRef returnFacePlanarData As FacePlanarData) As Boolean
			Return FacePlanarData.IsPlanar(solidFace, returnFacePlanarData)
		End Function

		''' <summary>
		''' Dispatches by surface type to the matching subclass. On success the caller receives the
		''' generic revolved data filled by that subclass, not the subclass object itself. Any
		''' surface type not listed, such as a bounded plane, returns False.
		''' </summary>
		Public Shared Function IsRevolved(solidFace As EspritSolids.SolidFace, ByRef returnFaceRevolvedData As FaceRevolvedData) As Boolean

			Dim result As Boolean
			returnFaceRevolvedData = Nothing
			Dim solidSurfaceType As EspritSolids.SolidSurfaceType = solidFace.SolidSurface.SurfaceType

			Select Case solidSurfaceType

				' A bounded plane is rejected at once, so GetFaceData and
				' TryGetRevolvedFacesByAxis go on to test it as planar.
				Case EspritSolids.SolidSurfaceType.geoSurfaceTypeBoundedPlane

					result = False
					Return result

				Case EspritSolids.SolidSurfaceType.geoSurfaceTypeCylinder
					Dim cylinderByRevolve As FaceCylinderData = Nothing
					If FaceCylinderData.TryGetFaceData(solidFace, cylinderByRevolve, returnFaceRevolvedData) Then
						result = True
						Return result
					End If

				Case EspritSolids.SolidSurfaceType.geoSurfaceTypeCone
					Dim coneByRevolve As FaceConeData = Nothing
					If FaceConeData.TryGetFaceData(solidFace, coneByRevolve, returnFaceRevolvedData) Then
						result = True
						Return result
					End If

				Case EspritSolids.SolidSurfaceType.geoSurfaceTypeTorus
					Dim torusByRevolve As FaceTorusData = Nothing
					If FaceTorusData.TryGetFaceData(solidFace, torusByRevolve, returnFaceRevolvedData) Then
						result = True
						Return result
					End If

				Case EspritSolids.SolidSurfaceType.geoSurfaceTypeSphere
					Dim sphereByRevolve As FaceSphereData = Nothing
					If FaceSphereData.TryGetFaceData(solidFace, sphereByRevolve, returnFaceRevolvedData) Then
						result = True
						Return result
					End If

			End Select

			' Runs only if a branch above left revolved data behind without returning. The data's
			' recorded SurfaceType then picks the subclass, and this time the subclass object
			' replaces the generic one.
			If returnFaceRevolvedData IsNot Nothing Then

				Dim faceCylinder As FaceCylinderData = Nothing
				If FaceCylinderData.IsCylinder(returnFaceRevolvedData, faceCylinder) Then
					returnFaceRevolvedData = faceCylinder
					result = True
					Return result
				End If

				Dim faceCone As FaceConeData = Nothing
				If FaceConeData.IsCone(returnFaceRevolvedData, faceCone) Then
					returnFaceRevolvedData = faceCone
					result = True
					Return result
				End If

				Dim faceTorus As FaceTorusData = Nothing
				If FaceTorusData.IsTorus(returnFaceRevolvedData, faceTorus) Then
					returnFaceRevolvedData = faceTorus
					result = True
					Return result
				End If

				Dim faceSphere As FaceSphereData = Nothing
				If FaceSphereData.IsSphere(returnFaceRevolvedData, faceSphere) Then
					returnFaceRevolvedData = faceSphere
					result = True
					Return result
				End If

			End If

			Return result

		End Function

	End Class ' FaceDataBase

	''' <summary>
	''' Planar face data; instances are created only through IsPlanar.
	''' </summary>
	Public Class FacePlanarData : Inherits FaceDataBase

		<Browsable(False)>
		Public ReadOnly Property Normal As EspritGeometryBase.IComVector
			Get

				' Computes the normal once. It reuses the grid's centre normal when that grid
				' already exists, since that normal is taken at the same U and V averages and is
				' already flipped for sense.
				If _Normal Is Nothing Then
					If TriPostsCreated Then
						_Normal = TriPost(1, 1)
					Else
						With FaceLimits
							_Normal = SolidSurface.NormalAlong(.U.Average, .V.Average)
							If Not SameSenseAsSurface Then _Normal.Reverse()
						End With
					End If
				End If

				Return _Normal

			End Get
		End Property

		Private _Normal As EspritGeometryBase.IComVector

		Private Sub New(solidFace As EspritSolids.SolidFace)
			MyBase.New(solidFace)
		End Sub

		''' <summary>
		''' Expresses the cached normal in the frame of the given matrix.
		''' </summary>
		Public Function GetLocalNormal(matrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComVector
			Return ComGeometryUtilities.LocalVector(Normal, matrix)
		End Function

		Public Shared Shadows Function IsPlanar(solidFace As EspritSolids.SolidFace, ByRef returnFacePlanarData As FacePlanarData) As Boolean

			Dim result As Boolean

			Dim solidSurfaceType As EspritSolids.SolidSurfaceType = solidFace.SolidSurface.SurfaceType
			' The surface type alone decides; on any other type the ByRef argument is left as the
			' caller passed it.
			If solidSurfaceType = EspritSolids.SolidSurfaceType.geoSurfaceTypeBoundedPlane Then
				returnFacePlanarData = New FacePlanarData(solidFace)
				If returnFacePlanarData IsNot Nothing Then result = True
			End If

			Return result

		End Function

	End Class ' FacePlanarData

	Partial Public Class FaceRevolvedData : Inherits FaceDataBase

		' Boundary Curves
		Private _LatitudeArcs As EspritGeometry.ComArc()
		''' <summary>
		''' Each arc array has three slots, indexed the same way as the sampling grid; slot 1 is the
		''' middle arc, which the axis and normal tests rely on.
		''' </summary>
		Private _LongitudeArcs As EspritGeometry.ComArc()
		''' <summary>
		''' Filled by IsRevolved only when arcs at the longitude extremes were requested; its middle
		''' slot is never set.
		''' </summary>
		Private _LongitudeArcsAtExtremities As EspritGeometry.ComArc()
		''' <summary>
		''' The valid-arc filters are assigned only in the protected copy constructor, so they stay
		''' Nothing on the generic object built by IsRevolved.
		''' </summary>
		Private _ValidLatitudeArcs As IEnumerable(Of EspritGeometry.ComArc)
		Private _ValidLongitudeArcs As IEnumerable(Of EspritGeometry.ComArc)


		''' <summary>
		''' True when the shared-axis arcs were found across V at fixed U positions, which means the
		''' axis runs along U.
		''' </summary>
		Private _AxisAlongFaceU As Boolean
		Private _CenterAxisVector As EspritGeometryBase.IComVector
		Private _SurfaceType As EspritSolids.SolidSurfaceType
		Private _BoundingBoxDiameter As Double?
		Private _BoundingBoxHeight As Double?
		' Local bounding box, with z size = total length of boundings
		Private _BoundingBoxLocal As EspritGeometryBase.IComPoint()
		Private _BoundingBoxLocalCenterZ As Double?
		Private _CenterAxisGlobal As EspritGeometry.ComSegment
		Private _CenterAxisLine As EspritGeometry.ComLine
		Private _CenterAxisLineReverse As EspritGeometry.ComLine
		Private _CenterAxisMatrix As EspritGeometry.ComMatrix
		''' <summary>
		''' Left unset on the generic object until a subclass calls SetMaxMinDiametersAlong; the
		''' public getters then report 0.
		''' </summary>
		Protected _MinimumDiameterAlong As Double?
		Protected _MaximumDiameterAlong As Double?
		Private _GotCenterAxis As Boolean
		''' <summary>
		''' Decides whether IsNormalOut is measured on the latitude arcs or the longitude arcs; only
		''' the copy constructor can set it to False.
		''' </summary>
		Private ReadOnly setIsNormalOutByLatitude As Boolean = True
		Protected _IsNormalOut As Boolean?

		''' <summary>
		''' Used only by IsRevolved. The base copy keeps the point grid that IsRevolved has already
		''' sampled, so it is not evaluated again.
		''' </summary>
		Private Sub New(faceDataBase As FaceDataBase, axisAlongUDirection As Boolean, axisVector As EspritGeometryBase.IComVector,
		 latitude As EspritGeometry.ComArc(), Optional longitude As EspritGeometry.ComArc() = Nothing,
		 Optional longitudeAtExtremities As EspritGeometry.ComArc() = Nothing)

			MyBase.New(faceDataBase)

			_AxisAlongFaceU = axisAlongUDirection
			_CenterAxisVector = axisVector
			_LatitudeArcs = latitude
			_LongitudeArcs = longitude
			_LongitudeArcsAtExtremities = longitudeAtExtremities

			' The recorded type is what IsCylinder, IsCone, IsTorus and IsSphere test.
			_SurfaceType = SolidFace.SolidSurface.SurfaceType

		End Sub

		''' <summary> Sets IsNormalOut by the Latitude if True; Longitude if False. </summary>
		Protected Sub New(revolvedFaceData As FaceRevolvedData, Optional setIsNormalOutByLatitude As Boolean = True)

			MyBase.New(revolvedFaceData)

			Me.setIsNormalOutByLatitude = setIsNormalOutByLatitude

			With revolvedFaceData
				_AxisAlongFaceU = .AxisAlongFaceU
				' The axis segment and matrix are copied only when the source has computed them;
				' otherwise this object computes its own on first use.
				If .GotCenterAxis Then
					_CenterAxisGlobal = .CenterAxisGlobal
					_CenterAxisMatrix = .CenterAxisMatrix
				End If
				_CenterAxisVector = .CenterAxisVector

				_LatitudeArcs = .LatitudeArcs
				' Where is deferred, so these filters read the shared arc array each time they are
				' enumerated. With no longitude arcs, the longitude filter stays Nothing.
				_ValidLatitudeArcs = LatitudeArcs.Where(Function(item) item IsNot Nothing)

				_LongitudeArcs = .LongitudeArcs
				_ValidLongitudeArcs = LongitudeArcs?.Where(Function(item) item IsNot Nothing)

				_LongitudeArcsAtExtremities = .LongitudeArcsAtExtremities
				_SurfaceType = .SurfaceType
				' Reading IsNormalOut evaluates it on the source, sampling its grid if needed. The
				' longitude test is left to this object's own getter.
				If setIsNormalOutByLatitude Then _IsNormalOut = .IsNormalOut
			End With ' revolvedFaceData

		End Sub

		Protected ReadOnly Property LatitudeArcs As EspritGeometry.ComArc()
			Get
				Return _LatitudeArcs
			End Get
		End Property

		Protected ReadOnly Property LongitudeArcs As EspritGeometry.ComArc()
			Get
				Return _LongitudeArcs
			End Get
		End Property

		Protected ReadOnly Property LongitudeArcsAtExtremities As EspritGeometry.ComArc()
			Get
				Return _LongitudeArcsAtExtremities
			End Get
		End Property

		Protected ReadOnly Property ValidLatitudeArcs As IEnumerable(Of EspritGeometry.ComArc)
			Get
				Return _ValidLatitudeArcs
			End Get
		End Property

		Protected ReadOnly Property ValidLongitudeArcs As IEnumerable(Of EspritGeometry.ComArc)
			Get
				Return _ValidLongitudeArcs
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property AxisAlongFaceU As Boolean
			Get
				Return _AxisAlongFaceU
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property CenterAxisVector As EspritGeometryBase.IComVector
			Get
				Return _CenterAxisVector
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property SurfaceType As EspritSolids.SolidSurfaceType
			Get
				Return _SurfaceType
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property BoundingBoxDiameter As Double
			Get
				If Not _BoundingBoxDiameter.HasValue Then
					' Uses the local X of the two box corners as radii measured from the axis.
					' Corners at X -5 and 5 give 10; corners at X -5 and 3 give 2×5 = 10; corners
					' at 2 and 5 give 10 as well.
					Dim radii As Double() = {Math.Abs(BoundingBoxLocal(0).X), Math.Abs(BoundingBoxLocal(1).X)}
					If SystemToleranceProvider.EqualWithinTolerance(radii(0), radii(1)) Then
						_BoundingBoxDiameter = radii(0) + radii(1)
					Else
						_BoundingBoxDiameter = radii.Max * 2
					End If
				End If

				Return _BoundingBoxDiameter.Value

			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property BoundingBoxHeight As Double
			Get
				If Not _BoundingBoxHeight.HasValue Then
					' Axial extent in the centre-axis frame; for example, local Z from 0 to 12
					' gives 12.
					_BoundingBoxHeight = BoundingBoxLocal(1).Z - BoundingBoxLocal(0).Z
				End If
				Return _BoundingBoxHeight.Value
			End Get
		End Property

		''' <summary>
		''' The corners of the face's box in the centre axis frame (local coordinates), measured once
		''' and kept until the frame moves.
		''' </summary>
		Private ReadOnly Property BoundingBoxLocal As EspritGeometryBase.IComPoint()
			Get
				' Reading CenterAxisMatrix here can start GetCenterAxis on first use.
				If _BoundingBoxLocal Is Nothing Then
					_BoundingBoxLocal = GetBoundingBox(CenterAxisMatrix)
				End If
				Return _BoundingBoxLocal
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property BoundingBoxLocalCenterZ As Double
			Get
				If Not _BoundingBoxLocalCenterZ.HasValue Then
					' Midpoint of the box along the axis; it is cleared together with the box when
					' GetAxisSegment moves the frame origin.
					_BoundingBoxLocalCenterZ = (BoundingBoxLocal(0).Z + BoundingBoxLocal(1).Z) / 2
				End If
				Return _BoundingBoxLocalCenterZ.Value
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property CenterAxisGlobal As EspritGeometry.ComSegment
			Get
				' Reading either this or CenterAxisMatrix builds both, because GetCenterAxis sets
				' them together.
				If _CenterAxisGlobal Is Nothing Then
					GetCenterAxis()
				End If
				Return _CenterAxisGlobal
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property CenterAxisLine As EspritGeometry.ComLine
			Get
				If _CenterAxisLine Is Nothing Then
					GetCenterAxisLines()
				End If
				Return _CenterAxisLine
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property CenterAxisLineReverse As EspritGeometry.ComLine
			Get
				If _CenterAxisLineReverse Is Nothing Then
					GetCenterAxisLines()
				End If
				Return _CenterAxisLineReverse
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property CenterAxisMatrix As EspritGeometry.ComMatrix
			Get
				If _CenterAxisMatrix Is Nothing Then
					GetCenterAxis()
				End If
				Return _CenterAxisMatrix
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property MinimumDiameterAlong As Double
			Get
				' Returns 0 when unset, so callers that need to tell "unset" apart from 0 use
				' MinimumDiameterIsOver and related members instead.
				Return _MinimumDiameterAlong.GetValueOrDefault
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property MaximumDiameterAlong As Double
			Get
				Return _MaximumDiameterAlong.GetValueOrDefault
			End Get
		End Property

		Protected ReadOnly Property GotCenterAxis As Boolean
			Get
				Return _GotCenterAxis
			End Get
		End Property

		Private Sub GetCenterAxis()
			' The frame origin is the centre of the middle latitude arc and the axis is the shared
			' arc vector. _CenterAxisMatrix must be assigned before GetCenterAxisGlobal runs,
			' because that call reads BoundingBoxLocal, and with the matrix still Nothing,
			' CenterAxisMatrix would call GetCenterAxis again.
			Dim bisector As EspritGeometry.ComVector = ComGeometryUtilities.GetBisector(LatitudeArcs(1))
			_CenterAxisMatrix = ComGeometryUtilities.GetComMatrix(LatitudeArcs(1).CenterPoint, CenterAxisVector, bisector)
			_CenterAxisGlobal = GetCenterAxisGlobal()
			_GotCenterAxis = True
		End Sub

		Private Sub GetCenterAxisLines()
			If Not GotCenterAxis Then GetCenterAxis()
			' The reverse line passes through the same point with the opposite direction, so
			' coincidence can be tested both ways.
			_CenterAxisLine = ComGeometryUtilities.GetComLine(_CenterAxisGlobal)
			With _CenterAxisLine
				Dim reverseAxis As EspritGeometry.ComVector = ComGeometryUtilities.Reverse(.Vector)
				_CenterAxisLineReverse = ComGeometryUtilities.GetComLine(.Point, reverseAxis)
			End With
		End Sub

		<Browsable(False)>
		Public ReadOnly Property IsNormalOut As Boolean
			Get
				If Not _IsNormalOut.HasValue Then

					' OrElse means LongitudeArcs is indexed only when the flag is False, and in
					' that case it must be non-null. A missing middle longitude arc falls back to
					' the latitude test.
					If setIsNormalOutByLatitude OrElse LongitudeArcs(1) Is Nothing Then
						_IsNormalOut = GetIsNormalOut(LatitudeArcs(1), AxisAlongFaceU)
					Else
						_IsNormalOut = GetIsNormalOut(LongitudeArcs(1), Not AxisAlongFaceU)

					End If

				End If

				Return _IsNormalOut.Value

			End Get
		End Property

		Protected Function GetIsNormalOut(checkArc As EspritGeometry.ComArc, offsetPointsInV As Boolean) As Boolean

			' Check a latitude arc or longitude arc to see if its points when offset in their normal direction fall away from center or toward it.
			Dim radius1 As Double = checkArc.Radius
			' Each middle-row or middle-column grid point is moved by half the arc radius along
			' its face normal, and a circle is fitted through the three moved points. For a
			' cylinder of radius 10, outward normals give radius 15 (True) and inward normals give
			' radius 5 (False).
			Dim offset As Double = radius1 / 2
			Dim offsetPoints(2) As EspritGeometry.ComPoint
			' The grid row or column chosen runs across the same direction as the arc being
			' checked, so the moved points lie in that arc's plane family.
			If offsetPointsInV Then
				For i As Integer = 0 To 2
					offsetPoints(i) = ComGeometryUtilities.GetComPoint(TriPoint(1, i), TriPost(1, i), offset)
				Next
			Else
				For i As Integer = 0 To 2
					offsetPoints(i) = ComGeometryUtilities.GetComPoint(TriPoint(i, 1), TriPost(i, 1), offset)
				Next
			End If

			Dim arc2 As EspritGeometry.ComArc = ComGeometryUtilities.Arc3(offsetPoints(0), offsetPoints(1), offsetPoints(2))
			Dim radius2 As Double = arc2.Radius

			' Smaller radius should be the one closer to the axis center. If it is larger, the normal is facing away from center.
			Return radius2 > radius1

		End Function

		''' <summary>
		''' Gets the axis center segment, we will use to get clean 3D measures.
		''' Not to be used for bounding box, as it will be flush with top and bottom of feature.
		''' </summary>
		Private Function GetAxisSegment() As EspritGeometry.ComSegment

			' This is the cached matrix itself, not a copy, so the origin change at the end
			' updates CenterAxisMatrix for every later reader.
			Dim matrix As EspritGeometry.ComMatrix = _CenterAxisMatrix
			Dim endpoints() As EspritGeometryBase.IComPoint = BoundingBoxLocal

			' Make sure the local 0 is the lowest point. Typically, it works out that way but not always.
			Dim startPoint As EspritGeometryBase.IComPoint = If(endpoints(0).Z < 0,
					ComGeometryUtilities.GetComPoint(matrix.P, matrix.W, endpoints(0).Z),
					matrix.P)
			' Each end is pushed along W to the box limit only when that limit lies past the
			' origin, so the segment always includes the origin. For example, box Z from -2 to 8
			' spans -2..8, while box Z from 3 to 8 spans 0..8.
			Dim segment As EspritGeometry.ComSegment = ComGeometryUtilities.GetComSegment(
					If(endpoints(1).Z > 0,
						ComGeometryUtilities.GetComPoint(matrix.P, matrix.W, endpoints(1).Z),
						matrix.P),
					startPoint)

			' Now see if we need to flip the points so the start Z is not lower than the end Z.
			Dim zCheckMatrix As EspritGeometry.ComMatrix = CType(matrix.Clone(), EspritGeometry.ComMatrix)
			' The clone puts its origin at the solid's gravity point, so this comparison leaves
			' the real frame unmoved.
			zCheckMatrix.P = SolidUtilities.GetSolid(SolidFace.SolidBody).GravityPoint
			Dim zVals() As Double = {ComGeometryUtilities.LocalZ(segment.StartPoint, zCheckMatrix),
				ComGeometryUtilities.LocalZ(segment.EndPoint, zCheckMatrix)}

			If zVals(0) < zVals(1) Then
				segment.Reverse()
			End If

			' Finally, adjust our matrix to match to the start point, and empty bounding box values to reset them.
			matrix.P = segment.StartPoint
			' The box was measured relative to the old origin, so it and its centre Z are cleared,
			' to be measured again when next read.
			_BoundingBoxLocal = Nothing
			_BoundingBoxLocalCenterZ = Nothing

			Return segment

		End Function

		Protected Shared Function GetAverageXYZCenter(validArcs As IEnumerable(Of EspritGeometry.ComArc)) As EspritGeometry.ComPoint

			' A plain mean of the arc centres. LINQ Average throws on an empty sequence, so at
			' least one valid arc is required.
			Dim centers As IEnumerable(Of EspritGeometryBase.IComPoint) = validArcs.Select(Function(arc) arc.CenterPoint)
			Dim meanX As Double = centers.Select(Function(center) center.X).Average
			Dim meanY As Double = centers.Select(Function(center) center.Y).Average
			Dim meanZ As Double = centers.Average(Function(center) center.Z)

			Return ComGeometryUtilities.GetComPoint(meanX, meanY, meanZ)

		End Function

		Private Function GetCenterAxisGlobal() As EspritGeometry.ComSegment

			Dim axisSegment As EspritGeometry.ComSegment = GetAxisSegment()
			Dim xyzMatrix As EspritGeometry.ComMatrix = ComGeometryUtilities.ComXYZMatrix
			' Transforms the segment in place by the inverse of the world XYZ matrix before it is
			' stored.
			ManipulationUtilities.ManipulateByMatrix(axisSegment, xyzMatrix.Inverse, False)

			Return axisSegment

		End Function

		Protected Shared Function GetRadiusAverage(validArcs As IEnumerable(Of EspritGeometry.ComArc)) As Double

			Dim result As Double

			' A null or empty arc set gives 0 instead of an exception.
			If validArcs?.Any Then
				result = validArcs.Select(Function(item) item.Radius).Average
			End If

			Return result

		End Function

		Protected Shared Function GetDiameterMax(validArcs As IEnumerable(Of EspritGeometry.ComArc)) As Double

			Dim result As Double

			If validArcs?.Any Then
				' Twice the largest radius; for example, radii 4 and 5 give 10. Returns 0 for null
				' or empty input.
				result = validArcs.Select(Function(item) item.Radius).Max * 2
			End If

			Return result

		End Function

		Protected Shared Function GetRadiiSorted(validArcs As IEnumerable(Of EspritGeometry.ComArc)) As IEnumerable(Of Double)

			' Ascending and deferred; a Nothing input passes through as Nothing.
			If validArcs Is Nothing Then Return Nothing
			Return validArcs.Select(Function(item) item.Radius).
				OrderBy(Function(value) value)

		End Function

		''' <summary>
		''' Decides whether the face is a surface of revolution by fitting arcs through the sampling
		''' grid in one direction and then the other. The flags choose whether the outer latitude
		''' arcs are redone at the true U or V limits, whether arcs are also kept in the crossing
		''' direction, and whether outer longitude arcs at the limits are added. The ByRef argument
		''' is assigned only on success.
		''' </summary>
		Protected Shared Function IsRevolved(solidFace As EspritSolids.SolidFace, ByRef returnRevolvedFaceData As FaceRevolvedData,
		 createArcsAtLatitudeExtremes As Boolean,
		 Optional createArcsBothDirections As Boolean = False,
		 Optional createArcsAtLongitudeExtremes As Boolean = False) As Boolean

			Dim result As Boolean
			' Reading TriPoint below samples the grid on this object, and the private constructor
			' later copies that grid into the result.
			Dim faceData As New FaceDataBase(solidFace)

			' Boundary Curves
			Dim vectorsAtCenter As List(Of EspritGeometryBase.IComVector) = Nothing
			Dim foundLatitudeArcs As EspritGeometry.ComArc() = Nothing
			Dim foundLongitudeArcs As EspritGeometry.ComArc() = Nothing

			Dim longCurvature(2) As EspritGeometry.ComArc
			Dim latCurvature(2) As EspritGeometry.ComArc
			Dim requiredLongExtremes(2) As EspritGeometry.ComArc

			Dim latitudinalStraight As Boolean
			Dim longitudinalStraight As Boolean
			Dim primaryPoints(2, 2) As EspritGeometryBase.IComPoint
			' Bounding surface points

			Try
				' First, attempt to create 3 point arcs along the longitudinal edges 
				With faceData
					For i As Integer = 0 To 2
						' Each arc passes through three grid points at a fixed U index, so it runs
						' across V.
						longCurvature(i) = ComGeometryUtilities.Arc3(.TriPoint(i, 0), .TriPoint(i, 1), .TriPoint(i, 2))
					Next
				End With ' faceData

				' AreAllCoincident also fills vectorsAtCenter; its second entry becomes the axis
				' vector of the result.
				If ComGeometryUtilities.AreAllCoincident(longCurvature, vectorsAtCenter) Then
					latitudinalStraight = True
					foundLatitudeArcs = longCurvature
				ElseIf createArcsBothDirections Then
					foundLongitudeArcs = longCurvature
				End If

				' The crossing direction is sampled only when both directions were requested or no
				' shared axis has been found yet; in the first case the crossing arcs become the
				' longitude arcs.
				If createArcsBothDirections OrElse foundLatitudeArcs Is Nothing Then
					' Repeat for latitudinal edges 
					With faceData
						For i As Integer = 0 To 2
							latCurvature(i) = ComGeometryUtilities.Arc3(.TriPoint(0, i), .TriPoint(1, i), .TriPoint(2, i))
						Next
					End With ' faceData

					' A shared axis here means the arcs run across U at fixed V positions, so the
					' axis follows V.
					If foundLatitudeArcs Is Nothing AndAlso
					 ComGeometryUtilities.AreAllCoincident(latCurvature, vectorsAtCenter) Then
						longitudinalStraight = True
						foundLatitudeArcs = latCurvature
					ElseIf createArcsBothDirections Then
						foundLongitudeArcs = latCurvature
					End If
				End If

				If foundLatitudeArcs IsNot Nothing Then
					' Use the face limits to find the requested arcs.
					Dim surface As EspritSolids.SolidSurface = solidFace.SolidSurface

					With faceData.FaceLimits

						' The outer two arcs are replaced in place, and the middle arc is kept.
						' Because foundLatitudeArcs is the same array as the sampled arcs, those
						' samples are overwritten.
						If createArcsAtLatitudeExtremes Then
							If latitudinalStraight Then
								' Latitudinal straight: create the latitude arcs at the U extremities.
								For i As Integer = 0 To 2 Step 2
									' Index 0 picks the lower parameter limit and index 2 picks
									' the upper, using Extremities(0) and Extremities(1).
									Dim v As Integer = If(i > 0, 1, 0)
									For j As Integer = 0 To 2
										primaryPoints(i, j) = surface.PointAlong(
										 .U.Extremities(v), .V.Tripod(j))
									Next j
									foundLatitudeArcs(i) = ComGeometryUtilities.Arc3(
									 primaryPoints(i, 0), primaryPoints(i, 1), primaryPoints(i, 2))
								Next i
							ElseIf longitudinalStraight Then
								' Longitudinal straight: create the latitude arcs at the V extremities.
								For j As Integer = 0 To 2 Step 2
									Dim v As Integer = If(j > 0, 1, 0)
									For i As Integer = 0 To 2
										primaryPoints(i, j) = surface.PointAlong(
										 .U.Tripod(i), .V.Extremities(v))
									Next i
									foundLatitudeArcs(j) = ComGeometryUtilities.Arc3(
									 primaryPoints(0, j), primaryPoints(1, j), primaryPoints(2, j))
								Next j
							End If
						End If
						' latitudeArcsAtExtremes clause

						If createArcsAtLongitudeExtremes AndAlso foundLongitudeArcs IsNot Nothing Then
							' Use the face limits to find the requested arcs.
							If longitudinalStraight Then
								' Longitudinal straight: create the longitude arcs at the U extremities.
								For i As Integer = 0 To 2 Step 2
									' These arcs go into a separate array, so the longitude arcs
									' sampled at the tripod positions stay unchanged.
									Dim v As Integer = If(i > 0, 1, 0)
									For j As Integer = 0 To 2
										primaryPoints(i, j) = surface.PointAlong(
										 .U.Extremities(v), .V.Tripod(j))
									Next j
									requiredLongExtremes(i) = ComGeometryUtilities.Arc3(
									 primaryPoints(i, 0), primaryPoints(i, 1), primaryPoints(i, 2))
								Next i
							ElseIf latitudinalStraight Then
								' Latitudinal straight: create the longitude arcs at the V extremities.
								For j As Integer = 0 To 2 Step 2
									Dim v As Integer = If(j > 0, 1, 0)
									For i As Integer = 0 To 2
										primaryPoints(i, j) = surface.PointAlong(
										 .U.Tripod(i), .V.Extremities(v))
									Next i
									requiredLongExtremes(j) = ComGeometryUtilities.Arc3(
									 primaryPoints(0, j), primaryPoints(1, j), primaryPoints(2, j))
								Next j
							End If
						End If
						' longitudeArcsAtExtremes clause

					End With ' faceData.FaceLimits

					' A Nothing middle arc counts as failure, because the centre frame and the
					' normal test both depend on it.
					If foundLatitudeArcs(1) IsNot Nothing Then
						returnRevolvedFaceData = New FaceRevolvedData(faceData, latitudinalStraight,
						 vectorsAtCenter(1), foundLatitudeArcs, foundLongitudeArcs, requiredLongExtremes)
						result = True
					End If
				End If

			Catch ex As Exception

				' Assume it did not pass the test
			End Try

			Return result

		End Function

		''' <summary>
		''' False when no minimum is recorded. The comparison allows tolerance, so a minimum of 20
		''' against a limit of 20 counts as over.
		''' </summary>
		Public Function MinimumDiameterIsOver(maximumDiameterAllowed As Double) As Boolean
			Return _MinimumDiameterAlong.HasValue AndAlso
				SystemToleranceProvider.GreaterThanOrEqualWithinTolerance(_MinimumDiameterAlong.Value, maximumDiameterAllowed)
		End Function

		''' <summary>
		''' Uses the minimum when recorded; otherwise it uses the maximum with a strict comparison
		''' and no tolerance; with neither recorded it returns False.
		''' </summary>
		Public Function MinimumDiameterIsOverOrMaximumIs(maximumDiameterAllowed As Double) As Boolean
			If _MinimumDiameterAlong.HasValue Then
				Return SystemToleranceProvider.GreaterThanOrEqualWithinTolerance(_MinimumDiameterAlong.Value, maximumDiameterAllowed)
			ElseIf _MaximumDiameterAlong.HasValue Then
				Return _MaximumDiameterAlong.Value > maximumDiameterAllowed
			End If
			Return False
		End Function

		''' <summary>
		''' False when no maximum is recorded; a maximum equal to the limit within tolerance counts
		''' as under.
		''' </summary>
		Public Function MaximumDiameterIsUnder(minimumDiameterAllowed As Double) As Boolean
			Return _MaximumDiameterAlong.HasValue AndAlso
				SystemToleranceProvider.LessThanOrEqualWithinTolerance(_MaximumDiameterAlong.Value, minimumDiameterAllowed)
		End Function

		''' <summary>
		''' Only the other face's forward line is compared, against both of this face's directions;
		''' reading either line builds the axis on first use.
		''' </summary>
		Public Function OnSameAxis(other As FaceRevolvedData) As Boolean
			Return CenterAxisLine.IsCoincident(other.CenterAxisLine) OrElse
					CenterAxisLineReverse.IsCoincident(other.CenterAxisLine)
		End Function

		''' <summary>
		''' Only the segment is replaced; the matrix, the cached lines and the GotCenterAxis flag
		''' keep their earlier values.
		''' </summary>
		Protected Friend Sub ResetCenterAxis(newCenterAxis As EspritGeometry.ComSegment)
			_CenterAxisGlobal = newCenterAxis
		End Sub

		''' <summary>
		''' Lets a subclass constructor write its diameters back onto the generic object it was
		''' copied from.
		''' </summary>
		Friend Sub SetMaxMinDiametersAlong(maxDiameterAlong As Double?, minDiameterAlong As Double?)
			_MaximumDiameterAlong = maxDiameterAlong
			_MinimumDiameterAlong = minDiameterAlong
		End Sub

		Protected Function TryGetCommonRadius(ByRef returnRadius As Double) As Boolean

			' The select is deferred, so each aggregate below re-reads the arc radii. Every
			' latitude arc must be non-null here.
			With LatitudeArcs.Select(Function(item) item.Radius)
				Dim meanR As Double = .Average
				' Uses the mean when all radii agree; otherwise it uses the first equal pair among
				' arcs 0–2. For example, radii 10, 10 and 14 give a mean of 11.33, which fails,
				' and then 10 from the first pair.
				If LatitudeArcs.All(Function(item) SystemToleranceProvider.EqualWithinTolerance(item.Radius, meanR)) Then
					returnRadius = meanR
				ElseIf SystemToleranceProvider.EqualWithinTolerance(.ElementAtOrDefault(0), .ElementAtOrDefault(1)) Then
					returnRadius = (.ElementAtOrDefault(0) + .ElementAtOrDefault(1)) / 2
				ElseIf SystemToleranceProvider.EqualWithinTolerance(.ElementAtOrDefault(0), .ElementAtOrDefault(2)) Then
					returnRadius = (.ElementAtOrDefault(0) + .ElementAtOrDefault(2)) / 2
				ElseIf SystemToleranceProvider.EqualWithinTolerance(.ElementAtOrDefault(1), .ElementAtOrDefault(2)) Then
					returnRadius = (.ElementAtOrDefault(1) + .ElementAtOrDefault(2)) / 2
				Else
					Return False
				End If

				' A radius below the system tolerance, such as 0, still returns False, although
				' returnRadius has already been set.
				Return returnRadius >= SystemToleranceProvider.DefaultSystemTolerance.Value

			End With ' .Average

		End Function

	End Class ' FaceRevolvedData

	''' <summary>
	''' Cone data, derived from the latitude arcs: the largest radius is the major radius, and the
	''' draft angle comes from the radius change over the distance between arc centres.
	''' </summary>
	Public Class FaceConeData : Inherits FaceRevolvedData

		<Browsable(False)>
		Public ReadOnly Property DraftAngle As Double
			Get
				Return _DraftAngle
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property DraftAngleDegrees As Double
			Get
				Return _DraftAngleDegrees
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property Length As Double
			Get
				Return _Length
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property MajorDiameter As Double
			Get
				Return _MajorDiameter
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property MajorRadius As Double
			Get
				Return _MajorRadius
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property MinorDiameter As Double
			Get
				Return _MinorDiameter
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property MinorRadius As Double
			Get
				Return _MinorRadius
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property SlantLength As Double
			Get
				Return _SlantLength
			End Get
		End Property

		Private _DraftAngle As Double
		Private _DraftAngleDegrees As Double
		Private _Length As Double
		Private _MajorDiameter As Double
		Private _MajorRadius As Double
		Private _MinorDiameter As Double
		Private _MinorRadius As Double
		Private _SlantLength As Double

		Private Sub New(revolvedFaceData As FaceRevolvedData)

			MyBase.New(revolvedFaceData)

			With revolvedFaceData

				' Reading the source's axis segment makes the source compute its frame if it has
				' not already.
				_Length = .CenterAxisGlobal.Length
				Dim radii As IEnumerable(Of Double) = GetRadiiSorted(ValidLatitudeArcs)
				_MajorRadius = radii.Last
				Dim minorIndex As Integer = 1

				' With all three arcs valid, the smallest radius is the minor one; with any arc
				' missing, the minor radius is taken as 0 and the middle arc's centre is used for
				' the distance.
				If radii.Count = LatitudeArcs.Count Then
					_MinorRadius = radii.First
					minorIndex = 0
				Else
					_MinorRadius = 0
				End If

				Dim points(1) As EspritGeometryBase.IComPoint
				points(0) = LatitudeArcs(minorIndex).CenterPoint
				points(1) = LatitudeArcs.Last.CenterPoint
				Dim radiusDiff As Double = _MajorRadius - _MinorRadius
				Dim lengthDiff As Double = ComGeometryUtilities.Distance2Points(points(0), points(1))
				' For example, radii 5 and 10 with centres 20 apart give atan(5/20) ≈ 0.245 rad,
				' about 14.04°. Coincident centres give a draft angle of 0 rather than a division
				' by zero.
				_DraftAngle = If(lengthDiff <> 0, Math.Atan(radiusDiff / lengthDiff), 0)
				_DraftAngleDegrees = TrigonometryUtilities.R2D(_DraftAngle)
				' The axis length divided by the cosine of the draft angle; for an axis length of
				' 20 and the angle above, this gives about 20.62.
				_SlantLength = _Length / Math.Cos(_DraftAngle)
				_MajorDiameter = 2 * _MajorRadius
				_MaximumDiameterAlong = _MajorDiameter
				_MinorDiameter = 2 * _MinorRadius
				_MinimumDiameterAlong = _MinorDiameter
				' Copies the diameters to the generic source so callers holding only that object
				' can see them.
				.SetMaxMinDiametersAlong(_MaximumDiameterAlong, _MinimumDiameterAlong)

			End With ' revolvedFaceData

		End Sub

		''' <summary>
		''' The test reads only the recorded SurfaceType; the geometry is not checked again.
		''' </summary>
		Public Shared Shadows Function IsCone(revolvedFaceData As FaceRevolvedData,
		 ByRef returnFaceConeData As FaceConeData) As Boolean

			Dim result As Boolean
			If revolvedFaceData.SurfaceType = EspritSolids.SolidSurfaceType.geoSurfaceTypeCone Then
				returnFaceConeData = New FaceConeData(revolvedFaceData)
				result = True
			End If

			Return result

		End Function

		Public Shared Shadows Function TryGetFaceData(solidFace As EspritSolids.SolidFace,
		 ByRef returnFaceConeData As FaceConeData) As Boolean
			Return TryGetFaceData(solidFace, returnFaceConeData, Nothing)
		End Function

		''' <summary>
		''' With existing revolved data, it only retypes that data. Otherwise it samples with
		''' latitude arcs at the true limits, and the generic result is handed back through
		''' revolvedFaceData even if the surface type check fails.
		''' </summary>
		Friend Shared Shadows Function TryGetFaceData(solidFace As EspritSolids.SolidFace,
			 ByRef returnFaceConeData As FaceConeData,
			 ByRef revolvedFaceData As FaceRevolvedData) As Boolean

			Dim result As Boolean

			' Once I get the base face data, I don't need the surface type grabbing the face. Just cast the face data to the correct object.
			If revolvedFaceData IsNot Nothing Then
				result = IsCone(revolvedFaceData, returnFaceConeData)
			ElseIf IsRevolved(solidFace, revolvedFaceData, True) Then
				If solidFace.SolidSurface.SurfaceType = EspritSolids.SolidSurfaceType.geoSurfaceTypeCone Then
					returnFaceConeData = New FaceConeData(revolvedFaceData)
					result = True
				End If
			End If

			Return result

		End Function

	End Class ' FaceConeData

	''' <summary>
	''' Cylinder data taken from the latitude arcs; both the minimum and maximum diameter along the
	''' axis are set to the largest arc diameter.
	''' </summary>
	Public Class FaceCylinderData : Inherits FaceRevolvedData

		<Browsable(False)>
		Public ReadOnly Property Diameter As Double
			Get
				Return _Diameter
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property Length As Double
			Get
				Return _Length
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property Radius As Double
			Get
				Return _Radius
			End Get
		End Property

		Private _Diameter As Double
		Private _Length As Double
		Private _Radius As Double

		Private Sub New(revolvedFaceData As FaceRevolvedData)

			MyBase.New(revolvedFaceData)

			With revolvedFaceData
				_Length = .CenterAxisGlobal.Length
				' The radius is the mean of the valid arcs and the diameter is twice that. For
				' example, radii 9.99, 10 and 10.01 give Radius 10, Diameter 20 and
				' MaximumDiameterAlong 20.02.
				_Radius = GetRadiusAverage(ValidLatitudeArcs)
				_Diameter = 2 * _Radius
				_MaximumDiameterAlong = GetDiameterMax(ValidLatitudeArcs)
				_MinimumDiameterAlong = _MaximumDiameterAlong
				.SetMaxMinDiametersAlong(_MaximumDiameterAlong, _MinimumDiameterAlong)
			End With ' revolvedFaceData

		End Sub

		Public Shared Shadows Function IsCylinder(revolvedFaceData As FaceRevolvedData,
		 ByRef returnFaceCylinderData As FaceCylinderData) As Boolean

			Dim result As Boolean

			If revolvedFaceData.SurfaceType = EspritSolids.SolidSurfaceType.geoSurfaceTypeCylinder Then
				returnFaceCylinderData = New FaceCylinderData(revolvedFaceData)
				result = True
			End If

			Return result

		End Function

		Public Shared Shadows Function TryGetFaceData(solidFace As EspritSolids.SolidFace,
		 ByRef returnFaceCylinderData As FaceCylinderData) As Boolean
			Return TryGetFaceData(solidFace, returnFaceCylinderData, Nothing)
		End Function

		Friend Shared Shadows Function TryGetFaceData(solidFace As EspritSolids.SolidFace,
		 ByRef returnFaceCylinderData As FaceCylinderData,
		 ByRef revolvedFaceData As FaceRevolvedData) As Boolean

			Dim result As Boolean

			' Sampling uses the tripod arcs only, with no extremes, since every cross-section has
			' the same radius.
			If revolvedFaceData IsNot Nothing Then
				result = IsCylinder(revolvedFaceData, returnFaceCylinderData)
			ElseIf IsRevolved(solidFace, revolvedFaceData, False) AndAlso
			 solidFace.SolidSurface.SurfaceType = EspritSolids.SolidSurfaceType.geoSurfaceTypeCylinder Then
				returnFaceCylinderData = New FaceCylinderData(revolvedFaceData)
				result = True
			End If

			Return result

		End Function

	End Class ' FaceCylinderData

	''' <summary>
	''' Sphere data. The centre and radius come from the longitude arcs, so the source needs arcs in
	''' both directions; the maximum diameter comes from the latitude arcs.
	''' </summary>
	Public Class FaceSphereData : Inherits FaceRevolvedData

		<Browsable(False)>
		Public ReadOnly Property CenterPoint As EspritGeometry.ComPoint
			Get
				Return _CenterPoint
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property Diameter As Double
			Get
				Return _Diameter
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property Radius As Double
			Get
				Return _Radius
			End Get
		End Property

		Private _CenterPoint As EspritGeometry.ComPoint
		Private _Diameter As Double
		Private _Radius As Double

		Private Sub New(revolvedFaceData As FaceRevolvedData)

			MyBase.New(revolvedFaceData)

			' A source without longitude arcs has a Nothing filter here, which this averaging
			' cannot accept.
			_CenterPoint = GetAverageXYZCenter(ValidLongitudeArcs)
			_Radius = GetRadiusAverage(ValidLongitudeArcs)
			_Diameter = 2 * _Radius
			' The minimum diameter is left unset, so the write-back clears it on the source, and
			' MinimumDiameterIsOver then returns False for spheres.
			_MaximumDiameterAlong = GetDiameterMax(ValidLatitudeArcs)
			revolvedFaceData.SetMaxMinDiametersAlong(_MaximumDiameterAlong, _MinimumDiameterAlong)

		End Sub

		Public Shared Shadows Function IsSphere(revolvedFaceData As FaceRevolvedData,
		 ByRef returnFaceSphereData As FaceSphereData) As Boolean

			Dim result As Boolean

			If revolvedFaceData.SurfaceType = EspritSolids.SolidSurfaceType.geoSurfaceTypeSphere Then
				returnFaceSphereData = New FaceSphereData(revolvedFaceData)
				result = True
			End If

			Return result

		End Function

		Public Shared Shadows Function TryGetFaceData(solidFace As EspritSolids.SolidFace,
		 ByRef returnFaceSphereData As FaceSphereData) As Boolean
			Return TryGetFaceData(solidFace, returnFaceSphereData, Nothing)
		End Function

		Friend Shared Shadows Function TryGetFaceData(solidFace As EspritSolids.SolidFace,
		 ByRef returnFaceSphereData As FaceSphereData, ByRef revolvedFaceData As FaceRevolvedData) As Boolean

			Dim result As Boolean

			If revolvedFaceData IsNot Nothing Then
				result = IsSphere(revolvedFaceData, returnFaceSphereData)
			Else
				' Requests latitude extremes and arcs in both directions. If sampling fails,
				' revolvedFaceData is explicitly cleared so FaceDataBase.IsRevolved skips its
				' fallback.
				If IsRevolved(solidFace, revolvedFaceData, True, True) Then
					If solidFace.SolidSurface.SurfaceType = EspritSolids.SolidSurfaceType.geoSurfaceTypeSphere Then
						returnFaceSphereData = New FaceSphereData(revolvedFaceData)
						result = True
					End If
				Else
					revolvedFaceData = Nothing
				End If
			End If

			Return result

		End Function

	End Class ' FaceSphereData

	''' <summary>
	''' Torus data. A circle through the longitude arc centres gives the torus centre and major
	''' radius, and the mean longitude radius gives the minor radius.
	''' </summary>
	Public Class FaceTorusData : Inherits FaceRevolvedData

		<Browsable(False)>
		Public ReadOnly Property AspectRatio As Double
			Get
				Return _AspectRatio
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property CenterPoint As EspritGeometryBase.IComPoint
			Get
				Return _CenterPoint
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property MajorRadius As Double
			Get
				Return _MajorRadius
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property MinorRadius As Double
			Get
				Return _MinorRadius
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property MaximumTorusDiameter As Double
			Get
				Return _MaximumTorusDiameter
			End Get
		End Property

		<Browsable(False)>
		Public ReadOnly Property MinimumTorusDiameter As Double
			Get
				Return _MinimumTorusDiameter
			End Get
		End Property

		Private _AspectRatio As Double
		Private _CenterPoint As EspritGeometryBase.IComPoint
		Private _MajorRadius As Double
		Private _MinorRadius As Double
		Private _MaximumTorusDiameter As Double
		Private _MinimumTorusDiameter As Double

		Private Sub New(ByRef revolvedFaceData As FaceRevolvedData)

			' Passing False makes IsNormalOut use the longitude arcs, which the torus path always
			' requests.
			MyBase.New(revolvedFaceData, False)

			' This uses the full longitude array, not the valid filter, so each entry must be
			' non-null. The fitted circle may be Nothing, and the checks below handle that.
			Dim centers As EspritGeometry.ComArc = ComGeometryUtilities.Arc3(LongitudeArcs.Select(Function(arc) arc.CenterPoint))
			_CenterPoint = If(centers Is Nothing, Nothing, centers.CenterPoint)
			Dim centersRadius As Double? = If(centers Is Nothing, New Double?(), centers.Radius)
			_MinorRadius = GetRadiusAverage(ValidLongitudeArcs)
			' For example, major 20 and minor 5 give AspectRatio 4, maximum 50 and minimum 30. The
			' minimum stays 0 when the major radius does not exceed the minor radius.
			If centersRadius.HasValue AndAlso _MinorRadius <> 0 Then
				_MajorRadius = centersRadius.Value
				_AspectRatio = _MajorRadius / _MinorRadius
				_MaximumTorusDiameter = 2 * (_MajorRadius + _MinorRadius)
				If _MajorRadius > _MinorRadius Then
					_MinimumTorusDiameter = 2 * (_MajorRadius - _MinorRadius)
				End If
			End If

			' The maximum comes from the measured box around the axis, not from the ideal torus
			' formula; reading it builds this object's axis frame if needed.
			_MaximumDiameterAlong = BoundingBoxDiameter
			_MinimumDiameterAlong = _MinimumTorusDiameter

			revolvedFaceData.SetMaxMinDiametersAlong(_MaximumDiameterAlong, _MinimumDiameterAlong)

		End Sub

		Public Shared Shadows Function IsTorus(revolvedFaceData As FaceRevolvedData,
		 ByRef returnFaceTorusData As FaceTorusData) As Boolean

			Dim result As Boolean

			If revolvedFaceData.SurfaceType = EspritSolids.SolidSurfaceType.geoSurfaceTypeTorus Then
				returnFaceTorusData = New FaceTorusData(revolvedFaceData)
				result = True
			End If

			Return result

		End Function

		Public Shared Shadows Function TryGetFaceData(solidFace As EspritSolids.SolidFace,
		 ByRef returnFaceTorusData As FaceTorusData) As Boolean
			Return TryGetFaceData(solidFace, returnFaceTorusData, Nothing)
		End Function

		Friend Shared Shadows Function TryGetFaceData(solidFace As EspritSolids.SolidFace,
		 ByRef returnFaceTorusData As FaceTorusData, ByRef revolvedFaceData As FaceRevolvedData) As Boolean

			Dim result As Boolean

			If revolvedFaceData IsNot Nothing Then
				result = IsTorus(revolvedFaceData, returnFaceTorusData)
			Else
				' Requests all three arc options, so longitude arcs, outer latitude arcs and outer
				' longitude arcs are all available to the constructor.
				If IsRevolved(solidFace, revolvedFaceData, True, True, True) Then
					If solidFace.SolidSurface.SurfaceType = EspritSolids.SolidSurfaceType.geoSurfaceTypeTorus Then
						returnFaceTorusData = New FaceTorusData(revolvedFaceData)
						result = True
					End If
				Else
					revolvedFaceData = Nothing
				End If
			End If

			Return result

		End Function

	End Class ' FaceTorusData

End Class ' SolidAnalysis
