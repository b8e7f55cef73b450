' Rewrites the tool path of a turning operation so the tool pulls out of the cut after a maximum
' cut length or after a number of feed passes. A pullout is a retract, an optional park with a
' stop or chip-break stop, and a re-approach, or a dwell instead of a retract. The constructor
' reads the technology, narrows the rough/finish strategy, derives the plane and retract direction
' from the feature, prebuilds the CL code item lists, and then calls UpdateOperation.
' UpdateOperation splits the path and passes its profiles to InsertPulloutByCutLength or
' InsertPulloutByNumberOfPasses. These build moves through InsertPulloutAt and
' InsertPulloutInRapid, which share the retract vector, plane flag and park fields.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritGeometry

Public Class TurningPulloutOperation

   ''' <summary>
   ''' Wraps the operation's technology; every pullout setting read below, including strategy,
   ''' lengths, park modes, and approach and retract types, comes through it.
   ''' </summary>
   Private ReadOnly pulloutTech As TurningPulloutTechnology
   Private ReadOnly defaultParkVector As ComVector = Nothing
   ''' <summary>
   ''' Direction in which the tool leaves the cut, set only by AnalyzeFeature. The constructor stops
   ''' before UpdateOperation while it is still Nothing, so every later helper reads its components
   ''' without a null check. Its components lie in the feature's plane: X and Z when featurePlaneZX
   ''' is True, X and Y otherwise.
   ''' </summary>
   Private defaultRetractVector As ComVector = Nothing
   ''' <summary>
   ''' True when the feature lies in the ZX plane. False means XY, where the turning length axis is
   ''' mapped onto X and the turning diameter axis onto Y. Every Turning helper below switches on
   ''' it.
   ''' </summary>
   Private ReadOnly featurePlaneZX As Boolean
   ''' <summary>
   ''' Side sign, -1 or +1 from SpindleSideType, used as a multiplier in the face and end retract
   ''' vectors.
   ''' </summary>
   Private spindleSide As SpindleSideType

   ''' <summary>
   ''' Groove work type. It comes from a TurningFeatureChain when that names outside, inside or face
   ''' work, and otherwise from technology parameter 261 in the constructor. AnalyzeFeature picks
   ''' the retract vector formula by it; a value matching none of its cases leaves
   ''' defaultRetractVector Nothing.
   ''' </summary>
   Private ReadOnly typeOfWork As EspritConstants.espGrooveWorkType?
   ''' <summary>
   ''' True only when both park axes resolve to a value, in which case parkPosition is built once in
   ''' UpdateOperation. Otherwise GetParkItemsWithCoolantChanges rebuilds parkPosition on each call
   ''' from the one configured axis and the current clearance point, with parkPositionX taking
   ''' precedence over parkPositionZ.
   ''' </summary>
   Private fixedParkPosition As Boolean
   Private parkPosition As ComPoint
   Private parkPositionX As Double?
   Private parkPositionZ As Double?
   ''' <summary>
   ''' Coolant value restored when the tool comes back from a park. It comes from the override
   ''' parameter when enabled, else from the first tool. Zero selects Position_4069 marker items
   ''' instead of coolant off and on items for the clearance moves.
   ''' </summary>
   Private ReadOnly originalCoolant As Integer

   ''' <summary>
   ''' Prebuilt item lists spliced into the new path at fixed points: after the initial retract, on
   ''' the way out to and back from the park (clearance outbound and inbound), at each dwell, after
   ''' each re-approach (insert pullout on), and at the stop. insertStopItems stays Nothing unless
   ''' park or chip break is enabled.
   ''' </summary>
   Private ReadOnly afterInitialRetractItems As IEnumerable(Of Esprit.ToolPathItem)
   Private ReadOnly clearanceOutboundItems As IEnumerable(Of Esprit.ToolPathItem)
   Private ReadOnly clearanceInboundItems As IEnumerable(Of Esprit.ToolPathItem)
   Private ReadOnly dwellItems As IEnumerable(Of Esprit.ToolPathItem)
   Private ReadOnly insertPulloutOnItems As IEnumerable(Of Esprit.ToolPathItem)
   Private ReadOnly insertStopItems As IEnumerable(Of Esprit.ToolPathItem)

   ''' <summary>
   ''' Strategy from the technology, narrowed in the constructor to rough-only or finish-only when
   ''' one of the two pass kinds does not exist. UpdateOperation uses it to decide which profiles
   ''' receive pullouts.
   ''' </summary>
   Private ReadOnly effectiveStrategy As TurningPulloutTechnology.PulloutStrategy
   Private ReadOnly finishPass As Boolean
   Private ReadOnly roughPass As Boolean
   ''' <summary>
   ''' Number of finish passes at the end of the cut. UpdateOperation subtracts it from the feed
   ''' profile count to find how many leading feed profiles are rough. Outside threading it is 1 or
   ''' 0.
   ''' </summary>
   Private ReadOnly finishPasses As Integer
   Private ReadOnly roughPasses As Integer

   ''' <summary>
   ''' Runs the whole rewrite. Any Exit Sub before UpdateOperation leaves the operation's tool path
   ''' as it was, and so does an InsertPullout setting of No.
   ''' </summary>
   Public Sub New(operation As Esprit.PartOperation)
      Dim spindleOrientation As Integer
      Dim pulloutOperation As EspritTechnology.Technology = DirectCast(operation.Technology, EspritTechnology.Technology)
      pulloutTech = New TurningPulloutTechnology(pulloutOperation)
      If pulloutTech.InsertPullout <> TurningPulloutTechnology.PulloutType.No Then

         ' Threading takes explicit pass counts from parameters 218 and 941; a pass kind exists
         ' when its count is positive.
         If pulloutTech.IsThreading Then
            With pulloutOperation
               roughPasses = .Item("218").Value
               roughPass = roughPasses > 0
               finishPasses = .Item("941").Value
               finishPass = finishPasses > 0
            End With
         Else
            With pulloutOperation
               ' For other operations the rough pass is assumed unless CL code 238 is present and
               ' false, while the finish pass needs CL code 239 present and true.
               roughPass = Not .HasClCode(CLCodes.CL.CL_238) OrElse .Item("238").Value
               finishPass = .HasClCode(CLCodes.CL.CL_239) AndAlso .Item("239").Value
            End With
            finishPasses = If(finishPass, 1, 0)
         End If

         effectiveStrategy = pulloutTech.Strategy
         ' A Both strategy is narrowed rather than rejected: with no rough pass it becomes
         ' finish-only, and with no finish pass rough-only. A one-sided strategy whose pass kind
         ' is absent ends the constructor with no change to the path. Example: threading with
         ' parameter 941 at 0 and strategy Both gives finishPass False and effectiveStrategy
         ' rough-only.
         Select Case effectiveStrategy
            Case TurningPulloutTechnology.PulloutStrategy.PulloutBothRoughAndFinish
               If Not roughPass Then
                  effectiveStrategy = TurningPulloutTechnology.PulloutStrategy.PulloutOnFinishPassesOnly
               ElseIf Not finishPass Then
                  effectiveStrategy = TurningPulloutTechnology.PulloutStrategy.PulloutOnRoughPassesOnly
               End If
            Case TurningPulloutTechnology.PulloutStrategy.PulloutOnFinishPassesOnly
               If Not finishPass Then Exit Sub
            Case TurningPulloutTechnology.PulloutStrategy.PulloutOnRoughPassesOnly
               If Not roughPass Then Exit Sub
         End Select

         If operation.Feature Is Nothing Then
            Exit Sub
         End If
         ' GetExtremityPoints fills grooveLocations and may set typeOfWork. Only feature chains
         ' and turning feature chains qualify, so any other feature ends the constructor here.
         Dim grooveLocations As Esprit.Point() = Nothing
         If Not GetExtremityPoints(operation.Feature, grooveLocations, typeOfWork) Then
            Exit Sub
         End If

         ' Turning zero point is at home position for length and diameter axes
         Dim diameterAxisHomePosition As Double = 999
         ' Both home values reach GetParkPosition through UpdateOperation for the Home and
         ' RelativeToHome park modes, where a relative park value is added to them.
         Dim lengthAxisHomePosition As Double = 999

         If Not typeOfWork.HasValue Then
            ' Use the work type of the technology when the feature does not provide one
            typeOfWork = CType(pulloutOperation.Item("261").Value, EspritConstants.espGrooveWorkType)
         End If
         ' AnalyzeFeature sets featurePlaneZX, spindleSide and defaultRetractVector.
         ' spindleOrientation is never assigned in this constructor, so it is passed as 0. A zero
         ' extremity sign or an unmatched work type leaves the vector Nothing, and the check below
         ' then returns without touching the path.
         AnalyzeFeature(grooveLocations, spindleOrientation, featurePlaneZX)
         If defaultRetractVector Is Nothing Then
            Exit Sub
         End If

         ' If original coolant is true...insert 7 code (determine insert based on ADD and OVR and tool type)...original coolant calls for ADD and OVR only if IS is enabled
         '  Else original coolant can be:  0 for no coolant...as 7254 SF     So for clearance outbound, turn off, for clearance inbound, turn on previous value

         Dim coolantOverride As Integer? = Nothing
         ' An override replaces the coolant taken from the tool. usesNewCoolant then stays False, so
         ' the coolant changes use NextCoolant_214.
         If GetCoolantOverride(pulloutOperation) Then
            ' Insert Override "Coolant On" after traverse into pullout, clearing in retract beyond feature without pullout
            Dim pulloutOverrideCoolantCode As EspritTechnology.Parameter = If(pulloutOperation.HasClCode(CLCodes.CL.Coolant_7254), pulloutOperation.Item("7254"), Nothing)
            ' Only a 7254 parameter on the technology supplies the override value. With the
            ' override flag set but no 7254 code, coolantOverride stays empty and the coolant is
            ' taken from the tool.
            If pulloutOverrideCoolantCode IsNot Nothing Then
               coolantOverride = CInt(pulloutOverrideCoolantCode.Value)
            End If
         End If
         Dim usesNewCoolant As Boolean = False
         If coolantOverride.HasValue Then
            originalCoolant = coolantOverride.Value
         Else
            ' Determine original coolant from tool base points if not otherwise overridden
            Dim firstTool As EspritTechnology.Tool = Nothing
            ' If no first tool is found, originalCoolant stays 0, which selects the marker items
            ' below rather than coolant changes.
            If ToolUtilities.TryGetTool1(pulloutOperation, firstTool) Then
               originalCoolant = ToolUtilities.GetCoolantValue(firstTool, usesNewCoolant)
            End If
         End If

         afterInitialRetractItems = ToolPathUtilities.CreateCLCodeChangeItems(CLCodes.CL.Position_4069, 2)

         ' One dwell list built from the technology's DwellTime serves every dwell that
         ' InsertDwell inserts.
         dwellItems = ToolPathUtilities.CreateCLCodeChangeItems(CLCodes.CL.DwellTime_212, pulloutTech.DwellTime)

         ' With a coolant in use, the outbound items switch it off before the move to the park and
         ' the inbound items restore originalCoolant on the way back; both tag the change as an
         ' insert-pullout change. Without coolant, Position_4069 items with values 3 and 5 mark
         ' the same two points instead.
         If originalCoolant <> 0 Then
            ' Insert or override the coolant of the retract path in RETRACT BEYOND SELECTION
            ' 7254 original Coolant in SF   214 NEXT coolant in MF

            Dim coolantCLCode As CLCodes.CL = If(usesNewCoolant, CLCodes.CL.Coolant_7254, CLCodes.CL.NextCoolant_214)
            clearanceOutboundItems = ToolPathUtilities.CreateCLCodeChangeItems(coolantCLCode, EspritConstants.espCoolantType.espCoolantOff, TurningPulloutCLCodes.CL_.InsertPullout, TurningPulloutCLCodes.CLCodeChangeType.ClearanceOutbound)
            clearanceInboundItems = ToolPathUtilities.CreateCLCodeChangeItems(coolantCLCode, originalCoolant, TurningPulloutCLCodes.CL_.InsertPullout, TurningPulloutCLCodes.CLCodeChangeType.ClearanceInbound)
         Else

            clearanceOutboundItems = ToolPathUtilities.CreateCLCodeChangeItems(CLCodes.CL.Position_4069, 3)

            clearanceInboundItems = ToolPathUtilities.CreateCLCodeChangeItems(CLCodes.CL.Position_4069, 5)

         End If

         ' Update single combined setting for Insert Pullout with Stop and Park settings
         insertPulloutOnItems = ToolPathUtilities.CreateCLCodeChangeItems(CLCodes.CL.Position_4069, pulloutTech.InsertPullout)

         ' insertStopItems is built only when the pullout parks or breaks chips. With neither it
         ' stays Nothing, which InsertInitialRetract and InsertPulloutAt check before adding it. A
         ' nonzero StopCode emits a Stop_213 change; otherwise a Position_4069 item carries the
         ' stop mode.
         If pulloutTech.InsertPulloutPark OrElse pulloutTech.InsertPulloutChipBreak Then
            ' Overcutting for Chip Break prevention set for Stop without Park (intended contact with next pass)
            ' Stop and Park used for measuring diameter before overcutting
            Dim pulloutStopMode As TurningPulloutCLCodes.CLCodeChangeType = If(pulloutTech.InsertPulloutPark, TurningPulloutCLCodes.CLCodeChangeType.InsertPulloutPark, TurningPulloutCLCodes.CLCodeChangeType.InsertPulloutChipBreak)
            If pulloutTech.StopCode <> 0 Then
               insertStopItems = ToolPathUtilities.CreateCLCodeChangeItems(CLCodes.CL.Stop_213, pulloutTech.StopCode, TurningPulloutCLCodes.CL_.InsertPullout, pulloutStopMode)
            Else
               insertStopItems = ToolPathUtilities.CreateCLCodeChangeItems(CLCodes.CL.Position_4069, pulloutStopMode)
            End If
         End If
         ' UpdateOperation runs last because it reads every field set above: the retract vector,
         ' plane flag, coolant lists and stop list.
         UpdateOperation(operation, diameterAxisHomePosition, lengthAxisHomePosition)

      End If
   End Sub

   ''' <summary>
   ''' Builds rapids from the clearance point back to the approach point according to ApproachType;
   ''' any other type adds nothing. X first goes through a corner with the clearance point's turning
   ''' Z and the approach point's turning X, so the diameter move comes first; Z first uses the
   ''' opposite corner. Example in ZX: clearance (X 30, Z 5) to approach (X 20, Z -8) with X first
   ''' rapids to (X 20, Z 5), then to (X 20, Z -8).
   ''' </summary>
   Private Sub AddApproachItems(newToolPath As List(Of Esprit.ToolPathItem), clearancePosition As EspritGeometryBase.IComPoint, approachPoint As EspritGeometryBase.IComPoint)
      Select Case pulloutTech.ApproachType
         Case TurningPulloutTechnology.PulloutApproachType.PulloutApproachXAndZ
            ' Arcs would be possible, but ending point conversion to radius isn't implemented, so use line moves
            ToolPathUtilities.TryAddRapidSegmentItem(newToolPath, clearancePosition, approachPoint)
         Case TurningPulloutTechnology.PulloutApproachType.PulloutApproachXFirst
            Dim cornerPoint As ComPoint = GetComPointTurning(clearancePosition, approachPoint)
            ToolPathUtilities.TryAddRapidSegmentItem(newToolPath, clearancePosition, cornerPoint)
            ToolPathUtilities.TryAddRapidSegmentItem(newToolPath, cornerPoint, approachPoint)
         Case TurningPulloutTechnology.PulloutApproachType.PulloutApproachZFirst
            Dim cornerPoint As ComPoint = GetComPointTurning(approachPoint, clearancePosition)
            ToolPathUtilities.TryAddRapidSegmentItem(newToolPath, clearancePosition, cornerPoint)
            ToolPathUtilities.TryAddRapidSegmentItem(newToolPath, cornerPoint, approachPoint)
      End Select

   End Sub

   ''' <summary>
   ''' Adds rapids from the initial retract point to the clearance point, the mirror of
   ''' AddApproachItems. A turning component of the clearance direction that points against
   ''' defaultRetractVector is first pulled back to the initial retract point's coordinate, so the
   ''' move never heads back toward the part on that axis. A zero component is left alone. The
   ''' coordinate is written into the clearancePosition passed in, not into a copy.
   ''' </summary>
   Private Sub AddRetractItems(newToolPath As List(Of Esprit.ToolPathItem), initialRetractPoint As EspritGeometryBase.IComPoint, clearancePosition As EspritGeometryBase.IComPoint)

      ' If a component of the clearance direction differs in sign from the retract vector,
      '  pull back the clearance point to the InitialRetract value
      Dim clearanceVector As ComVector = ComGeometryUtilities.GetComVector(initialRetractPoint, clearancePosition, True)
      ' Example: retract vector (X +0.7, Z +0.7), initial retract (X 20, Z -4) and clearance (X
      ' 25, Z -10). The Z direction is negative against a positive retract Z, so clearance Z
      ' becomes -4 and the rapid goes to (X 25, Z -4).
      Select Case Math.Sign(clearanceVector.X)
         Case 0
         Case Math.Sign(defaultRetractVector.X)
         Case Else
            clearancePosition.X = initialRetractPoint.X
      End Select
      If featurePlaneZX Then
         Select Case Math.Sign(clearanceVector.Z)
            Case 0
            Case Math.Sign(defaultRetractVector.Z)
            Case Else
               clearancePosition.Z = initialRetractPoint.Z
         End Select
      Else
         Select Case Math.Sign(clearanceVector.Y)
            Case 0
            Case Math.Sign(defaultRetractVector.Y)
            Case Else
               clearancePosition.Y = initialRetractPoint.Y
         End Select
      End If
      Select Case pulloutTech.RetractType
         Case TurningPulloutTechnology.PulloutRetractType.PulloutRetractXAndZ
            ' Arcs would be possible, but ending point conversion to radius isn't implemented, so use line moves
            ToolPathUtilities.TryAddRapidSegmentItem(newToolPath, initialRetractPoint, clearancePosition)

         ' X first corners at the clearance point's turning X and the initial retract point's
         ' turning Z. Z first corners at the initial retract point's turning X and the clearance
         ' point's turning Z. Any other retract type adds no items.
         Case TurningPulloutTechnology.PulloutRetractType.PulloutRetractXFirst
            Dim cornerPoint As ComPoint = GetComPointTurning(initialRetractPoint, clearancePosition)
            ToolPathUtilities.TryAddRapidSegmentItem(newToolPath, initialRetractPoint, cornerPoint)
            ToolPathUtilities.TryAddRapidSegmentItem(newToolPath, cornerPoint, clearancePosition)

         Case TurningPulloutTechnology.PulloutRetractType.PulloutRetractZFirst
            Dim cornerPoint As ComPoint = GetComPointTurning(clearancePosition, initialRetractPoint)
            ToolPathUtilities.TryAddRapidSegmentItem(newToolPath, initialRetractPoint, cornerPoint)
            ToolPathUtilities.TryAddRapidSegmentItem(newToolPath, cornerPoint, clearancePosition)
      End Select
   End Sub

   ''' <summary>
   ''' Derives the plane and the retract vector from the feature's extremities and typeOfWork. Rough
   ''' and contour pullouts retract at an angle: InitialRetractAngle under the maximum cut length
   ''' criterion, and 45 degrees otherwise. The other kinds retract straight along one turning axis.
   ''' </summary>
   Private Sub AnalyzeFeature(featureExtremity As Esprit.Point(), spindleOrientation As Integer, ByRef featurePlaneZX As Boolean)

      ' Start and End extremities are first and last, the midpoint lies between them
      Dim groovePointStart As Esprit.Point = featureExtremity.First
      Dim groovePointEnd As Esprit.Point = featureExtremity.Last

      ' ** WARNING ** This function assumes a turning feature on a single ZX or XY plane
      Dim featureExtremityZ As Double() = {groovePointStart.Z, groovePointEnd.Z}
      Dim featureExtremityX As Double() = {groovePointStart.X, groovePointEnd.X}

      ' Analyze the feature, provide a turning component vector and its extremities, variable X or Y
      If SystemToleranceProvider.WithinTolerance(featureExtremity(1).Z) AndAlso
         SystemToleranceProvider.WithinTolerance(featureExtremityZ(0)) AndAlso
         SystemToleranceProvider.WithinTolerance(featureExtremityZ(1)) Then
         ' Turning in the XY plane
         featureExtremityZ = {groovePointStart.X, groovePointEnd.X}
         featureExtremityX = {groovePointStart.Y, groovePointEnd.Y}
      Else
         featurePlaneZX = True
      End If

      Dim zCross As Integer
      Dim vectorC As Double
      Dim vectorS As Double
      Dim extremitySign As Integer

      ' Example, outside work at 45 degrees: turning Z ends 0 and -20 give extremitySign -1, and
      ' turning X ends 15 and 15 give zCross +1. The vector is then turning Z +0.707 and turning X
      ' +0.707, against the Z direction of travel and out from the axis. An extremitySign of 0,
      ' meaning equal turning Z ends, leaves the vector Nothing.
      If pulloutTech.IsRough OrElse pulloutTech.IsContour Then

         Dim gashAngle As Double
         gashAngle = CommonTrig.ToRadians(If(pulloutTech.Criterion = TurningPulloutTechnology.PulloutCriterion.PulloutByMaximumCutLength, pulloutTech.InitialRetractAngle, 45))
         vectorC = Math.Cos(gashAngle)
         vectorS = Math.Sin(gashAngle)

         Select Case typeOfWork
            Case EspritConstants.espGrooveWorkType.espOutside
               extremitySign = Math.Sign(featureExtremityZ(1) - featureExtremityZ(0))
               ' zCross is the sign of the summed turning X ends and tells which side of the axis
               ' the feature is on. Outside work retracts away from the axis with it; inside work,
               ' below, retracts toward the axis with its negation.
               zCross = Math.Sign(featureExtremityX(1) + featureExtremityX(0))
               If extremitySign <> 0 Then
                  ' Set the retract vector
                  defaultRetractVector = GetComVectorTurning(-extremitySign * vectorC, zCross * vectorS)
               End If
            ' Face and end work swap roles: the sine goes on turning Z with the spindle side sign,
            ' and the cosine on turning X against the extremity sign. With GetSpindleSide
            ' returning Left (-1), face retracts toward +Z and end toward -Z.
            Case EspritConstants.espGrooveWorkType.espFace
               extremitySign = Math.Sign(featureExtremityX(1) - featureExtremityX(0))

               '  X featureExtremity location is opposite retract direction in vector
               If extremitySign <> 0 Then
                  spindleSide = GetSpindleSide(spindleOrientation)
                  defaultRetractVector = GetComVectorTurning(-spindleSide * vectorS, -extremitySign * vectorC)
               End If
            Case EspritConstants.espGrooveWorkType.espInside
               extremitySign = Math.Sign(featureExtremityZ(1) - featureExtremityZ(0))
               zCross = Math.Sign(featureExtremityX(1) + featureExtremityX(0))
               If extremitySign <> 0 Then
                  ' Set the retract vector
                  defaultRetractVector = GetComVectorTurning(-extremitySign * vectorC, -zCross * vectorS)
               End If
            Case EspritConstants.espGrooveWorkType.espEnd
               extremitySign = Math.Sign(featureExtremityX(1) - featureExtremityX(0))
               If extremitySign <> 0 Then
                  spindleSide = GetSpindleSide(spindleOrientation)
                  defaultRetractVector = GetComVectorTurning(spindleSide * vectorS, -extremitySign * vectorC)
               End If

         End Select

      Else
         ' Vector for spindle side and Z should be zero along the feature Length, only X.   Z should lay between the groove extremities
         Select Case typeOfWork
            ' Straight retracts: outside moves only along turning X with sign zCross, and inside
            ' with -zCross. With the Left spindle side, face moves along +Z and end along -Z.
            ' Example: an outside groove whose turning X ends are 15 and 15 retracts along (Z 0, X
            ' +1).
            Case EspritConstants.espGrooveWorkType.espOutside
               zCross = Math.Sign(featureExtremityX(1) + featureExtremityX(0))

               ' X vector is compliment of Y value of cross product of groove extremities against Z axis
               defaultRetractVector = GetComVectorTurning(0, zCross)
            Case EspritConstants.espGrooveWorkType.espFace
               spindleSide = GetSpindleSide(spindleOrientation)
               ' X vector points in the negative direction of the Spindle side (as valued -1, +1), so multiple by -1
               defaultRetractVector = GetComVectorTurning(-spindleSide, 0)
            Case EspritConstants.espGrooveWorkType.espInside
               zCross = Math.Sign(featureExtremityX(1) + featureExtremityX(0))

               ' X vector is compliment of Y value of cross product of groove extremities against Z axis
               '  the retract vector must point 90 degrees in the negative direction of the Y cross-product value
               defaultRetractVector = GetComVectorTurning(0, -zCross)
            Case EspritConstants.espGrooveWorkType.espEnd
               spindleSide = GetSpindleSide(spindleOrientation)
               defaultRetractVector = GetComVectorTurning(spindleSide, 0)
         End Select

      End If

   End Sub

   ''' <summary>
   ''' Builds a point from the turning Z of the first argument and the turning X of the second. In
   ''' the ZX plane these are Z and X; in XY they are X and Y. The plane's third coordinate is
   ''' always 0.
   ''' </summary>
   Private Function GetComPointTurning(turningPointZ As EspritGeometryBase.IComPoint, turningPointX As EspritGeometryBase.IComPoint) As ComPoint
      If featurePlaneZX Then
         Return ComGeometryUtilities.GetComPoint(turningPointX.X, 0, turningPointZ.Z)
      Else
         Return ComGeometryUtilities.GetComPoint(turningPointZ.X, turningPointX.Y, 0)
      End If
   End Function

   ''' <summary>
   ''' Same mapping for vectors: in XY the turning Z component becomes X and the turning X component
   ''' becomes Y, with Z 0.
   ''' </summary>
   Private Function GetComVectorTurning(turningComponentZ As Double, turningComponentX As Double) As ComVector
      If featurePlaneZX Then
         ' When a turning part is set on the ZX plane, the turning X value is the X component of the vector
         Return ComGeometryUtilities.GetComVector(turningComponentX, 0, turningComponentZ, True)
      Else
         Return ComGeometryUtilities.GetComVector(turningComponentZ, turningComponentX, 0, True)
      End If
   End Function

   ''' <summary>
   ''' For a feature chain or a turning feature chain, returns True and fills the array with the
   ''' start, end and middle extremities in that order. Only a turning feature chain can set
   ''' returnTypeOfWork, and only for outside, inside and face work; otherwise the value passed in
   ''' is kept. Any other feature returns False and leaves both outputs unchanged.
   ''' </summary>
   Private Function GetExtremityPoints(feature As Esprit.IFeature, ByRef returnExtremityPoints As Esprit.Point(), ByRef returnTypeOfWork As EspritConstants.espGrooveWorkType?) As Boolean
      Dim extremityFeatureChain As Esprit.FeatureChain = TryCast(feature, Esprit.FeatureChain)
      If extremityFeatureChain IsNot Nothing Then
         With extremityFeatureChain
            returnExtremityPoints =
               {.Extremity(EspritConstants.espExtremityType.espExtremityStart),
                .Extremity(EspritConstants.espExtremityType.espExtremityEnd),
                .Extremity(EspritConstants.espExtremityType.espExtremityMiddle)}
         End With

         Return True
      Else

         Dim extremityTFeatureChain As Esprit.TurningFeatureChain = TryCast(feature, Esprit.TurningFeatureChain)
         If extremityTFeatureChain IsNot Nothing Then
            With extremityTFeatureChain
               returnExtremityPoints = {
                     .Extremity(EspritConstants.espExtremityType.espExtremityStart),
                     .Extremity(EspritConstants.espExtremityType.espExtremityEnd),
                     .Extremity(EspritConstants.espExtremityType.espExtremityMiddle)}
               Select Case .WorkType
                  Case EspritConstants.espTurningFeatureWorkType.espTurningGrooveFeatureChainOutside
                     returnTypeOfWork = EspritConstants.espGrooveWorkType.espOutside
                  Case EspritConstants.espTurningFeatureWorkType.espTurningGrooveFeatureChainInside
                     returnTypeOfWork = EspritConstants.espGrooveWorkType.espInside
                  Case EspritConstants.espTurningFeatureWorkType.espTurningGrooveFeatureChainFace
                     returnTypeOfWork = EspritConstants.espGrooveWorkType.espFace
               End Select
            End With
            Return True
         End If
      End If
      Return False
   End Function

   ''' <summary>
   ''' True only when CL code 7101 is present on the technology and its value converts to True; a
   ''' missing code counts as no override.
   ''' </summary>
   Private Function GetCoolantOverride(opTech As EspritTechnology.ITechnology) As Boolean
      Dim coolantOverrideCode As EspritTechnology.Parameter = If(opTech.HasClCode(CLCodes.CL.CoolantOverride_7101), opTech.Item("7101"), Nothing)
      Return coolantOverrideCode IsNot Nothing AndAlso CBool(coolantOverrideCode.Value)
   End Function

   ''' <summary>
   ''' Resolves one park axis. Absolute uses the value as given, Home ignores it and uses the home
   ''' position, and RelativeToHome offsets the home position by it. Any other mode returns Nothing,
   ''' which leaves the axis free. Example: RelativeToHome with a value of -49 and a home of 999
   ''' gives 950.
   ''' </summary>
   Private Function GetParkPosition(parkAxisMode As EspritConstants.espToolChangeMovementType, parkPositionValue As Double, homePosition As Double) As Double?
      Select Case parkAxisMode
         Case EspritConstants.espToolChangeMovementType.espAbsolute
            Return parkPositionValue
         Case EspritConstants.espToolChangeMovementType.espHome
            Return homePosition
         Case EspritConstants.espToolChangeMovementType.espRelativeToHome
            Return homePosition + parkPositionValue
      End Select
      Return Nothing
   End Function

   ''' <summary>
   ''' Returns Left for every argument, so the face and end vectors in AnalyzeFeature always use a
   ''' side sign of -1.
   ''' </summary>
   Private Function GetSpindleSide(Optional spindleOrientation As Integer = 0) As SpindleSideType
      Return SpindleSideType.Left
   End Function

   ''' <summary>
   ''' Builds the stop sequence at the park point. When the clearance point is already the park
   ''' point, only the stop items are returned. Otherwise it rapids to the park and stops. Unless
   ''' this is the final retract of the path, it then rapids back to the clearance point; on the
   ''' final retract it ends with a CL code change item at the park point with aux code -2.
   ''' </summary>
   Private Function GetParkItems(clearancePosition As EspritGeometryBase.IComPoint, Optional finalRetractProfile As Boolean = False) As IEnumerable(Of Esprit.ToolPathItem)
      If clearancePosition.IsSame(parkPosition) Then
         ' Insert pullout option, no rapids
         Return insertStopItems
      Else
         ' Insert pullout option, rapids to and from park position
         Dim items As New List(Of Esprit.ToolPathItem)
         ToolPathUtilities.TryAddRapidSegmentItem(items, clearancePosition, parkPosition)
         items.AddRange(insertStopItems)
         If Not finalRetractProfile Then
            ToolPathUtilities.TryAddRapidSegmentItem(items, parkPosition, clearancePosition)
         Else
            ToolPathUtilities.AddToolPathItem(items, EspritConstants.espToolPathItemType.espCLCodeChange, -2, parkPosition)
         End If
         Return items
      End If
   End Function

   ''' <summary>
   ''' When the clearance and park points differ in both turning coordinates, routes to and from the
   ''' park through an intermediate point, giving two single-axis rapids each way. The comparison is
   ''' exact, not within tolerance. If either coordinate is equal, the two-point version above is
   ''' used.
   ''' </summary>
   Private Function GetParkItems(clearancePosition As EspritGeometryBase.IComPoint, intermediateTurningZ As Double, intermediateTurningX As Double, Optional finalRetractProfile As Boolean = False) As IEnumerable(Of Esprit.ToolPathItem)
      If Not TurningZAndXDiffer(clearancePosition, parkPosition) Then
         ' If turning component Z or X is the same, simple part profile moves to clearance or custom park point
         Return GetParkItems(clearancePosition, finalRetractProfile)
      Else
         ' Insert pullout option, rapids to and from intermediate, rapid to park position
         Dim intermediatePosition As ComPoint = If(featurePlaneZX, ComGeometryUtilities.GetComPoint(intermediateTurningX, 0, intermediateTurningZ), ComGeometryUtilities.GetComPoint(intermediateTurningZ, intermediateTurningX, 0))
         Dim items As New List(Of Esprit.ToolPathItem)
         ToolPathUtilities.TryAddRapidSegmentItem(items, clearancePosition, intermediatePosition)
         ToolPathUtilities.TryAddRapidSegmentItem(items, intermediatePosition, parkPosition)

         items.AddRange(insertStopItems)

         ToolPathUtilities.TryAddRapidSegmentItem(items, parkPosition, intermediatePosition)
         ToolPathUtilities.TryAddRapidSegmentItem(items, intermediatePosition, clearancePosition)
         Return items
      End If
   End Function

   ''' <summary>
   ''' Wraps a park sequence in the clearance outbound and inbound items, so the coolant change, or
   ''' its marker, surrounds the whole excursion. It serves every pullout that parks and the final
   ''' retract.
   ''' </summary>
   Private Function GetParkItemsWithCoolantChanges(clearancePosition As EspritGeometryBase.IComPoint, Optional finalRetractProfile As Boolean = False) As List(Of Esprit.ToolPathItem)
      Dim items As New List(Of Esprit.ToolPathItem)(clearanceOutboundItems)

      ' Check for any change to drive values to fix park position
      If featurePlaneZX Then
         ' Without a fixed park, the point is rebuilt on each call. A configured X is combined
         ' with the clearance point's turning Z; failing that, a configured Z is combined with the
         ' clearance point's turning X. Example in ZX: park X 80 alone with clearance (X 30, Z
         ' -12) gives park (X 80, Z -12). With neither axis configured, parkPosition keeps its
         ' last value.
         If Not fixedParkPosition Then
            If parkPositionX.HasValue Then
               parkPosition = ComGeometryUtilities.GetComPoint(parkPositionX.Value, 0, clearancePosition.Z)
            ElseIf parkPositionZ.HasValue Then
               parkPosition = ComGeometryUtilities.GetComPoint(clearancePosition.X, 0, parkPositionZ.Value)
            End If
         End If
      Else
         If Not fixedParkPosition Then
            If parkPositionX.HasValue Then
               parkPosition = ComGeometryUtilities.GetComPoint(clearancePosition.X, parkPositionX.Value, 0)
            ElseIf parkPositionZ.HasValue Then
               parkPosition = ComGeometryUtilities.GetComPoint(parkPositionZ.Value, clearancePosition.Y, 0)
            End If
         End If

      End If

      ' A missing park point, or one within tolerance of the clearance point, inserts the stop
      ' with no rapids.
      If parkPosition Is Nothing OrElse parkPosition.IsSameTolerance(clearancePosition, SystemToleranceProvider.DefaultSystemTolerance.Value) Then
         ' Insert pullout option, no rapids
         items.AddRange(insertStopItems)
      Else

         ' Check to see if vector arises from the clearance point is consistent with retract direction
         '  Check displacement vector against the retract Vector for both turning components
         Dim displacementVector As ComVector = ComGeometryUtilities.GetComVector(clearancePosition, parkPosition, True)
         ' vectorValidForRetract holds when the move from clearance to park runs against the
         ' retract vector on both turning axes. The stop is then inserted without moving to the
         ' park; otherwise the park return mode picks the route.
         Dim vectorValidForRetract As Boolean
         If featurePlaneZX Then
            vectorValidForRetract = Math.Sign(displacementVector.Z * defaultRetractVector.Z) < 0 AndAlso Math.Sign(displacementVector.X * defaultRetractVector.X) < 0
         Else
            vectorValidForRetract = Math.Sign(displacementVector.X * defaultRetractVector.X) < 0 AndAlso Math.Sign(displacementVector.Y * defaultRetractVector.Y) < 0
         End If
         If vectorValidForRetract Then
            items.AddRange(insertStopItems)
         Else

            Dim parkItems As IEnumerable(Of Esprit.ToolPathItem) = Nothing

            Select Case pulloutTech.ParkReturnMode
               Case EspritConstants.espParkReturnMode.espPRMSequence

                  parkItems = GetParkItems(clearancePosition, finalRetractProfile)
               ' Counter and clearance modes move along turning X first: the intermediate keeps
               ' the clearance turning Z and takes the park X when configured. Leading and tangent
               ' modes move along turning Z first. Example in ZX with clearance (X 30, Z -12) and
               ' park (X 80, Z 10): counter mode passes (X 80, Z -12), and leading mode passes (X
               ' 30, Z 10).
               Case EspritConstants.espParkReturnMode.espPRMCounter, EspritConstants.espParkReturnMode.espPRMClearance
                  ' First Go Down to Z, then Go Across to the Park Position
                  Dim intermediateTurningZ = If(featurePlaneZX, clearancePosition.Z, clearancePosition.X)
                  Dim intermediateTurningX = If(parkPositionX, If(featurePlaneZX, clearancePosition.X, clearancePosition.Y))

                  parkItems = GetParkItems(clearancePosition, intermediateTurningZ, intermediateTurningX, finalRetractProfile)
               Case EspritConstants.espParkReturnMode.espPRMLeading, EspritConstants.espParkReturnMode.espPRMTangent
                  ' First Go Across to the Park Position, then Go Down to Z
                  Dim intermediateTurningX = If(featurePlaneZX, clearancePosition.X, clearancePosition.Y)
                  Dim intermediateTurningZ = If(parkPositionZ, If(featurePlaneZX, clearancePosition.Z, clearancePosition.X))
                  parkItems = GetParkItems(clearancePosition, intermediateTurningZ, intermediateTurningX, finalRetractProfile)

            End Select

            ' A return mode matching none of the cases adds no park or stop items, leaving only
            ' the coolant items around nothing.
            If parkItems IsNot Nothing Then
               items.AddRange(parkItems)
            End If

         End If
      End If
      items.AddRange(clearanceInboundItems)

      Return items
   End Function

   ''' <summary>
   ''' Brings the tool back into the cut and measures what is left of the element. With park enabled
   ''' it first rapids from the clearance point to the approach point and adds the insert-pullout-on
   ''' items; without park, the feed to the re-engage point is the only motion. The element is then
   ''' trimmed to start at the re-engage point. Returns True when the rest fits within
   ''' MaximumCutLength. Otherwise it sets the next pullout point, and for arcs and other
   ''' non-segments the tangent there, and returns False so the caller loops.
   ''' </summary>
   Private Function InsertApproach(newToolPath As List(Of Esprit.ToolPathItem), ByRef toolPathGeo As EspritGeometryBase.ComGeoBounded, approachPoint As EspritGeometryBase.IComPoint, reengagePoint As EspritGeometryBase.IComPoint, notSegment As Boolean, clearancePosition As EspritGeometryBase.IComPoint, ByRef elementLength As Double, ByRef pulloutPoint As EspritGeometryBase.IComPoint, ByRef tangentVector As EspritGeometryBase.IComVector) As Boolean
      If pulloutTech.InsertPulloutPark Then
         AddApproachItems(newToolPath, clearancePosition, approachPoint)
         newToolPath.AddRange(insertPulloutOnItems)
      End If
      ToolPathUtilities.TryAddFeedSegmentItem(newToolPath, approachPoint, reengagePoint)
      toolPathGeo.Limit(reengagePoint, EspritGeometryBase.geoExtremityType.geoExtremityStart)
      elementLength = toolPathGeo.Length
      If elementLength <= pulloutTech.MaximumCutLength Then
         Return True
      Else
         pulloutPoint = toolPathGeo.PointAlong(pulloutTech.MaximumCutLength)
         If notSegment Then
            tangentVector = toolPathGeo.TangentAlong(pulloutTech.MaximumCutLength)
         End If
         Return False
      End If
   End Function

   ''' <summary>
   ''' Emits the element up to the dwell point and the dwell items, then trims the element to start
   ''' there. Returns True when the remainder fits within MaximumCutLength; otherwise it moves
   ''' dwellPoint one MaximumCutLength further and returns False. Example: a 25-long element, a
   ''' first dwell at 4 and a maximum of 10 dwell at 4, 14 and 24, leaving 1.
   ''' </summary>
   Private Function InsertDwell(newToolPath As List(Of Esprit.ToolPathItem), toolPathItem As Esprit.ToolPathItem, ByRef toolPathGeo As EspritGeometryBase.ComGeoBounded, ByRef dwellPoint As EspritGeometryBase.IComPoint, ByRef elementLength As Double) As Boolean
      Dim toolPathGeoElement As EspritGeometryBase.ComGeoBounded = toolPathGeo.Clone()
      toolPathGeoElement.Limit(dwellPoint, EspritGeometryBase.geoExtremityType.geoExtremityEnd)
      ToolPathUtilities.AddToolPathItem(newToolPath, toolPathItem.Type, toolPathItem.AuxCode, toolPathGeoElement)
      newToolPath.AddRange(dwellItems)
      toolPathGeo.Limit(dwellPoint, EspritGeometryBase.geoExtremityType.geoExtremityStart)
      elementLength = toolPathGeo.Length
      If elementLength <= pulloutTech.MaximumCutLength Then
         Return True
      Else
         dwellPoint = toolPathGeo.PointAlong(pulloutTech.MaximumCutLength)
         Return False
      End If

   End Function

   ''' <summary>
   ''' Overlap variant. After the standard retract, it moves from the initial retract point by the
   ''' offset from the pullout point back to the deburr point, at feed or rapid like the initial
   ''' retract, and returns that offset point as the approach point. With park enabled, the park
   ''' sequence replaces the offset move but the same point is returned. Chip break without park
   ''' adds the stop items after the offset move.
   ''' </summary>
   Private Function InsertInitialRetract(newToolPath As List(Of Esprit.ToolPathItem), toolPathItem As Esprit.ToolPathItem, toolPathGeo As EspritGeometryBase.ComGeoBounded, pulloutPoint As EspritGeometryBase.IComPoint, clearancePosition As EspritGeometryBase.IComPoint, deburrPoint As EspritGeometryBase.IComPoint) As EspritGeometryBase.IComPoint
      Dim initialRetractPoint = InsertInitialRetract(newToolPath, toolPathItem, toolPathGeo, pulloutPoint, clearancePosition)
      ' Add deburr overlap loop with this point
      Dim deburrVector = ComGeometryUtilities.GetComVector(pulloutPoint, deburrPoint, False)
      Dim deburrGeo = ComGeometryUtilities.GetComPoint(initialRetractPoint, deburrVector)

      If Not pulloutTech.InsertPulloutPark Then
         If pulloutTech.InitialRetractMovement = TurningPulloutTechnology.PulloutInitialRetractMovement.PulloutInitialRetractFeed Then
            ToolPathUtilities.TryAddFeedSegmentItem(newToolPath, initialRetractPoint, deburrGeo)
         Else
            ToolPathUtilities.TryAddRapidSegmentItem(newToolPath, initialRetractPoint, deburrGeo)
         End If
         If pulloutTech.InsertPulloutChipBreak AndAlso insertStopItems IsNot Nothing Then
            newToolPath.AddRange(insertStopItems)
         End If
      Else

         newToolPath.AddRange(GetParkItemsWithCoolantChanges(clearancePosition))
      End If
      Return deburrGeo
   End Function

   ''' <summary>
   ''' Emits the element cut at the pullout point, then retracts along defaultRetractVector by
   ''' InitialRetractDistance, at feed or rapid per InitialRetractMovement, and returns the retract
   ''' point. The clone keeps toolPathGeo whole so InsertApproach can trim its start afterwards.
   ''' With park enabled, it continues with the after-initial-retract items and the rapids to the
   ''' clearance point; the caller adds the park and coolant items.
   ''' </summary>
   Private Function InsertInitialRetract(newToolPath As List(Of Esprit.ToolPathItem), toolPathItem As Esprit.ToolPathItem, toolPathGeo As EspritGeometryBase.ComGeoBounded, pulloutPoint As EspritGeometryBase.IComPoint, clearancePosition As EspritGeometryBase.IComPoint) As EspritGeometryBase.IComPoint
      Dim toolPathGeoElement As EspritGeometryBase.ComGeoBounded = toolPathGeo.Clone()
      toolPathGeoElement.Limit(pulloutPoint, EspritGeometryBase.geoExtremityType.geoExtremityEnd)
      ToolPathUtilities.AddToolPathItem(newToolPath, toolPathItem.Type, toolPathItem.AuxCode, toolPathGeoElement)
      Dim initialRetractPoint As EspritGeometryBase.IComPoint
      If pulloutTech.InitialRetractDistance > 0 Then
         initialRetractPoint = ComGeometryUtilities.GetComPoint(pulloutPoint, defaultRetractVector, pulloutTech.InitialRetractDistance)
         If pulloutTech.InitialRetractMovement = TurningPulloutTechnology.PulloutInitialRetractMovement.PulloutInitialRetractFeed Then
            ToolPathUtilities.TryAddFeedSegmentItem(newToolPath, pulloutPoint, initialRetractPoint)
         Else
            ToolPathUtilities.TryAddRapidSegmentItem(newToolPath, pulloutPoint, initialRetractPoint)
         End If
      Else
         ' NOTE: For Zero length initial retract, skip adding rapid item
         initialRetractPoint = pulloutPoint
      End If

      If pulloutTech.InsertPulloutPark Then
         ' Add retract items starting with Initial Retract to just before Clearance outbound

         newToolPath.AddRange(afterInitialRetractItems)

         AddRetractItems(newToolPath, initialRetractPoint, clearancePosition)

      End If

      Return initialRetractPoint
   End Function

   ''' <summary>
   ''' Splits one feed element at remainingCutLength and then at every MaximumCutLength beyond it,
   ''' inserting a pullout at each split. It then emits the final remainder and sets
   ''' remainingCutLength to the maximum minus that remainder. Example, plain retract with maximum
   ''' 10: a 25-long element entered with 6 remaining pulls out at 6 and 16, leaves 9, and returns
   ''' 1.
   ''' </summary>
   Private Sub InsertPulloutAt(newToolPath As List(Of Esprit.ToolPathItem), toolPathItem As Esprit.ToolPathItem, toolPathGeo As EspritGeometryBase.ComGeoBounded, clearancePosition As EspritGeometryBase.IComPoint, ByRef remainingCutLength As Double)

      ' detect segment condition
      ' if not segment, tangent vector is needed just after the pullout point if arc is traversed
      Dim notSegment As Boolean = toolPathGeo.Type <> EspritGeometryBase.geoElementType.geoSegment
      Dim pulloutPoint As EspritGeometryBase.IComPoint = toolPathGeo.PointAlong(remainingCutLength)
      Dim tangentVector As EspritGeometryBase.IComVector = toolPathGeo.TangentAlong(remainingCutLength)
      Dim elementLength As Double = toolPathGeo.Length

      Dim initialRetractPoint As EspritGeometryBase.IComPoint
      Dim deburrPoint As EspritGeometryBase.IComPoint
      ' With overlap, the tool re-enters DeburrOverlap before each pullout point. Example: maximum
      ' 10, overlap 1, a 25-long element and 10 remaining give pullouts at 10 and 19, re-entries
      ' at 9 and 18, a final 7, and a returned remaining of 3. Later rounds measure from the
      ' trimmed start, hence MaximumCutLength - DeburrOverlap.
      If pulloutTech.InsertPullout <> TurningPulloutTechnology.PulloutType.Dwell AndAlso pulloutTech.UseDeburrOverlap Then
         Dim minimumCut As Double = remainingCutLength - pulloutTech.DeburrOverlap
         deburrPoint = toolPathGeo.PointAlong(minimumCut)
         initialRetractPoint = InsertInitialRetract(newToolPath, toolPathItem, toolPathGeo, pulloutPoint, clearancePosition, deburrPoint)
         If Not InsertApproach(newToolPath, toolPathGeo, initialRetractPoint, deburrPoint, notSegment, clearancePosition, elementLength, pulloutPoint, tangentVector) Then

            ' Further pullouts are needed, continue from the MaximumCutLength position
            minimumCut = pulloutTech.MaximumCutLength - pulloutTech.DeburrOverlap
            Do
               deburrPoint = toolPathGeo.PointAlong(minimumCut)
               initialRetractPoint = InsertInitialRetract(newToolPath, toolPathItem, toolPathGeo, pulloutPoint, clearancePosition, deburrPoint)
            Loop Until InsertApproach(newToolPath, toolPathGeo, initialRetractPoint, deburrPoint, notSegment, clearancePosition, elementLength, pulloutPoint, tangentVector)
         End If
      ElseIf pulloutTech.InsertPullout = TurningPulloutTechnology.PulloutType.Dwell Then
         ' Dwell needs no retract. The loop body is empty because InsertDwell emits the pieces and
         ' advances pulloutPoint itself.
         Do
         Loop Until InsertDwell(newToolPath, toolPathItem, toolPathGeo, pulloutPoint, elementLength)
      Else

         ' Plain retract: retract, then park with coolant changes or a chip-break stop, then
         ' re-enter at the same pullout point. This repeats while the rest of the element exceeds
         ' MaximumCutLength.
         Do
            initialRetractPoint = InsertInitialRetract(newToolPath, toolPathItem, toolPathGeo, pulloutPoint, clearancePosition)

            If pulloutTech.InsertPulloutPark Then
               ' Add coolant changes on either side of the pullout
               newToolPath.AddRange(GetParkItemsWithCoolantChanges(clearancePosition))
            Else
               If pulloutTech.InsertPulloutChipBreak AndAlso insertStopItems IsNot Nothing Then
                  newToolPath.AddRange(insertStopItems)
               End If
            End If
         Loop Until InsertApproach(newToolPath, toolPathGeo, initialRetractPoint, pulloutPoint, notSegment, clearancePosition, elementLength, pulloutPoint, tangentVector)
      End If

      ' Emits whatever InsertApproach or InsertDwell left of the element after the last split.
      ToolPathUtilities.AddToolPathItem(newToolPath, toolPathItem.Type, toolPathItem.AuxCode, toolPathGeo)

      remainingCutLength = pulloutTech.MaximumCutLength - elementLength

   End Sub

   ''' <summary>
   ''' Picks, on each turning axis, the extent the retract vector points to: the maximum for a
   ''' positive component, the minimum for a negative one, and 0 for a component within tolerance of
   ''' zero. The three overloads differ only in where the extents come from.
   ''' </summary>
   Private Function GetClearancePosition(boundingBoxData As BoundingBoxData) As ComPoint
      With boundingBoxData
         Dim x As Double = GetClearanceCoordinate(defaultRetractVector.X, .MaximumX, .MinimumX)
         If featurePlaneZX Then
            Return GetClearancePointZX(x, defaultRetractVector.Z, .MaximumZ, .MinimumZ)
         Else
            Return GetClearancePointXY(x, defaultRetractVector.Y, .MaximumY, .MinimumY)
         End If
      End With
   End Function

   ''' <summary>
   ''' Merges candidate points, skipping Nothing entries, into the farthest extent in the retract
   ''' direction. Example, retract (X +, Z -): (X 20, Z -5) and (X 25, Z -3) give (X 25, Z -5).
   ''' Callers keep the result in clearancePositions(0) and feed it back with a new candidate in
   ''' (1), so the point never moves back inward on an axis the retract vector uses.
   ''' </summary>
   Private Function GetClearancePosition(comparePositions As EspritGeometryBase.IComPoint()) As ComPoint
      With defaultRetractVector
         Dim xValues As IEnumerable(Of Double) = comparePositions.Where(Function(item) item IsNot Nothing).Select(Function(item) item.X)
         Dim x As Double = GetClearanceCoordinate(.X, xValues.Max, xValues.Min)
         If featurePlaneZX Then
            Dim zValues As IEnumerable(Of Double) = comparePositions.Where(Function(item) item IsNot Nothing).Select(Function(item) item.Z)
            Return GetClearancePointZX(x, .Z, zValues.Max, zValues.Min)
         Else
            Dim yValues As IEnumerable(Of Double) = comparePositions.Where(Function(item) item IsNot Nothing).Select(Function(item) item.Y)
            Return GetClearancePointXY(x, .Y, yValues.Max, yValues.Min)
         End If
      End With
   End Function

   Private Function GetClearancePosition(rapidProfile As TurningToolPathProfile) As ComPoint
      With rapidProfile
         Dim x As Double = GetClearanceCoordinate(defaultRetractVector.X, .MaximumX, .MinimumX)
         If featurePlaneZX Then
            Return GetClearancePointZX(x, defaultRetractVector.Z, .MaximumZ, .MinimumZ)
         Else
            Return GetClearancePointXY(x, defaultRetractVector.Y, .MaximumY, .MinimumY)
         End If
      End With
   End Function

   ''' <summary>
   ''' Example: a value of 0.7 with extents 10 and 25 returns 25, and -0.7 returns 10. A value
   ''' within tolerance of zero returns 0 rather than either extent.
   ''' </summary>
   Private Function GetClearanceCoordinate(value As Double, maximum As Double, minimum As Double) As Double
      If SystemToleranceProvider.DefaultSystemTolerance.GreaterThanZero(value) Then
         Return maximum
      ElseIf SystemToleranceProvider.DefaultSystemTolerance.LessThanZero(value) Then
         Return minimum
      End If
      Return 0
   End Function

   ''' <summary>
   ''' Places the clearance pair in the XY plane with Z 0; the ZX version below puts the second
   ''' coordinate on Z with Y 0.
   ''' </summary>
   Private Function GetClearancePointXY(clearanceX As Double, Y As Double, maximumY As Double, minimumY As Double) As ComPoint
      Dim y2 As Double = GetClearanceCoordinate(Y, maximumY, minimumY)
      Return ComGeometryUtilities.GetComPoint(clearanceX, y2, 0)
   End Function

   Private Function GetClearancePointZX(clearanceX As Double, Z As Double, maximumZ As Double, minimumZ As Double) As ComPoint
      Dim z2 As Double = GetClearanceCoordinate(Z, maximumZ, minimumZ)
      Return ComGeometryUtilities.GetComPoint(clearanceX, 0, z2)
   End Function

   ''' <summary>
   ''' Places a deferred pullout inside a rapid profile that follows the last feed of a pass. It
   ''' finds the rapid item at which to leave, copies the items up to it, retracts to the clearance
   ''' point and parks with coolant changes. It then approaches and continues the profile, adding
   ''' the insert-pullout-on items. When no profiles remain, the final park is emitted and the
   ''' approach is left out.
   ''' </summary>
   Private Sub InsertPulloutInRapid(
         newToolPath As List(Of Esprit.ToolPathItem),
         profiles As Queue(Of TurningToolPathProfile),
         rapidProfile As TurningToolPathProfile,
         clearancePosition As EspritGeometryBase.IComPoint)

      ' Add rapid retract up to clearance position
      newToolPath.AddRange(afterInitialRetractItems)
      ' First choice is a rapid already ending at the clearance point within tolerance. The +1
      ' turns the found index into a count for Take, so a miss of -1 gives 0 and falls through.
      Dim intSameTolerance As Integer = 1 + EndPointIsSameToleranceFindIndex(rapidProfile, clearancePosition)
      If intSameTolerance > 0 Then
         ' Add all profile rapid on or before same tolerance point
         newToolPath.AddRange(rapidProfile.ToolPathItems.Take(intSameTolerance))
         If profiles.Any Then

            ' For retract if profile movement is not the final rapid, add full retract before setting up any additional rapid profiles
            newToolPath.AddRange(GetParkItemsWithCoolantChanges(clearancePosition))

            If rapidProfile.ToolPathItems.Count > intSameTolerance Then
               ' Add remainder of any rapids beyond same tolerance point
               newToolPath.AddRange(rapidProfile.ToolPathItems.Skip(intSameTolerance))
            End If
            newToolPath.AddRange(insertPulloutOnItems)

         Else
            ' For retract if profile movement is the final rapid, just add final retract
            newToolPath.AddRange(GetParkItemsWithCoolantChanges(clearancePosition, True))
         End If
         Exit Sub
      End If

      ' Check for item with X or Z value same as coming from retract on clearance position
      Dim intEqual As Integer = TurningZOrXEqualWithinToleranceFindIndex(rapidProfile, clearancePosition)

      ' When no rapid shares a turning coordinate with the clearance point, the search tries these
      ' in order: an exact match, then a one-coordinate match, against a clearance point from this
      ' profile's own extents; the last rapid whose direction agrees with the retract vector; and,
      ' for a profile with exactly two rapids, the first of them.
      If intEqual < 0 Then
         Dim clearanceApproach As EspritGeometryBase.IComPoint = GetClearancePosition(rapidProfile)

         ' Same tolerance item not found...then check as normal using the default clearance position
         intEqual = EndPointIsSameToleranceFindIndex(rapidProfile, clearanceApproach)

         ' Is X or Z value a good match for the landing spot for a new rapid
         If intEqual < 0 Then
            intEqual = TurningZOrXEqualWithinToleranceFindIndex(rapidProfile, clearanceApproach)
            If intEqual < 0 Then

               intEqual = rapidProfile.Items.FindLastIndex(Function(item) item.IsRapid AndAlso VectorConsistentWithRetract(item.Vector))
               If intEqual < 0 Then

                  If rapidProfile.Items.Where(Function(item) item.IsRapid).Count = 2 Then
                     intEqual = rapidProfile.Items.FindIndex(Function(item) item.IsRapid)
                  End If

               End If
            End If
         End If
      End If
      ' The profile is copied through the matched item. When a later rapid follows, the items
      ' before it are copied, the retract starts at its start point and the approach later ends at
      ' its end point. Without a later rapid, the retract starts at the matched item's end.
      If intEqual >= 0 Then
         ' Take includes in the range value, so go ahead one more as a count
         intSameTolerance = intEqual + 1
         newToolPath.AddRange(rapidProfile.ToolPathItems.Take(intSameTolerance))

         Dim firstPoint As EspritGeometryBase.IComPoint
         Dim rapids As List(Of TurningToolPathItem) = rapidProfile.Items.Skip(intSameTolerance).ToList

         ' compute extent of the first item of a new rapid
         Dim rapidX As Integer = rapids.FindIndex(Function(item) item.IsRapid)
         Select Case rapidX
            Case > 0
               newToolPath.AddRange(rapidProfile.ToolPathItems.Skip(intSameTolerance).Take(rapidX))
            Case < 0
               newToolPath.AddRange(rapidProfile.ToolPathItems.Skip(intSameTolerance).Take(rapidX - 1))
         End Select

         If rapidX >= 0 Then
            Dim rapidItem As TurningToolPathItem = rapids(rapidX)
            AddRetractItems(newToolPath, rapidItem.StartPoint, clearancePosition)
            firstPoint = rapidItem.EndPoint
         Else
            firstPoint = rapidProfile.Items(intEqual).EndPoint
            AddRetractItems(newToolPath, firstPoint, clearancePosition)
         End If

         ' Example: a match at index 1 gives intSameTolerance 2, and a next rapid at offset 1 lies
         ' at index 3. Items 0 to 2 are copied, the rapid at index 3 is replaced by retract, park
         ' and approach, and copying resumes at index 4.
         If profiles.Any Then

            ' For retract if profile movement is not the final rapid, add full retract before setting up any additional rapid profiles
            newToolPath.AddRange(GetParkItemsWithCoolantChanges(clearancePosition))
            AddApproachItems(newToolPath, clearancePosition, firstPoint)
            ' The rapid ending at firstPoint is replaced by the approach items, which is why the
            ' items through it are skipped.
            If rapidProfile.ToolPathItems.Count > intSameTolerance + rapidX + 1 Then
               ' Add remainder of any rapids beyond same tolerance point
               newToolPath.AddRange(rapidProfile.ToolPathItems.Skip(intSameTolerance + rapidX + 1))
            End If
            newToolPath.AddRange(insertPulloutOnItems)

         Else
            ' For retract if profile movement is the final rapid, just add final retract
            newToolPath.AddRange(GetParkItemsWithCoolantChanges(clearancePosition, True))
         End If
      Else

         ' With no suitable rapid, the profile is copied unchanged and only the insert-pullout-on
         ' items follow it, so no park happens here.
         newToolPath.AddRange(rapidProfile.ToolPathItems)
         newToolPath.AddRange(insertPulloutOnItems)

      End If

   End Sub

   ''' <summary>
   ''' Walks the profiles in order, copying rapids and links and counting feed length against
   ''' remainingCutLength. That count is carried by reference, so the groove section continues from
   ''' where the earlier section stopped. A feed element that reaches the limit is split by
   ''' InsertPulloutAt. When the limit falls at the end of a profile's last feed and park is
   ''' enabled, findInPrevious defers the pullout to the next non-feed profile, where
   ''' InsertPulloutInRapid retracts along the rapids.
   ''' </summary>
   Private Sub InsertPulloutByCutLength(
         newToolPath As List(Of Esprit.ToolPathItem),
         profiles As Queue(Of TurningToolPathProfile),
         technology As EspritTechnology.Technology,
         ByRef remainingCutLength As Double)

      If profiles.Any Then
         Dim profile As TurningToolPathProfile = profiles.Peek
         Dim clearancePositions As ComPoint() = New ComPoint(1) {}

         ' A leading rapid profile only seeds the clearance point and is copied as is.
         If profile.Movement = TurningToolPathItem.MovementType.Rapid Then
            clearancePositions(0) = GetClearancePosition(profile)
            newToolPath.AddRange(profiles.Dequeue.ToolPathItems)
         End If

         Dim findInPrevious As Boolean = False
         Do While profiles.Any
            profile = profiles.Dequeue
            If profile.Movement <> TurningToolPathItem.MovementType.Feed Then
               If profile.Movement = TurningToolPathItem.MovementType.Rapid Then
                  clearancePositions(1) = GetClearancePosition(profile)
                  clearancePositions(0) = GetClearancePosition(clearancePositions)
               End If

               ' Once findInPrevious is set, the next non-feed profile goes through
               ' InsertPulloutInRapid, and then it is cleared.
               If findInPrevious Then
                  ' Copy the rapids to the end of the retract of the prior profile with the pullout calls
                  InsertPulloutInRapid(newToolPath, profiles, profile, clearancePositions(0))
                  remainingCutLength = pulloutTech.MaximumCutLength
                  findInPrevious = False
               Else
                  newToolPath.AddRange(profile.ToolPathItems)
                  ' Set the remaining cut to the maximum unless a park is inserted with the pullout
                  If Not pulloutTech.InsertPulloutPark Then
                     remainingCutLength = pulloutTech.MaximumCutLength
                  End If
               End If
            Else
               ' The first feed profile with no preceding rapid takes a clearance point from its
               ' own extents, pushed out along the retract vector by parameter 172, or by
               ' InitialRetractDistance when that value is below tolerance.
               If clearancePositions(0) Is Nothing Then
                  clearancePositions(0) = GetClearancePosition(profile)
                  Dim clearanceDistance As Double = CDbl(technology.Item("172").Value)
                  If clearanceDistance < SystemToleranceProvider.DefaultSystemTolerance.Value Then
                     clearanceDistance = pulloutTech.InitialRetractDistance
                  End If
                  clearancePositions(0) = ComGeometryUtilities.GetComPoint(clearancePositions(0), defaultRetractVector, clearanceDistance)
               End If

               Dim profileItems As Queue(Of TurningToolPathItem) = profile.ItemsQueue
               Do While profileItems.Any
                  Dim turningItem As TurningToolPathItem = profileItems.Dequeue
                  Dim toolPathItem As Esprit.ToolPathItem = turningItem.ToolPathItem
                  If turningItem.Movement <> TurningToolPathItem.MovementType.Feed Then
                     newToolPath.Add(toolPathItem)
                  Else
                     ' Each feed item widens the running clearance point with its bounding box
                     ' before any pullout uses it.
                     clearancePositions(1) = GetClearancePosition(turningItem.BoundingBox)
                     clearancePositions(0) = GetClearancePosition(clearancePositions)
                     Dim toolPathGeo As EspritGeometryBase.ComGeoBounded = turningItem.Geometry
                     Dim elementLength As Double = toolPathGeo.Length
                     ' For an element whose length equals the remaining length within tolerance,
                     ' InsertPulloutAt pulls out at its end when more feed items follow. Otherwise
                     ' findInPrevious takes the InsertPulloutPark setting. Either way the count
                     ' restarts at MaximumCutLength.
                     If SystemToleranceProvider.EqualWithinTolerance(elementLength, remainingCutLength) Then
                        If profileItems.Any(Function(item) item.Movement = TurningToolPathItem.MovementType.Feed) Then
                           InsertPulloutAt(newToolPath, toolPathItem, toolPathGeo, clearancePositions(0), remainingCutLength)
                        Else
                           findInPrevious = pulloutTech.InsertPulloutPark
                        End If
                        remainingCutLength = pulloutTech.MaximumCutLength
                     Else
                        ' Example with maximum 10: items of 4, 4 and 5 leave 6, then 2. The 5 is
                        ' then split at 2 by InsertPulloutAt, which returns 10 - 3 = 7.
                        If remainingCutLength > elementLength Then
                           newToolPath.Add(toolPathItem)
                           remainingCutLength -= elementLength
                        Else
                           InsertPulloutAt(newToolPath, toolPathItem, toolPathGeo, clearancePositions(0), remainingCutLength)
                        End If
                        ' A remainder below DeburrOverlap would make remainingCutLength -
                        ' DeburrOverlap in InsertPulloutAt negative, so it is raised to
                        ' DeburrOverlap while feed items remain. At the profile's last feed it
                        ' instead arms the deferred park when park is enabled.
                        If remainingCutLength < pulloutTech.DeburrOverlap Then
                           If profileItems.Any(Function(item) item.Movement = TurningToolPathItem.MovementType.Feed) Then
                              remainingCutLength = pulloutTech.DeburrOverlap
                           Else
                              findInPrevious = pulloutTech.InsertPulloutPark
                           End If
                        End If
                     End If
                  End If
               Loop
            End If
         Loop
      End If
   End Sub

   ''' <summary>
   ''' Counts feed profiles down from remainingNumberOfPasses. At the first rapid profile after the
   ''' count reaches zero, it inserts the pullout with InsertPulloutInRapid and restarts the count
   ''' at NumberOfPasses. Example with NumberOfPasses 2: feed (1), rapid copied, feed (0), and the
   ''' next rapid gets the pullout and resets the count to 2. The count is carried by reference into
   ''' the groove section.
   ''' </summary>
   Private Sub InsertPulloutByNumberOfPasses(
         newToolPath As List(Of Esprit.ToolPathItem),
         profiles As Queue(Of TurningToolPathProfile),
         ByRef remainingNumberOfPasses As Integer)

      Dim profile As TurningToolPathProfile = profiles.Peek

      Dim clearancePositions As ComPoint() = New ComPoint(1) {}
      If profile.Movement = TurningToolPathItem.MovementType.Rapid Then
         clearancePositions(0) = GetClearancePosition(profile)
         newToolPath.AddRange(profiles.Dequeue.ToolPathItems)
      End If
      Do While profiles.Any
         profile = profiles.Dequeue

         ' Every profile, rapids and links included, widens the clearance point before a pullout
         ' may use it.
         clearancePositions(1) = GetClearancePosition(profile)
         clearancePositions(0) = GetClearancePosition(clearancePositions)

         Select Case profile.Movement
            Case TurningToolPathItem.MovementType.Rapid

               If remainingNumberOfPasses > 0 Then

                  ' If remaining passes, add now...Next feed movement will trigger the pullout
                  newToolPath.AddRange(profile.ToolPathItems)

               ElseIf Not pulloutTech.InsertPulloutPark AndAlso Not pulloutTech.InsertPulloutChipBreak Then
                  ' With neither park nor chip break there is nothing to insert in a rapid, so the
                  ' profile is copied and the count restarts.
                  newToolPath.AddRange(profile.ToolPathItems)
                  remainingNumberOfPasses = pulloutTech.NumberOfPasses
               Else
                  InsertPulloutInRapid(newToolPath, profiles, profile, clearancePositions(0))
                  remainingNumberOfPasses = pulloutTech.NumberOfPasses
               End If
            Case TurningToolPathItem.MovementType.Feed
               newToolPath.AddRange(profile.ToolPathItems)
               remainingNumberOfPasses -= 1
            Case Else
               ' Linking profile
               newToolPath.AddRange(profile.ToolPathItems)
         End Select
      Loop
   End Sub

   ''' <summary>
   ''' Validates the settings, resolves the park position, then cuts a copy of the tool path into
   ''' sections and rebuilds it. Section 0 runs through the first Position item and receives
   ''' pullouts for the items up to the last Sweep item. For groove technology, section 1 runs
   ''' through the first GrooveStart and receives pullouts for the items before the last GrooveEnd.
   ''' The remaining items are appended unchanged. Invalid settings leave the path as it is.
   ''' </summary>
   Private Sub UpdateOperation(operation As Esprit.PartOperation, diameterAxisHomePosition As Double, lengthAxisHomePosition As Double)

      Dim invalidMessage As String = Nothing
      If ValidPulloutParameters(pulloutTech, invalidMessage) Then

         ' Set park position
         Dim linearOnDiameter As Boolean = My.Settings.TurningXCoordinatesDiametral

         ' When X coordinates are diametral, the resolved park X is halved to a radius; for
         ' example, an absolute park X of 100 becomes 50.
         parkPositionX = GetParkPosition(pulloutTech.ParkAxisModeX, pulloutTech.ParkPositionX, diameterAxisHomePosition)
         If parkPositionX IsNot Nothing AndAlso linearOnDiameter Then
            parkPositionX /= 2
         End If
         parkPositionZ = GetParkPosition(pulloutTech.ParkAxisModeZ, pulloutTech.ParkPositionZ, lengthAxisHomePosition)

         fixedParkPosition = parkPositionX IsNot Nothing AndAlso parkPositionZ IsNot Nothing

         ' With both axes fixed, one park point serves the whole path. In the XY plane the turning
         ' Z goes on X and the turning X goes on Y.
         If fixedParkPosition Then
            ' Park position is set as a point
            parkPosition = If(featurePlaneZX, ComGeometryUtilities.GetComPoint(parkPositionX.Value, 0, parkPositionZ.Value), ComGeometryUtilities.GetComPoint(parkPositionZ.Value, parkPositionX.Value, 0))
         End If

         ' Copy the current tool path items
         Dim allItems As List(Of Esprit.ToolPathItem) = ToolPathUtilities.GetItemCopyArray(operation.ToolPath).ToList

         Dim newGroup(1) As List(Of Esprit.ToolPathItem)
         Dim retractCoolantItems As IEnumerable(Of Esprit.ToolPathItem) = Nothing

         ' Find index of first Position item
         Dim intStartingPullout As Integer = allItems.FindIndex(Function(item) item.Type = EspritConstants.espToolPathItemType.espPosition)
         ' Without a Position item, or without a Sweep item after it, retractCoolantItems stays
         ' Nothing and this section gets no pullouts.
         If intStartingPullout >= 0 Then
            newGroup(0) = allItems.Take(intStartingPullout + 1).ToList
            allItems = allItems.Skip(intStartingPullout + 1).ToList

            ' Find the ending item and split off the items before it
            Dim idxPositionAddressStart As Integer = allItems.FindLastIndex(Function(item) item.Type = EspritConstants.espToolPathItemType.espSweep)
            If idxPositionAddressStart >= 0 Then
               retractCoolantItems = allItems.Take(idxPositionAddressStart)
               allItems = allItems.Skip(idxPositionAddressStart).ToList
            End If
         End If

         Dim pulloutItems As IEnumerable(Of Esprit.ToolPathItem) = Nothing
         ' When a Sweep item was found, the groove search starts at it, because allItems was cut
         ' there above.
         If pulloutTech.IsGroove Then
            ' Groove section of the tool path
            Dim intStartingGroove As Integer = allItems.FindIndex(Function(item) item.Type = EspritConstants.espToolPathItemType.espGrooveStart)
            If intStartingGroove >= 0 Then
               newGroup(1) = allItems.Take(intStartingGroove + 1).ToList
               allItems = allItems.Skip(intStartingGroove + 1).ToList

               Dim idxGrooveEnd As Integer = allItems.FindLastIndex(Function(item) item.Type = EspritConstants.espToolPathItemType.espGrooveEnd)
               If idxGrooveEnd >= 0 Then
                  pulloutItems = allItems.Take(idxGrooveEnd)
                  allItems = allItems.Skip(idxGrooveEnd).ToList
               End If
            End If
         End If

         ' Both counters start full once and are passed by reference through both sections.
         Dim remainingCutLength As Double = pulloutTech.MaximumCutLength
         Dim numberOfPasses As Integer = pulloutTech.NumberOfPasses

         If retractCoolantItems IsNot Nothing Then
            Dim profiles As Queue(Of TurningToolPathProfile) = TurningToolPath.GetProfileQueue(retractCoolantItems)
            Dim roughProfiles As Queue(Of TurningToolPathProfile) = Nothing
            Dim finishProfiles As Queue(Of TurningToolPathProfile) = Nothing

            ' Rough and threading paths honour a one-sided strategy by splitting the profile
            ' queue: the first feedProfileCount - finishPasses feed profiles, with the links
            ' before them, are rough. Example: 5 feed profiles and 2 finish passes make the first
            ' 3 rough. Under the pass-count criterion, the rough queue also keeps the links after
            ' its last feed, up to the next feed profile.
            If pulloutTech.IsRough OrElse pulloutTech.IsThreading Then
               If effectiveStrategy <> TurningPulloutTechnology.PulloutStrategy.PulloutBothRoughAndFinish Then
                  ' Split the profiles into rough and finish passes
                  Dim feedProfileCount As Integer = TurningToolPath.GetFeedProfiles(profiles).Count
                  Dim roughProfileCount As Integer = If(feedProfileCount > finishPasses, feedProfileCount - finishPasses, 0)
                  If roughProfileCount > 0 Then
                     roughProfiles = New Queue(Of TurningToolPathProfile)
                     Dim feedIndex As Integer = 0
                     Do While feedIndex < roughProfileCount
                        If profiles.Peek.Movement = TurningToolPathItem.MovementType.Feed Then
                           feedIndex += 1
                        End If
                        roughProfiles.Enqueue(profiles.Dequeue)
                     Loop
                     If pulloutTech.Criterion = TurningPulloutTechnology.PulloutCriterion.PulloutByNumberOfPasses Then
                        ' Keep the linking profiles up to the next feed with the rough passes
                        Do While profiles.Count > 0
                           If profiles.Peek.Movement = TurningToolPathItem.MovementType.Feed Then
                              Exit Do
                           End If
                           roughProfiles.Enqueue(profiles.Dequeue)
                        Loop
                     End If
                  End If
                  finishProfiles = profiles
                  ' Finish-only copies the rough profiles unchanged into section 0 ahead of the
                  ' pullout walk. Rough-only walks the rough profiles and appends the finish
                  ' profiles unchanged afterwards.
                  If effectiveStrategy = TurningPulloutTechnology.PulloutStrategy.PulloutOnFinishPassesOnly Then
                     If roughProfiles IsNot Nothing Then
                        roughProfiles.ToList.ForEach(Sub(item) newGroup(0).AddRange(item.ToolPathItems))
                     End If
                     profiles = finishProfiles
                  Else
                     profiles = roughProfiles
                  End If
               End If
            End If

            Select Case pulloutTech.Criterion
               Case TurningPulloutTechnology.PulloutCriterion.PulloutByMaximumCutLength
                  InsertPulloutByCutLength(newGroup(0), profiles, DirectCast(operation.Technology, EspritTechnology.Technology), remainingCutLength)
               Case TurningPulloutTechnology.PulloutCriterion.PulloutByNumberOfPasses
                  InsertPulloutByNumberOfPasses(newGroup(0), profiles, numberOfPasses)
            End Select

            If effectiveStrategy = TurningPulloutTechnology.PulloutStrategy.PulloutOnRoughPassesOnly AndAlso finishProfiles IsNot Nothing Then
               finishProfiles.ToList.ForEach(Sub(item) newGroup(0).AddRange(item.ToolPathItems))
            End If
         ElseIf newGroup(0) Is Nothing Then
            newGroup(0) = New List(Of Esprit.ToolPathItem)
         End If

         ' The groove section gets pullouts unless the strategy is rough-only, in which case its
         ' items are copied unchanged into section 1.
         If pulloutItems IsNot Nothing AndAlso effectiveStrategy <> TurningPulloutTechnology.PulloutStrategy.PulloutOnRoughPassesOnly Then
            Dim grooveProfiles As Queue(Of TurningToolPathProfile) = TurningToolPath.GetProfileQueue(pulloutItems)
            Select Case pulloutTech.Criterion
               Case TurningPulloutTechnology.PulloutCriterion.PulloutByMaximumCutLength
                  InsertPulloutByCutLength(newGroup(1), grooveProfiles, DirectCast(operation.Technology, EspritTechnology.Technology), remainingCutLength)
               Case TurningPulloutTechnology.PulloutCriterion.PulloutByNumberOfPasses
                  InsertPulloutByNumberOfPasses(newGroup(1), grooveProfiles, numberOfPasses)
            End Select
         ElseIf newGroup(1) Is Nothing Then
            newGroup(1) = New List(Of Esprit.ToolPathItem)
         ElseIf pulloutItems IsNot Nothing Then
            newGroup(1).AddRange(pulloutItems)
         End If

         ' Replace the tool path with the new groups followed by the remaining items
         Dim newToolPath As IEnumerable(Of Esprit.ToolPathItem) = newGroup(0).Concat(newGroup(1)).Concat(allItems)
         ToolPathUtilities.ReplaceArray(operation.ToolPath, newToolPath, 1)

      End If
   End Sub

   ''' <summary>
   ''' Returns True when no message was produced. Under the cut-length criterion, a non-positive
   ''' length or one shorter than DeburrOverlap gives one message, and a non-positive
   ''' InitialRetractDistance on anything but a dwell adds a second after a blank line. Under the
   ''' pass-count criterion, only a non-positive NumberOfPasses fails. The caller passes the message
   ''' as Nothing, since any value already in it makes the result False.
   ''' </summary>
   Public Shared Function ValidPulloutParameters(pulloutTechnology As TurningPulloutTechnology, ByRef returnInvalidMessage As String) As Boolean
      With pulloutTechnology
         Select Case .Criterion
            Case TurningPulloutTechnology.PulloutCriterion.PulloutByMaximumCutLength
               ' Maximum Cut Length criterion
               If .MaximumCutLength <= 0 Then
                  returnInvalidMessage = My.Resources.Resources.TurningPulloutInvalidMaximumCutLength

               ElseIf .MaximumCutLength < .DeburrOverlap Then
                  returnInvalidMessage = My.Resources.Resources.TurningPulloutInvalidDeburrOverlap

               End If
               If .InsertPullout <> TurningPulloutTechnology.PulloutType.Dwell AndAlso .InitialRetractDistance <= 0 Then
                  If String.IsNullOrWhiteSpace(returnInvalidMessage) Then
                     returnInvalidMessage = My.Resources.Resources.TurningPulloutInvalidInitialRetractDistance
                  Else
                     returnInvalidMessage &= vbNewLine & vbNewLine & My.Resources.Resources.TurningPulloutInvalidInitialRetractDistance
                  End If

               End If

            Case TurningPulloutTechnology.PulloutCriterion.PulloutByNumberOfPasses
               ' Minimum number of passes criterion
               If .NumberOfPasses <= 0 Then
                  returnInvalidMessage = My.Resources.Resources.TurningPulloutInvalidNumberOfPasses

               End If
         End Select
      End With
      Return returnInvalidMessage Is Nothing
   End Function

   ''' <summary>
   ''' True only when both turning coordinates differ, compared exactly rather than within
   ''' tolerance.
   ''' </summary>
   Private Function TurningZAndXDiffer(point1 As EspritGeometryBase.IComPoint, point2 As EspritGeometryBase.IComPoint) As Boolean
      If featurePlaneZX Then
         Return point1.Z <> point2.Z AndAlso point1.X <> point2.X
      Else
         Return point1.X <> point2.X AndAlso point1.Y <> point2.Y
      End If
   End Function

   ''' <summary>
   ''' Index of the first rapid item ending within the system tolerance of the given point, or -1
   ''' when there is none.
   ''' </summary>
   Private Function EndPointIsSameToleranceFindIndex(
         rapidProfile As TurningToolPathProfile,
         clearancePosition As EspritGeometryBase.IComPoint) As Integer

      Return rapidProfile.Items.FindIndex(Function(item) item.IsRapid AndAlso item.EndPoint.IsSameTolerance(clearancePosition, SystemToleranceProvider.DefaultSystemTolerance.Value))
   End Function

   ''' <summary>
   ''' True when either turning coordinate matches within tolerance, so the two points lie on the
   ''' same turning Z line or the same turning X line.
   ''' </summary>
   Private Function TurningZOrXEqualWithinTolerance(point1 As EspritGeometryBase.IComPoint, point2 As EspritGeometryBase.IComPoint) As Boolean
      If featurePlaneZX Then
         Return SystemToleranceProvider.EqualWithinTolerance(point1.Z, point2.Z) OrElse SystemToleranceProvider.EqualWithinTolerance(point1.X, point2.X)
      Else
         Return SystemToleranceProvider.EqualWithinTolerance(point1.X, point2.X) OrElse SystemToleranceProvider.EqualWithinTolerance(point1.Y, point2.Y)
      End If
   End Function

   Private Function TurningZOrXEqualWithinToleranceFindIndex(
         rapidProfile As TurningToolPathProfile,
         clearancePosition As EspritGeometryBase.IComPoint) As Integer

      Return rapidProfile.Items.FindIndex(Function(item) item.IsRapid AndAlso TurningZOrXEqualWithinTolerance(clearancePosition, item.EndPoint))

   End Function

   ''' <summary>
   ''' Rejects a vector only when its X or its Y component has the strictly opposite sign of the
   ''' retract vector's. Zero components never reject, and Z is not compared.
   ''' </summary>
   Private Function VectorConsistentWithRetract(vector As ComVector) As Boolean
      If Math.Sign(defaultRetractVector.X) * Math.Sign(vector.X) = -1 Then
         Return False
      End If

      If Math.Sign(defaultRetractVector.Y) * Math.Sign(vector.Y) = -1 Then
         Return False
      End If

      Return True
   End Function

   ''' <summary>
   ''' The values are signs, used directly as multipliers in the face and end retract vectors.
   ''' </summary>
   Private Enum SpindleSideType
      Left = -1
      Right = 1
   End Enum

End Class
