' Builds a profile-threading lathe toolpath and writes it back into the operation's own toolpath.
' Roughing and finishing cut points come from temporary groove or contour operations run on the
' profile feature: their feed moves are read back, stepped into points, and each point becomes one
' thread pass. A lead-out and a lead-in link consecutive passes. The first pass start
' (firstThreadPoint) and the last pass end (threaded through every pass as retractExitPoint) are
' stored in shared state, and AddEntry and AddRetractExit later use them to build the approach and
' departure. The new items are then spliced between the operation's existing prefix and its tail,
' which starts at the tool switch.
Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class ProfileThreadingToolpathBuilder
    ''' <summary>
    ''' True when the thread technology's TypeOfWork is OD or ID groove work. For diameter work the
    ''' clearance level is applied to Y, and start extension and end-pass pinning act on X. For
    ''' other work the two axes swap roles.
    ''' </summary>
    Private ReadOnly diameterWork As Boolean
    Private ReadOnly document As Esprit.Document
    Private ReadOnly profileFeatureData As ProfileThreadingFeatureBase
    Private ReadOnly technology As EspritTechnology.ITechnology
    Private ReadOnly threadTech As EspritTechnology.TechLatheThread1
    Private ReadOnly toolPath As Esprit.ToolPath
    Private ReadOnly workType As ProfileThreadingWorkType

    ''' <summary>
    ''' Coordinate the tool retracts to between passes. It is Y for diameter work and X otherwise,
    ''' as GetClearanceRetractPoint shows.
    ''' </summary>
    Private ReadOnly clearanceLevel As Double
    ''' <summary>
    ''' Distance each thread pass travels along the feature's direction vector: the manager's total
    ''' thread length plus the end extension.
    ''' </summary>
    Private ReadOnly totalThreadLength As Double
    ''' <summary>
    ''' Stays empty until the first pass records its end coordinate. Every later pass is then forced
    ''' to end at that value when endPassesSameAsFirst is set.
    ''' </summary>
    Private endPassesCoordinate? As Double
    Private ReadOnly endPassesSameAsFirst As Boolean
    ''' <summary>
    ''' Start of the very first pass built. It stays Nothing until the first AddThreadToolPath call.
    ''' Once set, later calls link their passes with a lead-out and lead-in instead of treating
    ''' their first point as the entry. The entry and the thread start point item both use it.
    ''' </summary>
    Private firstThreadPoint As EspritGeometryBase.IComPoint
    Private ReadOnly leadInRapid As Boolean
    Private ReadOnly leadOutRapid As Boolean
    Private ReadOnly startExtension As Double
    ''' <summary>
    ''' Depth still left after the thread's own depth. It is given to the temporary contour and
    ''' groove techs as X and Z stock and is never negative.
    ''' </summary>
    Private ReadOnly stockForFinish As Double

    ''' <summary>
    ''' Private, so builders come only from TryBuildToolPath after the feature has been validated.
    ''' Every threading setting used later is read once here.
    ''' </summary>
    Private Sub New(profileFeatureData As ProfileThreadingFeatureBase,
                    technology As EspritTechnology.ITechnology,
                    threadTech As EspritTechnology.TechLatheThread1,
                    toolPath As Esprit.ToolPath)
        Me.document = profileFeatureData.ProfileFeature.Document
        Me.profileFeatureData = profileFeatureData
        Me.technology = technology
        Me.threadTech = threadTech
        Me.toolPath = toolPath
        Me.workType = profileFeatureData.WorkType

        With threadTech
            Me.diameterWork = .TypeOfWork = EspritConstants.espGrooveWorkType.espGrooveOD OrElse
                              .TypeOfWork = EspritConstants.espGrooveWorkType.espGrooveID
            Me.startExtension = .StartExtensionIn
            Me.leadInRapid = .LeadInType = EspritConstants.espThreadLeadType1.espThreadLeadInRapid
            Me.leadOutRapid = .LeadOutType = EspritConstants.espThreadLeadType1.espThreadLeadOutRapid

            ' For example, a maximum thread depth of 1.2 and a ThreadDepth of 1.0 leave 0.2 of
            ' stock. With a ThreadDepth of 1.4 the result would be -0.2, which is clamped to 0.
            Me.stockForFinish = profileFeatureData.MaximumThreadDepth - .ThreadDepth
            If Me.stockForFinish < 0 Then
                Me.stockForFinish = 0
            End If

            Me.totalThreadLength = ProfileThreadingManager.GetTotalThreadLength(technology) + .EndExtensionIn

            ' These three work types put clearance above the crest and the other three put it
            ' below. For example, a crest of 10 with a Clearance of 2 gives 12 or 8. Any other
            ' work type leaves the level at 0.
            Select Case workType
                Case ProfileThreadingWorkType.IDBelowCenter,
                     ProfileThreadingWorkType.ODAboveCenter,
                     ProfileThreadingWorkType.Face
                    Me.clearanceLevel = profileFeatureData.ThreadCrest + .Clearance
                Case ProfileThreadingWorkType.ODBelowCenter,
                     ProfileThreadingWorkType.IDAboveCenter,
                     ProfileThreadingWorkType.BackFace
                    Me.clearanceLevel = profileFeatureData.ThreadCrest - .Clearance
            End Select
        End With

        ' Only a stored mode value of 1 turns on pinning every pass end to the first pass end (see
        ' AddThreadPass).
        Me.endPassesSameAsFirst = CInt(Me.technology(ProfileThreadingCLCodes.CLStr_.PassesEndMode).Value) = 1
    End Sub

    ''' <summary>
    ''' Entry point for a whole build. It finds and validates the profile feature, applies optional
    ''' pass counts, then builds. Each failure sets returnErrorMessage and returns False.
    ''' BuildToolPath's result becomes the final answer.
    ''' </summary>
    Public Shared Function TryBuildToolPath(operation As Esprit.PartOperation,
                                            ByRef returnErrorMessage As String,
                                            Optional numberOfRoughPasses? As Integer = Nothing,
                                            Optional numberOfFinishPasses? As Integer = Nothing) As Boolean
        Dim technology = CType(operation.Technology, EspritTechnology.Technology)
        Dim profileFeature As Esprit.FeatureChain = Nothing
        If Not ProfileThreadingManager.TryGetProfileFeature(technology, profileFeature) Then
            returnErrorMessage = My.Resources.ProfileThreadingFeatureNotFound
            Return False
        End If

        Dim threadingFeature = CType(operation.Feature, Esprit.FeatureChain)
        Dim threadTech = CType(technology, EspritTechnology.TechLatheThread1)
        Dim profileFeatureData As ProfileThreadingFeatureBase = Nothing

        ' Finish and rough technologies are checked by different validators. Both fill
        ' profileFeatureData, which the builder needs.
        If ProfileThreadingManager.IsProfileThreadingFinish(technology) Then
            If Not ProfileThreadingFeatureFinish.FeatureIsValid(profileFeature, True, threadTech.TypeOfWork, returnErrorMessage, profileFeatureData) Then
                Return False
            End If
        Else
            If Not ProfileThreadingFeatureRough.FeatureIsValid(profileFeature, True, returnErrorMessage, profileFeatureData) Then
                Return False
            End If
        End If

        ProfileThreadingManager.GetThreadingFeature(profileFeature, technology, threadingFeature)

        ' Overrides go into the technology before the builder reads threadTech. When rough passes
        ' are generated, NumberOfRoughPasses is later overwritten by the number of roughing
        ' features found.
        If numberOfRoughPasses.HasValue Then
            threadTech.NumberOfRoughPasses = numberOfRoughPasses.Value
        End If

        If numberOfFinishPasses.HasValue Then
            threadTech.NumberOfFinishPasses = numberOfFinishPasses.Value
        End If

        Dim builder = New ProfileThreadingToolpathBuilder(
            profileFeatureData,
            technology,
            threadTech,
            operation.ToolPath)

        Return builder.BuildToolPath(returnErrorMessage)
    End Function

    ''' <summary>
    ''' Appends an NC item holding one control edge value under the code 338, which is the same
    ''' value IsEdgeShiftItem checks as AuxCode when reading temporary toolpaths.
    ''' </summary>
    Private Sub AddControlEdgeShift(newToolPath As List(Of Esprit.ToolPathItem), controlEdge As Double)
        newToolPath.Add(ToolPathUtilities.CreateToolPathItem(EspritConstants.espToolPathItemType.espToolPathNC,
                                                             338,
                                                             New Double() {controlEdge}))
    End Sub

    ''' <summary>
    ''' Builds the approach from the operation's start point to firstThreadPoint and appends it to
    ''' newToolPath. Items go into a temporary list from the thread point back toward the start,
    ''' then the list is reversed. The start point item therefore comes first and the lead-in comes
    ''' last.
    ''' </summary>
    Private Sub AddEntry(newToolPath As List(Of Esprit.ToolPathItem),
                         toolpathStartPoint As EspritGeometryBase.IComPoint)

        Dim tempEntryToolPath As New List(Of Esprit.ToolPathItem)
        ' The default approach point sits at the clearance level, directly off the first thread
        ' point.
        Dim clearancePoint As EspritGeometry.ComPoint = GetClearanceRetractPoint(Me.firstThreadPoint, Me.clearanceLevel)

        ' Lead-in cut
        If Not Me.leadInRapid Then
            ' Added first, so after the reverse this feed lead-in becomes the final approach move.
            tempEntryToolPath.Add(ToolPathUtilities.CreateFeedSegmentItem(clearancePoint, Me.firstThreadPoint))
        End If

        ' Entry point setup
        If Me.threadTech.EntryMode = EspritConstants.espLatheEntryMode1.espLatheNoRetractEntry OrElse
           toolpathStartPoint Is Nothing Then
            If Me.leadInRapid Then
                tempEntryToolPath.Add(ToolPathUtilities.CreateRapidSegmentItem(clearancePoint, Me.firstThreadPoint))
            End If
            tempEntryToolPath.Add(ToolPathUtilities.CreateStartPointItem(clearancePoint, -1))
        Else
            ' Raised only when the start point lies beyond clearance on the same side, so the
            ' approach never dips below clearance and then climbs back.
            Dim entryPointLevel As Double = Me.clearanceLevel

            ' When the start point already matches the clearance point, none of the level
            ' adjustment is needed.
            If Not toolpathStartPoint.IsSameTolerance(clearancePoint, SystemToleranceProvider.DefaultSystemTolerance.Value) Then
                ' Diameter modes compare Y with the level, and clearance modes on face work
                ' compare X. Any mode or work type not listed keeps the plain clearance level and
                ' adds no move here.
                Select Case Me.threadTech.EntryMode
                    Case EspritConstants.espLatheEntryMode1.espLatheStartEndPointFirst,
                         EspritConstants.espLatheEntryMode1.espLatheStartEntryPointFirst
                        Select Case Me.workType
                            Case ProfileThreadingWorkType.IDBelowCenter,
                                 ProfileThreadingWorkType.ODAboveCenter
                                ' For example, with a clearance level of 12 and a start point at Y
                                ' 15, the entry level becomes 15.
                                If toolpathStartPoint.Y > Me.clearanceLevel Then
                                    entryPointLevel = toolpathStartPoint.Y
                                End If
                            Case ProfileThreadingWorkType.ODBelowCenter,
                                 ProfileThreadingWorkType.IDAboveCenter
                                If toolpathStartPoint.Y < Me.clearanceLevel Then
                                    entryPointLevel = toolpathStartPoint.Y
                                End If
                        End Select
                        ' May replace clearancePoint with one at the entry level, so the rapid
                        ' added below starts from the raised point.
                        AddEntryMove(tempEntryToolPath, entryPointLevel, clearancePoint)
                    Case EspritConstants.espLatheEntryMode1.espLatheClearanceStartEndPointFirst,
                         EspritConstants.espLatheEntryMode1.espLatheClearanceStartEntryPointFirst
                        Select Case Me.workType
                            Case ProfileThreadingWorkType.Face
                                If toolpathStartPoint.X > Me.clearanceLevel Then
                                    entryPointLevel = toolpathStartPoint.X
                                End If
                            Case ProfileThreadingWorkType.BackFace
                                If toolpathStartPoint.X < Me.clearanceLevel Then
                                    entryPointLevel = toolpathStartPoint.X
                                End If
                        End Select
                        AddEntryMove(tempEntryToolPath, entryPointLevel, clearancePoint)
                End Select
                ' Modes ending in "EndPointFirst" rapid from the true start point to the clearance
                ' point. The other modes move the start point item itself onto the clearance
                ' point.
                Select Case Me.threadTech.EntryMode
                    Case EspritConstants.espLatheEntryMode1.espLatheStartEndPointFirst,
                         EspritConstants.espLatheEntryMode1.espLatheClearanceStartEndPointFirst
                        If Not toolpathStartPoint.IsSameTolerance(clearancePoint, SystemToleranceProvider.DefaultSystemTolerance.Value) Then
                            tempEntryToolPath.Add(ToolPathUtilities.CreateRapidSegmentItem(toolpathStartPoint, clearancePoint))
                        End If
                    Case Else
                        toolpathStartPoint = clearancePoint
                End Select
            ElseIf Me.leadInRapid Then
                tempEntryToolPath.Add(ToolPathUtilities.CreateRapidSegmentItem(toolpathStartPoint, Me.firstThreadPoint))
            End If

            tempEntryToolPath.Add(ToolPathUtilities.CreateStartPointItem(toolpathStartPoint, -1))
        End If

        ' For example, without a rapid lead-in and with a raised entry level, the final order is:
        ' start point, rapid to the raised point, rapid down to clearance, feed to the first
        ' thread point.
        tempEntryToolPath.Reverse()
        newToolPath.AddRange(tempEntryToolPath)
    End Sub

    ''' <summary>
    ''' Adds the part of the approach between the entry level and the thread, in reversed order, and
    ''' hands the new approach point back through clearancePoint.
    ''' </summary>
    Private Sub AddEntryMove(tempEntryToolPath As List(Of Esprit.ToolPathItem),
                             entryPointLevel As Double,
                             ByRef clearancePoint As EspritGeometry.ComPoint)
        ' Lead-in cut
        If Me.leadInRapid Then
            ' A rapid lead-in goes straight from the entry level to the first thread point, which
            ' replaces the separate clearance step.
            clearancePoint = GetClearanceRetractPoint(Me.firstThreadPoint, entryPointLevel)
            tempEntryToolPath.Add(ToolPathUtilities.CreateRapidSegmentItem(clearancePoint, Me.firstThreadPoint))
        Else
            ' With a feed lead-in, a rapid is needed only when the entry level differs from
            ' clearance. It joins the raised point to the clearance point, where the feed begins.
            If Not SystemToleranceProvider.EqualWithinTolerance(Me.clearanceLevel, entryPointLevel) Then
                Dim targetPoint As EspritGeometry.ComPoint = clearancePoint
                clearancePoint = GetClearanceRetractPoint(clearancePoint, entryPointLevel)
                tempEntryToolPath.Add(ToolPathUtilities.CreateRapidSegmentItem(clearancePoint, targetPoint))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the tool to exitPointLevel and returns that point through returnLastPoint, which is
    ''' updated even when no item is added.
    ''' </summary>
    Private Sub AddExitMove(newToolPath As List(Of Esprit.ToolPathItem),
                            exitPointLevel As Double,
                            ByRef returnLastPoint As EspritGeometryBase.IComPoint)
        Dim fromPoint As EspritGeometryBase.IComPoint = returnLastPoint
        returnLastPoint = GetClearanceRetractPoint(fromPoint, exitPointLevel)
        ' Without a rapid lead-out, the feed lead-out already reached clearance, so a move is
        ' added only if the level differs from it.
        If Me.leadOutRapid OrElse
           Not SystemToleranceProvider.EqualWithinTolerance(Me.clearanceLevel, exitPointLevel) Then
            newToolPath.Add(ToolPathUtilities.CreateRapidSegmentItem(fromPoint, returnLastPoint))
        End If
    End Sub

    ''' <summary>
    ''' Keeps the current X and Z and sets Y to the value passed as X. It always adds a rapid and
    ''' returns the new point.
    ''' </summary>
    Private Sub AddExitMoveX(newToolPath As List(Of Esprit.ToolPathItem),
                             X As Double,
                             ByRef returnLastPoint As EspritGeometryBase.IComPoint)
        Dim fromPoint As EspritGeometryBase.IComPoint = returnLastPoint
        returnLastPoint = ComGeometryUtilities.GetComPoint(fromPoint.X, X, fromPoint.Z)
        newToolPath.Add(ToolPathUtilities.CreateRapidSegmentItem(fromPoint, returnLastPoint))
    End Sub

    ''' <summary>
    ''' Keeps the current Y and Z and sets X to the value passed as Z. It always adds a rapid and
    ''' returns the new point.
    ''' </summary>
    Private Sub AddExitMoveZ(newToolPath As List(Of Esprit.ToolPathItem),
                             Z As Double,
                             ByRef returnLastPoint As EspritGeometryBase.IComPoint)
        Dim fromPoint As EspritGeometryBase.IComPoint = returnLastPoint
        returnLastPoint = ComGeometryUtilities.GetComPoint(Z, fromPoint.Y, fromPoint.Z)
        newToolPath.Add(ToolPathUtilities.CreateRapidSegmentItem(fromPoint, returnLastPoint))
    End Sub

    Private Sub AddFinishPasses(newToolPath As List(Of Esprit.ToolPathItem),
                                newFinishToolPath As List(Of Esprit.ToolPathItem),
                                previousPosition As EspritGeometryBase.IComPoint)

        ' The first finish pass is added as is. Each extra pass reuses one shared link: a
        ' lead-out from the end of the pass, then a lead-in to the start of the first item
        ' holding a segment. Every repeat ends at the same point, so the same link fits each one.
        ' Example with 3 passes: pass, link, pass, link, pass.
        newToolPath.AddRange(newFinishToolPath)

        If Me.threadTech.NumberOfFinishPasses > 1 Then
            Dim finishPasses As New List(Of Esprit.ToolPathItem)
            ' previousPosition is passed by value, so it stays local here. AddLeadOut moves it to
            ' the clearance point, and the lead-in below starts from that point.
            AddLeadOut(finishPasses, previousPosition)
            Dim nextThreadStartPoint As EspritGeometryBase.IComPoint =
                CType(CType(newFinishToolPath.First(Function(item) TypeOf item.data Is EspritGeometry.ComSegment).data, EspritGeometry.ComSegment).StartPoint,
                         EspritGeometryBase.IComPoint)
            AddLeadIn(finishPasses, nextThreadStartPoint, previousPosition)

            ' A count of 3 runs this loop twice, which with the pass added above gives three
            ' copies in all. Counts of 0 or 1 leave the single copy.
            For threadCount = 2 To Me.threadTech.NumberOfFinishPasses
                newToolPath.AddRange(finishPasses)
                newToolPath.AddRange(newFinishToolPath)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Links to the next pass: a rapid from the last point up to clearance above the next start,
    ''' then a rapid or feed down to the start, depending on the lead-in type.
    ''' </summary>
    Private Sub AddLeadIn(newToolPath As List(Of Esprit.ToolPathItem),
                          nextThreadStartPoint As EspritGeometryBase.IComPoint,
                          fromLastPoint As EspritGeometryBase.IComPoint)

        Dim clearancePoint As EspritGeometry.ComPoint = GetClearanceRetractPoint(nextThreadStartPoint, Me.clearanceLevel)

        ' Rapid to clearance
        newToolPath.Add(ToolPathUtilities.CreateRapidSegmentItem(fromLastPoint, clearancePoint))

        If Me.leadInRapid Then
            ' Rapid clearance to start
            newToolPath.Add(ToolPathUtilities.CreateRapidSegmentItem(clearancePoint, nextThreadStartPoint))
        Else
            ' Feed clearance to start
            newToolPath.Add(ToolPathUtilities.CreateFeedSegmentItem(clearancePoint, nextThreadStartPoint))
        End If
    End Sub

    ''' <summary>
    ''' Leaves a finished pass, going straight from its end to clearance at a rapid or feed,
    ''' depending on the lead-out type. The clearance point is returned through returnLastPoint, so
    ''' the next move starts there.
    ''' </summary>
    Private Sub AddLeadOut(newToolPath As List(Of Esprit.ToolPathItem),
                           ByRef returnLastPoint As EspritGeometryBase.IComPoint)

        Dim fromPoint As EspritGeometryBase.IComPoint = returnLastPoint
        returnLastPoint = GetClearanceRetractPoint(fromPoint, Me.clearanceLevel)

        If Me.leadOutRapid Then
            ' Rapid start to clearance
            newToolPath.Add(ToolPathUtilities.CreateRapidSegmentItem(fromPoint, returnLastPoint))
        Else
            ' Feed start to clearance
            newToolPath.Add(ToolPathUtilities.CreateFeedSegmentItem(fromPoint, returnLastPoint))
        End If
    End Sub

    ''' <summary>
    ''' Builds the departure from the last pass end (fromLastPoint) to the operation's end point and
    ''' closes with an end point item. fromLastPoint is a local copy that each helper moves forward
    ''' by reference, so every move starts where the previous one ended.
    ''' </summary>
    Private Sub AddRetractExit(newToolPath As List(Of Esprit.ToolPathItem),
                               toolPathEndPoint As EspritGeometryBase.IComPoint,
                               fromLastPoint As EspritGeometryBase.IComPoint)
        If Me.threadTech.ExitMode = EspritConstants.espLatheExitMode1.espLatheNoRetractExit OrElse
           toolPathEndPoint Is Nothing Then
            ' After this call fromLastPoint is the clearance point, so the end point item is
            ' placed at clearance.
            AddLeadOut(newToolPath, fromLastPoint)
            newToolPath.Add(ToolPathUtilities.CreateEndPointItem(fromLastPoint, -2))
        Else
            Dim exitPointLevel As Double = Me.clearanceLevel

            ' A rapid lead-out is left to AddExitMove or the ElseIf branch, which add it as a
            ' rapid. A feed lead-out is added here first.
            If Not Me.leadOutRapid Then
                AddLeadOut(newToolPath, fromLastPoint)
            End If

            If Not toolPathEndPoint.IsSameTolerance(fromLastPoint, SystemToleranceProvider.DefaultSystemTolerance.Value) Then
                ' Chooses the exit level the same way AddEntry chooses the entry level. The level
                ' is moved out to the end point only when the end point lies beyond clearance.
                Select Case Me.threadTech.ExitMode
                    Case EspritConstants.espLatheExitMode1.espLatheStartEndPointLast,
                         EspritConstants.espLatheExitMode1.espLatheRetractEndPointLast
                        Select Case Me.workType
                            Case ProfileThreadingWorkType.IDBelowCenter,
                                 ProfileThreadingWorkType.ODAboveCenter
                                If toolPathEndPoint.Y > Me.clearanceLevel Then
                                    exitPointLevel = toolPathEndPoint.Y
                                End If
                            Case ProfileThreadingWorkType.ODBelowCenter,
                                 ProfileThreadingWorkType.IDAboveCenter
                                If toolPathEndPoint.Y < Me.clearanceLevel Then
                                    exitPointLevel = toolPathEndPoint.Y
                                End If
                        End Select
                        AddExitMove(newToolPath, exitPointLevel, fromLastPoint)
                    Case EspritConstants.espLatheExitMode1.espLatheClearanceStartEndPointLast,
                         EspritConstants.espLatheExitMode1.espLatheClearanceRetractEndPointLast
                        Select Case Me.workType
                            Case ProfileThreadingWorkType.Face
                                If toolPathEndPoint.X > Me.clearanceLevel Then
                                    exitPointLevel = toolPathEndPoint.X
                                End If
                            Case ProfileThreadingWorkType.BackFace
                                If toolPathEndPoint.X < Me.clearanceLevel Then
                                    exitPointLevel = toolPathEndPoint.X
                                End If
                        End Select
                        AddExitMove(newToolPath, exitPointLevel, fromLastPoint)
                End Select
                ' After reaching the exit level, the other coordinate is lined up with the end
                ' point. Y is lined up for the retract modes and X for the clearance modes. The
                ' tolerance check is repeated because each move can already land on the end point.
                If Not toolPathEndPoint.IsSameTolerance(fromLastPoint, SystemToleranceProvider.DefaultSystemTolerance.Value) Then
                    Select Case Me.threadTech.ExitMode
                        Case EspritConstants.espLatheExitMode1.espLatheStartEndPointLast,
                             EspritConstants.espLatheExitMode1.espLatheRetractEndPointLast
                            If fromLastPoint.Y <> toolPathEndPoint.Y Then
                                AddExitMoveX(newToolPath, toolPathEndPoint.Y, fromLastPoint)
                            End If
                        Case EspritConstants.espLatheExitMode1.espLatheClearanceStartEndPointLast,
                             EspritConstants.espLatheExitMode1.espLatheClearanceRetractEndPointLast
                            If fromLastPoint.X <> toolPathEndPoint.X Then
                                AddExitMoveZ(newToolPath, toolPathEndPoint.X, fromLastPoint)
                            End If
                    End Select
                    ' For "StartEndPointLast" modes, a final rapid reaches the true end point. For
                    ' the other modes, the end point item is moved to where the tool already
                    ' stands.
                    If Not toolPathEndPoint.IsSameTolerance(fromLastPoint, SystemToleranceProvider.DefaultSystemTolerance.Value) Then
                        Select Case Me.threadTech.ExitMode
                            Case EspritConstants.espLatheExitMode1.espLatheStartEndPointLast,
                                 EspritConstants.espLatheExitMode1.espLatheClearanceStartEndPointLast
                                newToolPath.Add(ToolPathUtilities.CreateRapidSegmentItem(fromLastPoint, toolPathEndPoint))
                            Case Else
                                toolPathEndPoint = fromLastPoint
                        End Select
                    End If
                End If
            ElseIf Me.leadOutRapid Then
                newToolPath.Add(ToolPathUtilities.CreateRapidSegmentItem(fromLastPoint, toolPathEndPoint))
            End If
            newToolPath.Add(ToolPathUtilities.CreateEndPointItem(toolPathEndPoint, -2))
        End If
    End Sub

    ''' <summary>
    ''' Cuts one pass from threadStartPoint along cutDirectionVector for totalThreadLength and
    ''' returns the pass end through returnLastPoint.
    ''' </summary>
    Private Sub AddThreadPass(newToolPath As List(Of Esprit.ToolPathItem),
                              threadStartPoint As EspritGeometryBase.IComPoint,
                              cutDirectionVector As EspritGeometryBase.IComVector,
                              totalThreadLength As Double,
                              ByRef returnLastPoint As EspritGeometryBase.IComPoint)
        returnLastPoint = ComGeometryUtilities.GetComPoint(threadStartPoint, cutDirectionVector, totalThreadLength)
        ' point and returnLastPoint hold the same interface reference, so setting the coordinate
        ' moves the pass end itself.
        If Me.endPassesSameAsFirst Then
            Dim point = returnLastPoint
            If Me.endPassesCoordinate.HasValue Then
                If Me.diameterWork Then
                    point.X = Me.endPassesCoordinate.Value
                Else
                    point.Y = Me.endPassesCoordinate.Value
                End If
            Else
                ' The first pass records its end. For example, if it ends at X -30.2 in diameter
                ' work, a later pass computed to end at X -30.5 is moved to -30.2.
                Me.endPassesCoordinate = If(Me.diameterWork, point.X, point.Y)
            End If
        End If
        newToolPath.Add(ToolPathUtilities.CreateThreadSegmentItem(threadStartPoint, returnLastPoint))
    End Sub

    ''' <summary>
    ''' Each start point gets a lead-out from the previous pass end, a lead-in to itself and a cut.
    ''' returnLastPoint carries the position from pass to pass. The first of these points must
    ''' therefore follow a pass that is already built.
    ''' </summary>
    Private Sub AddThreadPasses(newToolPath As List(Of Esprit.ToolPathItem),
                                threadStartPoints As List(Of EspritGeometryBase.IComPoint),
                                cutDirectionVector As EspritGeometryBase.IComVector,
                                ByRef returnLastPoint As EspritGeometryBase.IComPoint)

        For Each item In threadStartPoints
            AddLeadOut(newToolPath, returnLastPoint)
            AddLeadIn(newToolPath, item, returnLastPoint)
            AddThreadPass(newToolPath, item, cutDirectionVector, Me.totalThreadLength, returnLastPoint)
        Next
    End Sub

    ''' <summary>
    ''' Same chain as the overload above, with a control edge item inserted while the tool is at
    ''' clearance. onFirstEdge flips after every pass and is passed by reference, so the caller sees
    ''' the final state.
    ''' </summary>
    Private Sub AddThreadPasses(newToolPath As List(Of Esprit.ToolPathItem),
                                threadStartPoints As List(Of EspritGeometryBase.IComPoint),
                                cutDirectionVector As EspritGeometryBase.IComVector,
                                firstControlEdge As Double,
                                secondControlEdge As Double,
                                ByRef onFirstEdge As Boolean,
                                ByRef returnLastPoint As EspritGeometryBase.IComPoint)

        For Each item In threadStartPoints
            AddLeadOut(newToolPath, returnLastPoint)
            AddControlEdgeShift(newToolPath, If(onFirstEdge, firstControlEdge, secondControlEdge))
            AddLeadIn(newToolPath, item, returnLastPoint)
            AddThreadPass(newToolPath, item, cutDirectionVector, Me.totalThreadLength, returnLastPoint)
            onFirstEdge = Not onFirstEdge
        Next
    End Sub

    ''' <summary>
    ''' On the very first call, the first point becomes firstThreadPoint and is cut with no lead-in,
    ''' because AddEntry adds the approach later. Every other point, and every point of later calls,
    ''' is linked with lead-out and lead-in.
    ''' </summary>
    Private Sub AddThreadToolPath(newToolPath As List(Of Esprit.ToolPathItem),
                                  threadStartPoints As List(Of EspritGeometryBase.IComPoint),
                                  cutDirectionVector As EspritGeometryBase.IComVector,
                                  ByRef returnLastPoint As EspritGeometryBase.IComPoint)
        If Me.firstThreadPoint IsNot Nothing Then
            AddThreadPasses(newToolPath,
                            threadStartPoints,
                            cutDirectionVector,
                            returnLastPoint)
        Else
            Me.firstThreadPoint = threadStartPoints.First
            AddThreadPass(newToolPath, Me.firstThreadPoint, cutDirectionVector, Me.totalThreadLength, returnLastPoint)
            AddThreadPasses(newToolPath,
                            threadStartPoints.Skip(1).ToList,
                            cutDirectionVector,
                            returnLastPoint)
        End If
    End Sub

    ''' <summary>
    ''' Control edge version. For points A, B and C on a first call the order is: first edge, A,
    ''' second edge, B, first edge, C. On later calls the flag restarts at True, so the first pass
    ''' of each call uses the first edge.
    ''' </summary>
    Private Sub AddThreadToolPath(newToolPath As List(Of Esprit.ToolPathItem),
                                  threadStartPoints As List(Of EspritGeometryBase.IComPoint),
                                  cutDirectionVector As EspritGeometryBase.IComVector,
                                  firstControlEdge As Double,
                                  secondControlEdge As Double,
                                  ByRef returnLastPoint As EspritGeometryBase.IComPoint)
        Dim onFirstEdge = True
        If Me.firstThreadPoint IsNot Nothing Then
            AddThreadPasses(newToolPath,
                            threadStartPoints,
                            cutDirectionVector,
                            firstControlEdge,
                            secondControlEdge,
                            onFirstEdge,
                            returnLastPoint)
        Else
            Me.firstThreadPoint = threadStartPoints.First
            AddControlEdgeShift(newToolPath, firstControlEdge)
            AddThreadPass(newToolPath, Me.firstThreadPoint, cutDirectionVector, Me.totalThreadLength, returnLastPoint)
            onFirstEdge = False
            AddThreadPasses(newToolPath,
                            threadStartPoints.Skip(1).ToList,
                            cutDirectionVector,
                            firstControlEdge,
                            secondControlEdge,
                            onFirstEdge,
                            returnLastPoint)
        End If
    End Sub

    ''' <summary>
    ''' Shifts every point in place by startExtension, on X for diameter work and on Y otherwise.
    ''' The direction depends on StartExtensionSign. For example, with an extension of 2 and a
    ''' positive sign, X 10 becomes 12. A sign of zero or less subtracts instead.
    ''' </summary>
    Private Sub ApplyStartExtension(pointsAlong As List(Of EspritGeometryBase.IComPoint))
        If Me.profileFeatureData.StartExtensionSign > 0 Then
            If Me.diameterWork Then
                pointsAlong.ForEach(Sub(item) item.X += Me.startExtension)
            Else
                pointsAlong.ForEach(Sub(item) item.Y += Me.startExtension)
            End If
        Else
            If Me.diameterWork Then
                pointsAlong.ForEach(Sub(item) item.X -= Me.startExtension)
            Else
                pointsAlong.ForEach(Sub(item) item.Y -= Me.startExtension)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finish-only technologies take the contour-based path. All others take the rough-and-finish
    ''' path.
    ''' </summary>
    Friend Function BuildToolPath(ByRef returnErrorMessage As String) As Boolean
        If ProfileThreadingManager.IsProfileThreadingFinish(Me.technology) Then
            Return BuildToolPathFinish(returnErrorMessage)
        Else
            Return BuildToolPathStandard(returnErrorMessage)
        End If
    End Function

    ''' <summary>
    ''' Finish-only build. A temporary finish contour operation supplies the profile geometry. Each
    ''' feature is stepped at FinishStepAlong into pass starts, and the passes are repeated
    ''' NumberOfFinishPasses times. The result is spliced into the operation's toolpath. It returns
    ''' False with a message when no geometry comes back, and returns False without a message when
    ''' no passes are produced.
    ''' </summary>
    Private Function BuildToolPathFinish(ByRef returnErrorMessage As String) As Boolean
        Dim newToolPath As New List(Of Esprit.ToolPathItem)
        Dim retractExitPoint As EspritGeometryBase.IComPoint = Nothing
        Dim getToolPathException As Exception = Nothing
        Dim profileFeature As Esprit.FeatureChain = Me.profileFeatureData.ProfileFeature
        Dim finishContourTech As EspritTechnology.Technology = GetTempFinishContourTech()

        Dim toolPathGeometry As IEnumerable(Of EspritGeometryBase.ComGeoBounded) =
            GetToolPathGeometry(profileFeature,
                                finishContourTech,
                                getToolPathException)

        ' Nothing means the temporary operation could not be created. An empty result means it had
        ' no feed moves. Both cases report the captured exception, if any.
        If toolPathGeometry IsNot Nothing AndAlso toolPathGeometry.Any Then
            Dim finishStepAlong As Double = CType(Me.technology(ProfileThreadingCLCodes.CLStr_.FinishStepAlong).Value, Double)
            Dim comFeatures As List(Of EspritFeatures.ComFeature) = FeatureUtilities.GetComFeatures(toolPathGeometry)
            If comFeatures.Any Then
                Dim tempFinishPassToolPath As New List(Of Esprit.ToolPathItem)
                Dim featureUtility As EspritFeatures.FeatureUtility = New EspritFeatures.FeatureUtilityClass
                For Each comFeature In comFeatures
                    ' The first stepped point of each feature is dropped, and the remaining points
                    ' become pass starts.
                    Dim pointsAlong As List(Of EspritGeometryBase.IComPoint) = ComGeometryUtilities.GetPointsAlong(comFeature, finishStepAlong, featureUtility).Skip(1).ToList
                    If pointsAlong.Any Then
                        If Me.startExtension <> 0.0 Then
                            ApplyStartExtension(pointsAlong)
                        End If
                        AddThreadToolPath(tempFinishPassToolPath, pointsAlong, Me.profileFeatureData.DirectionVector, retractExitPoint)
                    End If
                Next
                ' retractExitPoint is the end of the last pass built, so the repeated-pass link
                ' starts where the single pass ended.
                AddFinishPasses(newToolPath, tempFinishPassToolPath, retractExitPoint)
            End If
        Else
            returnErrorMessage = My.Resources.ProfileThreadingUnableToGenerateFinishPass
            DisplayError(returnErrorMessage, getToolPathException)
            Return False
        End If

        ' Splice: the original items before the thread start point, then the entry, the new
        ' passes, the retract exit, and finally the original items from the tool switch onward.
        If newToolPath.Any Then
            Dim toolPathCopyArray As Esprit.ToolPathItem() =
                ToolPathUtilities.GetItemCopyArray(Me.toolPath)
            ' Everything before the first thread start point item is kept unchanged.
            Dim roughOrFinishSubset As List(Of Esprit.ToolPathItem) =
                toolPathCopyArray.TakeWhile(Function(item) item.Type <> EspritConstants.espToolPathItemType.espToolPathThreadStartPoint).ToList
            Dim startPoint As EspritGeometry.ComPoint =
                TryCast(toolPathCopyArray.FirstOrDefault(Function(item) item.Type = EspritConstants.espToolPathItemType.espToolPathThreadStartPoint).data, EspritGeometry.ComPoint)
            AddEntry(roughOrFinishSubset, startPoint)

            Dim lastSegment As EspritGeometry.ComSegment =
                TryCast(newToolPath.LastOrDefault(Function(item) item.Type = EspritConstants.espToolPathItemType.espToolPathThreadSegment).Data, EspritGeometry.ComSegment)
            ' The end of the last thread segment becomes the data of the thread end point item in
            ' the kept tail.
            Dim exitPoint As EspritGeometryBase.IComPoint = lastSegment?.EndPoint

            roughOrFinishSubset.AddRange(newToolPath)
            Dim retractPoint As EspritGeometry.ComPoint =
                TryCast(toolPathCopyArray.FirstOrDefault(Function(item) item.Type = EspritConstants.espToolPathItemType.espToolPathThreadEndPoint).data, EspritGeometry.ComPoint)
            AddRetractExit(roughOrFinishSubset, retractPoint, retractExitPoint)
            ' From the first tool switch item to the end. If there is no tool switch item, this
            ' tail is empty.
            Dim returnToolPath As List(Of Esprit.ToolPathItem) =
                toolPathCopyArray.SkipWhile(Function(item) item.Type <> EspritConstants.espToolPathItemType.espToolPathToolSwitch).ToList

            ' The thread start and end point items in the tail are pointed at the new first pass
            ' start and last pass end, so they match the new passes.
            For Each item In returnToolPath
                Select Case item.Type
                    Case EspritConstants.espToolPathItemType.espToolPathThreadStartPoint
                        item.data = Me.firstThreadPoint
                    Case EspritConstants.espToolPathItemType.espToolPathThreadEndPoint
                        item.data = exitPoint
                End Select
                roughOrFinishSubset.Add(item)
            Next

            ToolPathUtilities.ReplaceArray(Me.toolPath, roughOrFinishSubset, 1)
            Return True

        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Rough-and-finish build. Optional rough passes come from a temporary rough operation, and
    ''' optional finish passes come from a temporary finish groove operation, each stepped into pass
    ''' starts. Finish passes follow rough passes in one list. A reversed profile clone may be
    ''' shared by both stages, and it is removed from the graphics collection on every exit path
    ''' shown. The result is spliced into the operation's toolpath the same way BuildToolPathFinish
    ''' does it.
    ''' </summary>
    Private Function BuildToolPathStandard(ByRef returnErrorMessage As String) As Boolean
        Dim newToolPath As New List(Of Esprit.ToolPathItem)
        Dim retractExitPoint As EspritGeometryBase.IComPoint = Nothing
        Dim getToolPathException As Exception = Nothing
        Dim tempProfileFeature As Esprit.FeatureChain = Nothing

        If CType(Me.technology(ProfileThreadingCLCodes.CLStr_.RoughPasses).Value, Boolean) Then
            ' Generate rough passes
            Dim roughCenterOutward? As Boolean = Nothing
            ' Passing tempProfileFeature by reference lets the finish stage reuse a reversed clone
            ' that was already created here.
            Dim roughProfileFeature As Esprit.FeatureChain = GetFeatureForDirection(ProfileThreadingCLCodes.CLStr_.RoughingDirection, tempProfileFeature, roughCenterOutward)

            Dim toolPathGeometry As IEnumerable(Of EspritGeometryBase.ComGeoBounded) =
                GetToolPathGeometry(roughProfileFeature,
                                    GetTempRoughTech(),
                                    getToolPathException)

            If toolPathGeometry IsNot Nothing AndAlso toolPathGeometry.Any Then
                Dim roughMaximumStepOver As Double = CType(Me.technology(ProfileThreadingCLCodes.CLStr_.RoughMaximumStepOver).Value, Double)
                Dim fullEngagePeckIncrement As Double = GetFullEngagePeckIncrement()
                Dim doPeck As Boolean = (fullEngagePeckIncrement > 0.0)
                Dim peckVector As EspritGeometryBase.IComVector = If(doPeck, GetPeckVector(), Nothing)

                Dim comFeatures As List(Of EspritFeatures.ComFeature) = FeatureUtilities.GetComFeatures(toolPathGeometry)
                ' One rough pass group is made for each feature the rough operation yields, and
                ' that number is written back to the technology.
                Me.threadTech.NumberOfRoughPasses = comFeatures.Count
                For Each comFeature In comFeatures
                    ' Element at position Count, which with the 1-based indexing used in Clone is
                    ' the last element of the feature.
                    Dim comCurve As EspritGeometryBase.ComGeoBounded =
                        CType(comFeature(comFeature.Count).ElementObject,
                              EspritGeometryBase.ComGeoBounded)
                    Dim pointsAlong As List(Of EspritGeometryBase.IComPoint) = ComGeometryUtilities.GetPointsAlong(comCurve, roughMaximumStepOver)
                    If pointsAlong.Any Then
                        ' Equals(True) is False for an empty nullable as well as for False, so
                        ' sorting happens only when center-outward was actually chosen.
                        If roughCenterOutward.Equals(True) Then
                            pointsAlong = SortAlternating(pointsAlong, True)
                        End If
                        If Me.startExtension <> 0.0 Then
                            ApplyStartExtension(pointsAlong)
                        End If
                        ' Pecking adds extra passes before the feature's own passes. They approach
                        ' the first point from the clearance side in steps of the peck increment.
                        If doPeck Then
                            Dim first As EspritGeometryBase.IComPoint = pointsAlong.First
                            Dim partialEngageDistance As Double
                            ' After an earlier feature, the peck distance is the gap between the
                            ' last pass end and this feature's first point, on Y for diameter work
                            ' and on X otherwise.
                            If newToolPath.Any Then
                                Dim workCoordinateToolPath As Double =
                                    If(Me.diameterWork,
                                       retractExitPoint.Y,
                                       retractExitPoint.X)
                                Dim workCoordinateNext As Double =
                                    If(Me.diameterWork,
                                       first.Y,
                                       first.X)
                                partialEngageDistance = Math.Abs(workCoordinateToolPath - workCoordinateNext)
                            Else
                                ' Before any pass exists, the distance comes from technology
                                ' parameter "898", taken as a magnitude.
                                partialEngageDistance = Math.Abs(CDbl(Me.technology("898").Value))
                            End If
                            ' The segment runs from a point offset from first along peckVector,
                            ' which points toward the clearance side, back to first itself.
                            Dim partialEngageSegment As EspritGeometry.ComSegment =
                                ComGeometryUtilities.GetComSegment(
                                    ComGeometryUtilities.GetComPoint(
                                        first,
                                        peckVector,
                                        partialEngageDistance),
                                    first
                                )
                            ' Skip(1) drops the offset start. RemoveAt below drops the last point,
                            ' because the segment ends at first, which the main passes cut.
                            Dim partialEngagePointsAlong As List(Of EspritGeometryBase.IComPoint) =
                                ComGeometryUtilities.GetPointsAlong(partialEngageSegment, fullEngagePeckIncrement).Skip(1).ToList
                            partialEngagePointsAlong.RemoveAt(partialEngagePointsAlong.Count - 1)
                            If partialEngagePointsAlong.Any Then
                                AddThreadToolPath(newToolPath, partialEngagePointsAlong, Me.profileFeatureData.DirectionVector, retractExitPoint)
                            End If
                        End If
                        AddThreadToolPath(newToolPath, pointsAlong, Me.profileFeatureData.DirectionVector, retractExitPoint)
                    End If
                Next
            Else
                If tempProfileFeature IsNot Nothing Then
                    Me.document.GraphicsCollection.Remove(tempProfileFeature.GraphicsCollectionIndex)
                End If
                returnErrorMessage = My.Resources.ProfileThreadingUnableToGenerateRoughPasses
                DisplayError(returnErrorMessage, getToolPathException)
                Return False
            End If
        End If

        Dim finishStepAlong As Double = CType(Me.technology(ProfileThreadingCLCodes.CLStr_.FinishStepAlong).Value, Double)

        ' Finish passes run only when at least one is requested and the step along is nonzero.
        If Me.threadTech.NumberOfFinishPasses > 0 AndAlso
           finishStepAlong <> 0.0 Then
            ' Generate finish passes
            Dim firstControlEdge As Double
            Dim secondControlEdge As Double
            Dim controlEdgeShift As Boolean =
                CType(Me.technology(ProfileThreadingCLCodes.CLStr_.ControlEdgeShift).Value, Boolean)

            Dim finishCenterOutward? As Boolean = Nothing
            Dim finishContourFeature As Esprit.FeatureChain =
                GetFeatureForDirection(ProfileThreadingCLCodes.CLStr_.FinishDirection, tempProfileFeature, finishCenterOutward)
            ' A list is supplied only when control edge shift is on. GetToolPathGeometry fills it
            ' with the edge values found in the temporary operation.
            Dim controlEdges As List(Of Double) =
                If(controlEdgeShift,
                   New List(Of Double),
                   Nothing
                )
            Dim toolPathGeometry As IEnumerable(Of EspritGeometryBase.ComGeoBounded) =
                GetToolPathGeometry(finishContourFeature,
                                    GetTempFinishGrooveTech(),
                                    getToolPathException,
                                    controlEdges)
            ' The first and last edge values found are used. The shift stays on only if they
            ' differ, because equal edges would add nothing.
            If controlEdges IsNot Nothing AndAlso controlEdges.Any Then
                firstControlEdge = controlEdges.First
                secondControlEdge = controlEdges.Last
                controlEdgeShift = (firstControlEdge <> secondControlEdge)
            End If

            Dim newFinishToolPath As New List(Of Esprit.ToolPathItem)
            If toolPathGeometry IsNot Nothing AndAlso toolPathGeometry.Any Then
                ' Full engagement mode is checked against FinishMode. In that mode each feature's
                ' last stepped point is dropped below.
                Dim alternatingPasses As Boolean =
                    (CType(Me.technology(ProfileThreadingCLCodes.CLStr_.FinishMode).Value, Integer) = EspritConstants.espGrooveFinishMode.espFullEngagement)
                Dim comFeatures As List(Of EspritFeatures.ComFeature) = FeatureUtilities.GetComFeatures(toolPathGeometry)
                If comFeatures.Any Then
                    Dim featureUtility As EspritFeatures.FeatureUtility = New EspritFeatures.FeatureUtilityClass
                    Dim alternatingPassCount As Boolean =
                            (comFeatures.Count = 2)
                    ' Exactly two features outside full engagement: points of the two features are
                    ' interleaved pair by pair, and any extra points of the longer feature are cut
                    ' afterwards.
                    If Not alternatingPasses AndAlso alternatingPassCount Then
                        ' Special case, hard-coded for known pattern to allow better cut than rapid/retract
                        Dim alternatingPass As List(Of EspritGeometryBase.IComPoint)() = {
                            ComGeometryUtilities.GetPointsAlong(comFeatures.First, finishStepAlong, featureUtility).Skip(1).ToList,
                            ComGeometryUtilities.GetPointsAlong(comFeatures.Last, finishStepAlong, featureUtility).Skip(1).ToList,
                            New List(Of EspritGeometryBase.IComPoint)
                        }
                        ' For example, with 5 points on the first feature and 3 on the second, 3
                        ' pairs give a0, b0, a1, b1, a2, b2, and a3 and a4 are left over.
                        Dim pairsAtStart As Integer() = {alternatingPass(0).Count, alternatingPass(1).Count}
                        Dim pairsAvailable As Integer = pairsAtStart.Min
                        For pointPairIndex = 0 To pairsAvailable - 1
                            alternatingPass(2).Add(alternatingPass(0)(pointPairIndex))
                            alternatingPass(2).Add(alternatingPass(1)(pointPairIndex))
                        Next
                        If alternatingPass(2).Any Then
                            If startExtension <> 0.0 Then
                                ApplyStartExtension(alternatingPass(2))
                            End If
                            If controlEdgeShift Then
                                AddThreadToolPath(newFinishToolPath, alternatingPass(2), Me.profileFeatureData.DirectionVector, firstControlEdge, secondControlEdge, retractExitPoint)
                            Else
                                AddThreadToolPath(newFinishToolPath, alternatingPass(2), Me.profileFeatureData.DirectionVector, retractExitPoint)
                            End If
                        End If
                        ' Only one feature can have points left over, because the shorter one sets
                        ' the pair count. Equal counts leave nothing.
                        If pairsAtStart(0) > pairsAvailable Then
                            alternatingPass(2) = alternatingPass(0).Skip(pairsAvailable).ToList
                        ElseIf pairsAtStart(1) > pairsAvailable Then
                            alternatingPass(2) = alternatingPass(1).Skip(pairsAvailable).ToList
                        Else
                            alternatingPass(2) = Nothing
                        End If
                        ' Leftovers are ordered from the outside inward and cut without control
                        ' edge items. For a3 and a4 the order stays a3, a4.
                        If alternatingPass(2)?.Any Then
                            alternatingPass(2) = SortAlternating(alternatingPass(2), False)
                            If startExtension <> 0.0 Then
                                ApplyStartExtension(alternatingPass(2))
                            End If
                            AddThreadToolPath(newFinishToolPath, alternatingPass(2), Me.profileFeatureData.DirectionVector, retractExitPoint)
                        End If
                    Else
                        ' One first-edge item comes before all features, and a second-edge item
                        ' follows each feature.
                        If controlEdgeShift Then
                            AddControlEdgeShift(newFinishToolPath, firstControlEdge)
                        End If
                        For Each comFeature In comFeatures
                            Dim pointsAlong As List(Of EspritGeometryBase.IComPoint) =
                                ComGeometryUtilities.GetPointsAlong(comFeature, finishStepAlong, featureUtility).Skip(1).ToList
                            If alternatingPasses Then
                                pointsAlong.RemoveAt(pointsAlong.Count - 1)
                            End If
                            If pointsAlong.Any Then
                                If Me.startExtension <> 0.0 Then
                                    ApplyStartExtension(pointsAlong)
                                End If
                                AddThreadToolPath(newFinishToolPath, pointsAlong, Me.profileFeatureData.DirectionVector, retractExitPoint)
                            End If
                            If controlEdgeShift Then
                                AddControlEdgeShift(newFinishToolPath, secondControlEdge)
                            End If
                        Next
                    End If
                End If
            Else
                If tempProfileFeature IsNot Nothing Then
                    Me.document.GraphicsCollection.Remove(tempProfileFeature.GraphicsCollectionIndex)
                End If
                returnErrorMessage = My.Resources.ProfileThreadingUnableToGenerateFinishPass
                DisplayError(returnErrorMessage, getToolPathException)
                Return False
            End If

            ' Finish passes, with their repeats, are appended after any rough passes.
            AddFinishPasses(newToolPath, newFinishToolPath, retractExitPoint)
        End If

        ' The reversed clone was needed only to create the temporary operations, so it is removed
        ' before the splice.
        If tempProfileFeature IsNot Nothing Then
            Me.document.GraphicsCollection.Remove(tempProfileFeature.GraphicsCollectionIndex)
        End If
        ' Same splice as in BuildToolPathFinish. It returns False when neither stage produced any
        ' item.
        If newToolPath.Any Then
            Dim toolPathCopyArray As Esprit.ToolPathItem() =
                ToolPathUtilities.GetItemCopyArray(Me.toolPath)
            Dim roughOrFinishSubset As List(Of Esprit.ToolPathItem) =
                toolPathCopyArray.TakeWhile(Function(item) item.Type <> EspritConstants.espToolPathItemType.espToolPathThreadStartPoint).ToList
            Dim startPoint As EspritGeometry.ComPoint =
                TryCast(toolPathCopyArray.FirstOrDefault(Function(item) item.Type = EspritConstants.espToolPathItemType.espToolPathThreadStartPoint).data, EspritGeometry.ComPoint)
            AddEntry(roughOrFinishSubset, startPoint)

            Dim lastSegment As EspritGeometry.ComSegment =
                TryCast(newToolPath.LastOrDefault(Function(item) item.Type = EspritConstants.espToolPathItemType.espToolPathThreadSegment).Data, EspritGeometry.ComSegment)
            Dim exitPoint As EspritGeometryBase.IComPoint = lastSegment?.EndPoint

            roughOrFinishSubset.AddRange(newToolPath)
            Dim retractPoint As EspritGeometry.ComPoint =
                TryCast(toolPathCopyArray.FirstOrDefault(Function(item) item.Type = EspritConstants.espToolPathItemType.espToolPathThreadEndPoint).data, EspritGeometry.ComPoint)
            AddRetractExit(roughOrFinishSubset, retractPoint, retractExitPoint)
            Dim returnToolPath As List(Of Esprit.ToolPathItem) =
                toolPathCopyArray.SkipWhile(Function(item) item.Type <> EspritConstants.espToolPathItemType.espToolPathToolSwitch).ToList

            For Each item In returnToolPath
                Select Case item.Type
                    Case EspritConstants.espToolPathItemType.espToolPathThreadStartPoint
                        item.data = Me.firstThreadPoint
                    Case EspritConstants.espToolPathItemType.espToolPathThreadEndPoint
                        item.data = exitPoint
                End Select
                roughOrFinishSubset.Add(item)
            Next

            ToolPathUtilities.ReplaceArray(Me.toolPath, roughOrFinishSubset, 1)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Creates a new feature chain in the document that starts at the original's start extremity
    ''' and adds every element of the original in order, 1 through Count.
    ''' </summary>
    Private Function Clone(featureChain As Esprit.FeatureChain) As Esprit.FeatureChain
        Dim originalFeature As Esprit.FeatureChain = featureChain
        Dim cloneFeature As Esprit.FeatureChain =
                Me.document.FeatureChains.Add(originalFeature.Extremity(EspritConstants.espExtremityType.espExtremityStart))
        For sequenceNumber = 1 To originalFeature.Count
            cloneFeature.Add(originalFeature(sequenceNumber))
        Next
        Return cloneFeature
    End Function

    ''' <summary>
    ''' Writes the message, and the exception message if there is one, to the output window. It then
    ''' appends two line breaks and a pointer to that window to the caller's message.
    ''' </summary>
    Private Sub DisplayError(ByRef returnErrorMessage As String,
                             exception As Exception)
        OutputWindowUtilities.InitializeOutputWindow()
        OutputWindowUtilities.WriteLine(returnErrorMessage)
        If exception IsNot Nothing Then
            OutputWindowUtilities.WriteLine(exception.Message)
        End If
        returnErrorMessage += vbCrLf &
                              vbCrLf &
                              My.Resources.SeeOutputWindowForDetails
    End Sub


    ''' <summary>
    ''' Returns a point at the given level above lastPoint. Diameter work keeps X and sets Y, face
    ''' work keeps Y and sets X, and Z is always 0.
    ''' </summary>
    Private Function GetClearanceRetractPoint(lastPoint As EspritGeometryBase.IComPoint,
                                              clearanceRetractLevel As Double) As EspritGeometry.ComPoint
        If Not Me.diameterWork Then
            ' Face (front or back)
            Return ComGeometryUtilities.GetComPoint(clearanceRetractLevel, lastPoint.Y, 0.0)
        Else
            ' ID/OD
            Return ComGeometryUtilities.GetComPoint(lastPoint.X, clearanceRetractLevel, 0.0)
        End If
    End Function

    ''' <summary>
    ''' Returns the profile feature, or a reversed clone of it when the direction parameter selects
    ''' reverse-along. The clone is made only once and is returned through returnReversedFeature so
    ''' later calls can reuse it and the caller can delete it. returnRoughCenterOutward is filled
    ''' only if it is still empty.
    ''' </summary>
    Private Function GetFeatureForDirection(directionParameter As String,
                                            ByRef returnReversedFeature As Esprit.FeatureChain,
                                            Optional ByRef returnRoughCenterOutward As Boolean? = Nothing) As Esprit.FeatureChain
        Dim profileFeature As Esprit.FeatureChain = Me.profileFeatureData.ProfileFeature
        Dim direction As Integer = CType(Me.technology(directionParameter).Value, Integer)
        If direction = EspritConstants.espGrooveFinishDirection.espLatheFinishReverseAlong Then
            If returnReversedFeature Is Nothing Then
                returnReversedFeature = Clone(Me.profileFeatureData.ProfileFeature)
                returnReversedFeature.Reverse()
            End If
            profileFeature = returnReversedFeature
        End If
        If Not returnRoughCenterOutward.HasValue Then
            returnRoughCenterOutward = (direction = EspritConstants.espGrooveFinishDirection.espLatheFinishCenterOutward)
        End If
        Return profileFeature
    End Function

    ''' <summary>
    ''' Unit vector pointing toward each work type's clearance side, matching the plus or minus sign
    ''' used for clearanceLevel in the constructor. Unknown work types get +Y.
    ''' </summary>
    Private Function GetPeckVector() As EspritGeometryBase.IComVector
        Dim result As EspritGeometryBase.IComVector
        Select Case Me.profileFeatureData.WorkType
            Case ProfileThreadingWorkType.IDBelowCenter,
                 ProfileThreadingWorkType.ODAboveCenter
                result = ComGeometryUtilities.ComYVector
            Case ProfileThreadingWorkType.ODBelowCenter,
                 ProfileThreadingWorkType.IDAboveCenter
                result = ComGeometryUtilities.Reverse(ComGeometryUtilities.ComYVector)
            Case ProfileThreadingWorkType.Face
                result = ComGeometryUtilities.ComXVector
            Case ProfileThreadingWorkType.BackFace
                result = ComGeometryUtilities.Reverse(ComGeometryUtilities.ComXVector)
            Case Else
                result = ComGeometryUtilities.ComYVector
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Temporary finish contour technology that copies the thread tool, head, turret and entry and
    ''' exit settings. Extensions and chamfers are zero and FinishStepAlong is not involved, so its
    ''' feed moves trace the profile left after stockForFinish.
    ''' </summary>
    Private Function GetTempFinishContourTech() As EspritTechnology.Technology
        Dim tempTech As EspritTechnology.Technology = TechnologyUtilities.CreateDefaultTechnology(EspritConstants.espTechnologyType.espLatheFinishContour, Me.document.SystemUnit)
        Dim contourTech As EspritTechnology.ITechLatheContour1 = CType(tempTech, EspritTechnology.ITechLatheContour1)
        With contourTech
            .BackClearanceAngle = GetBackClearanceAngle()
            .ChamferAngle = 0.0
            .ChamferDistance = 0.0
            .Clearance = Me.threadTech.Clearance
            .CollisionDetection = GetCollisionDetection()
            .ControlEdgeShift = False
            .CutterCompNC = False
            .EndExtension = 0.0
            .EndOffsetPositioningType = GetEndOffsetPositioningType()
            .EntryMode = Me.threadTech.EntryMode
            .EntryPointX = Me.threadTech.EntryPointX
            .EntryPointZ = Me.threadTech.EntryPointZ
            .ExitMode = Me.threadTech.ExitMode
            .ExitPointX = Me.threadTech.ExitPointX
            .ExitPointZ = Me.threadTech.ExitPointZ
            .ExtensionDistance = 0.0
            .FinishLeadInType = 0
            .FinishLeadOutType = 0
            .FrontClearanceAngle = GetFrontClearanceAngle()
            .HeadID = Me.threadTech.HeadID
            .LatheToolOrientation = Me.threadTech.LatheToolOrientation
            .LatheToolOrientationAngle = Me.threadTech.LatheToolOrientationAngle
            .MachiningArea = EspritConstants.espMachiningArea.espThreadFinish
            .MachiningDirection = CType(Me.technology(ProfileThreadingCLCodes.CLStr_.FinishDirection).Value, EspritConstants.espGrooveFinishDirection)
            .OperationName = "Temporary for Profile Threading calculation (should automatically be deleted)"
            .StartExtension = 0.0
            .StartOffsetPositioningType = GetStartOffsetPositioningType()
            .ToolBlend = GetToolBlend()
            .ToolID = Me.threadTech.ToolID
            .TurretName = Me.threadTech.TurretName
            .TypeOfWork = Me.threadTech.TypeOfWork
            .UndercuttingMode = GetUndercuttingMode()
            .XStock = Me.stockForFinish
            .ZStock = Me.stockForFinish
        End With
        Return tempTech
    End Function

    ''' <summary>
    ''' Temporary finish groove technology (finish pass only, no rough pass) with the thread tool
    ''' and settings. Its feed moves and edge shift items supply the points and control edges for
    ''' finish passes in BuildToolPathStandard.
    ''' </summary>
    Private Function GetTempFinishGrooveTech() As EspritTechnology.Technology
        Dim tempTech As EspritTechnology.Technology = TechnologyUtilities.CreateDefaultTechnology(EspritConstants.espTechnologyType.espLatheFinishGroove2, Me.document.SystemUnit)
        Dim grooveTech As EspritTechnology.ITechLatheGroove1 = CType(tempTech, EspritTechnology.ITechLatheGroove1)
        With grooveTech
            .AlternateCutDirection = False
            .Clearance = Me.threadTech.Clearance
            .ControlEdgeShift = CType(Me.technology(ProfileThreadingCLCodes.CLStr_.ControlEdgeShift).Value, Boolean)
            .CutterCompNC = False
            .EngagementAngle = 0.0
            .EntryExitClearance = Me.threadTech.Clearance
            .EntryMode = Me.threadTech.EntryMode
            .EntryPointX = Me.threadTech.EntryPointX
            .EntryPointZ = Me.threadTech.EntryPointZ
            .ExitMode = Me.threadTech.ExitMode
            .ExitPointX = Me.threadTech.ExitPointX
            .ExitPointZ = Me.threadTech.ExitPointZ
            .ExtraPlungeDepth = 0.0
            .FinishEnableExtraPlunge = False
            .FinishMode = CType(Me.technology("505").Value, EspritConstants.espGrooveFinishMode)
            .FinishPass = True
            .FullRetractIdepth = 0.0
            .HeadID = Me.threadTech.HeadID
            .LatheToolOrientation = Me.threadTech.LatheToolOrientation
            .LatheToolOrientationAngle = Me.threadTech.LatheToolOrientationAngle
            .OperationName = "Temporary for Profile Threading calculation (should automatically be deleted)"
            .RoughPass = False
            .ToolBlend = GetToolBlend()
            .ToolID = Me.threadTech.ToolID
            .TurretName = Me.threadTech.TurretName
            .TypeOfWork = Me.threadTech.TypeOfWork
            .XStockForFinish = Me.stockForFinish
            .ZStockForFinish = Me.stockForFinish
        End With
        Return tempTech
    End Function

    ''' <summary>
    ''' Runs the given technology on the feature as a temporary operation. It keeps only the items
    ''' between its thread start and end point items, then deletes the operation. It returns Nothing
    ''' if creation fails, with the exception returned by reference.
    ''' </summary>
    Private Function GetToolPathGeometry(feature As Esprit.FeatureChain,
                                         technology As EspritTechnology.Technology,
                                         ByRef returnException As Exception,
                                         Optional ByRef returnControlEdges As List(Of Double) = Nothing) As IEnumerable(Of EspritGeometryBase.ComGeoBounded)
        Dim operation As Esprit.PartOperation = Nothing
        If Not OperationUtilities.TryCreateOperation(feature,
                                                     technology,
                                                     operation,
                                                     returnException) Then
            Return Nothing
        End If

        ' The SkipWhile and Skip(1) drop everything up to and including the start point, and
        ' TakeWhile stops at the end point. Approach and departure moves are therefore excluded.
        Dim toolPathWithoutRapids As List(Of Esprit.ToolPathItem) = ToolPathUtilities.GetItemCopyArray(operation.ToolPath).SkipWhile(Function(item) item.Type <> EspritConstants.espToolPathItemType.espToolPathThreadStartPoint).Skip(1).TakeWhile(Function(item) item.Type <> EspritConstants.espToolPathItemType.espToolPathThreadEndPoint).ToList
        Me.document.GraphicsCollection.Remove(operation.GraphicsCollectionIndex)
        ' Edge values are collected only when the caller supplied a list, and each value is read
        ' from the item's first element data.
        If returnControlEdges IsNot Nothing Then
            Dim controlEdgeShiftItems As IEnumerable(Of Esprit.ToolPathItem) = toolPathWithoutRapids.Where(Function(item) IsEdgeShiftItem(item))
            If controlEdgeShiftItems.Any Then
                returnControlEdges.AddRange(controlEdgeShiftItems.Select(Function(item) item.ElementData(0)))
            End If
        End If
        ' Only feed arcs and segments whose data is bounded geometry are returned, so rapid moves
        ' never become pass geometry.
        Return toolPathWithoutRapids.Where(Function(item) IsFeedArcOrSegment(item.Type)).Select(Function(item) item.data).OfType(Of EspritGeometryBase.ComGeoBounded)
    End Function

