' Measures solid faces against a reference frame. For a planar face it finds the local Z height.
' For a revolved face it fits arcs through a three-by-three grid of surface points to find the
' center axis and the radii. GetRevolvedFaceData picks options by surface type and calls
' TryGetRevolvedFaceData. That method samples the grid, keeps the set of arcs whose normals are
' all parallel as the latitude arcs, gets the axis from TryGetAxis, can refit the outer arcs at
' the parameter limits, and passes the arcs to RevolvedFaceData to build the result. Failures go
' to the application log and come back as False rather than as exceptions.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.SolidEntityUtilities
Imports EspritGeometry
Imports EspritSolids

Public Class SolidAnalysisUtilities

	''' <summary>
	''' True only when no arc is Nothing and the normals of each neighbouring pair are parallel; a
	''' single Nothing arc rejects the whole set.
	''' </summary>
	Private Shared Function AreAllParallel(ByVal comArcs As IEnumerable(Of ComArc)) As Boolean
		If comArcs.All(Function(item) item IsNot Nothing) Then
			Dim vectors As IEnumerable(Of EspritGeometryBase.IComVector) = comArcs.Select(Function(item) item.GetNormal())
			' Only neighbours are compared, so parallelism is assumed to carry along the chain;
			' with zero or one arc the loop does not run and the result is True.
			For indexVector As Integer = 1 To vectors.Count() - 1
				If Not vectors(indexVector - 1).AreParallel(vectors(indexVector)) Then
					AreAllParallel = False
					Exit Function
				End If
			Next
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Succeeds only when the face normal lies along the reference W axis and the face's box, taken
	''' in the reference frame, has no height; returnLocalZ is written only on success.
	''' </summary>
	Public Shared Function CheckPlanarFace(ByVal solidFace As SolidFace, ByVal referenceMatrix As EspritGeometryBase.IComMatrix, ByRef returnLocalZ As Double) As Boolean
		Dim limits As New FaceLimits(solidFace)
		' The normal is sampled once, at the mean of the U and V parameter limits, so a face that
		' curves away from that point is judged by its middle alone.
		If Not solidFace.SolidSurface.NormalAlong(limits.U.Average, limits.V.Average).AreParallel(referenceMatrix.W) Then Return False
		Dim points() As EspritGeometryBase.IComPoint = GetBoundingBox(AddressOf solidFace.Box, referenceMatrix)
		' Example: box Z values 4.9999 and 5.0001 that match within system tolerance give
		' returnLocalZ 5.0; when they differ the function falls through and returns the default
		' False.
		If SystemToleranceProvider.EqualWithinTolerance(points(0).Z, points(1).Z) Then
			returnLocalZ = (points(0).Z + points(1).Z) / 2.0
			CheckPlanarFace = True
		End If
	End Function

	Public Shared Function GetRadiusAverage(ByVal comArcs As IEnumerable(Of ComArc)) As System.Nullable(Of Double)
		' Nothing arcs are skipped, so radii 2, Nothing and 4 average to 3; with no arcs left the
		' function ends without a value and the caller gets an empty Nullable.
		Dim arcsWithRadiusOnly = comArcs.Where(Function(item) item IsNot Nothing)
		If arcsWithRadiusOnly.Any() Then Return New System.Nullable(Of Double)(arcsWithRadiusOnly.Select(Function(item) item.Radius).Average())
	End Function

	Public Shared Function GetRadiiSorted(ByVal comArcs As IEnumerable(Of ComArc)) As IEnumerable(Of Double)
		Dim arcsWithRadiusOnly = comArcs.Where(Function(item) item IsNot Nothing)
		' The sort is ascending and deferred; when every arc is Nothing the result is Nothing
		' rather than an empty sequence, so callers must test for it.
		If arcsWithRadiusOnly.Any() Then Return arcsWithRadiusOnly.Select(Function(item) item.Radius).OrderBy(Function(value) value)
	End Function

	Public Shared Function GetSurfaceTypeName(ByVal solidFace As SolidFace) As String
		' Strips the enum prefix for log text, so geoSurfaceCone becomes "Cone".
		Return solidFace.SolidSurface.SurfaceType.ToString.Replace("geoSurface", vbNullString)
	End Function

	''' <summary>
	''' Chooses TryGetRevolvedFaceData options for each surface type; unlisted types return False at
	''' once.
	''' </summary>
	Public Shared Function GetRevolvedFaceData(ByVal solidFace As SolidFace,
											   ByRef referenceMatrix As EspritGeometryBase.IComMatrix,
											   ByRef returnRevolvedFaceData As RevolvedFaceData) As Boolean
		Select Case solidFace.SolidSurface.SurfaceType
			Case CType(7, SolidSurfaceType)
				Dim arcs() As ComArc = Nothing
				' Arcs in both directions, with the latitude and longitude arcs both refit at the
				' parameter limits.
				If TryGetRevolvedFaceData(solidFace, referenceMatrix, returnRevolvedFaceData, True, True, arcs, True) Then
					Dim radiiSorted As IEnumerable(Of Double) = returnRevolvedFaceData.RadiiSorted
				End If
			Case SolidSurfaceType.geoSurfaceCone
				' Cone arcs are refit at the latitude limits only, so the end arcs give the
				' largest and smallest radii.
				If TryGetRevolvedFaceData(solidFace, referenceMatrix, returnRevolvedFaceData, True) Then
					Dim dblLength As Double = returnRevolvedFaceData.CenterAxis.Length
					Dim radiiSorted As IEnumerable(Of Double) = returnRevolvedFaceData.RadiiSorted
					Dim radiusLast As Double = radiiSorted.Last()
					' A Nothing arc is dropped from the sorted radii, so fewer radii than latitude
					' arcs means one end had no arc and its radius is taken as zero; radii {5}
					' from three arcs give a depth of 5.
					Dim radiusFirst As Double = If(radiiSorted.Count() < returnRevolvedFaceData.LatitudeArcs.Count(),
						0.0, radiiSorted.First())
					Dim dblOutsideDepth As Double = radiusLast - radiusFirst
					Dim dblAngle As Double = System.Math.Atan(dblOutsideDepth / dblLength)
					Dim dblOutsideRadius As Double = System.Math.Sqrt(dblLength * dblLength + dblOutsideDepth * dblOutsideDepth)
				End If
			Case SolidSurfaceType.geoSurfaceCylinder
				' Default options: no refitting at the limits and no arcs in the other direction.
				If TryGetRevolvedFaceData(solidFace, referenceMatrix, returnRevolvedFaceData) Then
					Dim dblLength As System.Nullable(Of Double) = returnRevolvedFaceData.CenterAxis?.Length
					Dim dblRadiusAverage As System.Nullable(Of Double) = returnRevolvedFaceData.RadiusAverage
				End If
			Case SolidSurfaceType.geoSurfaceSphere
				Dim arcsLongitudinal As ComArc() = Nothing
				' The four-argument overload always asks for arcs in both directions and hands
				' back the set that was not used for the axis.
				If TryGetRevolvedFaceData(solidFace, referenceMatrix, returnRevolvedFaceData, arcsLongitudinal) Then
					Dim dblDiameterAverage As System.Nullable(Of Double) = returnRevolvedFaceData.RadiusAverage * 2.0
				End If
			Case CType(9, SolidSurfaceType)
				Dim arcsLatitude As ComArc() = Nothing
				If TryGetRevolvedFaceData(solidFace, referenceMatrix, returnRevolvedFaceData, True, True, arcsLatitude, True) Then
					Dim radiiSorted As IEnumerable(Of Double) = returnRevolvedFaceData.RadiiSorted
					If radiiSorted.Any() Then
						Dim dblRadiusMinimum As Double = radiiSorted.Min()
						Dim dblRadiusMaximum As Double = radiiSorted.Max()
					End If
				End If
			Case CType(8, SolidSurfaceType)
				Dim arcsLongitudinal As ComArc() = Nothing
				If TryGetRevolvedFaceData(solidFace, referenceMatrix, returnRevolvedFaceData, True, True, arcsLongitudinal, True) Then
				End If
			Case SolidSurfaceType.geoSurfaceTorus
				Dim arcsLatitude As ComArc() = Nothing
				If TryGetRevolvedFaceData(solidFace, referenceMatrix, returnRevolvedFaceData, arcsLatitude) Then
					Dim dblRadiusAverage As System.Nullable(Of Double) = returnRevolvedFaceData.RadiusAverage
					' An arc through the centers of the three returned arcs gives the radius of
					' the circle those centers lie on; when it is Nothing, the outside radius
					' falls back to twice the average radius.
					Dim dblCenterRadius As System.Nullable(Of Double) = ComGeometryUtilities.Arc3(arcsLatitude(0).CenterPoint, arcsLatitude(1).CenterPoint, arcsLatitude(2).CenterPoint)?.Radius
					If dblCenterRadius IsNot Nothing Then
						Dim dblRadiusRatio As System.Nullable(Of Double) = dblCenterRadius / dblRadiusAverage
					End If
					Dim dblOutsideRadius As System.Nullable(Of Double) = If(dblCenterRadius IsNot Nothing, dblCenterRadius + dblRadiusAverage, 2.0 * dblRadiusAverage)
					Dim dblOutsideDiameter As System.Nullable(Of Double) = 2.0 * dblOutsideRadius
				End If
			Case Else
				Return False
		End Select
		' Success depends only on whether RevolvedFaceData was built with a center axis, whatever
		' the branch above did.
		Return returnRevolvedFaceData?.CenterAxis IsNot Nothing
	End Function

	''' <summary>
	''' Needs at least three arcs but reads only the first and third; it crosses each one's U with
	''' the other's V, in both orders, and needs the two results to agree.
	''' </summary>
	Public Shared Function TryGetAxis(ByVal axisArcs() As EspritGeometryBase.IComArc,
									  ByRef returnAxisVector As EspritGeometryBase.IComVector) As Boolean
		Dim axes() As EspritGeometryBase.IComVector = {
			ComGeometryUtilities.CrossProduct(axisArcs(0).U, axisArcs(2).V, True),
			ComGeometryUtilities.CrossProduct(axisArcs(2).U, axisArcs(0).V, True)}
		' Identical results are used as they are; results within the default tolerance are
		' replaced by their bisector; parallel results keep the first; any other pair gives no
		' axis.
		If axes(0).IsSame(axes(1)) Then
			returnAxisVector = axes(0)
		ElseIf axes(0).IsSameTolerance(axes(1), SystemToleranceProvider.DefaultSystemTolerance.Value) Then
			returnAxisVector = ComGeometryUtilities.GetBisector(axes(0), axes(1))
		ElseIf axes(0).AreParallel(axes(1)) Then
			returnAxisVector = axes(0)
		Else
			returnAxisVector = Nothing
		End If
		' Without an axis the function ends with the default False, and returnAxisVector stays
		' Nothing.
		If returnAxisVector IsNot Nothing Then
			returnAxisVector.Normalize()
			Return True
		End If
	End Function

	Public Shared Function TryGetRevolvedFaceData(ByVal solidFace As SolidFace,
												  ByRef referenceMatrix As EspritGeometryBase.IComMatrix,
												  ByRef returnRevolvedFaceData As RevolvedFaceData,
												  ByRef returnLongitudinalArcs() As ComArc) As Boolean
		' Fixes the options to arcs in both directions with no refitting at the latitude limits.
		Return TryGetRevolvedFaceData(solidFace, referenceMatrix, returnRevolvedFaceData, False, True, returnLongitudinalArcs)
	End Function

	''' <summary>
	''' Get the center axis vector for a revolved solid face
	''' </summary>
	''' <param name="solidFace">Reference to just the solid face</param>
	''' <param name="referenceMatrix">Gets nothing if null otherwise tests dimensionally aligned to the reference</param>
	''' <param name="returnLongitudinalArcs">Array of three (3) arcs following the surface curvature on longitude</param>
	''' <returns>True if the solid face represents a revolved surface and the dimensional tests succeed</returns>
	Public Shared Function TryGetRevolvedFaceData(ByVal solidFace As SolidFace,
												  ByRef referenceMatrix As EspritGeometryBase.IComMatrix,
												  ByRef returnRevolvedFaceData As RevolvedFaceData,
												  Optional ByVal createArcsAtLatitudeExtremes As Boolean = False,
												  Optional ByVal createArcsBothDirections As Boolean = False,
												  Optional ByRef returnLongitudinalArcs() As ComArc = Nothing,
												  Optional ByVal createArcsAtLongitudeExtremes As Boolean = False) As Boolean
		Dim latitudeExtremitiesParallel As Boolean
		Dim longitudeExtremitiesParallel As Boolean
		Dim arcsLatitude() As ComArc = Nothing
		' Both outputs are cleared first, so a caller never keeps values from an earlier face when
		' this call fails.
		returnLongitudinalArcs = Nothing
		returnRevolvedFaceData = Nothing
		Dim faceSurface As SolidSurface = solidFace.SolidSurface
		Dim limits As New FaceLimits(solidFace)
		Dim longitudinalExtremities() As Double = limits.U.Extremities
		Dim longitudinalPositions() As Double = limits.U.ThirdPosts
		Dim latitudinalExtremities() As Double = limits.V.Extremities
		Dim latitudinalPositions() As Double = limits.V.ThirdPosts
		Dim arcsLongitudeStart(2) As ComArc
		Dim arcsLongitudeEnd(2) As ComArc
		Dim pointsLongitudeLatitude(2, 2) As EspritGeometryBase.IComPoint

		Try
			' Samples the surface at the three ThirdPosts positions in U and in V; each U row
			' yields an arc through its three V points, and the grid is reused later for the other
			' direction.
			For indexLongitudinal As Integer = 0 To 2
				For indexLatitudinal As Integer = 0 To 2
					pointsLongitudeLatitude(indexLongitudinal, indexLatitudinal) = faceSurface.PointAlong(longitudinalPositions(indexLongitudinal), latitudinalPositions(indexLatitudinal))
				Next
				arcsLongitudeStart(indexLongitudinal) = ComGeometryUtilities.Arc3(pointsLongitudeLatitude(indexLongitudinal, 0), pointsLongitudeLatitude(indexLongitudinal, 1), pointsLongitudeLatitude(indexLongitudinal, 2))
			Next
			' Arcs with parallel normals lie in parallel planes, as latitude circles around one
			' axis do, so this set is taken as the latitude arcs.
			If AreAllParallel(arcsLongitudeStart) Then
				latitudeExtremitiesParallel = True
				arcsLatitude = arcsLongitudeStart
			ElseIf createArcsBothDirections Then
				returnLongitudinalArcs = arcsLongitudeStart
			End If
			' The column arcs are built when the rows failed or when both directions were
			' requested; the rows win when both sets qualify.
			If createArcsBothDirections OrElse arcsLatitude Is Nothing Then
				For indexLatitudinal As Integer = 0 To 2
					arcsLongitudeEnd(indexLatitudinal) = ComGeometryUtilities.Arc3(pointsLongitudeLatitude(0, indexLatitudinal), pointsLongitudeLatitude(1, indexLatitudinal), pointsLongitudeLatitude(2, indexLatitudinal))
				Next
				' When the latitude arcs were already found, the column arcs become the returned
				' longitudinal arcs.
				If arcsLatitude Is Nothing AndAlso AreAllParallel(arcsLongitudeEnd) Then
					longitudeExtremitiesParallel = True
					arcsLatitude = arcsLongitudeEnd
				ElseIf createArcsBothDirections Then
					returnLongitudinalArcs = arcsLongitudeEnd
				End If
			End If

			'Recall that longitude lines are perpendicular to the center axis vector
			If arcsLatitude IsNot Nothing Then

				'Calculate the Center Axis from the three center arcs
				Dim vectorCenterAxis As EspritGeometryBase.IComVector = Nothing
				' The axis must come from the arcs themselves, and when a reference matrix is
				' given it must also be parallel to its W axis.
				If Not TryGetAxis(arcsLatitude, vectorCenterAxis) Then Return False
				If referenceMatrix IsNot Nothing AndAlso Not vectorCenterAxis.AreParallel(referenceMatrix.W) Then Return False

				If createArcsAtLatitudeExtremes Then

					'Now reset the arcs to define the outside perimeters
					If latitudeExtremitiesParallel Then
						' Only the first and third arcs are rebuilt, at the lower and upper
						' parameter limits (index 0 to limit 0, index 2 to limit 1), and the
						' middle arc stays at its sample position; the array is the same one held
						' in arcsLongitudeStart, so it changes in place.
						For indexLongitudinal As Integer = 0 To 2 Step 2
							Dim longitudeStartArcIndex As Integer = indexLongitudinal \ 2
							For indexLatitudinal As Integer = 0 To 2
								pointsLongitudeLatitude(indexLongitudinal, indexLatitudinal) = faceSurface.PointAlong(longitudinalExtremities(longitudeStartArcIndex), latitudinalPositions(indexLatitudinal))
							Next
							arcsLatitude(indexLongitudinal) = ComGeometryUtilities.Arc3(pointsLongitudeLatitude(indexLongitudinal, 0), pointsLongitudeLatitude(indexLongitudinal, 1), pointsLongitudeLatitude(indexLongitudinal, 2))
						Next
					ElseIf longitudeExtremitiesParallel Then
						For indexLatitudinal As Integer = 0 To 2 Step 2
							Dim latitudeEndArcIndex As Integer = indexLatitudinal \ 2
							For indexLongitudinal As Integer = 0 To 2
								pointsLongitudeLatitude(indexLongitudinal, indexLatitudinal) = faceSurface.PointAlong(longitudinalPositions(indexLongitudinal), latitudinalExtremities(latitudeEndArcIndex))
							Next
							arcsLatitude(indexLatitudinal) = ComGeometryUtilities.Arc3(pointsLongitudeLatitude(0, indexLatitudinal), pointsLongitudeLatitude(1, indexLatitudinal), pointsLongitudeLatitude(2, indexLatitudinal))
						Next
					End If
				End If

				' Runs only when longitudinal arcs exist, and rebuilds their first and third
				' entries at the limits of the parameter used for the latitude arcs; the grid
				' entries it writes are scratch at this point.
				If createArcsAtLongitudeExtremes AndAlso returnLongitudinalArcs IsNot Nothing Then
					If longitudeExtremitiesParallel Then
						For indexLatitudinal As Integer = 0 To 2 Step 2
							Dim latitudeEndArcIndex As Integer = indexLatitudinal \ 2
							For indexLongitudinal As Integer = 0 To 2
								pointsLongitudeLatitude(indexLatitudinal, indexLongitudinal) = faceSurface.PointAlong(longitudinalExtremities(latitudeEndArcIndex), latitudinalPositions(indexLongitudinal))
							Next
							returnLongitudinalArcs(indexLatitudinal) = ComGeometryUtilities.Arc3(pointsLongitudeLatitude(indexLatitudinal, 0), pointsLongitudeLatitude(indexLatitudinal, 1), pointsLongitudeLatitude(indexLatitudinal, 2))
						Next
					ElseIf latitudeExtremitiesParallel Then
						For indexLongitudinal As Integer = 0 To 2 Step 2
							Dim longitudeStartArcIndex As Integer = indexLongitudinal \ 2
							For indexLatitudinal As Integer = 0 To 2
								pointsLongitudeLatitude(indexLatitudinal, indexLongitudinal) = faceSurface.PointAlong(longitudinalPositions(indexLatitudinal), latitudinalExtremities(longitudeStartArcIndex))
							Next
							returnLongitudinalArcs(indexLongitudinal) = ComGeometryUtilities.Arc3(pointsLongitudeLatitude(0, indexLongitudinal), pointsLongitudeLatitude(1, indexLongitudinal), pointsLongitudeLatitude(2, indexLongitudinal))
						Next
					End If
				End If
				' RevolvedFaceData performs the final build from the latitude arcs and sets
				' returnRevolvedFaceData.
				Return arcsLatitude.Any() AndAlso RevolvedFaceData.TryGetRevolvedFaceData(solidFace, arcsLatitude, referenceMatrix, returnRevolvedFaceData)
			Else
				' When neither set of arcs is parallel, the face is logged as inconsistent and the
				' function returns the default False.
				My.Application.Log.WriteEntry("Dimensions are not consistent with a " & GetSurfaceTypeName(solidFace) & " surface; face " & solidFace.Identity)
			End If
		Catch ex As System.Exception
			' Any exception, such as a failed surface evaluation, is logged with the face identity
			' and the call returns False instead of throwing.
			My.Application.Log.WriteException(ex, TraceEventType.Error, "Unable to determine " & GetSurfaceTypeName(solidFace) & " dimensions for face " & solidFace.Identity)
		End Try
		faceSurface = Nothing
	End Function

End Class
