' Shared geometry helpers behind the solid face property data: building an axis plane from a
' segment, summarizing arc radii, choosing the per-surface data object for a face, and probing a
' revolved face for its latitude arcs and centre axis. GetRevolvedFaceData samples a
' three-by-three grid of surface points and fits arcs through them. It then asks TryGetAxis for
' the axis direction from the latitude arcs and passes that direction to GetAxisSegment to get a
' bounded, directed axis segment. GetSurfaceTypeName supplies the surface name used in its log
' messages.
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.EspritAnnex

Namespace CallaNia.EspritAddIns.SolidProperties

    Public Class SolidDataUtilitiesLocal

        ''' <summary>
        ''' Retrieves the axis plane defined by the specified Esprit axis Segment.
        ''' </summary>
        Public Shared Function GetAxisPlane(document As Esprit.Document, axisSegment As EspritGeometryBase.IComSegment, planeName As String, Optional withView As Boolean = False) As Esprit.Plane
            Dim normal As EspritGeometry.ComVector = ComGeometryUtilities.GetComVector(axisSegment, True)
            normal.Reverse()
            ' The normal runs opposite to the segment's direction. Y is used as the reference axis
            ' unless it is parallel to that normal, in which case X is used, so the cross product
            ' below is taken between non-parallel vectors.
            Dim XYVector As EspritGeometry.ComVector = ComGeometryUtilities.ComYVector
            If ComGeometryUtilities.AreParallel(XYVector, normal) Then
                XYVector = ComGeometryUtilities.ComXVector
            End If
            ' Orientation is perpendicular to the normal and the reference axis, and secondary is
            ' perpendicular to orientation and the normal. This gives three mutually perpendicular
            ' directions for the plane, whose origin is the segment's start point.
            Dim orientation As EspritGeometryBase.IComVector = ComGeometryUtilities.CrossProduct(normal, XYVector, True)
            Dim secondary As EspritGeometryBase.IComVector = ComGeometryUtilities.CrossProduct(orientation, normal, True)
            Dim returnPlane As Esprit.Plane = PlaneUtilities.GetPlane(planeName, False)
            PlaneUtilities.SetOriginAndVectors(returnPlane, axisSegment.StartPoint, secondary, orientation, normal)
            ' withView can only set IsView to True; when it is False the flag is left as GetPlane
            ' returned it.
            If withView Then returnPlane.IsView = True
            Return returnPlane
        End Function

        ''' <summary>
        ''' Retrieves the average radius of a collection of arc geometry.
        ''' </summary>
        Public Shared Function GetRadiusAverage(comArcs As IEnumerable(Of EspritGeometry.ComArc)) As Double?
            ' Null arcs are skipped, and with no arcs left the result is Nothing rather than zero.
            ' For radii 2 and 4 the result is 3.
            Dim validArcs As IEnumerable(Of EspritGeometry.ComArc) = comArcs.Where(Function(item) item IsNot Nothing)
            If validArcs.Any() Then
                Return validArcs.Select(Function(item) item.Radius).Average()
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Retrieves a collection of arc radii, sorted in ascending order.
        ''' </summary>
        Public Shared Function GetRadiiSorted(comArcs As IEnumerable(Of EspritGeometry.ComArc)) As IEnumerable(Of Double)
            ' Returns a deferred query, so radii are read when the caller enumerates it. An empty
            ' or all-null input gives Nothing, not an empty sequence, so callers must test for it.
            Dim validArcs As IEnumerable(Of EspritGeometry.ComArc) = comArcs.Where(Function(item) item IsNot Nothing)
            If validArcs.Any() Then
                Return validArcs.Select(Function(item) item.Radius).OrderBy(Function(value) value)
            Else
                Return Nothing
            End If
        End Function

        Public Shared Function GetRevolvedFaceData(solidFace As EspritSolids.SolidFace, solidFaceDataParent As SolidFaceData, ByRef returnCenterAxis As ComVectorDataHoleAxis, ByRef returnLatitudeArcs() As EspritGeometry.ComArc, ByRef returnLongitudinalArcs() As EspritGeometry.ComArc) As Boolean
            ' Asks for arcs in both directions, so returnLongitudinalArcs can be filled, but keeps
            ' the sampled arcs instead of moving the outer ones to the face limits.
            Return GetRevolvedFaceData(solidFace, solidFaceDataParent, returnCenterAxis, returnLatitudeArcs, False, True, returnLongitudinalArcs, False)
        End Function

        Public Shared Function GetRevolvedFaceData(solidFace As EspritSolids.SolidFace, solidFaceDataParent As SolidFaceData, ByRef returnCenterAxis As ComVectorDataHoleAxis, ByRef returnLatitudeArcs() As EspritGeometry.ComArc, Optional createArcsAtLatitudeExtremes As Boolean = False, Optional createArcsBothDirections As Boolean = False, Optional ByRef returnLongitudinalArcs() As EspritGeometry.ComArc = Nothing, Optional createArcsAtLongitudeExtremes As Boolean = False) As Boolean
            ' returnFalse records that the latitude arcs came from the U-direction arcs, and
            ' returnFalseAlternative that they came from the V-direction arcs. The later steps use
            ' these flags to know which parameter to move to its limits.
            Dim returnFalse As Boolean = False
            Dim returnFalseAlternative As Boolean = False
            Dim returnTrueOrNeither As Boolean = False
            ' Both output arrays are cleared first. returnCenterAxis is assigned only when an axis
            ' is found; otherwise it keeps the caller's value.
            returnLatitudeArcs = Nothing
            returnLongitudinalArcs = Nothing
            Dim solidSurface As EspritSolids.SolidSurface = solidFace.SolidSurface
            Dim faceLimits As FaceLimitsDisplay = solidFaceDataParent.FaceLimits
            ' count is the highest index, so the loops run 0 to 2 and take three samples. The
            ' Tripod arrays need at least three parameters and the Extremities arrays at least
            ' two.
            Const count As Integer = 2
            Dim points As Double() = faceLimits.U.Extremities
            Dim uTripod As Double() = faceLimits.U.Tripod
            Dim vPoints As Double() = faceLimits.V.Extremities
            Dim vTripod As Double() = faceLimits.V.Tripod
            Dim comArcsU(2) As EspritGeometry.ComArc
            Dim comArcsV(2) As EspritGeometry.ComArc
            Dim comPoints(2, 2) As EspritGeometryBase.IComPoint
            Try
                ' capture three points from each limit, compute and capture the arcs defined by those points
                For u As Integer = 0 To count
                    ' comPoints(u, v) is the point at the u-th U and v-th V tripod parameter.
                    ' comArcsU(u) passes through the three points at one fixed U value.
                    For v As Integer = 0 To count
                        comPoints(u, v) = solidSurface.PointAlong(uTripod(u), vTripod(v))
                    Next
                    comArcsU(u) = ComGeometryUtilities.Arc3(comPoints(u, 0), comPoints(u, 1), comPoints(u, 2))
                Next
                ' if all U arcs are the same, then assume this is a latitude surface
                If ComGeometryUtilities.AreAllCoincident(comArcsU, Nothing) Then
                    ' The returned array is comArcsU itself, so later writes into
                    ' returnLatitudeArcs also change comArcsU.
                    returnFalse = True
                    returnLatitudeArcs = comArcsU
                ElseIf createArcsBothDirections Then
                    returnLongitudinalArcs = comArcsU
                End If
                ' V arcs are needed only when both directions were requested or U gave no latitude
                ' arcs. When U already supplied the latitude arcs, comArcsV can only become the
                ' longitudinal arcs.
                If createArcsBothDirections OrElse returnLatitudeArcs Is Nothing Then
                    ' process the V values if we can
                    For v As Integer = 0 To count
                        comArcsV(v) = ComGeometryUtilities.Arc3(comPoints(0, v), comPoints(1, v), comPoints(2, v))
                    Next
                    ' if all V arcs are the same, then assume this is a latitude surface
                    If returnLatitudeArcs Is Nothing AndAlso ComGeometryUtilities.AreAllCoincident(comArcsV, Nothing) Then
                        returnFalseAlternative = True
                        returnLatitudeArcs = comArcsV
                    ElseIf createArcsBothDirections Then
                        returnLongitudinalArcs = comArcsV
                    End If
                End If
                ' if returnLatitudeArcs IsNot Nothing things went well so
                ' try to compute the axis given the returned latitude arcs
                If returnLatitudeArcs IsNot Nothing Then
                    Dim computedAxis As EspritGeometryBase.IComVector = Nothing
                    ' The axis is computed from the sampled arcs before any are replaced at the
                    ' limits below. Its origin is the centre of the middle arc, index 1.
                    If TryGetAxis(returnLatitudeArcs, computedAxis) Then
                        Dim axisArc As EspritGeometry.ComArc = returnLatitudeArcs(1)
                        Dim axisSegment As EspritGeometry.ComSegment = GetAxisSegment(ComGeometryUtilities.GetComMatrix(axisArc.CenterPoint, computedAxis, axisArc.U), solidFace)
                        returnCenterAxis = New ComVectorDataHoleAxis(axisSegment)
                        axisArc = Nothing
                    End If
                    If createArcsAtLatitudeExtremes Then
                        If returnFalse Then
                            ' Only indices 0 and 2 are replaced: index 0 uses the first extremity
                            ' (0 \ 2 = 0) and index 2 the second (2 \ 2 = 1), while the middle arc
                            ' stays at its tripod parameter. Each arc is built from points
                            ' computed in the same pass, so earlier overwrites of comPoints do not
                            ' matter.
                            For index As Integer = 0 To count Step 2
                                Dim pointIndex As Integer = index \ 2
                                For offset As Integer = 0 To count
                                    comPoints(index, offset) = solidSurface.PointAlong(points(pointIndex), vTripod(offset))
                                Next
                                returnLatitudeArcs(index) = ComGeometryUtilities.Arc3(comPoints(index, 0), comPoints(index, 1), comPoints(index, 2))
                            Next
                        ElseIf returnFalseAlternative Then
                            ' This mirrors the case above for V latitude arcs: V moves to its
                            ' extremities while U runs through its tripod values, filling grid
                            ' columns instead of rows.
                            For index As Integer = 0 To count Step 2
                                Dim pointIndex As Integer = index \ 2
                                For offset As Integer = 0 To count
                                    comPoints(offset, index) = solidSurface.PointAlong(uTripod(offset), vPoints(pointIndex))
                                Next
                                returnLatitudeArcs(index) = ComGeometryUtilities.Arc3(comPoints(0, index), comPoints(1, index), comPoints(2, index))
                            Next
                        End If
                    End If
                    If createArcsAtLongitudeExtremes AndAlso returnLongitudinalArcs IsNot Nothing Then
                        ' Longitudinal arcs run the other way from the latitude arcs. So the
                        ' V-latitude case rebuilds U-direction arcs here, and the U-latitude case
                        ' rebuilds V-direction arcs.
                        If returnFalseAlternative Then
                            For index As Integer = 0 To count Step 2
                                Dim pointIndex As Integer = index \ 2
                                For offset As Integer = 0 To count
                                    comPoints(index, offset) = solidSurface.PointAlong(points(pointIndex), vTripod(offset))
                                Next
                                returnLongitudinalArcs(index) = ComGeometryUtilities.Arc3(comPoints(index, 0), comPoints(index, 1), comPoints(index, 2))
                            Next
                        ElseIf returnFalse Then
                            For index As Integer = 0 To count Step 2
                                Dim pointIndex As Integer = index \ 2
                                For offset As Integer = 0 To count
                                    comPoints(offset, index) = solidSurface.PointAlong(uTripod(offset), vPoints(pointIndex))
                                Next
                                returnLongitudinalArcs(index) = ComGeometryUtilities.Arc3(comPoints(0, index), comPoints(1, index), comPoints(2, index))
                            Next
                        End If
                    End If
                    ' returnLatitudeArcs has three slots here, so Any is True whenever latitude
                    ' arcs exist, even if TryGetAxis found no axis.
                    returnTrueOrNeither = returnLatitudeArcs.Any
                Else
                    My.Application.Log.WriteEntry("Dimensions are not consistent with a " & GetSurfaceTypeName(solidFace) & " surface; face " & solidFace.Identity)
                End If
            Catch ex As Exception
                My.Application.Log.WriteException(ex, TraceEventType.Error, "Unable to determine " & GetSurfaceTypeName(solidFace) & " dimensions for face " & solidFace.Identity)
            End Try
            solidSurface = Nothing
            Return returnTrueOrNeither
        End Function

        ''' <summary>
        ''' Retrieves an axis Segment from the cylinder, plane, or cone face directed along the
        ''' general axis from positive to negative extremities.
        ''' </summary>
        Public Shared Function GetAxisSegment(axisMatrix As EspritGeometryBase.IComMatrix, solidFace As EspritSolids.SolidFace) As EspritGeometry.ComSegment
            Dim returnSegment As EspritGeometry.ComSegment = Nothing
            ' The face's bounding box is taken in the axis frame, so its Z values are local
            ' coordinates along W measured from P.
            Dim bounds As EspritGeometryBase.IComPoint() = SolidEntityUtilities.GetBoundingBox(AddressOf solidFace.Box, axisMatrix)
            With axisMatrix
                ' Each end is P moved along W to the box's top or bottom Z, but only when that Z
                ' lies on the matching side of P; otherwise that end stays at P. For Z from -5 to
                ' 12 the segment runs from 12 to -5; for Z from 3 to 12 it runs from 12 to P.
                returnSegment = ComGeometryUtilities.GetComSegment(If(bounds(1).Z > 0, ComGeometryUtilities.GetComPoint(.P, axisMatrix.W, bounds(1).Z), .P), If(bounds(0).Z < 0, ComGeometryUtilities.GetComPoint(.P, axisMatrix.W, bounds(0).Z), .P))
            End With
            ' The origin is moved only after the segment is built. This changes the matrix object
            ' the caller passed in.
            axisMatrix.P = SolidUtilities.GetSolid(solidFace.SolidBody).GravityPoint
            Dim zValues As Double() = {ComGeometryUtilities.LocalZ(returnSegment.StartPoint, axisMatrix), ComGeometryUtilities.LocalZ(returnSegment.EndPoint, axisMatrix)}
            ' After this the segment runs from higher to lower local Z.
            If zValues(0) < zValues(1) Then returnSegment.Reverse()
            ManipulationUtilities.ManipulateByMatrix(returnSegment, BoundingBoxData.ReferenceMatrix.Inverse(), False)
            Return returnSegment
        End Function

        Public Shared Function GetSurfaceTypeData(solidFace As EspritSolids.SolidFace, solidFaceDataParent As SolidFaceData) As IExpandableProperty
            ' Returns the data object for the face's surface type. NURBS and offset surfaces get
            ' data objects built without the face, and unknown or unlisted types give Nothing, so
            ' callers must test the result.
            Select Case solidFace.SolidSurface.SurfaceType
                Case EspritSolids.SolidSurfaceType.geoSurfaceBlend
                    Return New SurfaceBlendData(solidFace, solidFaceDataParent)
                Case EspritSolids.SolidSurfaceType.geoSurfaceCone
                    Return New SurfaceConeData(solidFace, solidFaceDataParent)
                Case EspritSolids.SolidSurfaceType.geoSurfaceCylinder
                    Return New SurfaceCylinderData(solidFace, solidFaceDataParent)
                Case EspritSolids.SolidSurfaceType.geoSurfacePlane
                    Return New SurfacePlaneData(solidFace, solidFaceDataParent)
                Case EspritSolids.SolidSurfaceType.geoSurfaceSphere
                    Return New SurfaceSphereData(solidFace, solidFaceDataParent)
                Case EspritSolids.SolidSurfaceType.geoSurfaceSpun
                    Return New SurfaceSpunData(solidFace, solidFaceDataParent)
                Case EspritSolids.SolidSurfaceType.geoSurfaceTorus
                    Return New SurfaceTorusData(solidFace, solidFaceDataParent)
                Case EspritSolids.SolidSurfaceType.geoSurfaceNurbs
                    Return New SurfaceNurbData()
                Case EspritSolids.SolidSurfaceType.geoSurfaceOffset
                    Return New SurfaceOffsetData()
                Case EspritSolids.SolidSurfaceType.geoSurfaceSwept
                    Return New SurfaceSweptData(solidFace, solidFaceDataParent)
                Case EspritSolids.SolidSurfaceType.geoSurfaceUnknown
                    Return Nothing
                Case Else
                    Return Nothing
            End Select
        End Function

        Public Shared Function GetSurfaceTypeName(solidFace As EspritSolids.SolidFace) As String
            ' Strips the enumeration prefix, so geoSurfaceCylinder becomes Cylinder; passing
            ' Nothing to Replace removes each occurrence.
            Return solidFace.SolidSurface.SurfaceType.ToString.Replace("geoSurface", Nothing)
        End Function

        ''' <summary>
        ''' Attempts to retrieve a normalized axis vector from the specified orientation arcs.
        ''' </summary>
        Private Shared Function TryGetAxis(axisArcs() As EspritGeometryBase.IComArc, ByRef returnAxisVector As EspritGeometryBase.IComVector) As Boolean
            Dim returnTrueOrNeither As Boolean = False
            ' Two axis estimates cross the U of one outer arc with the V of the other. Only arcs 0
            ' and 2 are used, so the array needs at least three entries and the middle arc does
            ' not affect the result.
            Dim axisVectors() As EspritGeometryBase.IComVector = {ComGeometryUtilities.CrossProduct(axisArcs(0).U, axisArcs(2).V, True), ComGeometryUtilities.CrossProduct(axisArcs(2).U, axisArcs(0).V, True)}
            ' Identical estimates are used as they are, and estimates within the default system
            ' tolerance are replaced by their bisector. Parallel estimates, which may point
            ' opposite ways, keep the first. Anything else gives no axis and False.
            If axisVectors(0).IsSame(axisVectors(1)) Then
                returnAxisVector = axisVectors(0)
            ElseIf axisVectors(0).IsSameTolerance(axisVectors(1), SystemToleranceProvider.DefaultSystemTolerance.Value) Then
                returnAxisVector = ComGeometryUtilities.GetBisector(axisVectors(0), axisVectors(1))
            ElseIf ComGeometryUtilities.AreParallel(axisVectors(0), axisVectors(1)) Then
                returnAxisVector = axisVectors(0)
            Else
                returnAxisVector = Nothing
            End If
            If returnAxisVector IsNot Nothing Then
                ' Normalized here so the caller receives a unit vector from whichever branch
                ' produced it.
                returnAxisVector.Normalize()
                returnTrueOrNeither = True
            End If
            Return returnTrueOrNeither
        End Function

    End Class

End Namespace