#Region "Technology Parameters"

    ''' <summary>
    ''' Each getter below returns its technology parameter when the CL code exists, and a fixed
    ''' default when it does not.
    ''' </summary>
    Private Function GetBackClearanceAngle() As Double
        With Me.technology
            If Not .HasClCode(ProfileThreadingCLCodes.CL_.BackClearanceAngle) Then
                Return 0.0
            End If
            Return CType(.Item(ProfileThreadingCLCodes.CLStr_.BackClearanceAngle).Value, Double)
        End With
    End Function

    Private Function GetCollisionDetection() As Boolean
        With Me.technology
            If Not .HasClCode(ProfileThreadingCLCodes.CL_.CollisionDetection) Then
                Return True
            End If
            Return CType(.Item(ProfileThreadingCLCodes.CLStr_.CollisionDetection).Value, Boolean)
        End With
    End Function

    Private Function GetEndOffsetPositioningType() As EspritConstants.espLatheOffsetPositioningType
        With Me.technology
            If Not .HasClCode(ProfileThreadingCLCodes.CL_.EndOffsetPositioningType) Then
                Return EspritConstants.espLatheOffsetPositioningType.espEndPrevious
            End If
            Return CType(.Item(ProfileThreadingCLCodes.CLStr_.EndOffsetPositioningType).Value, EspritConstants.espLatheOffsetPositioningType)
        End With
    End Function

    Private Function GetFrontClearanceAngle() As Double
        With Me.technology
            If Not .HasClCode(ProfileThreadingCLCodes.CL_.FrontClearanceAngle) Then
                Return 0.0
            End If
            Return CType(.Item(ProfileThreadingCLCodes.CLStr_.FrontClearanceAngle).Value, Double)
        End With
    End Function

    ''' <summary>
    ''' Technologies without the current peck code fall back to the legacy parameter instead of a
    ''' default.
    ''' </summary>
    Private Function GetFullEngagePeckIncrement() As Double
        With Me.technology
            If Not .HasClCode(ProfileThreadingCLCodes.CL_.FullEngagePeckIncrement) Then
                Return CType(.Item(ProfileThreadingCLCodes.CLStr_.LegacyFullEngagePeckIncrement).Value, Double)
            End If
            Return CType(.Item(ProfileThreadingCLCodes.CLStr_.FullEngagePeckIncrement).Value, Double)
        End With
    End Function

    Private Function GetStartOffsetPositioningType() As EspritConstants.espLatheOffsetPositioningType
        With Me.technology
            If Not .HasClCode(ProfileThreadingCLCodes.CL_.StartOffsetPositioningType) Then
                Return EspritConstants.espLatheOffsetPositioningType.espStartPrevious
            End If
            Return CType(.Item(ProfileThreadingCLCodes.CLStr_.StartOffsetPositioningType).Value, EspritConstants.espLatheOffsetPositioningType)
        End With
    End Function

    Private Function GetToolBlend() As Boolean
        With Me.technology
            If Not .HasClCode(ProfileThreadingCLCodes.CL_.ToolBlend) Then
                Return False
            End If
            Return CType(.Item(ProfileThreadingCLCodes.CLStr_.ToolBlend).Value, Boolean)
        End With
    End Function

    Private Function GetUndercuttingMode() As EspritConstants.espLatheUndercuttingMode
        With Me.technology
            If Not .HasClCode(ProfileThreadingCLCodes.CL_.UndercuttingMode) Then
                Return EspritConstants.espLatheUndercuttingMode.espLatheNoUndercutting
            End If
            Return CType(.Item(ProfileThreadingCLCodes.CLStr_.UndercuttingMode).Value, EspritConstants.espLatheUndercuttingMode)
        End With
    End Function

