Option Strict On

Imports System.Collections.Generic
Imports System.Linq
Imports ComGeometry = EspritGeometry
Imports ComGeometryBase = EspritGeometryBase
Imports ComTypes = Esprit
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.PlaneUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.ToolPathUtilities

Partial Public Class PlungeMillUtilities

    ''' <summary>
    ''' Turns the pattern toolpath into plunge locations. Each feed item is projected onto a plane
    ''' set topZLimit along W from the feature plane, then stepped along at no more than
    ''' maximumStepAlong. A line along W from each step finds the matching point on the original
    ''' item. When featurePlane is passed as Nothing, it is filled in and the chosen plane is handed
    ''' back.
    ''' </summary>
    Public Shared Function GetPlungeLocations(
                patternOperation As ComTypes.PartOperation,
                maximumStepAlong As Double,
                topZLimit As Double,
                Optional ByRef featurePlane As ComTypes.Plane = Nothing
            ) As Generic.Queue(Of PlungeLocation)

        ' take patternOperation (typically a pattern) and converts them to top points of plunge locations
        '   one top point per step along location
        '   maximumStepAlong used to split apart long locations 
        ' returns a queue of plungeLocations for each step along the pattern

        ' set up the plane if not already set up.
        If featurePlane Is Nothing Then
            ' Falls back to the document's active plane when the pattern has no feature or its
            ' feature gives no plane.
            If patternOperation.Feature IsNot Nothing Then
                featurePlane = FeatureUtilities.GetFeaturePlane(patternOperation.Feature)
            End If
            If featurePlane Is Nothing Then
                featurePlane = patternOperation.Document.ActivePlane
            End If
        End If

        Dim featureMatrix As ComGeometry.ComMatrix = PlaneUtilities.GetPlaneMatrix(featurePlane)

        With featurePlane
            ' Only the origin moves, by topZLimit along the plane's W axis. The axes stay those of
            ' the feature plane.
            featureMatrix.P.SetXyz(.X + topZLimit * .Wx, .Y + topZLimit * .Wy,
                .Z + topZLimit * .Wz)
        End With

        'create a ComGeoBoundeds array collection to maintain a reference between milling and plunging step arcs
        Dim localGeoBoundsList As New List(Of KeyValuePair(Of Double, Generic.Queue(Of ComGeometryBase.ComGeoBounded())))
        Dim milHorizontalLength As Double '- mil distance for each pattern

        Dim plungingStepKeyValue As New Generic.Queue(Of ComGeometryBase.ComGeoBounded())

        ' toolpath arrays of 2
        Dim toolPathPoints(1) As ComGeometryBase.IComPoint

        Dim patternToolPath As ComTypes.ToolPathItem() = GetItemCopyArray(patternOperation.ToolPath)

        For Each item As ComTypes.ToolPathItem In patternToolPath
            If Not IsRapidType(item.Type) Then
                Dim itemData As ComGeometryBase.ComGeoBounded = TryCast(item.data, ComGeometryBase.ComGeoBounded)

                If itemData IsNot Nothing Then
                    ' project the pattern operation item to the featureMatrix work plane
                    Dim patternToolPathItem As ComGeometryBase.ComGeoBounded = Nothing

                    ' Zero-length projections, such as moves purely along W, are dropped.
                    If GeometryManipulation.TryProjectW(itemData, featureMatrix, patternToolPathItem) AndAlso
                                patternToolPathItem.Length <> 0 Then

                        ' get each start and end point
                        toolPathPoints(1) = patternToolPathItem.SnapPoint(CType(1, ComGeometryBase.geoSnapType))

                        ' Rapids are skipped, so a break in the pattern shows up as a feed item
                        ' that does not start where the previous one ended. Such a break closes
                        ' the current group and starts a new one. Each entry stores the projected
                        ' item first, then the original.
                        If toolPathPoints(0) IsNot Nothing AndAlso Not toolPathPoints(1).IsSame(toolPathPoints(0)) Then
                            ' store the last pattern operation item details
                            localGeoBoundsList.Add(
                                New KeyValuePair(Of Double, Generic.Queue(Of ComGeometryBase.ComGeoBounded()))(
                                    milHorizontalLength,
                                    plungingStepKeyValue
                                    )
                            )

                            ' initialize a new plunge step, mil distance collections
                            plungingStepKeyValue = New Generic.Queue(Of ComGeometryBase.ComGeoBounded())()
                            milHorizontalLength = 0
                        End If

                        toolPathPoints(0) = patternToolPathItem.SnapPoint(CType(2, ComGeometryBase.geoSnapType))

                        ' store the projected pattern operation item and added mil distance details
                        plungingStepKeyValue.Enqueue(New ComGeometryBase.ComGeoBounded() {patternToolPathItem, itemData})

                        milHorizontalLength += patternToolPathItem.Length
                    End If
                End If
            End If
        Next

        ' store the last pattern operation item and added mil distance details
        If plungingStepKeyValue.Any Then
            ' Stores the final group, which the loop never closes.
            localGeoBoundsList.Add(New KeyValuePair(Of Double, Generic.Queue(Of ComGeometryBase.ComGeoBounded()))(milHorizontalLength, plungingStepKeyValue))
        End If

        Dim plungeLineMaximumLength As Double = maximumStepAlong
        Dim plungeLocationsReturn As New Generic.Queue(Of PlungeLocation)
        Dim plungeLine As ComGeometry.ComLine =
                    GetComLine(featureMatrix.P, featureMatrix.W)

        ' Example: a group 25 long with maximumStepAlong 10 gets ceiling(2.5) = 3 steps of about
        ' 8.333.
        For Each geoBoundsPair As KeyValuePair(Of Double, Generic.Queue(Of ComGeometryBase.ComGeoBounded())) In localGeoBoundsList
            plungingStepKeyValue = geoBoundsPair.Value
            milHorizontalLength = geoBoundsPair.Key

            ' create a list of plunge locations
            Dim endPlungeLine As Integer = CInt(Math.Ceiling(milHorizontalLength / maximumStepAlong))

            ' get the working plunge step length seed
            Dim milDistanceIncrement As Double = milHorizontalLength / endPlungeLine

            ' intialize local plunge and mill step variables
            Dim arcDistance As Double = 0
            Dim patternCircles As ComGeometryBase.ComGeoBounded() = Nothing
            ' This is reset for each group, so the first valid location of each group is flagged
            ' as an entry.
            Dim currentPlungeLocation As PlungeLocation = Nothing

            Do While plungingStepKeyValue.Any
                patternCircles = plungingStepKeyValue.Dequeue()

                ' arcDistance carries over between items of a group, so the spacing runs
                ' continuously across item joints.
                Do While arcDistance < patternCircles(0).Length
                    ' get the next key point (start or end)
                    ' and workplane point2 as the nearest intersection on a line (point along and tool vector)
                    Dim planeWorkPlaneStartPoint As ComGeometryBase.IComPoint
                    Dim planeWorkPlaneEndPoint As ComGeometryBase.IComPoint

                    ' Past the item start, the W line through the stepped point is intersected
                    ' with the original item and the first intersection is used. No intersection
                    ' means no location at that step.
                    If arcDistance > 0 Then
                        planeWorkPlaneStartPoint = patternCircles(0).PointAlong(arcDistance)

                        plungeLine.Point = CType(planeWorkPlaneStartPoint, ComGeometry.ComPoint)

                        Dim plungeLineIntersects As ComGeometry.ComPoint() = Nothing

                        planeWorkPlaneEndPoint = If(TryGetIntersections(CType(patternCircles(1), ComGeometryBase.ComGeoBase), CType(plungeLine, ComGeometryBase.ComGeoBase), plungeLineIntersects),
                            CType(plungeLineIntersects(0), ComGeometryBase.IComPoint), Nothing)
                    Else
                        planeWorkPlaneStartPoint = patternCircles(0).SnapPoint(CType(1, ComGeometryBase.geoSnapType))

                        planeWorkPlaneEndPoint = patternCircles(1).SnapPoint(CType(1, ComGeometryBase.geoSnapType))
                    End If

                    If planeWorkPlaneEndPoint IsNot Nothing Then
                        Dim plungeLocalZValues As Double() = New Double() _
                            {
                               PlaneUtilities.LocalZ(planeWorkPlaneStartPoint, featurePlane),
                               PlaneUtilities.LocalZ(planeWorkPlaneEndPoint, featurePlane)
                            }
                        ' A location is kept only when the projected top point is above the
                        ' original point in local Z.
                        Dim plungeIsValid As Boolean = plungeLocalZValues(0) > plungeLocalZValues(1)

                        If plungeIsValid Then
                            currentPlungeLocation = New PlungeLocation(planeWorkPlaneStartPoint, planeWorkPlaneEndPoint,
                                                                    plungeLocalZValues(1), currentPlungeLocation Is Nothing)

                            ' add the new plunge location
                            plungeLocationsReturn.Enqueue(currentPlungeLocation)
                        End If
                    End If
                    arcDistance += milDistanceIncrement
                Loop

                arcDistance -= patternCircles(0).Length
            Loop

            ' patternCircles holds the group's last item here. Its end point is added unless the
            ' last stepped location already lies within system tolerance of it.
            Dim milEndPoint As ComGeometryBase.IComPoint = patternCircles(0).SnapPoint(CType(2, ComGeometryBase.geoSnapType))
            Dim thisRetract As Double?

            If currentPlungeLocation IsNot Nothing Then
                thisRetract = CDbl(Distance2Points(milEndPoint, currentPlungeLocation.TopPoint))
            End If


            ' add the endpoint plunge location
            If currentPlungeLocation Is Nothing OrElse
                CDbl(thisRetract) > SystemToleranceProvider.DefaultSystemTolerance.Value Then

                Dim planeWorkPlaneEndPoint As ComGeometryBase.IComPoint = patternCircles(1).SnapPoint(CType(2, ComGeometryBase.geoSnapType))

                Dim plungeLocalZValues As Double() = New Double() _
                {
                    PlaneUtilities.LocalZ(milEndPoint, featurePlane),
                    PlaneUtilities.LocalZ(planeWorkPlaneEndPoint, featurePlane)
                }
                Dim plungeIsValid As Boolean = plungeLocalZValues(0) > plungeLocalZValues(1)

                ' add the new plunge location
                If plungeIsValid Then
                    If thisRetract IsNot Nothing AndAlso
                                CDbl(thisRetract) < plungeLineMaximumLength Then

                        plungeLineMaximumLength = CDbl(thisRetract)
                    End If

                    currentPlungeLocation = New PlungeLocation(milEndPoint, planeWorkPlaneEndPoint, plungeLocalZValues(1),
                        currentPlungeLocation Is Nothing)
                    plungeLocationsReturn.Enqueue(currentPlungeLocation)
                End If
            End If
        Next

        Return plungeLocationsReturn
    End Function

#Region "Shared Methods"

    ''' <summary>
    ''' Reorders each run so cutting starts at its deepest location and works toward shallower ones.
    ''' The input queue is drained. returnEntryHoles receives one entry per run, the deepest
    ''' location, which is also flagged IsEntry. Locations passed over on the way down are flagged
    ''' as not entries.
    ''' </summary>
    Private Shared Function SortUphillOnly(plungeLocations As Queue(Of PlungeLocation), ByRef returnEntryHoles As Queue(Of PlungeLocation)) As Queue(Of PlungeLocation)
        Dim climbStepsStack As New List(Of PlungeLocation)

        Dim nextPlunge As PlungeLocation = Nothing
        returnEntryHoles = New Queue(Of PlungeLocation)

        ' go throught the list of plunge locations and merge any cuts where the depth at the next step is
        '   the same as or greater than the depth of the current step
        Dim nextPlungeLocations As New Queue(Of PlungeLocation)

        Do While plungeLocations.Any
            Dim plungeLocation As PlungeLocation = plungeLocations.Dequeue()

            Do While plungeLocations.Any
                nextPlunge = plungeLocations.Peek()
                ' The climb stops at an existing entry or when the next location is shallower.
                ' Equal depth keeps climbing.
                If nextPlunge.IsEntry OrElse nextPlunge.TotalDepth < plungeLocation.TotalDepth Then
                    Exit Do
                End If
                climbStepsStack.Add(plungeLocation)
                plungeLocation.IsEntry = False
                plungeLocation = plungeLocations.Dequeue()
            Loop

            plungeLocation.IsEntry = True
            returnEntryHoles.Enqueue(plungeLocation)
            nextPlungeLocations.Enqueue(plungeLocation)

            If climbStepsStack.Any Then
                '   reverse the pass direction
                climbStepsStack.Reverse()
                climbStepsStack.ForEach(Sub(item) nextPlungeLocations.Enqueue(item))
                climbStepsStack.Clear()
                ' The entry is queued again so the descending run starts from it. PlungeMill skips
                ' the repeated entry.
                If plungeLocations.Any Then nextPlungeLocations.Enqueue(plungeLocation)
            End If

            Do While plungeLocations.Any
                nextPlunge = plungeLocations.Peek()
                ' The descending run continues through equal or shallower depths. It stops at an
                ' entry or a deeper location, from which the outer loop starts a new climb.
                If nextPlunge.IsEntry OrElse nextPlunge.TotalDepth > plungeLocation.TotalDepth Then
                    Exit Do
                End If
                plungeLocation = plungeLocations.Dequeue()
                nextPlungeLocations.Enqueue(plungeLocation)
            Loop
        Loop

        Return nextPlungeLocations
    End Function

#End Region

End Class
