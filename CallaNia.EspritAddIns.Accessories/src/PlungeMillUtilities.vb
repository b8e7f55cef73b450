Imports ComGeometry = EspritGeometry
Imports ComGeometryBase = EspritGeometryBase
Imports ComTypes = Esprit
Imports CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.ToolPathUtilities

Partial Public Class PlungeMillUtilities

#Region "Methods"

    ''' <summary>
    ''' Adds the optional dwell and then a feed retract from plungeToPoint. The retract is straight
    ''' when retractRadius is 0 and an arc otherwise. The returned point is where the retract ends,
    ''' and callers start the next rapid from it.
    ''' </summary>
    Private Shared Function AddRetract(
                toolPathItems As Generic.List(Of ComTypes.ToolPathItem),
                toolVector As ComGeometry.ComVector,
                plungeToPoint As ComGeometryBase.IComPoint,
                dwellTime As Double,
                retractDistance As Double,
                retractRadius As Double,
                retractReference As ComGeometryBase.IComPoint,
                retractVector As ComGeometry.ComVector
                ) As ComGeometry.ComPoint

        ' A zero or negative dwellTime emits nothing.
        If dwellTime > 0 Then
            ' dwell
            AddCLCodeChange(toolPathItems, 212, dwellTime)
        End If

        Dim retractMovePoint As ComGeometry.ComPoint
        ' A straight retract starts at plungeToPoint, but its end is measured from
        ' retractReference. Any retract allowance already applied to retractReference therefore
        ' shifts the end along the tool vector.
        If retractRadius = 0 Then
            retractMovePoint = GetComPoint(retractReference, retractVector, retractDistance)
            toolPathItems.Add(CreateFeedSegmentItem(plungeToPoint, retractMovePoint))

        Else
            '   retract with a minor arc
            Dim retractDiameter As Double = 2 * retractRadius
            '  this point is twice the retractRadius from the plungeToPoint along the retract vector
            Dim retractStartPoint As ComGeometry.ComPoint = GetComPoint(plungeToPoint, retractVector, retractDiameter)

            '  this point is retractRadius perpendicular to the retract vector from the midpoint between the feature and retractStartPoint
            Dim arcCenterPoint As ComGeometry.ComPoint = GetComPoint(GetMidPoint(plungeToPoint, retractStartPoint), toolVector, -retractRadius)
            ' When retractVector is perpendicular to toolVector, the chord is 2r long and the
            ' center sits r below its midpoint. That gives a quarter circle of radius r times root
            ' 2. Example: retractRadius 1 gives a chord 2 long and an arc radius of about 1.414.
            Dim arcItem As ComGeometryBase.IComArc = GeoUtility.Arc3(plungeToPoint, Nothing, arcCenterPoint, Nothing, retractStartPoint, Nothing)

            ' A retractDistance of zero is treated like a full-length retract. The whole arc is
            ' used and retractReference is ignored.
            Select Case retractDistance
                Case 0, Is >= retractDiameter
                    '   use the whole minor arc
                    retractMovePoint = retractStartPoint

                ' Worked number: retractRadius 1 and retractDistance 1.5 give an offset of
                ' sqrt(1 + 0.5 * 1.5) - 1, about 0.323, along the tool vector from plungeToPoint, then a
                ' step of 1.5 along retractVector. Here the end is measured from plungeToPoint,
                ' not retractReference.
                Case Is > retractRadius
                    ' height of the arc above its chord at retractDistance along the chord
                    Dim retractMoveItemEndPointPointAlongArcY As Double = System.Math.Sqrt(retractRadius * retractRadius + (retractDiameter - retractDistance) * retractDistance) - retractRadius

                    ' the final point of the retract move is in a straight line from
                    '  this point along the arc through the retract point perpendicular to the tool vector
                    retractMovePoint = GetComPoint(GetComPoint(plungeToPoint, toolVector, retractMoveItemEndPointPointAlongArcY), retractVector, retractDistance)

                    arcItem = GeoUtility.QuickKeep(arcItem, plungeToPoint, plungeToPoint, retractMovePoint)

                ' Covers a retractDistance up to retractRadius, including negative values. The end
                ' point is measured from retractReference, as in the straight retract.
                Case Else
                    '   short or negative retract move, trim the arc at the retract point
                    retractMovePoint = GetComPoint(retractReference, retractVector, retractDistance)

                    arcItem = GeoUtility.QuickKeep(arcItem, plungeToPoint, plungeToPoint, retractMovePoint)

            End Select
            toolPathItems.Add(CreateToolPathItem(CType(13, EspritConstants.espToolPathItemType), 0, arcItem))
        End If

        Return retractMovePoint
    End Function

    ''' <summary>
    ''' Emits the peck cycles that come before the final plunge of one location. retractPoint is set
    ''' to where the tool ends after the last peck, and the caller starts the final feed from there.
    ''' Callers only call this when peckIncrement has a value.
    ''' </summary>
    Private Shared Sub AddPecks(
            toolPathItems As Generic.List(Of ComTypes.ToolPathItem),
                toolVector As ComGeometry.ComVector,
                topPoint As ComGeometryBase.IComPoint,
                clearanceDistance As Double,
                clearancePoint As ComGeometry.ComPoint,
                dwellTime As Double,
                retractAllowanceDistance As Double,
                retractDistance As Double,
                retractRadius As Double,
                retractVector As ComGeometry.ComVector,
                totalPlungeDepth As Double,
                firstPeckIncrement As Double?,
                peckIncrement As Double?,
                fullRetractIDepth As Double?,
                ByRef retractPoint As ComGeometry.ComPoint
                )

        ' The first peck uses firstPeckIncrement when given, otherwise peckIncrement. Later pecks
        ' always add peckIncrement.
        Dim currentIncrement As Double = If(firstPeckIncrement, CDbl(peckIncrement))

        ' When the first increment already reaches the full depth, no pecks are emitted and the
        ' final feed starts from clearancePoint.
        If currentIncrement >= totalPlungeDepth Then
            retractPoint = clearancePoint
            Return
        End If

        Dim currentStartPoint As ComGeometry.ComPoint = clearancePoint
        ' Example: depth 10, first increment 3 and peck 2 give ceiling(3.5) = 4 pecks, to depths
        ' 3, 5, 7 and 9. The caller feeds the last stretch to 10. The count is taken before the
        ' retract allowance adjustment below, so that adjustment does not change it.
        Dim peckCount As Integer = CType(Math.Ceiling((totalPlungeDepth - currentIncrement) / CDbl(peckIncrement)), Integer)

        If retractAllowanceDistance < 0 Then
            totalPlungeDepth += retractAllowanceDistance
        End If

        ' There are three modes. fullRetractIDepth 0 returns each peck only to clearance above its
        ' own bottom. Any other value mixes short returns with periodic full retracts. No value
        ' fully retracts every peck.
        If fullRetractIDepth.HasValue Then
            Dim retractIDepth As Double = CDbl(fullRetractIDepth)

            If retractIDepth = 0 Then
                ' no incremental retract
                For i As Integer = 0 To peckCount - 1
                    '   peck
                    Dim pecktoPoint As ComGeometry.ComPoint = GetComPoint(topPoint, toolVector, -currentIncrement)

                    ' The first peck feeds from clearancePoint. Each later peck feeds from
                    ' clearanceDistance above the previous peck bottom.
                    toolPathItems.Add(CreateFeedSegmentItem(currentStartPoint, pecktoPoint))

                    '   retract until clear of part
                    Dim retractCompletePoint As ComGeometry.ComPoint

                    If retractAllowanceDistance = 0 Then
                        retractCompletePoint = pecktoPoint
                    Else
                        retractCompletePoint = GetComPoint(pecktoPoint, toolVector, retractAllowanceDistance)
                    End If

                    ' With neither a retract distance nor a radius there is no retract move, so
                    ' the following rapid starts at the peck bottom.
                    If retractDistance = 0 AndAlso retractRadius = 0 Then
                        retractPoint = pecktoPoint
                    Else
                        retractPoint = AddRetract(toolPathItems, toolVector, pecktoPoint, dwellTime, retractDistance, retractRadius, retractCompletePoint, retractVector)
                    End If

                    '   get ready to rapid clear of all obstructions
                    currentStartPoint = GetComPoint(pecktoPoint, toolVector, clearanceDistance)

                    Dim rapidMoveItemEndPoint As ComGeometry.ComPoint
                    ' Without a retract vector the rapid goes straight along the tool vector. With
                    ' one, it rapids parallel to the tool vector at the retracted offset, then
                    ' moves sideways back over the peck.
                    If retractVector Is Nothing Then
                        ' rapid clear of all obstructions
                        toolPathItems.Add(CreateRapidSegmentItem(retractPoint, currentStartPoint))
                    Else
                        '   full length return
                        rapidMoveItemEndPoint = GetComPoint(currentStartPoint, retractVector, retractDistance)

                        toolPathItems.Add(CreateRapidSegmentItem(retractPoint, rapidMoveItemEndPoint))
                        toolPathItems.Add(CreateRapidSegmentItem(rapidMoveItemEndPoint, currentStartPoint))
                    End If

                    '   count the peck
                    currentIncrement += CDbl(peckIncrement)
                Next

            Else
                '   incremental retract
                '   full retract to +rapid clearance, rapid down to -clearance, retract to +rapid... so on
                Dim rapidReturnBottom As ComGeometry.ComPoint

                If retractVector Is Nothing Then
                    ' just retract down to clearance
                    rapidReturnBottom = clearancePoint
                Else
                    ' rapidReturnBottom sits retractDistance along the retract vector from
                    ' clearancePoint. Full retracts therefore travel to the offset side before
                    ' moving across to clearancePoint.
                    rapidReturnBottom = GetComPoint(clearancePoint, retractVector, retractDistance)
                End If

                For i As Integer = 0 To peckCount - 1
                    '   peck
                    Dim pecktoPoint As ComGeometry.ComPoint = GetComPoint(topPoint, toolVector, -currentIncrement)

                    toolPathItems.Add(CreateFeedSegmentItem(currentStartPoint, pecktoPoint))

                    '   retract until clear of part
                    Dim retractCompletePoint As ComGeometry.ComPoint

                    If retractAllowanceDistance = 0 Then
                        retractCompletePoint = pecktoPoint
                    Else
                        retractCompletePoint = GetComPoint(pecktoPoint, toolVector, retractAllowanceDistance)
                    End If

                    If retractDistance = 0 AndAlso retractRadius = 0 Then
                        retractPoint = pecktoPoint
                    Else
                        retractPoint = AddRetract(toolPathItems, toolVector, pecktoPoint, dwellTime, retractDistance, retractRadius, retractCompletePoint, retractVector)
                    End If

                    '   get ready to rapid clear of all obstructions
                    currentStartPoint = GetComPoint(pecktoPoint, toolVector, clearanceDistance)

                    ' The threshold grows by fullRetractIDepth after every full retract. Example: threshold 4 with
                    ' pecks at 3, 5, 7 and 9 gives a short return at 3 and a full retract at 5
                    ' (threshold becomes 8). It then gives a short return at 7 and a full retract
                    ' at 9 (threshold 12).
                    If currentIncrement < retractIDepth Then
                        ' incremental retract
                        If retractVector Is Nothing Then
                            ' rapid clear of all obstructions
                            toolPathItems.Add(CreateRapidSegmentItem(retractPoint, currentStartPoint))
                        Else
                            '   full length return
                            Dim rapidMoveItemEndPoint As ComGeometry.ComPoint = GetComPoint(currentStartPoint, retractVector, retractDistance)

                            toolPathItems.Add(CreateRapidSegmentItem(retractPoint, rapidMoveItemEndPoint))
                            toolPathItems.Add(CreateRapidSegmentItem(rapidMoveItemEndPoint, currentStartPoint))
                        End If
                    Else
                        '   full retract then clear of all obstructions
                        toolPathItems.Add(CreateRapidSegmentItem(retractPoint, rapidReturnBottom))
                        toolPathItems.Add(CreateRapidSegmentItem(rapidReturnBottom, clearancePoint))

                        '   now comes the full retract increment!
                        retractIDepth += CDbl(fullRetractIDepth)

                        ' After a full retract the tool rapids back down to clearanceDistance
                        ' above the current peck bottom, ready for the next peck.
                        toolPathItems.Add(CreateRapidSegmentItem(clearancePoint, currentStartPoint))
                    End If

                    '   count the peck
                    currentIncrement += CDbl(peckIncrement)
                Next
            End If

        Else
            '   full retract each peck
            Dim rapidReturnBottom As ComGeometry.ComPoint

            If retractVector Is Nothing Then
                ' just retract down to clearance
                rapidReturnBottom = clearancePoint
            Else
                rapidReturnBottom = GetComPoint(clearancePoint, retractVector, retractDistance)
            End If

            For i As Integer = 0 To peckCount - 1
                '   peck
                Dim pecktoPoint As ComGeometry.ComPoint = GetComPoint(topPoint, toolVector, -currentIncrement)

                toolPathItems.Add(CreateFeedSegmentItem(currentStartPoint, pecktoPoint))

                '   retract until clear of part
                Dim retractCompletePoint As ComGeometry.ComPoint

                If retractAllowanceDistance = 0 Then
                    retractCompletePoint = pecktoPoint
                Else
                    retractCompletePoint = GetComPoint(pecktoPoint, toolVector, retractAllowanceDistance)
                End If

                If retractDistance = 0 AndAlso retractRadius = 0 Then
                    retractPoint = pecktoPoint
                Else
                    retractPoint = AddRetract(toolPathItems, toolVector, pecktoPoint, dwellTime, retractDistance, retractRadius, retractCompletePoint, retractVector)
                End If

                ' rapid retract all the way to the minor retract start point
                toolPathItems.Add(CreateRapidSegmentItem(retractPoint, rapidReturnBottom))

                ' When retractVector is Nothing, rapidReturnBottom equals clearancePoint, so this
                ' second move would have zero length and is not added.
                If retractVector Is Nothing Then
                    ' rapid retract not needed
                Else
                    '   full length return
                    toolPathItems.Add(CreateRapidSegmentItem(rapidReturnBottom, clearancePoint))
                End If

                ' now that the full retract is complete, get ready to rapid clear of all obstructions
                currentStartPoint = GetComPoint(pecktoPoint, toolVector, clearanceDistance)

                'this is the full retract move
                toolPathItems.Add(CreateRapidSegmentItem(clearancePoint, currentStartPoint))

                '   count the peck
                currentIncrement += CDbl(peckIncrement)
            Next
        End If

        retractPoint = currentStartPoint

    End Sub

    ''' <summary>
    ''' Emits one complete location: approach, optional pecks, final feed, optional retract and the
    ''' rapid back up. lastRapidRetractPoint brings in the exit point of the previous location for
    ''' this approach, then is replaced with this location's exit point. When it is Nothing, the
    ''' first item is a start point instead of a rapid.
    ''' </summary>
    Private Shared Sub AddPlunge(
                toolPathItems As Generic.List(Of ComTypes.ToolPathItem),
                toolVector As ComGeometry.ComVector,
                clearanceDistance As Double,
                nextLocation As PlungeLocation,
                dwellTime As Double,
                retractAllowanceDistance As Double,
                retractDistance As Double,
                retractRadius As Double,
                retractVector As ComGeometry.ComVector,
                stockAllowanceFloors As Double,
                ByRef lastRapidRetractPoint As ComGeometryBase.IComPoint,
                rapidClearance As Double?,
                firstPeckIncrement As Double?,
                peckIncrement As Double?,
                fullRetractIDepth As Double?
            )

        ' plunges to the total plunge depth one time

        ' lastRapidRetractPoint is assigned either:
        '   the rapid retract point above the retract of this plunge, when the plunge is designed to retract, or
        '   the rapid clearance point (or clearance point) of this plunge

        Dim currentLocation As PlungeLocation = nextLocation
        ' rapid clear above the top point of the location
        Dim clearancePoint As ComGeometry.ComPoint = GetComPoint(currentLocation.TopPoint, toolVector, clearanceDistance)
        Dim rapidClearancePoint As ComGeometry.ComPoint = Nothing

        ' With a rapid clearance, the approach arrives at that height above the top point and then
        ' rapids down to the normal clearance.
        If rapidClearance.HasValue Then
            rapidClearancePoint = GetComPoint(currentLocation.TopPoint, toolVector, CDbl(rapidClearance))

            If lastRapidRetractPoint Is Nothing Then
                toolPathItems.Add(CreateStartPointItem(rapidClearancePoint, -1))
            Else
                toolPathItems.Add(CreateRapidSegmentItem(lastRapidRetractPoint, rapidClearancePoint))
            End If

            toolPathItems.Add(CreateRapidSegmentItem(rapidClearancePoint, clearancePoint))

        ElseIf lastRapidRetractPoint Is Nothing Then
            toolPathItems.Add(CreateStartPointItem(clearancePoint, -1))
        Else
            toolPathItems.Add(CreateRapidSegmentItem(lastRapidRetractPoint, clearancePoint))
        End If


        ' allow for stock allowance floors by reducing the feed plunge depth
        Dim plungeToPoint As ComGeometryBase.IComPoint
        ' Example: a bottom 10 below the top with a 0.2 floor allowance feeds to 9.8 below the
        ' top.
        If stockAllowanceFloors = 0 Then
            plungeToPoint = currentLocation.BottomPoint
        Else
            plungeToPoint = GetComPoint(currentLocation.BottomPoint, toolVector, stockAllowanceFloors)
        End If

        Dim lastFeedRetractPoint As ComGeometry.ComPoint = Nothing

        ' The retract path needs a retract vector and a positive retract distance or radius.
        ' Anything else falls through to the straight plunge below.
        If retractVector Is Nothing Then
            ' not designed to always retract

        Else
            If retractDistance > 0 OrElse retractRadius > 0 Then
                '   designed to retract
                Dim plungeTotalDepth As Double = currentLocation.TotalDepth - stockAllowanceFloors

                If peckIncrement.HasValue Then
                    AddPecks(toolPathItems, toolVector, currentLocation.TopPoint, clearanceDistance, clearancePoint, dwellTime, retractAllowanceDistance, retractDistance, retractRadius, retractVector, plungeTotalDepth, firstPeckIncrement, peckIncrement, fullRetractIDepth, lastFeedRetractPoint)
                End If

                '   advance the feed plunge the retract allowance distance if provided
                '   and remember the actual feedPlungeMoveToItem end point
                Dim feedPlungeMoveToItemEndPoint, feedPlungeMoveToItemStartPoint As ComGeometryBase.IComPoint

                ' A positive allowance keeps the feed at plungeToPoint and starts the retract
                ' measurement that far up. A negative allowance stops the feed short by its size
                ' and measures the retract from plungeToPoint.
                If retractAllowanceDistance >= 0 Then
                    feedPlungeMoveToItemEndPoint = plungeToPoint

                    If retractAllowanceDistance = 0 Then
                        feedPlungeMoveToItemStartPoint = plungeToPoint
                    Else
                        feedPlungeMoveToItemStartPoint = GetComPoint(plungeToPoint, toolVector, Math.Abs(retractAllowanceDistance))
                    End If

                Else
                    feedPlungeMoveToItemEndPoint = GetComPoint(plungeToPoint, toolVector, Math.Abs(retractAllowanceDistance))
                    feedPlungeMoveToItemStartPoint = plungeToPoint
                End If

                '   feed move to item 
                If peckIncrement Is Nothing Then
                    toolPathItems.Add(CreateFeedSegmentItem(clearancePoint, feedPlungeMoveToItemEndPoint))
                Else
                    ' After pecks, the final feed starts from where AddPecks left the tool.
                    toolPathItems.Add(CreateFeedSegmentItem(lastFeedRetractPoint, feedPlungeMoveToItemEndPoint))
                End If

                '   retract the last plunge pass
                lastFeedRetractPoint = AddRetract(toolPathItems, toolVector, feedPlungeMoveToItemEndPoint, dwellTime, retractDistance, retractRadius, feedPlungeMoveToItemStartPoint, retractVector)

                '   rapid to the lastRapidRetractPoint above the top point of the current location
                Dim finaleRapidTotalDepth As Double
                ' This is the distance along the tool vector from the retract end back to the
                ' chosen clearance above the top. Example: depth 10, clearance 1 and floor
                ' allowance 0.2 give 10.8.
                If rapidClearancePoint Is Nothing Then
                    finaleRapidTotalDepth = currentLocation.TotalDepth + clearanceDistance - stockAllowanceFloors
                Else
                    finaleRapidTotalDepth = currentLocation.TotalDepth + CDbl(rapidClearance) - stockAllowanceFloors
                End If
                ' A positive allowance already raised the retract reference, so it is subtracted
                ' here to land at the same height.
                If retractAllowanceDistance > 0 Then
                    finaleRapidTotalDepth -= retractAllowanceDistance
                End If

                ' The rapid goes straight along the tool vector, so the exit point keeps the
                ' sideways offset of the retract. The next approach starts from it.
                lastRapidRetractPoint = GetComPoint(lastFeedRetractPoint, toolVector, finaleRapidTotalDepth)
                toolPathItems.Add(CreateRapidSegmentItem(lastFeedRetractPoint, lastRapidRetractPoint))
                Return
            End If
        End If

        ' Pecks here get no retract vector, so every peck return rapids straight along the tool
        ' vector.
        If peckIncrement.HasValue Then
            Dim plungeTotalDepth As Double = currentLocation.TotalDepth - stockAllowanceFloors
            AddPecks(toolPathItems, toolVector, currentLocation.TopPoint, clearanceDistance, clearancePoint, dwellTime, retractAllowanceDistance, retractDistance, retractRadius, Nothing, plungeTotalDepth, firstPeckIncrement, peckIncrement, fullRetractIDepth, lastFeedRetractPoint)

            '   feed move to item 
            toolPathItems.Add(CreateFeedSegmentItem(lastFeedRetractPoint, plungeToPoint))
        Else
            ' feed plunge
            toolPathItems.Add(CreateFeedSegmentItem(clearancePoint, plungeToPoint))
        End If

        ' not designed to always retract
        lastRapidRetractPoint = If(rapidClearancePoint, clearancePoint)

        ' Dwell is only emitted inside AddRetract, so this path adds none at the final bottom.
        toolPathItems.Add(CreateRapidSegmentItem(plungeToPoint, lastRapidRetractPoint))

        ' advance the location
        currentLocation = Nothing
    End Sub

#End Region

End Class