#End Region

    ''' <summary>
    ''' Recognizes the edge shift items that AddControlEdgeShift and the temporary groove operation
    ''' produce.
    ''' </summary>
    Private Shared Function IsEdgeShiftItem(toolpathItem As Esprit.ToolPathItem) As Boolean
        Return toolpathItem.AuxCode = 338 AndAlso
               toolpathItem.Type = EspritConstants.espToolPathItemType.espToolPathNC
    End Function

    ''' <summary>
    ''' Cutting-move types accepted as pass geometry. Every other type is rejected.
    ''' </summary>
    Private Shared Function IsFeedArcOrSegment(toolpathItemType As EspritConstants.espToolPathItemType) As Boolean
        Select Case toolpathItemType
            Case EspritConstants.espToolPathItemType.espToolPathFeedArc,
                 EspritConstants.espToolPathItemType.espLINEAR,
                 EspritConstants.espToolPathItemType.espToolPathCWArc,
                 EspritConstants.espToolPathItemType.espToolPathCCWArc,
                 EspritConstants.espToolPathItemType.espToolPathCanonicalSegment
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Interleaves the front half of the list with the back half. Callers pass only non-empty
    ''' lists. With centerOutward False, p1..p5 become p1, p5, p2, p4, p3, working from both ends
    ''' toward the middle. With centerOutward True, p1..p4 become p2, p3, p1, p4, working from the
    ''' middle outward.
    ''' </summary>
    Private Function SortAlternating(points As IEnumerable(Of EspritGeometryBase.IComPoint),
                                     Optional centerOutward As Boolean = False) _
        As List(Of EspritGeometryBase.IComPoint)

        ' Sort points alternating though the two sides of the network so that controlled
        ' pairs of points are adjacent. 
        Dim sortedList As New List(Of EspritGeometryBase.IComPoint)
        ' For an odd count the first half gets the extra point. For example, 5 points split into 3
        ' and 2.
        Dim halfway As Integer = points.Count() \ 2
        If points.Count Mod 2 > 0 Then
            halfway += 1
        End If
        Dim first As IEnumerable(Of EspritGeometryBase.IComPoint) = points.Take(halfway)
        Dim second As IEnumerable(Of EspritGeometryBase.IComPoint) = points.Skip(halfway)

        If centerOutward Then
            ' At center point, first list is first
            first = first.Reverse
        Else
            ' At center point, second list is first
            second = second.Reverse
        End If

        ' Odd numbered points on first list, even numbered on second
        Dim stopIndex As Integer = first.Count - 1
        ' Pairs every index except the last one of the first half, which is added after the loop.
        For listIndex = 0 To stopIndex - 1
            sortedList.Add(first.ElementAt(listIndex))
            sortedList.Add(second.ElementAt(listIndex))
        Next
        sortedList.Add(first.ElementAt(stopIndex))
        ' The second half has a matching last point only when the count is even.
        If second.Count = halfway Then
            sortedList.Add(second.ElementAt(stopIndex))
        End If

        Return sortedList
    End Function
End Class
