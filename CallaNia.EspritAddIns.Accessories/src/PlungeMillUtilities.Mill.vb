' Classifies technologies as plunge drill or plunge mill and turns the plunge locations of a
' pattern operation into tool paths. PlungeMill takes a queue of locations from
' GetPlungeLocations; a positive retract distance or radius sends them through SortUphillOnly and
' AddPlunge into one milling path. Otherwise the locations become drill points, which PlungeDrill
' writes as technology-change and point items on a ptop feature. PlungeDrill also builds the
' optional pre-drill operation from the entry holes the sort collects, and every returned
' operation ends up non-rebuildable.
Option Strict On

Imports System.Linq
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports ComGeometry = EspritGeometry
Imports ComGeometryBase = EspritGeometryBase
Imports ComTypes = Esprit
Imports CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.ToolPathUtilities

Partial Public Class PlungeMillUtilities

    ''' <summary>
    ''' Returns True only when the type is one of technologyTypes and either the subtype already
    ''' equals PlungeMillSubType or the pattern-operation CL code is present. In the second case the
    ''' subtype is also written, so a check can change the technology, and later checks succeed on
    ''' the subtype alone. Example: a listed type with another subtype and the CL code returns True
    ''' and leaves the subtype set.
    ''' </summary>
    Private Shared Function IsPlunge(technology As EspritTechnology.ITechnology, ParamArray technologyTypes As EspritConstants.espTechnologyType()) As Boolean
        With technology
            If Not technologyTypes.Contains(CType(.TechnologyType, EspritConstants.espTechnologyType)) Then
                Return False
            End If

            If CInt(.TechnologySubType) = PlungeMillTechnology.PlungeMillSubType Then
                Return True
            End If

            If .HasClCode(PlungeMillCLCodes.CL_.PatternOperation) Then
                .TechnologySubType = PlungeMillTechnology.PlungeMillSubType
                Return True
            End If
        End With

        Return False
    End Function

    ''' <summary>
    ''' Each of these checks accepts two technology types, passed as raw values to IsPlunge, so it
    ''' may set the subtype as a side effect.
    ''' </summary>
    Public Shared Function IsPlungeDrill(technology As EspritTechnology.ITechnology) As Boolean
        Return (IsPlunge(technology, CType(317, EspritConstants.espTechnologyType), CType(173, EspritConstants.espTechnologyType)))
    End Function

    Public Shared Function IsPlungeMill(technology As EspritTechnology.ITechnology) As Boolean
        Return (IsPlunge(technology, CType(306, EspritConstants.espTechnologyType), CType(279, EspritConstants.espTechnologyType)))
    End Function

#Region "Shared Methods"

    ''' <summary>
    ''' Consumes the whole queue, which must hold at least one location because the first Dequeue
    ''' throws on an empty Queue. Each location after the first adds a technology-change item and a
    ''' point item, followed by an end point and two closing items. With
    ''' existingPlungeDrillOperationForRebuild that operation is kept and only its tool path is
    ''' replaced.
    ''' </summary>
    Public Shared Function PlungeDrill(plungeLocations As Generic.Queue(Of PlungeLocation), featurePlane As Esprit.Plane, technology As EspritTechnology.Technology, toolRadius As Double, Optional existingPlungeDrillOperationForRebuild As ComTypes.PartOperation = Nothing) As ComTypes.PartOperation

        Dim partOperations As ComTypes.PartOperations = featurePlane.Document.PartOperations
        Dim depthPointFeature As ComTypes.FeaturePtop = Nothing
        ' Every depth below is reduced by this clearance, read from the "272" parameter when the
        ' prDrillClearz CL code is present and 0 otherwise. Example: TotalDepth 10 with a
        ' clearance of 0.5 gives 9.5.
        Dim preDrillClearance As Double = If(technology.HasClCode(CLCodes.CL.prDrillClearz),
            CDbl(technology("272").Value), 0)

        ' Runs on the caller's technology before CopyParameters is called with it, so the altered
        ' parameters are in place before the copy and before an operation is created from
        ' technology.
        HideParametersNotUsedByPreDrill(technology)

        '   technology to use
        Dim technologies(1) As EspritTechnology.ITechnology
        technologies(0) = PlungeMillUtilities.GetTechnology(CType(7, EspritConstants.espTechnologyType),
                                                                        CType(46, EspritConstants.espTechnologyType))

        TechnologyParameterUtilities.CopyParameters(technology, technologies(0))

        '   create a featurePtop with new depth point for each plungeLocation
        Dim typePlungeMillToolPathItems As List(Of ComTypes.ToolPathItem) = New Generic.List(Of ComTypes.ToolPathItem)()
        ' The first location only sets the "176" value of the operation's technology and the point
        ' for a new ptop feature; the loop below handles the rest of the queue.
        Dim plungeLocation As PlungeLocation = plungeLocations.Dequeue()

        technology("176").Value = plungeLocation.TotalDepth - preDrillClearance

        If existingPlungeDrillOperationForRebuild Is Nothing Then
            depthPointFeature = FeatureUtilities.CreatePtop(plungeLocation.TopPoint)
        Else
            ' try converting the feature to ptop
            depthPointFeature = TryCast(existingPlungeDrillOperationForRebuild.Feature, ComTypes.FeaturePtop)
            ' A rebuilt operation whose feature is not a ptop gets a fresh one; the feature
            ' reaches partOperations.Add only when no existing operation is given.
            If depthPointFeature Is Nothing Then
                depthPointFeature = FeatureUtilities.CreatePtop(plungeLocation.TopPoint)
            End If
        End If

        depthPointFeature.Plane = featurePlane

        Dim toolPathItems As List(Of ComTypes.ToolPathItem) = typePlungeMillToolPathItems
        ' Count is read after the first Dequeue, so the loop runs once per remaining location.
        ' Example: five queued locations give four passes and leave the queue empty.
        Dim plungeLocationCount As Integer = plungeLocations.Count
        For plungeLocationIndex As Integer = 1 To plungeLocationCount
            plungeLocation = plungeLocations.Dequeue()

            depthPointFeature.Add(ComConversionUtilities.ConvertToVirtualPoint(plungeLocation.TopPoint))

            '   create a new technology
            TechnologyUtilities.TryClone(technologies(0), technologies(1), False)
            ' Each pass calls TryClone before setting this location's reduced depth on
            ' technologies(1); AuxCode is the 1-based pass index, so the technology items in the
            ' path get distinct numbers.
            technologies(1)("176").Value = (plungeLocation.TotalDepth - preDrillClearance)

            '   try to assign a unique entity number
            toolPathItems.Add _
                (
                New ComTypes.ToolPathItem() _
                    With
                    {
                        .Type = CType(32, EspritConstants.espToolPathItemType),
                        .AuxCode = plungeLocationIndex,
                        .data = technologies(1)
                    }
                )

            Dim pointItem As ComTypes.ToolPathItem =
                ToolPathUtilities.CreateToolPathItem(CType(31, EspritConstants.espToolPathItemType), 0,
                    CType(plungeLocation.TopPoint, ComGeometryBase.ComGeoBase))

            pointItem.ElementData(3) = toolRadius
            ' The point item carries the same reduced depth as the technology item added just
            ' before it.
            pointItem.ElementData(4) = (plungeLocation.TotalDepth - preDrillClearance)
            pointItem.ElementData(6) = 1
            pointItem.ElementData(10) = 1
            toolPathItems.Add(pointItem)
        Next

        ' set the end points
        toolPathItems.Add(ToolPathUtilities.CreateEndPointItem(plungeLocation.TopPoint, -2))
        ' The end point uses the top point of the last location dequeued, which is the first
        ' location when the queue held only one.
        toolPathItems.Add(ToolPathUtilities.CreateToolPathItem(CType(915, EspritConstants.espToolPathItemType), 0))
        toolPathItems.Add(ToolPathUtilities.CreateToolPathItem(CType(911, EspritConstants.espToolPathItemType), 0))

        Dim plungeDrillOperation As ComTypes.PartOperation

        If existingPlungeDrillOperationForRebuild Is Nothing Then
            plungeDrillOperation = _
                partOperations.Add(technology, depthPointFeature)
        Else
            plungeDrillOperation = existingPlungeDrillOperationForRebuild
        End If

        ReplaceArray(plungeDrillOperation.ToolPath, toolPathItems, 7)

        Return plungeDrillOperation
    End Function

    ''' <summary>
    ''' Returns Nothing when the pattern yields no plunge locations; otherwise a list with the
    ''' pre-drill operation, when requested, first and the main operation last.
    ''' </summary>
    Public Shared Function PlungeMill(
                    patternOperation As ComTypes.PartOperation,
                    plungeMillTechnology As PlungeMillTechnology,
                    Optional existingMainOperationForRebuild As ComTypes.PartOperation = Nothing,
                    Optional existingPreDrillOperationForRebuild As ComTypes.PartOperation = Nothing
                ) As Generic.List(Of ComTypes.PartOperation)

        Dim partOperations As ComTypes.PartOperations = patternOperation.Document.PartOperations
        Dim returnOperations As New Generic.List(Of ComTypes.PartOperation)()
        ' GetPlungeLocations fills featurePlane ByRef from the pattern's feature, or else from the
        ' document's active plane; the W, U and V vectors and PlungeDrill depend on it.
        Dim featurePlane As ComTypes.Plane = Nothing
        Dim topLimit As Double = plungeMillTechnology.TopZLimit
        Dim plungeLocations As Generic.Queue(Of PlungeLocation) =
            GetPlungeLocations(patternOperation, plungeMillTechnology.MaximumStepAlong, topLimit, featurePlane)

        If Not plungeLocations.Any Then
            Return Nothing
        End If

        ' Only SortUphillOnly fills this ByRef; both paths that pass it to PlungeDrill run the
        ' sort whenever preDrillEntryHoles is set, so it is not Nothing there.
        Dim preDrillLocations As Generic.Queue(Of PlungeLocation) = Nothing

        Dim preDrillEntryHoles As Boolean = plungeMillTechnology.PreDrillEntryHoles

        '   see if the group plunge moves for pairs of entry and cut locations require retract motions
        Dim retractDistance As Double = plungeMillTechnology.RetractDistance
        Dim retractRadius As Double = plungeMillTechnology.RetractRadius

        ' A positive retract distance or radius selects one milling path with retract moves;
        ' otherwise each location is drilled as a point. Example: distance 0 with radius 0.5 takes
        ' the milling path.
        If retractDistance > 0 OrElse
            retractRadius > 0 Then
            ' sort the points to plunge uphill only
            ' plunge uphill then retract to allow for repositioning to the next location
            ' rapid clearance above the retract

            plungeLocations = SortUphillOnly(plungeLocations, preDrillLocations)

            ' recalc the retract aspects

            If retractRadius > 0 Then
                ' With a retract radius, the distance is capped at the arc diameter, and 0 means
                ' the full diameter. Example: radius 1 turns distance 0 or 3 into 2 and leaves 1.5
                ' unchanged.
                If retractDistance = 0 OrElse retractDistance > 2 * retractRadius Then
                    retractDistance = 2 * retractRadius
                End If
            End If

            ' The pre-drill operation uses the entry holes gathered by the sort and is added
            ' before the main operation.
            If preDrillEntryHoles Then
                returnOperations.Add _
                    (
                    PlungeDrill(
                        preDrillLocations,
                        featurePlane,
                        plungeMillTechnology.PreDrillTechnology,
                        plungeMillTechnology.PreDrillToolRadius,
                        existingPreDrillOperationForRebuild
                        )
                    )
            End If

            Dim clearance As Double = plungeMillTechnology.Clearance
            Dim rapidClearance As Double?
            Dim returnPlane As EspritConstants.espDrillReturnPlane = plungeMillTechnology.ReturnPlane
            Dim initialClearance As Double
            ' fullClearance is assigned only under the case-3 return plane, which is also the only
            ' return plane under which the last-point adjustment below reads it.
            Dim fullClearance As Double

            ' When set, rapidClearance is a height along W above each top point, giving a rapid
            ' stop above the clearance point. Example for case 1: InitialClearance 10 with
            ' topLimit 4 gives 6; InitialClearance 3 with topLimit 4 and clearance 2 gives 3;
            ' InitialClearance 1.5 leaves it Nothing. Other return planes also leave it Nothing,
            ' so plunges rapid straight to the clearance point.
            Select Case returnPlane
                Case CType(1, EspritConstants.espDrillReturnPlane)
                    initialClearance = plungeMillTechnology.InitialClearance

                    If initialClearance > topLimit Then
                        rapidClearance = initialClearance - topLimit
                    ElseIf initialClearance > clearance Then
                        rapidClearance = initialClearance
                    End If

                Case CType(3, EspritConstants.espDrillReturnPlane)
                    fullClearance = plungeMillTechnology.FullClearance

                    If fullClearance > clearance Then
                        rapidClearance = fullClearance
                    End If
            End Select

            Dim dwellTime As Double = plungeMillTechnology.DwellTime
            ' option to use first peck plunge increments
            Dim firstPeckIncrement As Double?
            Dim peckIncrement As Double?
            Dim fullRetractIDepth As Double?

            ' Case 3 sets both peck increments and case 4 also the full-retract depth; any other
            ' cycle type leaves peckIncrement Nothing, and AddPlunge then makes a single feed
            ' plunge instead of pecks.
            Select Case plungeMillTechnology.CannedCycleType
                Case CType(3, EspritConstants.espCannedCycleType)
                    firstPeckIncrement = plungeMillTechnology.FirstPeckIncrement
                    peckIncrement = plungeMillTechnology.PeckIncrement

                Case CType(4, EspritConstants.espCannedCycleType)
                    firstPeckIncrement = plungeMillTechnology.FirstPeckIncrement
                    peckIncrement = plungeMillTechnology.PeckIncrement
                    fullRetractIDepth = plungeMillTechnology.FullRetractIDepth

            End Select

            ' initialize the previous plunge retract rapid clearance point
            Dim lastToolVectorMovePoint As ComGeometryBase.IComPoint = Nothing
            ' With pre-drilling, the entries are milled only when PlungeEntryHoles is set; without
            ' it, each entry is always plunged.
            Dim entryHoles As Boolean = If(preDrillEntryHoles, plungeMillTechnology.PlungeEntryHoles, True)
            ' prevAction changes only in the outer loop, so an entry that SortUphillOnly queues
            ' again after its reversed climb steps is the same object and is not plunged twice.
            Dim prevAction As PlungeLocation = Nothing
            Dim entryLocations As New Generic.List(Of PlungeLocation)
            Dim retractAllowanceDistance As Double = plungeMillTechnology.RetractAllowanceDistance
            Dim stockAllowanceFloors As Double = plungeMillTechnology.StockAllowanceFloors
            Dim toolDiameter As Double = plungeMillTechnology.ToolDiameter
            Dim toolRadius As Double = (toolDiameter / 2)
            Dim toolPathItems As New List(Of ComTypes.ToolPathItem)()
            ' W is the plunge and clearance direction for AddPlunge; U and V are used only to
            ' build each cut's scan circle.
            Dim wPlaneVector As ComGeometry.ComVector = PlaneUtilities.GetWVector(featurePlane)
            Dim u As ComGeometry.ComVector = PlaneUtilities.GetUVector(featurePlane)
            Dim v As ComGeometry.ComVector = PlaneUtilities.GetVVector(featurePlane)

            Do While plungeLocations.Any
                Dim currentAction As PlungeLocation = plungeLocations.Dequeue()

                '   get the first rapid retract depth
                If entryHoles AndAlso currentAction IsNot prevAction Then
                    AddPlunge(
                        toolPathItems, wPlaneVector, clearance, currentAction,
                        dwellTime,
                        retractAllowanceDistance,
                        0, 0, Nothing, stockAllowanceFloors, lastToolVectorMovePoint,
                        rapidClearance, firstPeckIncrement, peckIncrement, fullRetractIDepth
                    )
                End If

                prevAction = currentAction
                ' prevEndAction is the location cut just before the current one in this group;
                ' each cut's scan circle is tested against its edge.
                Dim prevEndAction As PlungeLocation = currentAction

                ' gets the entry-cut portion of groups of at least two plunges
                Do While plungeLocations.Any AndAlso Not plungeLocations.Peek().IsEntry
                    ' gets the cut portion of an entry-cut plunge group
                    Dim cutAction As PlungeLocation = plungeLocations.Dequeue()
                    Dim cutEndPoint As ComGeometryBase.IComPoint = cutAction.TopPoint
                    Dim retractCutNormalVector As ComGeometry.ComVector = Nothing

                    ' entryLocations is never cleared, so only the first cut of the whole path
                    ' skips the check and gets a plunge with no retract move.
                    If entryLocations.Any() Then
                        '   the candidate path top edge will be the plunge location top point radius arc through the candidate point
                        '   this line determines if the current retract CutStart is safe from any previous cuts
                        Dim cutEndScanLine As ComGeometry.ComCircle = cutAction.SetEdge(toolRadius, u, v)

                        '       Find the intersections of the previous retract paths end points on the new retract start
                        '       If a previous retract line's vector to the new retract start has a different signed vector
                        '           then a full retract (to clear, back to the initial cut start, then to the retract point) is required

                        '   retractCandidateStartVector remains nothing if not needed
                        Dim retractCandidateStartVector As ComGeometry.ComVector
                        Dim intersections() As ComGeometry.ComPoint = Nothing
                        Dim retractSegments(1) As ComGeometry.ComSegment

                        ' is the scan line is the retraction minimally safe? 
                        '   if it is, then check to see if the retraction from the previous locations is safe
                        If TryGetIntersections(CType(cutEndScanLine, ComGeometryBase.ComGeoBase), CType(prevEndAction.GetEdge(), ComGeometryBase.ComGeoBase), intersections) AndAlso
                                intersections.Count() = 2 Then

                            retractSegments(0) = GetComSegment(intersections(0), intersections(1))

                            retractCandidateStartVector = GetComVector(cutEndPoint, prevEndAction.TopPoint, True)

                            ' Earlier locations are scanned newest first, skipping those a tool
                            ' diameter or more from the cut's top point. Example: with
                            ' toolDiameter 10, a location 10 away is skipped and one 9.99 away is
                            ' tested.
                            For cutActionCounter As Integer = entryLocations.Count - 1 To 0 Step -1

                                Dim prevAction2 As PlungeLocation = entryLocations(cutActionCounter)

                                '   skip previous locations a tool diameter or more away
                                If ComGeometryUtilities.Distance2Points(prevAction2.TopPoint, cutEndPoint) >= toolDiameter Then
                                    Continue For
                                End If

                                If TryGetIntersections(CType(prevAction2.GetEdge(), ComGeometryBase.ComGeoBase), CType(cutEndScanLine, ComGeometryBase.ComGeoBase), intersections) AndAlso
                                            intersections.Count() = 2 Then

                                    retractSegments(1) = GetComSegment(intersections(0), intersections(1))
                                    ' is the retract safe?
                                    If TryGetIntersections(CType(retractSegments(0), ComGeometryBase.ComGeoBase), CType(retractSegments(1), ComGeometryBase.ComGeoBase), intersections) Then
                                        Dim testRetractStartVector As ComGeometry.ComVector = ComGeometryUtilities.GetComVector(cutEndPoint, intersections(0), True)

                                        If testRetractStartVector.IsSameTolerance(retractCandidateStartVector, SystemToleranceProvider.DefaultSystemTolerance.Value) Then
                                            Continue For
                                        End If

                                        If prevAction2.BottomLocalZ <= cutAction.BottomLocalZ Then
                                            retractCutNormalVector = testRetractStartVector
                                            Exit For
                                        End If

                                        '   perform a full retract
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If

                    ' does the retraction path from the candidate's cut start point back to the cut start point 
                    '   safely clear most recent prior entryHole retract information?
                    If retractCutNormalVector Is Nothing Then
                        '   if not, then perform a full retract the cut start point before beginning 
                        ' the new retract path
                        AddPlunge(
                            toolPathItems, wPlaneVector, clearance, cutAction,
                            dwellTime,
                            retractAllowanceDistance,
                            0, 0, Nothing, stockAllowanceFloors,
                            lastToolVectorMovePoint, rapidClearance, firstPeckIncrement, peckIncrement, fullRetractIDepth
                        )
                    Else
                        '   if safe, then retract along the vector to the intersection
                        AddPlunge(
                            toolPathItems, wPlaneVector, clearance, cutAction,
                            dwellTime,
                            retractAllowanceDistance,
                            retractDistance, retractRadius, retractCutNormalVector, stockAllowanceFloors,
                            lastToolVectorMovePoint,
                            rapidClearance, firstPeckIncrement, peckIncrement, fullRetractIDepth
                        )
                    End If

                    ' The location cut before this one joins entryLocations for later checks, and
                    ' this cut becomes the reference edge for the next cut in the group.
                    entryLocations.Add(prevEndAction)
                    prevEndAction = cutAction
                Loop
            Loop

            '   is the lastPointReturnPlane not designed to use the return plane?
            Dim lastPointReturnPlane As EspritConstants.espDrillReturnPlane = plungeMillTechnology.LastPointReturnPlane
            ' When the last point uses a different return plane, the end of the final rapid is
            ' moved along W. The clearances of the last point's return plane are read from the
            ' technology here. Only a positive result moves the end.
            If lastPointReturnPlane <> returnPlane Then
                ' The last item is the final rapid that AddPlunge added; its data is read as a
                ' segment so that its end can be moved.
                Dim lastToolPathSegment As ComGeometry.ComSegment = TryCast(toolPathItems.Last.data, ComGeometry.ComSegment)

                Dim shortenLastToolPathSegment As Double

                ' Example: last-point value 1 with return plane 0, InitialClearance 10, clearance
                ' 2 and topLimit 3 gives 5; last-point value 3 with return plane 0, FullClearance
                ' 6 and clearance 2 gives 4. Pairings not covered here, such as 3 with return
                ' plane 1, leave 0.
                If lastPointReturnPlane = CType(1, EspritConstants.espDrillReturnPlane) Then
                    If returnPlane = CType(3, EspritConstants.espDrillReturnPlane) Then
                        shortenLastToolPathSegment = plungeMillTechnology.InitialClearance - fullClearance - topLimit
                    Else
                        shortenLastToolPathSegment = plungeMillTechnology.InitialClearance - clearance - topLimit
                    End If
                ElseIf lastPointReturnPlane = CType(3, EspritConstants.espDrillReturnPlane) AndAlso
                            returnPlane = CType(0, EspritConstants.espDrillReturnPlane) Then

                    shortenLastToolPathSegment = plungeMillTechnology.FullClearance - clearance
                End If

                If shortenLastToolPathSegment > 0 Then
                    ' The end point item added next reads lastToolVectorMovePoint, so the point
                    ' and the segment's end move together and the path stays continuous.
                    lastToolVectorMovePoint = GetComPoint(lastToolPathSegment.EndPoint, wPlaneVector, shortenLastToolPathSegment)
                    lastToolPathSegment.EndPoint = CType(lastToolVectorMovePoint, ComGeometry.ComPoint)
                End If
            End If

            toolPathItems.Add(ToolPathUtilities.CreateEndPointItem(lastToolVectorMovePoint, -2))
            toolPathItems.Add(ToolPathUtilities.CreateToolPathItem(CType(915, EspritConstants.espToolPathItemType), 0))
            toolPathItems.Add(ToolPathUtilities.CreateToolPathItem(CType(911, EspritConstants.espToolPathItemType), 0))
            ' The pre-drill tool id CL code is removed before the technology is used to add the
            ' operation below.
            If Not plungeMillTechnology.HasPreDrillTool Then
                plungeMillTechnology.Technology.RemoveClCode(PlungeMillCLCodes.CL_.PreDrillToolId)
            End If

            ' create a new operation, if an operation does not currently exist
            If existingMainOperationForRebuild Is Nothing Then
                ' A new operation is added with no feature; its motion comes only from the tool
                ' path written below.
                returnOperations.Add(partOperations.Add(plungeMillTechnology.Technology, Nothing))
            Else
                returnOperations.Add(existingMainOperationForRebuild)
            End If

            ' replace the toolPath
            ReplaceArray(returnOperations.Last().ToolPath, toolPathItems, 5)
        Else

            ' Without retracts the plunges become drill points. Sorting runs when cutting uphill
            ' or pre-drilling, and pre-drill locations are only produced when it runs. An entry
            ' that the sort queues twice is drilled once.
            If (plungeMillTechnology.CutUphillOnly OrElse preDrillEntryHoles) Then
                plungeLocations = New Generic.Queue(Of PlungeLocation)(SortUphillOnly(plungeLocations, preDrillLocations).Distinct())
            End If

            ' The pre-drill operation is built first from the entries the sort collected, followed
            ' by the main drill operation built from the sorted queue with the plunge-drill
            ' technology and tool radius.
            If (preDrillEntryHoles) Then
                returnOperations.Add(
                            PlungeDrill(
                                    preDrillLocations,
                                    featurePlane,
                                    plungeMillTechnology.PreDrillTechnology,
                                    plungeMillTechnology.PreDrillToolRadius,
                                    existingPreDrillOperationForRebuild
                                    ))
            End If

            returnOperations.Add(
                        PlungeDrill(
                                plungeLocations,
                                featurePlane,
                                plungeMillTechnology.GetPlungeDrillTechnology(),
                                plungeMillTechnology.ToolRadius,
                                existingMainOperationForRebuild
                                ))
        End If

        ' SetCompanionKeys receives the list with the pre-drill operation first and the main
        ' operation last.
        If preDrillEntryHoles Then
            plungeMillTechnology.SetCompanionKeys(returnOperations)
        End If

        ' Every returned operation, new or reused, has its attributes checked and is marked
        ' non-rebuildable.
        For Each createdOperation As ComTypes.PartOperation In returnOperations
            AttributesUtilities.CheckAttributes(createdOperation)
            createdOperation.Rebuildable = False
        Next

        Return returnOperations
    End Function

#End Region

End Class
