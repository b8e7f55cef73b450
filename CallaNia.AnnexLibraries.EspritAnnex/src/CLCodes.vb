' Defines a flat table of named string codes, nested as CLStr inside CLCodes, that gives a
' readable identifier to each short code written in decimal digits. There are no methods, fields
' or shared state, so nothing depends on call order; callers pass or compare these constants
' directly. Many codes can be reached under several names. Names ending in an underscore and a
' number hold that number as their value, which gives an existing base name a second code. Because
' every member is Const, its value is fixed when the code that uses it is compiled.
Partial Public Class CLCodes
    ''' <summary> CL string constants </summary>
    Partial Public Class CLStr
        ''' <summary>
        ''' [Step] needs brackets because Step is a reserved word in Visual Basic. Its value "281"
        ''' is shared with several other constants, among them Criterion, Power and RoughEPack. A
        ''' comparison against any of them gives the same result, and editing only this line would
        ''' split the aliases apart.
        ''' </summary>
        Public Const [Step] As String = "281"
        Public Const AboveClearance As String = "3319"
        Public Const AccelerationControl As String = "6521"
        ''' <summary>
        ''' AccelerationDistance and DecelerationDistance hold the adjacent codes 1413 and 1414, and
        ''' the floor-finish versions further down continue the run with 1415 and 1416. The names
        ''' differ only in prefix, so using the wrong one sends the other code instead of failing.
        ''' </summary>
        Public Const AccelerationDistance As String = "1413"
        Public Const AccelerationReductionFactor As String = "6523"
        Public Const ACCornerRoundingValue As String = "563"
        Public Const ActivateThreadingExpert As String = "5276"
        ''' <summary>
        ''' Adaptive carries "718", the same text as PassPosition, so once the value is passed on as
        ''' a string the two names can no longer be told apart.
        ''' </summary>
        Public Const Adaptive As String = "718"
        Public Const AdaptiveControl As String = "147"
        Public Const AdaptiveStepOver As String = "2553"
        Public Const AdaptOrientationToCurvature As String = "3208"
        Public Const AdditionalAngle As String = "3438"
        Public Const AdditionToOffset As String = "5336"
        Public Const AdditiveDriveEntityType As String = "7414"
        Public Const AdditiveSubFeatures As String = "7400"
        Public Const AddSpringPass As String = "6518"
        Public Const AdjustFeedrate As String = "3682"
        Public Const AdvancedStrategies As String = "5460"
        Public Const AdvancedUserMode As String = "746"
        ''' <summary>
        ''' The AE-prefixed constants from here to AESFDropOutState use codes between 5104 and 5169.
        ''' That range overlaps the land-cut and primary-cut tables further down: for example
        ''' AEFAResetBit (5104) equals LandCutRoughCWRadius, and AEFASetPort (5115) equals
        ''' LandCutRoughCCWRadius. A code from this range therefore does not by itself show which
        ''' group it came from.
        ''' </summary>
        Public Const AECIBehaviorAtThreading As String = "5164"
        Public Const AEFAMask As String = "5117"
        Public Const AEFAPortID As String = "5116"
        Public Const AEFAResetBit As String = "5104"
        Public Const AEFASetBit As String = "5107"
        Public Const AEFASetLevel As String = "5165"
        Public Const AEFASetPort As String = "5115"
        Public Const AEFASetPulse As String = "5123"
        Public Const AEFAWaitBit As String = "5110"
        Public Const AEFAWaitPort As String = "5118"
        Public Const AEROBehaviorAtUndercut As String = "5166"
        Public Const AERPReturnCutTechnology As String = "5167"
        Public Const AERRAfterReturnTechnology As String = "5168"
        Public Const AESFDropOutState As String = "5169"
        Public Const AfterCycle As String = "513"
        ''' <summary>
        ''' The value "514" here is also held by SlugRemoved, so a lookup by value alone returns two
        ''' unrelated-looking names.
        ''' </summary>
        Public Const AgieVisionCollarType As String = "514"
        Public Const AgieVisionCorner As String = "236"
        ''' <summary>
        ''' The six numbered members from here follow no simple index-to-value rule. Suffix 1 maps
        ''' to 5049 and 5048, suffix 2 to 5035 and 5034, and suffix 3 to 5051 and 5050. 5049 and
        ''' 5048 are also PalletChangeMode and PalletSwivelSeconds.
        ''' </summary>
        Public Const AgieVisionHQ1 As String = "5049"
        Public Const AgieVisionHQ2 As String = "5035"
        Public Const AgieVisionHQ3 As String = "5051"
        Public Const AgieVisionHS1 As String = "5048"
        Public Const AgieVisionHS2 As String = "5034"
        Public Const AgieVisionHS3 As String = "5050"
        Public Const AgieVisionQuality As String = "302"
        Public Const AgieVisionRa1 As String = "581"
        Public Const AgieVisionRa2 As String = "587"
        ''' <summary>
        ''' The numbered members around here do not rise evenly with their suffix. The Te entries
        ''' run 586, 588, 598 and the Tkm entries run 584, 589, 599, so each value must be read from
        ''' its own line rather than computed from the index.
        ''' </summary>
        Public Const AgieVisionTe1 As String = "586"
        Public Const AgieVisionTe2 As String = "588"
        Public Const AgieVisionTe3 As String = "598"
        Public Const AgieVisionTkm1 As String = "584"
        Public Const AgieVisionTkm2 As String = "589"
        Public Const AgieVisionTkm3 As String = "599"
        ''' <summary>
        ''' AIControlledApproach and ControlledApproach both hold "940". Either name works as a key,
        ''' but the two must be edited together to stay equal.
        ''' </summary>
        Public Const AIControlledApproach As String = "940"
        Public Const AICornerControl As String = "559"
        Public Const AirFlowSpeed As String = "7314"
        Public Const AlignmentCycle As String = "3432"
        Public Const AllContoursClosed As String = "1240"
        Public Const AllowanceForRapid As String = "1855"
        ''' <summary>
        ''' AllowFloatingToolpath and AllowFloatingToolpath_7722 show the suffix convention that
        ''' many entries use. When one base name needs two codes, the extra entry gets an underscore
        ''' followed by its own value. Here the plain name is "7755" and the suffixed one is "7722".
        ''' GFAllowFloatingToolpath is a third, separate code, "6878".
        ''' </summary>
        Public Const AllowFloatingToolpath As String = "7755"
        Public Const AllowFloatingToolpath_7722 As String = "7722"
        Public Const AllowInexactModel As String = "2935"
        Public Const AllowOffsetOverlap As String = "5251"
        Public Const AlternateCutDirection As String = "1705"
        Public Const AlternateIndexes As String = "5403"
        Public Const AlternatePasses As String = "3379"
        Public Const AlwaysCutRethreadWire As String = "5221"
        ''' <summary>
        ''' "216" is shared by Angle, AngleOfPasses, PassAngle, StartAngle_216 and
        ''' ThreadCuttingAngle. Visual Basic accepts the same constant in several Case clauses, so a
        ''' Select Case that tests two of these names in separate branches always takes the first
        ''' branch and never reaches the second.
        ''' </summary>
        Public Const Angle As String = "216"
        Public Const AngleBetweenAlignment As String = "3437"
        ''' <summary>
        ''' "217" is held by AngleBetweenPasses, ClearingStep, DepthOfCut, DistanceInMm,
        ''' LateralPassIncrement, MaxDepthOfCut, StepIncrement and StepOver. A reverse table built
        ''' by reflection and keyed on the value, such as a Dictionary(Of String, String) filled
        ''' with Add, would throw on the second of these names.
        ''' </summary>
        Public Const AngleBetweenPasses As String = "217"
        Public Const AngleLimitation As String = "3254"
        ''' <summary>
        ''' AngleMin (3256) and AngleMax (3257) hold the same codes as MinimumAngle and MaximumAngle
        ''' further down. MaximumAngle also has a separate variant, MaximumAngle_3308.
        ''' </summary>
        Public Const AngleMax As String = "3257"
        Public Const AngleMin As String = "3256"
        Public Const AngleOfPasses As String = "216"
        Public Const AngleResolution As String = "7809"
        Public Const AngleTolerance As String = "2215"
        Public Const ApplyRetractCondition As String = "3673"
        Public Const ApplySmoothLinks As String = "3364"
        Public Const ApplyToStartPoint As String = "6742"
        Public Const ApproachAngle As String = "1237"
        Public Const ApproachChamferAngle As String = "731"
        Public Const ApproachChamferDist As String = "732"
        ''' <summary>
        ''' The approach coolant trio uses 3671, 3672 and 3688, and the retract trio further down
        ''' mirrors it with 3676, 3677 and 3689, so the pressure-value entries sit apart from their
        ''' siblings in both. OldApproachCoolant (3678) and OldRetractCoolant (3681) are separate
        ''' codes, not aliases of these.
        ''' </summary>
        Public Const ApproachCoolant As String = "3671"
        Public Const ApproachCoolantPressure As String = "3672"
        Public Const ApproachCoolantPressureValue As String = "3688"
        Public Const ApproachInsideBoundary As String = "3277"
        Public Const ApproachMode As String = "729"
        Public Const ApproachSpindleDirection As String = "3670"
        ''' <summary>
        ''' ApproachSpindleSpeedRPM (6720) and ApproachSpindleSpeedSPM (6721) carry the same codes
        ''' as ProfitMillingSpindleSpeedRPM and ProfitMillingSpindleSpeedSPM.
        ''' </summary>
        Public Const ApproachSpindleSpeedRPM As String = "6720"
        Public Const ApproachSpindleSpeedSPM As String = "6721"
        Public Const ApproachType As String = "3028"
        Public Const ArcAngle As String = "3303"
        Public Const ArcContactPointPosition As String = "7766"
        Public Const ArcCuttingLength As String = "7480"
        ''' <summary>
        ''' ArcRadius is "3302", while ArcRadius_7478 is a separate code under the same base name. A
        ''' value stored under one key is not found under the other.
        ''' </summary>
        Public Const ArcRadius As String = "3302"
        Public Const ArcRadius_7478 As String = "7478"
        ''' <summary>
        ''' The percentage-of-diameter constants form a run from 7737 to 7747: LateralDistance 7737,
        ''' ArcRadius 7738, HelixDiameter 7739, MaximumLinkDistance 7740, ExtensionDistance 7741,
        ''' TangentDistance 7742, MinimumRampWidth 7744, StartArcRadius 7745, EndArcRadius 7746 and
        ''' MaxPassesDistance 7747. BitangencyCornerRadius takes 7743 in between. Each of these has
        ''' an absolute-valued constant of the same stem with an unrelated code, such as ArcRadius
        ''' at 3302.
        ''' </summary>
        Public Const ArcRadiusToolDiameterPercentage As String = "7738"

        Public Const ArcTaperedAngle As String = "7486"
        Public Const AreaOffset As String = "1257"
        Public Const AreasToRemachine As String = "1279"
        Public Const AsTechnoAgie As String = "747"
        Public Const AutoAdjust As String = "7769"
        Public Const AutoAxisAngleCheck As String = "1262"
        ''' <summary>
        ''' AutoCornerRounding and ConicalCornerRounding share "237".
        ''' </summary>
        Public Const AutoCornerRounding As String = "237"
        ''' <summary>
        ''' AutoHardSync (714) and AutoSoftSync (715) share values with output flags further down.
        ''' OutputLandSFCC and OutputPrimarySFCC equal 714, and OutputPrimarySFCC_715 equals 715, so
        ''' the plain and suffixed OutputPrimarySFCC names map onto these two codes, one each.
        ''' </summary>
        Public Const AutoHardSync As String = "714"
        Public Const AutoHub As String = "6831"
        Public Const AutoMatchLineStrategy As String = "3006"
        Public Const AutomaticEndPassPosition As String = "6697"
        Public Const AutomaticIndexer As String = "5404"
        Public Const AutomaticPassAngle As String = "7482"
        Public Const AutomaticStartPassPosition As String = "6696"
        ''' <summary>
        ''' AutomaticWireThreader is "5055"; AutomaticWireThreader_510 is a distinct code, "510",
        ''' under the same base name.
        ''' </summary>
        Public Const AutomaticWireThreader As String = "5055"
        Public Const AutomaticWireThreader_510 As String = "510"
        Public Const AutomaticWorkOffsetRotation As String = "3905"
        Public Const AutoPositioning As String = "401"
        Public Const AutoShroud As String = "6832"
        Public Const AutoSoftSync As String = "715"
        Public Const AutoSpindleSpeed As String = "1219"
        ''' <summary>
        ''' AutoTilt has two codes: 3410 here and 7803 in AutoTilt_7803. AutoTiltMode (3411) sits
        ''' next to the plain one.
        ''' </summary>
        Public Const AutoTilt As String = "3410"
        Public Const AutoTilt_7803 As String = "7803"
        Public Const AutoTiltMode As String = "3411"
        ''' <summary>
        ''' AvoidanceCheck and FixtureAvoidance both hold "7496", next to ClearanceOverride (7497)
        ''' and FixtureClearance (7498).
        ''' </summary>
        Public Const AvoidanceCheck As String = "7496"
        Public Const AxialLength As String = "3307"
        Public Const Axis As String = "5308"
        ''' <summary>
        ''' Axis1Angle is 215 and Axis2Angle is 768, so the second code cannot be derived from the
        ''' first. The parked flags, by contrast, are consecutive at 2512 and 2513.
        ''' </summary>
        Public Const Axis1Angle As String = "215"
        Public Const Axis1Parked As String = "2512"
        Public Const Axis2Angle As String = "768"
        Public Const Axis2Parked As String = "2513"
        Public Const AxisPositionZ As String = "535"
        Public Const AxisRotation As String = "6698"
        Public Const AxisValue As String = "3422"
        ''' <summary>
        ''' BackClearanceAngle (180) shares its text with PeckIncrement, and FrontClearanceAngle
        ''' (397) shares its text with FullRetractIdepth. BackClearanceDistance (876) and
        ''' FrontClearanceDistance (875) have codes of their own.
        ''' </summary>
        Public Const BackClearanceAngle As String = "180"
        Public Const BackClearanceDistance As String = "876"
        ''' <summary>
        ''' BackwardDistance and LBackwardDistance are two names for "3429".
        ''' </summary>
        Public Const BackwardDistance As String = "3429"
        Public Const BAngle As String = "3427"
        Public Const BarDiameter As String = "276"
        Public Const BarfeedSpindleID As String = "778"
        Public Const BarFeedType As String = "782"
        ''' <summary>
        ''' BaseCurveStartExtension (3960) and BaseCurveEndExtension (3961) are followed by the
        ''' drive-curve pair at 3962 and 3963, with start before end in both pairs.
        ''' TailstockDisengagement also uses 3960, so that code belongs to two unrelated names.
        ''' </summary>
        Public Const BaseCurveEndExtension As String = "3961"
        Public Const BaseCurveStartExtension As String = "3960"
        Public Const BeadChangeStrategies As String = "7433"
        Public Const BeadChangeType As String = "7434"
        Public Const BeginTangentPassPercent As String = "6634"
        Public Const BetweenWebPocketCycles As String = "2243"
        Public Const BiDirectional As String = "168"
        Public Const BitangencyCornerRadius As String = "7743"
        Public Const BladeRoughingStrategy As String = "6695"
        Public Const BladeRoughReferenceAxis As String = "6818"
        Public Const BladeStockAllowance As String = "6647"
        Public Const BlendRadius As String = "2551"
        Public Const BlendRadiusPercent As String = "2552"
        Public Const BMethodOfCalculation As String = "3444"
        ''' <summary>
        ''' BottomClearance (2543) and BottomClearance_3651 are separate codes under one base name.
        ''' 3651 sits in the run beside BoreDepth (3652) and DwellRevolution (3653).
        ''' </summary>
        Public Const BoreDepth As String = "3652"
        Public Const BoringBarType As String = "2529"
        Public Const BottomClearance As String = "2543"
        Public Const BottomClearance_3651 As String = "3651"
        Public Const BottomConditionDistance As String = "3674"
        Public Const BottomLimitRemapped As String = "7419"
        ''' <summary>
        ''' "370" is reused by BottomRadius, ChamferAngle_370 and ToolRadius.
        ''' </summary>
        Public Const BottomRadius As String = "370"
        Public Const BottomWallExtension As String = "3206"
        ''' <summary>
        ''' The Z-limit codes pair each bottom value with a top value one lower: BottomZLimit 1294
        ''' and TopZLimit 1293, BottomZLimitFeature 2003 and TopZLimitFeature 2002,
        ''' BottomZLimitRemapped 6876 and TopZLimitRemapped 6875. BottomLimitRemapped (7419) and
        ''' TopLimitRemapped (7418) follow the same rule, but despite the similar names they are
        ''' different codes from the ZLimitRemapped pair.
        ''' </summary>
        Public Const BottomZLimit As String = "1294"
        Public Const BottomZLimitFeature As String = "2003"
        Public Const BottomZLimitRemapped As String = "6876"
        Public Const BoundaryContour As String = "1228"
        Public Const BoundaryCut As String = "532"
        Public Const BoundaryFeature As String = "3151"
        Public Const BoundaryIslandFeatures As String = "3152"
        Public Const BoundaryPasses As String = "7720"
        Public Const BoundaryProfiles As String = "3274"
        ''' <summary>
        ''' BridgeMovement and SectionsType both hold "1362".
        ''' </summary>
        Public Const BridgeMovement As String = "1362"
        Public Const BridgePercentFeedrate As String = "1704"
        Public Const BurnToExitPoint As String = "230"
        Public Const CalculateStock As String = "7233"
        Public Const CannedCycle As String = "271"
        Public Const CannedCycleNCOutput As String = "267"
        Public Const CastingFeature As String = "1761"
        Public Const CavityMovement As String = "1233"
        ''' <summary>
        ''' CCWBlendRadius, CCWRadius, CCWRadiusBlend and InternalCornersRadiusValue_248 are four
        ''' names for "248". The clockwise set further down (CWBlendRadius, CWRadius, CWRadiusBlend,
        ''' ExternalCornersRadiusValue_247) uses 247.
        ''' </summary>
        Public Const CCWBlendRadius As String = "248"
        Public Const CCWRadius As String = "248"
        Public Const CCWRadiusBlend As String = "248"
        Public Const CenterOfRotation As String = "3156"
        Public Const CenterPassDepthIncrement As String = "1393"
        Public Const CenterPassMovement As String = "6877"
        ''' <summary>
        ''' CenterPointX, Y and Z are consecutive at 6242 to 6244. Radius (6245) and StartAngle
        ''' (6246) continue the same run directly.
        ''' </summary>
        Public Const CenterPointX As String = "6242"
        Public Const CenterPointY As String = "6243"
        Public Const CenterPointZ As String = "6244"
        Public Const ChamferAngle As String = "3455"
        Public Const ChamferAngle_370 As String = "370"
        Public Const ChamferAngleThreshold As String = "7772"
        Public Const ChamferDiameter As String = "429"
        Public Const ChamferDistance As String = "3456"
        Public Const ChamferedHoles As String = "2021"
        Public Const ChamferedPockets As String = "2024"
        Public Const ChamferEntities As String = "7771"
        Public Const ChamferLengthLeadIn As String = "889"
        Public Const ChamferLengthLeadOut As String = "890"
        Public Const ChamferShape As String = "2527"
        Public Const ChamferType As String = "7778"
        Public Const ChangeDepth As String = "212"
        Public Const ChangePassStartPosition As String = "3269"
        ''' <summary>
        ''' ChannelID and HeadID are two names for "797".
        ''' </summary>
        Public Const ChannelID As String = "797"
        Public Const CharacterAngle As String = "6247"
        Public Const CharacterHeight As String = "6236"
        Public Const CharacterSlant As String = "6248"
        Public Const CharacterWidth As String = "6237"
        Public Const CharacterWidthPercent As String = "6238"
        Public Const CheckStockAllowance As String = "6688"
        Public Const CheckSurfaceMovement As String = "1045"
        Public Const CheckSurfaceOffset As String = "3273"
        Public Const CheckSurfaceStockAllowance As String = "1023"
        Public Const ChoiceOfEndPosition As String = "3440"
        Public Const ChoiceOfFace As String = "3441"
        Public Const ChuckNumber As String = "5310"
        Public Const CleanUpStock As String = "232"
        ''' <summary>
        ''' Clearance has four codes: 172 here, and 303, 886 and 5028 in the suffixed entries.
        ''' InitialClearance (171) is the neighbouring code, not an alias.
        ''' </summary>
        Public Const Clearance As String = "172"
        Public Const Clearance_303 As String = "303"
        Public Const Clearance_886 As String = "886"
        Public Const Clearance_5028 As String = "5028"
        Public Const ClearanceAlongCut As String = "407"
        Public Const ClearanceMode As String = "375"
        Public Const ClearanceOffEdge As String = "5018"
        Public Const ClearanceOverride As String = "7497"
        Public Const ClearancePattern As String = "5339"
        Public Const ClearanceStrategy As String = "5341"
        Public Const ClearingStep As String = "217"
        Public Const ClippingDistance As String = "6992"
        Public Const ClippingEntity As String = "6991"
        Public Const CloseOvercut As String = "7783"
        Public Const CloseOverlapPercentage As String = "7782"
        ''' <summary>
        ''' "604" is shared by CmdFileName, CompensationTable, MainProgramNumber, ObjectFilename and
        ''' String604, so code that needs to know which of these was meant cannot rely on the value.
        ''' </summary>
        Public Const CmdFileName As String = "604"
        Public Const CoatingLimit As String = "7428"
        Public Const CodeSequence As String = "751"
        Public Const COEMode As String = "5332"
        ''' <summary>
        ''' The collar entries interleave: Z1 5040, Alpha1 5041, Z2 5042, Alpha2 5043. RoughnessUnit
        ''' also holds 5043.
        ''' </summary>
        Public Const CollarAlpha1 As String = "5041"
        Public Const CollarAlpha2 As String = "5043"
        Public Const CollarZ1 As String = "5040"
        Public Const CollarZ2 As String = "5042"
        Public Const CollisionAngle As String = "879"
        Public Const CollisionChecking As String = "442"
        ''' <summary>
        ''' CollisionDetection has three codes: 6630 here, 235 (also LookAhead) and 725.
        ''' CollisionChecking (442) is another separate code, shared with IslandCollisionCheck.
        ''' </summary>
        Public Const CollisionDetection As String = "6630"
        Public Const CollisionDetection_235 As String = "235"
        Public Const CollisionDetection_725 As String = "725"
        Public Const CollisionDistance As String = "878"
        Public Const CollisionTolerance As String = "3471"
        Public Const CombineArcsTolerance As String = "5463"
        Public Const CombineElements As String = "2028"
        ''' <summary>
        ''' "7" is one of the shortest values here, along with StartPoint ("10") and CutOffDistance
        ''' ("90"). Sorting these keys as strings orders them character by character, not by size:
        ''' "10" and "1000" come before "7". Convert with Integer.Parse or CInt before any numeric
        ''' ordering or range test.
        ''' </summary>
        Public Const Comment As String = "7"
        Public Const CompensationTable As String = "604"
        Public Const ConcentricFrom As String = "3374"
        ''' <summary>
        ''' Condition1 holds 194, the same as SpindleSpeedRPM. Condition2 holds 640, the same as
        ''' CustomSetting10 and NumberOfRepetitions. The two conditions are not consecutive codes.
        ''' </summary>
        Public Const Condition1 As String = "194"
        Public Const Condition2 As String = "640"
        ''' <summary>
        ''' ConditionSwitch, ReverseCut and ReverseHoleOrder all hold "229".
        ''' </summary>
        Public Const ConditionSwitch As String = "229"
        Public Const ConicalCornerMode As String = "556"
        Public Const ConicalCornerRounding As String = "237"
        Public Const ConstantArea As String = "6712"
        Public Const ConstantRemovalRate As String = "189"
        Public Const ContactCornerRadius As String = "3328"
        Public Const ContourDirection As String = "222"
        ''' <summary>
        ''' "297" is used by ContourHeight, LowerContourXY, ProgramPlane, ProgramPlaneJ,
        ''' ProgramPlaneP, ProgramPlaneXY, ReferencePlane, ReferencePlaneXYZ1 and ReferencePlaneZ1.
        ''' </summary>
        Public Const ContourHeight As String = "297"
        Public Const ContouringMode As String = "505"
        Public Const ContourNumber As String = "6906"
        Public Const ContourPassMovement As String = "3264"
        ''' <summary>
        ''' ContourStrategy is "213", a value it shares with CutOffSequence, FirstRoughCutOn,
        ''' StopCode and StopCodeStrategy. Its second code, 5224, can be reached under two names,
        ''' ContourStrategy_5224 and ContourStrategy1, so renaming or editing either must keep the
        ''' other in step.
        ''' </summary>
        Public Const ContourStrategy As String = "213"
        Public Const ContourStrategy_5224 As String = "5224"
        Public Const ContourStrategy1 As String = "5224"
        Public Const ContourToExit As String = "5326"
        Public Const ContourToolCrossAngle As String = "7814"
        Public Const ContourToolInlineAngle As String = "7813"
        Public Const ContourType As String = "594"
        Public Const ContourType_7410 As String = "7410"
        ''' <summary>
        ''' ControlDiameter maps to 6825, while ControlDiameter_7798 and ControlDiameter_103 are
        ''' alternatives. The latter is the same "103" that Diameter, ToolDiameter, WireDiameter and
        ''' others use. OverrideToolControlDiameter (7797) sits just below 7798.
        ''' </summary>
        Public Const ControlDiameter As String = "6825"
        Public Const ControlDiameter_7798 As String = "7798"
        Public Const ControlDiameter_103 As String = "103"
        Public Const ControlEdge As String = "266"
        Public Const ControlEdgeShift As String = "699"
        Public Const ControlledApproach As String = "940"
        Public Const ControlPoint As String = "7450"
        Public Const ControlPointName As String = "7461"
        Public Const ControlPoints As String = "7451"
        Public Const ControlPointType As String = "7460"
        Public Const ControlPointZOffset As String = "7462"
        Public Const ConvertArcToPolygon As String = "5467"
        ''' <summary>
        ''' Coolant is 214, shared with Flush and NozzleFlowRate, and Coolant_7254 equals
        ''' NewCoolant. CoolantCode, CoolantOverride, CoolantPressure and CoolantPressureValue are
        ''' each independent codes.
        ''' </summary>
        Public Const Coolant As String = "214"
        Public Const Coolant_7254 As String = "7254"
        Public Const CoolantCode As String = "6761"
        Public Const CoolantOverride As String = "7101"
        Public Const CoolantPressure As String = "6775"
        Public Const CoolantPressureValue As String = "7471"
        Public Const CoordinateMode As String = "142"
        Public Const CoordinateSystem As String = "525"
        ''' <summary>
        ''' CoreholdFeedrate (6955) and CoreholdPower (6954) fall inside the range used by the
        ''' FeedrateOptimization entries. So 6955 is also FeedrateOptimizationXAxisSpeed, and 6954
        ''' is also FeedrateOptimizationMinimumFeedPercent.
        ''' </summary>
        Public Const CoreholdFeedrate As String = "6955"
        Public Const CoreholdPower As String = "6954"
        Public Const CoreStrategy As String = "5337"
        Public Const Corner As String = "5345"
        Public Const CornerDraftAngle As String = "1290"
        Public Const CornerMachining As String = "1283"
        Public Const CornerPassExtension As String = "7834"
        ''' <summary>
        ''' CornerRadius has three codes: 3330 here, and 2538 and 7485 in the suffixed entries. 3330
        ''' sits between RoundAllCorners (3329) and CornerRoundingTolerance (3331).
        ''' </summary>
        Public Const CornerRadius As String = "3330"
        Public Const CornerRadius_2538 As String = "2538"
        Public Const CornerRadius_7485 As String = "7485"
        Public Const CornerRadiusMode As String = "282"
        Public Const CornerRadiusType As String = "372"
        Public Const CornerRoundingTolerance As String = "3331"
        Public Const CornerRoundingValue As String = "557"
        Public Const CornerRoundingValue_5273 As String = "5273"
        ''' <summary>
        ''' Corners, CornerSlowDown and PowerMaster all hold "295".
        ''' </summary>
        Public Const Corners As String = "295"
        Public Const CornerSlowDown As String = "295"
        Public Const CouplingAxis As String = "6791"
        Public Const CreateCurve As String = "6011"
        ''' <summary>
        ''' Criterion is another name for "281", the same value as [Step] and Power.
        ''' </summary>
        Public Const Criterion As String = "281"
        ''' <summary>
        ''' The inline and cross angle limits form one run: InlineAngleMin 7704, InlineAngleMax
        ''' 7705, CrossAngleMin 7706, CrossAngleMax 7707, CrossAngleSideAuto 7708, CrossAngleAuto
        ''' 7709. The plain CrossAngle (1261) and CrossAngle_6022 sit outside it, as do InlineAngle
        ''' (1226) and InlineAngle_6021, so 6021 and 6022 pair inline with cross, one apart.
        ''' </summary>
        Public Const CrossAngle As String = "1261"
        Public Const CrossAngle_6022 As String = "6022"
        Public Const CrossAngleAuto As String = "7709"
        Public Const CrossAngleMax As String = "7707"
        Public Const CrossAngleMin As String = "7706"
        Public Const CrossAngleSide As String = "6966"
        Public Const CrossAngleSideAuto As String = "7708"
        Public Const CrossPocketFeatures As String = "3162"
        Public Const CurvePositionPercent As String = "6025"
        Public Const CurvePositionPercent_6016 As String = "6016"
        Public Const CurveTolerance As String = "3029"
        Public Const CurveType As String = "6707"
        ''' <summary>
        ''' CustomAxisStartPointX to CustomAxisEndPointZ use 3240 to 3245, with start X, Y, Z first
        ''' and end X, Y, Z next. The SpineStartPoint and SpineEndPoint constants reuse exactly
        ''' these six codes, so the two sets are interchangeable as keys.
        ''' </summary>
        Public Const CustomAxisEndPointX As String = "3243"
        Public Const CustomAxisEndPointY As String = "3244"
        Public Const CustomAxisEndPointZ As String = "3245"
        Public Const CustomAxisStartPointX As String = "3240"
        Public Const CustomAxisStartPointY As String = "3241"
        Public Const CustomAxisStartPointZ As String = "3242"
        Public Const CustomCycleDefinition As String = "6750"
        Public Const CustomCycleItemType As String = "6751"
        ''' <summary>
        ''' The CustomSetting entries follow value = 630 + n: CustomSetting1 is 631 and
        ''' CustomSetting40 is 670. Sorting by name puts CustomSetting10 to 19 between 1 and 2,
        ''' which is why the values jump around in this listing. The _Tool variants exist for 1 to
        ''' 10 and follow 1750 + n, so CustomSetting3_Tool is 1753.
        ''' </summary>
        Public Const CustomSetting1 As String = "631"
        Public Const CustomSetting1_Tool As String = "1751"
        Public Const CustomSetting10 As String = "640"
        Public Const CustomSetting10_Tool As String = "1760"
        Public Const CustomSetting11 As String = "641"
        Public Const CustomSetting12 As String = "642"     'Custom Setting12
        Public Const CustomSetting13 As String = "643"
        Public Const CustomSetting14 As String = "644"
        Public Const CustomSetting15 As String = "645"
        Public Const CustomSetting16 As String = "646"
        Public Const CustomSetting17 As String = "647"
        Public Const CustomSetting18 As String = "648"
        Public Const CustomSetting19 As String = "649"
        Public Const CustomSetting2 As String = "632"    'Custom Setting2
        Public Const CustomSetting2_Tool As String = "1752"
        Public Const CustomSetting20 As String = "650"
        Public Const CustomSetting21 As String = "651"
        Public Const CustomSetting22 As String = "652"
        Public Const CustomSetting23 As String = "653"
        Public Const CustomSetting24 As String = "654"
        Public Const CustomSetting25 As String = "655"
        Public Const CustomSetting26 As String = "656"
        Public Const CustomSetting27 As String = "657"
        Public Const CustomSetting28 As String = "658"
        Public Const CustomSetting29 As String = "659"
        Public Const CustomSetting3 As String = "633"  'Custom Setting3
        Public Const CustomSetting3_Tool As String = "1753"
        Public Const CustomSetting30 As String = "660"
        Public Const CustomSetting31 As String = "661"
        Public Const CustomSetting32 As String = "662"
        Public Const CustomSetting33 As String = "663"
        Public Const CustomSetting34 As String = "664"
        Public Const CustomSetting35 As String = "665"
        Public Const CustomSetting36 As String = "666"
        Public Const CustomSetting37 As String = "667"
        Public Const CustomSetting38 As String = "668"
        Public Const CustomSetting39 As String = "669"
        Public Const CustomSetting4 As String = "634"
        Public Const CustomSetting4_Tool As String = "1754"
        Public Const CustomSetting40 As String = "670"
        Public Const CustomSetting5 As String = "635"
        Public Const CustomSetting5_Tool As String = "1755"
        Public Const CustomSetting6 As String = "636" 'Custom Setting6
        Public Const CustomSetting6_Tool As String = "1756"
        Public Const CustomSetting7 As String = "637" 'Custom Setting7
        Public Const CustomSetting7_Tool As String = "1757"
        Public Const CustomSetting8 As String = "638"  'Custom Setting8
        Public Const CustomSetting8_Tool As String = "1758"
        Public Const CustomSetting9 As String = "639"
        Public Const CustomSetting9_Tool As String = "1759"
        Public Const CustomSettingStr1 As String = "1800"       'Custom Setting string 1
        ''' <summary>
        ''' The string variants follow 1799 + n, from CustomSettingStr1 at 1800 to
        ''' CustomSettingStr10 at 1809. As with the numeric settings, name order places 10 directly
        ''' after 1.
        ''' </summary>
        Public Const CustomSettingStr10 As String = "1809"
        Public Const CustomSettingStr2 As String = "1801"
        Public Const CustomSettingStr3 As String = "1802"
        Public Const CustomSettingStr4 As String = "1803"
        Public Const CustomSettingStr5 As String = "1804"
        Public Const CustomSettingStr6 As String = "1805"
        Public Const CustomSettingStr7 As String = "1806"  'Custom Setting string 7
        Public Const CustomSettingStr8 As String = "1807"  'Custom Setting string 8
        Public Const CustomSettingStr9 As String = "1808"
        Public Const CustomType As String = "859"
        ''' <summary>
        ''' CustomVectorX, Y and Z are consecutive at 3251 to 3253, directly after
        ''' ToolDirectionTowardThroughPoint (3250).
        ''' </summary>
        Public Const CustomVectorX As String = "3251"
        Public Const CustomVectorY As String = "3252"
        Public Const CustomVectorZ As String = "3253"
        Public Const CutAcross As String = "3378"
        Public Const CutAllBlades As String = "6525"
        Public Const CutConcaveRegion As String = "3339"
        Public Const CutConditions As String = "610"
        Public Const CutHorizontalAreas As String = "1242"
        ''' <summary>
        ''' Unlike the numeric-suffix entries, the suffix here is a word, so it says nothing about
        ''' the value "707".
        ''' </summary>
        Public Const CutNumber_Legacy As String = "707"
        Public Const CutOffAdditionalClearance As String = "6741"
        ''' <summary>
        ''' CutOffDistance, PrimaryDistance and SeparationCutDistance are three names for "90".
        ''' </summary>
        Public Const CutOffDistance As String = "90"
        Public Const CutOffSequence As String = "213"
        Public Const CutOffStrategy As String = "5245"
        Public Const CutPasses As String = "7759"
        Public Const CutterCompNC As String = "245"
        Public Const CutterShape As String = "7476"
        ''' <summary>
        ''' CutTimes is 561; CutTimes_515 is a separate code under the same base name.
        ''' </summary>
        Public Const CutTimes As String = "561"
        Public Const CutTimes_515 As String = "515"
        Public Const CuttingDirection As String = "3228"
        Public Const CuttingDirectionAngleWrstU As String = "6650"
        Public Const CuttingLength As String = "853"
        Public Const CuttingProfiles As String = "3366"
        Public Const CuttingSide As String = "234"
        Public Const CuttingSide_6822 As String = "6822"
        ''' <summary>
        ''' CuttingStrategy has five codes. The plain 1361 is shared with MachiningStrategy,
        ''' PassMovement, PassOrder, Strategy_1361 and VerticalCornerCuttingStrategy.
        ''' CuttingStrategy_1390 equals FinishCuttingStrategy, and 1238, 7723 and 7760 appear under
        ''' their suffixed names.
        ''' </summary>
        Public Const CuttingStrategy As String = "1361"
        Public Const CuttingStrategy_1238 As String = "1238"
        Public Const CuttingStrategy_1390 As String = "1390"
        Public Const CuttingStrategy_7723 As String = "7723"
        Public Const CuttingStrategy_7760 As String = "7760"
        Public Const CuttingType As String = "3291"
        Public Const CutTowardProfile As String = "3372"
        Public Const CutType As String = "5052"
        Public Const CutUpHillOnly As String = "3367"
        Public Const CutWireBeforeFirstMove As String = "5022"
        Public Const CWBlendRadius As String = "247"
        Public Const CWRadius As String = "247"
        Public Const CWRadiusBlend As String = "247"
        Public Const CycleConfiguration As String = "803"
        Public Const CycleDefinition As String = "6768"
        Public Const CycleDefinitionItems As String = "6767"
        ''' <summary>
        ''' CycleMode (5301) shares its code with ExitStrategy, and CycleMode_5025 shares its code
        ''' with PickupMode; neither code follows from the other.
        ''' </summary>
        Public Const CycleMode As String = "5301"
        Public Const CycleMode_5025 As String = "5025"
        Public Const CycleType As String = "211"
        Public Const CylinderRadius As String = "3435"
        Public Const CylindricalFeatureTolerance As String = "3602"
        Public Const CylindricalInterpolation As String = "672"
        Public Const DatabaseInputUnit As String = "512"
        Public Const DataFromFeature As String = "5244"
        Public Const DataTableCode As String = "205"
        Public Const DeburrActivate As String = "6730"
        Public Const DeburrChamferDepth As String = "7773"
        Public Const DeburrDepth As String = "7785"
        ''' <summary>
        ''' The deburr indices and distances run StartCutIndex 6726, EndCutIndex 6727, StartDistance
        ''' 6728, EndDistance 6729, then DeburrActivate 6730, with start before end each time. The
        ''' other deburr entries (7014 and 7773 onwards) belong to separate runs.
        ''' </summary>
        Public Const DeburrEndCutIndex As String = "6727"
        Public Const DeburrEndDistance As String = "6729"
        Public Const DeburrOffset As String = "7775"
        Public Const DeburrSharpCornerMode As String = "7776"
        Public Const DeburrStartCutIndex As String = "6726"
        Public Const DeburrStartDistance As String = "6728"
        Public Const DeburrTechChange As String = "7014"
        Public Const DecelerationDistance As String = "1414"
        Public Const DecoratorsRespectLimits As String = "6850"
        Public Const DefaultControlPoint As String = "7452"
        Public Const DefaultLeadValue As String = "3023"
        Public Const DepartureAngle As String = "1236"
        ''' <summary>
        ''' DepthCalculation resolves to 6842, and its suffixed twins give 1422 and 6879. 1422 is
        ''' also DepthFromFeature, DepthVariation_1422, StepOverMode and ZCalculation, so the value
        ''' "1422" alone cannot tell which of these five names was meant.
        ''' </summary>
        Public Const DepthCalculation As String = "6842"
        Public Const DepthCalculation_1422 As String = "1422"
        Public Const DepthCalculation_6879 As String = "6879"
        Public Const DepthFromFeature As String = "1422"
        Public Const DepthIncrement As String = "6830"
        Public Const DepthMovementPlace As String = "1215"
        Public Const DepthOfCut As String = "217"
        Public Const DepthOffsetControl As String = "7774"
        Public Const DepthStrategy As String = "6840"
        Public Const DepthUnderCutExtension As String = "7817"
        ''' <summary>
        ''' DepthVariation, InfeedPattern and TypeOfPositioningMovements share "355".
        ''' </summary>
        Public Const DepthVariation As String = "355"
        Public Const DepthVariation_1422 As String = "1422"
        Public Const DescentAngle As String = "6800"
        ''' <summary>
        ''' "103" is heavily shared: ControlDiameter_103, Diameter, MeltPoolDiameter,
        ''' ReferenceDiameter, ToolDiameter and WireDiameter all hold it.
        ''' </summary>
        Public Const Diameter As String = "103"
        Public Const DiamondAngle As String = "2542"
        Public Const DieCornerReliefEnable As String = "6738"
        Public Const DifferenceZFeature As String = "2004"
        Public Const DigitizeInfo1 As String = "6005"
        Public Const DigitizeInfo2 As String = "6007"
        Public Const DimensionalTolerance As String = "2218"
        ''' <summary>
        ''' Direction is 450, while Direction_222 equals ContourDirection. The two Direction codes
        ''' are unrelated in value.
        ''' </summary>
        Public Const Direction As String = "450"
        Public Const Direction_222 As String = "222"
        Public Const DirectionAngle As String = "5309"
        Public Const DirectionOfToolAxis As String = "1225"
        Public Const DisplayErrorMessages As String = "2027"
        Public Const DisplayHoleUsage As String = "1227"
        ''' <summary>
        ''' Distance is 5305; the suffixed alternatives give 5176, 3421 and 531. Distance_531 is the
        ''' same text as PowerUpDistance and StartupDistance, and Distance_5176 matches
        ''' PrimaryCutSkim6CCWRadius_5176.
        ''' </summary>
        Public Const Distance As String = "5305"
        Public Const Distance_5176 As String = "5176"
        Public Const Distance_3421 As String = "3421"
        Public Const Distance_531 As String = "531"
        Public Const DistanceBetweenTouches As String = "2245"
        Public Const DistanceBetweenTouchesX As String = "2213"
        Public Const DistanceBetweenTouchesY As String = "2214"
        Public Const DistanceForTechChange As String = "6736"
        Public Const DistanceFromCornerX As String = "2211"
        Public Const DistanceFromCornerY As String = "2212"
        Public Const DistanceInMm As String = "217"
        ''' <summary>
        ''' DistanceMPtoPRX, Y and Z (152 to 154) are the same three codes as StartPositionX, Y and
        ''' Z.
        ''' </summary>
        Public Const DistanceMPtoPRX As String = "152"
        Public Const DistanceMPtoPRY As String = "153"
        Public Const DistanceMPtoPRZ As String = "154"
        Public Const DoubleLaminarTrack As String = "6914"
        Public Const DoubleTouchDistance As String = "2240"
        Public Const DoubleTouchDistancePercent As String = "2241"
        Public Const DoubleTouchFace As String = "2242"
        Public Const DraftAngle As String = "6008"
        Public Const DraftedCornerIncrementalDepth As String = "1291"
        ''' <summary>
        ''' DRegisterStrategy and HRegisterStrategy both hold "5256"; likewise InitialDRegister and
        ''' InitialHRegister both hold "5067".
        ''' </summary>
        Public Const DRegisterStrategy As String = "5256"
        Public Const DrillDepth As String = "396"
        Public Const DrillHoleDiameter As String = "1372"
        Public Const DrillingDepth As String = "176"
        ''' <summary>
        ''' DriveCurve has the codes 3175 and, through DriveCurve_7439, 7439. UserDriveCurve (7440)
        ''' is the code right after the suffixed one.
        ''' </summary>
        Public Const DriveCurve As String = "3175"
        Public Const DriveCurve_7439 As String = "7439"
        Public Const DriveCurveEndExtension As String = "3963"
        Public Const DriveCurveStartExtension As String = "3962"
        Public Const DriveFeatureOnEdge As String = "3215"
        Public Const DriveProfile As String = "3213"
        Public Const DriveProfileOffset As String = "3216"
        Public Const DriveSegment As String = "3155"
        Public Const DriveSpine As String = "7825"
        Public Const DriveSurface As String = "3224"
        Public Const DriveSurface_6014 As String = "6014"
        Public Const DrivingProfile As String = "3018"
        Public Const DwellRevolution As String = "3653"
        ''' <summary>
        ''' DwellTime and ChangeDepth share "212".
        ''' </summary>
        Public Const DwellTime As String = "212"
        Public Const DX As String = "5044"
        Public Const DY As String = "5045"
        Public Const DynamicProgramZZeroOffset As String = "745"
        Public Const EdgeClearance As String = "345"
        ''' <summary>
        ''' EdgeCompRegister, EdgeShiftRegister, ProcessAsCommand and ProcessMainAndSubFiles all
        ''' hold "700". EdgeShiftRegister_528 is the second code for EdgeShiftRegister and equals
        ''' LengthCompRegister2.
        ''' </summary>
        Public Const EdgeCompRegister As String = "700"
        Public Const EdgeDefinition As String = "7795"
        Public Const EdgePositionX As String = "157"
        Public Const EdgePositionY As String = "158"
        Public Const EdgePositionZ As String = "159"
        Public Const EdgesBtwPartFaces As String = "7786"
        Public Const EdgeShiftRegister As String = "700"
        Public Const EdgeShiftRegister_528 As String = "528"
        Public Const EdgesSelection As String = "7796"
        Public Const EffectivePartHeight As String = "5030"
        ''' <summary>
        ''' EliminateSmallRadius (496) and EliminateSmallRadiusArcs (494) are two apart in value and
        ''' are not aliases.
        ''' </summary>
        Public Const EliminateSmallRadius As String = "496"
        Public Const EliminateSmallRadiusArcs As String = "494"
        Public Const EnableCavityDipIn As String = "724"
        Public Const EnableCheckCollisionsWithStock As String = "6633"
        ''' <summary>
        ''' EnableEndBitangency is 6636 and EnableStartBitangency is 6637, so end comes before start
        ''' here. BeginTangentPassPercent (6634) and EndTangentPassPercent (6635), just below in
        ''' value, run start first.
        ''' </summary>
        Public Const EnableEndBitangency As String = "6636"
        Public Const EnableLimitsRemapped As String = "7417"
        Public Const EnablePartSurfacesSmoothing As String = "6526"
        Public Const EnableRTCP As String = "3200"
        Public Const EnableSmoothing As String = "3365"
        Public Const EnableStartBitangency As String = "6637"
        ''' <summary>
        ''' EnableZLimits (6646), EnableZLimitsRemapped (6874) and EnableLimitsRemapped (7417) each
        ''' sit next to a different group of limit codes. 6874 precedes TopZLimitRemapped 6875 and
        ''' BottomZLimitRemapped 6876, and 7417 precedes TopLimitRemapped 7418 and
        ''' BottomLimitRemapped 7419.
        ''' </summary>
        Public Const EnableZLimits As String = "6646"
        Public Const EnableZLimitsRemapped As String = "6874"
        Public Const EndArcAngle As String = "3316"
        Public Const EndArcRadius As String = "3314"
        Public Const EndArcRadiusToolDiameterPercentage As String = "7746"
        Public Const EndCenterHole As String = "2550"
        ''' <summary>
        ''' EndCondition (246) equals ExitMode, and StartCondition (241) equals EntryMode. The
        ''' suffixed forms EndCondition_675 and StartCondition_674 sit one apart, start first.
        ''' </summary>
        Public Const EndCondition As String = "246"
        Public Const EndCondition_675 As String = "675"
        ''' <summary>
        ''' EndDeltaZ and FinalDepth are both "3370". StartDeltaZ, StartingDepth_3369 and
        ''' StockOffset share the preceding code, 3369.
        ''' </summary>
        Public Const EndDeltaZ As String = "3370"
        Public Const EndElement As String = "3182"
        ''' <summary>
        ''' EndExtension has two codes, 5343 and 2928, and EndExtensionIn is a second name for 2928.
        ''' The start side mirrors this one lower: StartExtension 5342, and StartExtension_2927 and
        ''' StartExtensionIn at 2927.
        ''' </summary>
        Public Const EndExtension As String = "5343"
        Public Const EndExtension_2928 As String = "2928"
        Public Const EndExtensionIn As String = "2928"
        Public Const EndExtensionLeads As String = "897"
        Public Const EndingDistance As String = "3237"
        ''' <summary>
        ''' The end lower point uses 6987 to 6989 for X, Y and Z, though the X name is spelled
        ''' EndLowerX. The start lower point uses 6984 to 6986, spelled StartLowerPointX,
        ''' StartLowerPointY and StartLowerZ. The upper points take 6978 to 6983, start before end.
        ''' </summary>
        Public Const EndLowerPointY As String = "6988"
        Public Const EndLowerPointZ As String = "6989"
        Public Const EndLowerX As String = "6987"
        Public Const EndOffsetPositioningType As String = "7232"
        ''' <summary>
        ''' EndOvercut (6759) and EndOvercutPercentage (679) are unrelated codes; the start pair
        ''' mirrors them one lower at 6758 and 678.
        ''' </summary>
        Public Const EndOvercut As String = "6759"
        Public Const EndOvercutPercentage As String = "679"
        ''' <summary>
        ''' The pass position values follow a grid: X is 6803 + k, Y is 6806 + k and Z is 6690 + k,
        ''' where k is 0 for SinglePass, 1 for StartPass and 2 for EndPass. For example,
        ''' EndPassPositionValueY is 6806 + 2 = 6808.
        ''' </summary>
        Public Const EndPassPositionValueX As String = "6805"
        Public Const EndPassPositionValueY As String = "6808"
        Public Const EndPassPositionValueZ As String = "6692"
        Public Const EndPointType As String = "395"
        ''' <summary>
        ''' EndPoint X and Y each have three codes: plain 3334 and 3335, and suffixed 3393/3394 and
        ''' 7731/7732. The plain EndPointZ is 7733, which completes the 7728 to 7733 run that begins
        ''' with StartPointX_7728. StartPointX_3393 and StartPointY_3394 reuse the same 3393 and
        ''' 3394 as the suffixed EndPoint entries.
        ''' </summary>
        Public Const EndPointX As String = "3334"
        Public Const EndPointX_3393 As String = "3393"
        Public Const EndPointX_7731 As String = "7731"
        Public Const EndPointY As String = "3335"
        Public Const EndPointY_3394 As String = "3394"
        Public Const EndPointY_7732 As String = "7732"
        Public Const EndPointZ As String = "7733"
        Public Const EndProfile As String = "3377"
        Public Const EndRadius As String = "3347"
        Public Const EndTangentPassPercent As String = "6635"
        Public Const EndUpperPointX As String = "6981"
        Public Const EndUpperPointY As String = "6982"
        Public Const EndUpperPointZ As String = "6983"
        Public Const EngagementAngle As String = "1769"
        Public Const EngraveStrategy As String = "6254"
        ''' <summary>
        ''' EntryDistance is "227", shared with FinishLeadInOutDistance, LeadInDistance,
        ''' LeadInOutDistance, NormalLeadInDistance and TangentEntryDistance. EntryDistance_3666 is
        ''' a separate code, next to EntryFeedratePercent_3667.
        ''' </summary>
        Public Const EntryDistance As String = "227"
        Public Const EntryDistance_3666 As String = "3666"
        Public Const EntryExitClearance As String = "500"
        Public Const EntryExitPointX As String = "7464"
        Public Const EntryExitPointY As String = "7465"
        Public Const EntryExitPointZ As String = "7466"
        ''' <summary>
        ''' EntryExitRadius and EntryRadius_5044 hold "5044". EntryExitStrategy and EntryStrategy
        ''' likewise share "5032".
        ''' </summary>
        Public Const EntryExitRadius As String = "5044"
        Public Const EntryExitStrategy As String = "5032"
        ''' <summary>
        ''' EntryExitType and EntryType_5318 share "5318", while the plain EntryType is 228.
        ''' </summary>
        Public Const EntryExitType As String = "5318"
        Public Const EntryFailure As String = "1377"
        Public Const EntryFeature As String = "6713"
        Public Const EntryFeedratePercent As String = "1412"
        Public Const EntryFeedratePercent_3667 As String = "3667"
        Public Const EntryLength As String = "1295"
        ''' <summary>
        ''' EntryMode has four codes: 241 here, and 693, 1265 and 1020 in the suffixed entries.
        ''' EntryMode_693 is also EntryPositionMode. ExitMode mirrors the pattern with 246, 694
        ''' (also ExitPositionMode) and 1266, so entry and exit differ by one in the 69x and 126x
        ''' pairs.
        ''' </summary>
        Public Const EntryMode As String = "241"
        Public Const EntryMode_693 As String = "693"
        Public Const EntryMode_1265 As String = "1265"
        Public Const EntryMode_1020 As String = "1020"
        Public Const EntryModeSecondary As String = "1083"
        Public Const EntryModeSecondaryEnabled As String = "1088"
        Public Const EntryMovesAngle As String = "3388"
        Public Const EntryMovesStrategies As String = "3210"
        Public Const EntryMovesType As String = "3300"
        ''' <summary>
        ''' Entry and exit points mix two code runs. EntryPointX and EntryPointY are 3163 and 3164,
        ''' but the plain EntryPointZ is 2920; the suffixed EntryPointX_2919 and EntryPointZ_3165
        ''' supply the other run. For exits, the plain X and Z are 2921 and 2922, the plain Y is
        ''' 3187, and the suffixed X and Z are 3186 and 3188.
        ''' </summary>
        Public Const EntryPointX As String = "3163"
        Public Const EntryPointX_2919 As String = "2919"
        Public Const EntryPointY As String = "3164"
        Public Const EntryPointZ As String = "2920"
        Public Const EntryPointZ_3165 As String = "3165"
        Public Const EntryPositionMode As String = "693"
        ''' <summary>
        ''' EntryPositionX to Z are 5277 to 5279, and ExitPositionX to Z continue at 5280 to 5282.
        ''' </summary>
        Public Const EntryPositionX As String = "5277"
        Public Const EntryPositionY As String = "5278"
        Public Const EntryPositionZ As String = "5279"
        Public Const EntryPtopFeature As String = "3150"
        ''' <summary>
        ''' EntryRadius is "226", shared with FinishLeadInOutRadius, LeadInRadius and
        ''' NormalEntryDistance; the suffixed entries give 1267 and 5044.
        ''' </summary>
        Public Const EntryRadius As String = "226"
        Public Const EntryRadius_1267 As String = "1267"
        Public Const EntryRadius_5044 As String = "5044"
        Public Const EntryStrategy As String = "5032"
        Public Const EntryToContour As String = "5325"
        Public Const EntryType As String = "228"
        Public Const EntryType_5318 As String = "5318"
        Public Const EqualAnglesTolerance As String = "5465"
        Public Const EquatorHeight As String = "7481"
        ''' <summary>
        ''' The four esp-prefixed constants from here keep their lower-case prefix but sort among
        ''' the E names. Visual Basic names are case-insensitive, so CLStr.EspChannelDefinitionMode
        ''' binds to the same member.
        ''' </summary>
        Public Const espChannelDefinitionMode As String = "6681"
        Public Const espCustomAxisInputType As String = "6823"
        Public Const espPriorityOfIncrement As String = "6828"
        Public Const espSteadyRestSelectableType As String = "7749"
        Public Const EvenPassesOnSteps As String = "554"
        Public Const ExcludeEdges As String = "7788"
        Public Const ExitDistance As String = "5238"
        Public Const ExitLength As String = "1296"
        Public Const ExitMode As String = "246"
        Public Const ExitMode_694 As String = "694"
        Public Const ExitMode_1266 As String = "1266"
        Public Const ExitMovesStrategies As String = "6833"
        Public Const ExitMovesType As String = "6834"
        Public Const ExitPointX As String = "2921"
        Public Const ExitPointX_3186 As String = "3186"
        Public Const ExitPointY As String = "3187"
        Public Const ExitPointZ As String = "2922"
        Public Const ExitPointZ_3188 As String = "3188"
        Public Const ExitPositionMode As String = "694"
        Public Const ExitPositionX As String = "5280"
        Public Const ExitPositionY As String = "5281"
        Public Const ExitPositionZ As String = "5282"
        ''' <summary>
        ''' ExitRadius has three codes: 5239, 1268 and 5303. ExitRadius_5303 equals WireBreak, and
        ''' 1268 pairs with EntryRadius_1267. ExitType (5237), ExitDistance (5238) and ExitRadius
        ''' (5239) are consecutive.
        ''' </summary>
        Public Const ExitRadius As String = "5239"
        Public Const ExitRadius_1268 As String = "1268"
        Public Const ExitRadius_5303 As String = "5303"
        ''' <summary>
        ''' ExitStrategy shares "5301" with CycleMode.
        ''' </summary>
        Public Const ExitStrategy As String = "5301"
        ''' <summary>
        ''' ExitType_5302 equals WireSpeed.
        ''' </summary>
        Public Const ExitType As String = "5237"
        Public Const ExitType_5302 As String = "5302"
        Public Const ExperienceValue As String = "2216"
        Public Const ExpertPath As String = "618"
        Public Const ExtendFeatureExtremities As String = "5344"
        Public Const ExtensionDistance As String = "3457"
        Public Const ExtensionDistance_6836 As String = "6836"
        Public Const ExtensionDistanceToolDiameterPercentage As String = "7741"
        ''' <summary>
        ''' ExternalCorners (5161) and ExternalCornersRadiusValue (5162) sit two above
        ''' InternalCorners (5159) and InternalCornersRadiusValue (5160). All four codes reappear
        ''' among the PrimaryCut clockwise-radius entries, for example PrimaryCutSkim1CWRadius_5160.
        ''' </summary>
        Public Const ExternalCorners As String = "5161"
        Public Const ExternalCornersRadiusValue As String = "5162"
        Public Const ExternalCornersRadiusValue_247 As String = "247"
        ''' <summary>
        ''' ExternalCornersSectors (421) and InternalCornersSectors (422) share their codes with
        ''' FinishStockZForLeadingTool and FinishStockXForLeadingTool.
        ''' </summary>
        Public Const ExternalCornersSectors As String = "421"
        Public Const ExternalLinkClearance As String = "3193"
        Public Const ExternalLinkTolerance As String = "3192"
        ''' <summary>
        ''' The external link transition point uses 3194 to 3196, after ExternalLinkTolerance (3192)
        ''' and ExternalLinkClearance (3193).
        ''' </summary>
        Public Const ExternalLinkTransitionPointX As String = "3194"
        Public Const ExternalLinkTransitionPointY As String = "3195"
        Public Const ExternalLinkTransitionPointZ As String = "3196"
        Public Const ExternalRapidLinksStrategies As String = "3191"
        ''' <summary>
        ''' ExtractPositionX to Z are 7044 to 7046, right after incrZskim (7042) and incrZCutoff
        ''' (7043).
        ''' </summary>
        Public Const ExtractPositionX As String = "7044"
        Public Const ExtractPositionY As String = "7045"
        Public Const ExtractPositionZ As String = "7046"
        Public Const ExtraMoves As String = "409"
        Public Const ExtraMoves_7467 As String = "7467"
        Public Const ExtraPlungeDepth As String = "6703"
        Public Const Face As String = "6003"
        Public Const Faces As String = "6002"
        ''' <summary>
        ''' The four stitch constants here use 6950 to 6953, the same codes as the four SlugWelding
        ''' constants, FeedVariation (6950), and FeedrateOptimizationFeedPercent, Distance and
        ''' MinimumFeed (6951 to 6953). Listed by name, their values read 6950, 6952, 6951, 6953, so
        ''' the listing order is not the value order.
        ''' </summary>
        Public Const FanucCoreStitchControl As String = "6950"
        Public Const FanucEDMNumber As String = "6952"
        Public Const FanucStitchDistance As String = "6951"
        Public Const FanucStitchGap As String = "6953"
        Public Const FastFeedClearance As String = "6845"
        Public Const FastProcessing As String = "1241"
        Public Const FeatureCovering As String = "3183"
        Public Const FeatureKey As String = "2902"
        Public Const Features As String = "6235"
        Public Const FeedbackPercent As String = "2217"
        Public Const FeedDistance As String = "7470"
        Public Const FeedFromReturnPlane As String = "1545"
        Public Const FeedLength As String = "176"
        Public Const FeedLinks As String = "3214"
        Public Const FeedLinkType As String = "3310"
        Public Const FeedrateChangeDiameter As String = "2971"
        ''' <summary>
        ''' FeedrateOptimization itself is 6933. Its detail entries form a run from 6951:
        ''' FeedPercent 6951, Distance 6952, MinimumFeed 6953, MinimumFeedPercent 6954, then speeds
        ''' for X, Y, Z, Angle1 and Angle2 at 6955 to 6959, and accelerations in the same axis order
        ''' at 6960 to 6964. Each acceleration code is its speed code plus 5; for example,
        ''' ZAxisSpeed is 6957 and ZAxisAcceleration is 6962.
        ''' </summary>
        Public Const FeedrateOptimization As String = "6933"
        Public Const FeedrateOptimizationAngle1Acceleration As String = "6963"
        Public Const FeedrateOptimizationAngle1Speed As String = "6958"
        Public Const FeedrateOptimizationAngle2Acceleration As String = "6964"
        Public Const FeedrateOptimizationAngle2Speed As String = "6959"
        Public Const FeedrateOptimizationDistance As String = "6952"
        Public Const FeedrateOptimizationFeedPercent As String = "6951"
        Public Const FeedrateOptimizationMinimumFeed As String = "6953"
        Public Const FeedrateOptimizationMinimumFeedPercent As String = "6954"
        Public Const FeedrateOptimizationXAxisAcceleration As String = "6960"
        Public Const FeedrateOptimizationXAxisSpeed As String = "6955"
        Public Const FeedrateOptimizationYAxisAcceleration As String = "6961"
        Public Const FeedrateOptimizationYAxisSpeed As String = "6956"
        Public Const FeedrateOptimizationZAxisAcceleration As String = "6962"
        Public Const FeedrateOptimizationZAxisSpeed As String = "6957"
        Public Const FeedratePercentPastChangeDiameter As String = "2972"
        ''' <summary>
        ''' FeedratePM is "191", a code shared with RoughFeedrate, SpeedOfPositioning,
        ''' WAxisApproachSpeed, XYFeedratePM, ZFeedratePM_191 and several more. FeedratePR and
        ''' FeedratePT are both "416", so these two names are interchangeable as keys. FeedratePS
        ''' uses its own code, 7828.
        ''' </summary>
        Public Const FeedratePM As String = "191"
        Public Const FeedratePR As String = "416"
        Public Const FeedratePS As String = "7828"
        Public Const FeedratePT As String = "416"
        Public Const FeedReduction As String = "6887"
        Public Const FeedReductionDistance As String = "6888"
        Public Const FeedUnit As String = "193"
        Public Const FeedVariation As String = "6950"
        Public Const FifthDepth As String = "362"
        Public Const FifthNumberOfPasses As String = "367"
        Public Const FillingOffset As String = "7306"
        Public Const FillingOverlapDistance As String = "7811"
        Public Const FillingOverlapFromMeltPool As String = "7812"
        Public Const FillingOverlapType As String = "7810"
        Public Const FillingStrategy As String = "7304"
        Public Const FillingToolCrossAngle As String = "7816"
        Public Const FillingToolInlineAngle As String = "7815"
        Public Const FillingType As String = "6912"
        ''' <summary>
        ''' FinalAxisOrientation (6872) is one above InitialAxisOrientation (6871).
        ''' </summary>
        Public Const FinalAxisOrientation As String = "6872"
        Public Const FinalDepth As String = "3370"
        ''' <summary>
        ''' FinalRetractMoveBetweenCuts and FinalRetractMoveType both hold 5236, and the non-final
        ''' pair RetractMoveBetweenCuts and RetractMoveType hold 5235. FinalRetractLength (5232)
        ''' likewise follows RetractLength (5231).
        ''' </summary>
        Public Const FinalRetractLength As String = "5232"
        Public Const FinalRetractMoveBetweenCuts As String = "5236"
        Public Const FinalRetractMoveType As String = "5236"
        ''' <summary>
        ''' FinalS, FinalT and FinalTandS (224, 210, 550) have no arithmetic link to InitialS,
        ''' InitialT and InitialTandS (460, 458, 280), so each must be looked up separately.
        ''' </summary>
        Public Const FinalS As String = "224"
        Public Const FinalT As String = "210"
        Public Const FinalTandS As String = "550"
        ''' <summary>
        ''' FinalTankControl (544) is also FinishMaximumFeedratePM, and FinalWireControl (543) is
        ''' also FinishZFeedratePT and TransitionMoveFeedratePT. InitialTankControl (534) and
        ''' InitialWireControl (294) are not next to them in value.
        ''' </summary>
        Public Const FinalTankControl As String = "544"
        Public Const FinalWireControl As String = "543"
        Public Const FinishContouring As String = "1275"
        Public Const FinishCutterCompNC As String = "245"
        Public Const FinishCuttingStrategy As String = "1390"
        Public Const FinishDirection As String = "1427"
        Public Const FinishEnableExtraPlunge As String = "6701"
        ''' <summary>
        ''' The 538 to 541 block is shared by three families. FinishFeedratePM, FinishXYFeedratePM,
        ''' InitialOffset_538 and OffsetDrillingZFeedratePM all hold 538. FinishFeedratePR,
        ''' FinishXYFeedratePT and OffsetDrillingZFeedratePR hold 539. The finish and
        ''' offset-drilling spindle speeds share 540 and 541.
        ''' </summary>
        Public Const FinishFeedratePM As String = "538"
        Public Const FinishFeedratePR As String = "539"
        ''' <summary>
        ''' FinishLeadinArcAngle and FinishLeadoutArcAngle (1786, 1787) equal LeadInArcAngle and
        ''' LeadOutArcAngle and lie outside the 2911 to 2926 lead run.
        ''' </summary>
        Public Const FinishLeadinArcAngle As String = "1786"
        ''' <summary>
        ''' The finish lead-in and lead-out codes come in pairs, with lead-in odd and lead-out one
        ''' higher: radius 2911/2912, tangent distance 2913/2914, normal distance 2915/2916,
        ''' distance 2917/2918, X offset 2923/2924, Z offset 2925/2926. The suffixed LeadIn and
        ''' LeadOut constants further down reuse exactly these values.
        ''' </summary>
        Public Const FinishLeadInDistance As String = "2917"
        Public Const FinishLeadInNormalDistance As String = "2915"
        Public Const FinishLeadInOutDistance As String = "227"
        Public Const FinishLeadInOutRadius As String = "226"
        ''' <summary>
        ''' FinishLeadInOutType (228) differs from FinishLeadInType (1781) and FinishLeadOutType
        ''' (1784). 228 is the same as LeadInType, LeadInOutType and EntryType, while 1781 is also
        ''' OpenPocketLeadInOutType.
        ''' </summary>
        Public Const FinishLeadInOutType As String = "228"
        Public Const FinishLeadInRadius As String = "2911"
        Public Const FinishLeadInTangentDistance As String = "2913"
        Public Const FinishLeadInType As String = "1781"
        Public Const FinishLeadInXOffset As String = "2923"
        Public Const FinishLeadInZOffset As String = "2925"
        Public Const FinishLeadoutArcAngle As String = "1787"
        Public Const FinishLeadOutDistance As String = "2918"
        Public Const FinishLeadOutNormalDistance As String = "2916"
        Public Const FinishLeadOutRadius As String = "2912"
        Public Const FinishLeadOutTangentDistance As String = "2914"
        Public Const FinishLeadOutType As String = "1784"
        Public Const FinishLeadOutXOffset As String = "2924"
        Public Const FinishLeadOutZOffset As String = "2926"
        Public Const FinishMaximumFeedratePM As String = "544"
        Public Const FinishMaximumFeedratePT As String = "545"
        Public Const FinishMode As String = "505"
        Public Const FinishOffsetRegisterNC As String = "122"
        Public Const FinishOffsetRegisterValue As String = "225"
        ''' <summary>
        ''' FinishPass, FinishPasses and FinishSpringPasses all hold "239". FinishPass_3180 is a
        ''' separate code, beside WallFinishPass (3179).
        ''' </summary>
        Public Const FinishPass As String = "239"
        Public Const FinishPass_3180 As String = "3180"
        Public Const FinishPasses As String = "239"
        Public Const FinishPassesAfter As String = "1379"
        Public Const FinishPassesAround As String = "1383"
        Public Const FinishPassesExistAt As String = "1381"
        Public Const FinishPassIncrement As String = "1393"
        Public Const FinishSpindleSpeedRPM As String = "540"
        Public Const FinishSpindleSpeedSPM As String = "541"
        Public Const FinishSpringPasses As String = "239"
        Public Const FinishStockAllowance As String = "232"
        Public Const FinishStockAllowanceFloor As String = "1732"
        Public Const FinishStockAllowanceWalls As String = "1378"
        ''' <summary>
        ''' Finish stock codes come in pairs with Z one below X: FinishStockZ 268 and FinishStockX
        ''' 269, leading-tool 421 and 422, trailing-tool 2517 and 2518. The Tool1 and Tool2
        ''' stock-for-finish entries repeat the leading and trailing pairs, and XStock and ZStock
        ''' repeat 269 and 268.
        ''' </summary>
        Public Const FinishStockX As String = "269"
        Public Const FinishStockXForLeadingTool As String = "422"
        Public Const FinishStockXForTrailingTool As String = "2518"
        Public Const FinishStockZ As String = "268"
        Public Const FinishStockZForLeadingTool As String = "421"
        Public Const FinishStockZForTrailingTool As String = "2517"
        ''' <summary>
        ''' FinishToolID is "711", the same as NewHorizontalToolID, SemiFinishingTool, Tool2ID and
        ''' TrailingToolID.
        ''' </summary>
        Public Const FinishToolID As String = "711"
        Public Const FinishType As String = "1208"
        Public Const FinishTypeOfCut As String = "1764"
        Public Const FinishUseFeedSpeedKB As String = "1763"
        Public Const FinishXYFeedratePM As String = "538"
        Public Const FinishXYFeedratePT As String = "539"
        Public Const FinishZFeedratePM As String = "542"
        Public Const FinishZFeedratePT As String = "543"
        Public Const FirstAngle As String = "2207"
        ''' <summary>
        ''' The First to Fifth depth entries run 358 to 362, and the First to Fifth NumberOfPasses
        ''' entries run 363 to 367, so the pass count code for step k is the depth code plus 5.
        ''' SecondDepth, ThirdDepth and FourthDepth share 359 to 361 with PercentOfSecondRotation,
        ''' PercentOfThirdRotation and PercentOfFourthRotation. FirstDepth_898 is a further code
        ''' outside this run.
        ''' </summary>
        Public Const FirstDepth As String = "358"
        Public Const FirstDepth_898 As String = "898"
        Public Const FirstNumberOfPasses As String = "363"
        Public Const FirstPassPercent As String = "3462"
        Public Const FirstPeckIncrement As String = "183"  'First peck
        Public Const FirstProfile As String = "6012"
        Public Const FirstRoughCutOn As String = "213"
        Public Const FixedAngle As String = "3258"
        Public Const FixedAngleSync As String = "3473"
        Public Const FixtureAvoidance As String = "7496"
        Public Const FixtureClearance As String = "7498"
        Public Const FixtureName As String = "6732"
        ''' <summary>
        ''' The floor-finish group mostly uses codes from 1706 to 1748, and several of them are
        ''' reused elsewhere. FloorFinishToolID (1707) is Tool3ID, FloorFinishXYFeedratePM (1708) is
        ''' TrochoidFeedratePM, FloorFinishSpindleSpeedRPM (1709) is RetractSpindleSpeedRPM, and the
        ''' minimum and maximum helix radii (1725, 1726) are the trochoid radius percentages.
        ''' </summary>
        Public Const FloorFinishAccelerationDistance As String = "1415"
        Public Const FloorFinishCuttingStrategy As String = "1716"
        Public Const FloorFinishDecelerationDistance As String = "1416"
        Public Const FloorFinishEdgeClearance As String = "1728"
        Public Const FloorFinishEngagementAngle As String = "6612"
        Public Const FloorFinishEntryFailure As String = "1729"
        Public Const FloorFinishEntryLength As String = "1745"
        Public Const FloorFinishEntryMode As String = "1724"
        Public Const FloorFinishEntryRadius As String = "1746"
        Public Const FloorFinishExitLength As String = "1747"
        Public Const FloorFinishExitMode As String = "1730"
        Public Const FloorFinishExitRadius As String = "1748"
        Public Const FloorFinishIncrementalDepth As String = "1721"
        ''' <summary>
        ''' The floor-finish feed and speed entries form two quartets in the same order: XY feedrate
        ''' PM 1708, spindle RPM 1709, Z feedrate PM 1710 and maximum feedrate PM 1711, then the PT
        ''' and SPM counterparts at 1712 to 1715. Each PT or SPM code is its PM or RPM code plus 4;
        ''' for example, FloorFinishZFeedratePT is 1710 + 4 = 1714.
        ''' </summary>
        Public Const FloorFinishMaximumFeedratePM As String = "1711"
        Public Const FloorFinishMaximumFeedratePT As String = "1715"
        Public Const FloorFinishMaximumHelixRadius As String = "1726"
        Public Const FloorFinishMinimumHelixRadius As String = "1725"
        Public Const FloorFinishOutputPasses As String = "1706"
        Public Const FloorFinishPassesExistAt As String = "1720"
        Public Const FloorFinishRampAngle As String = "1727"
        Public Const FloorFinishRetractDistance As String = "1731"
        Public Const FloorFinishSpindleSpeedRPM As String = "1709"
        Public Const FloorFinishSpindleSpeedSPM As String = "1713"
        Public Const FloorFinishSpiralExpand As String = "1733"
        Public Const FloorFinishStepOver As String = "1717"
        Public Const FloorFinishStepPercentOfDiameter As String = "1718"
        Public Const FloorFinishStockAllowanceFloor As String = "1723"
        Public Const FloorFinishStockAllowanceWalls As String = "1722"
        Public Const FloorFinishToolID As String = "1707"
        Public Const FloorFinishTypeOfCut As String = "1767"
        Public Const FloorFinishUseFeedSpeedKB As String = "1766"
        Public Const FloorFinishXYFeedratePM As String = "1708"
        Public Const FloorFinishXYFeedratePT As String = "1712"
        Public Const FloorFinishZFeedratePM As String = "1710"
        Public Const FloorFinishZFeedratePT As String = "1714"
        Public Const FloorSurface As String = "6685"
        Public Const Flush As String = "214"
        Public Const Flushing As String = "298"
        Public Const FontType As String = "6250"
        Public Const FourConditionsOn As String = "560"
        Public Const FourthDepth As String = "361"
        Public Const FourthNumberOfPasses As String = "366"
        Public Const FromPredefinedPoints As String = "3348"
        Public Const FromPredefinedPoints_3392 As String = "3392"
        Public Const FrontClearanceAngle As String = "397"
        Public Const FrontClearanceDistance As String = "875"
        Public Const FullClearance As String = "443"
        ''' <summary>
        ''' FullClearanceFrom and FullClearanceReference share "7100". FullClearance itself is 443,
        ''' which is also GuideDetectionPlate and RetractHeight.
        ''' </summary>
        Public Const FullClearanceFrom As String = "7100"
        Public Const FullClearanceReference As String = "7100"
        Public Const FullEngageFeedPercent As String = "1363"
        Public Const FullEngagePercentOfRadius As String = "1428"
        Public Const FullRetractBetweenHoles As String = "507"
        Public Const FullRetractIdepth As String = "397"
        ''' <summary>
        ''' G40StopCode and SlugStop_223 share "223", while the plain SlugStop is 5228.
        ''' </summary>
        Public Const G40StopCode As String = "223"
        ''' <summary>
        ''' G53Mode and GOPMode are two names for "5021". GOPPointNumber (5027) also equals
        ''' PointNumber.
        ''' </summary>
        Public Const G53Mode As String = "5021"
        Public Const GapOrAngle As String = "5046"
        Public Const GasFeed As String = "6936"
        Public Const GasFeed2 As String = "6941"
        Public Const GasSpeed As String = "6935"
        Public Const GenerateAllCutsOneDir As String = "5020"
        ''' <summary>
        ''' The GF-prefixed entries (6878, 6885) are distinct from the two AllowFloatingToolpath
        ''' codes, 7755 and 7722.
        ''' </summary>
        Public Const GFAllowFloatingToolpath As String = "6878"
        Public Const GFRemoveFloatingZMinContours As String = "6885"
        Public Const GlobalCutCode As String = "668"
        Public Const GOPMode As String = "5021"
        Public Const GOPPointNumber As String = "5027"
        Public Const GougeCheckClearance As String = "7777"
        Public Const GougeChecking As String = "1210"
        Public Const GrooveType As String = "270"
        Public Const GroupIdNumber_GIN As String = "706"
        Public Const GroupMachinedSurface As String = "1271"
        Public Const GroupName As String = "595"
        Public Const GroupToFolder As String = "2936"
        Public Const GuideDetectionPlate As String = "443"
        Public Const HasMinimalLayerTime As String = "7819"
        Public Const HatchRotation As String = "6905"
        Public Const HeadID As String = "797"
        Public Const HeightOfCut As String = "176"
        Public Const HelicalDeposition As String = "7830"
        ''' <summary>
        ''' HelicalEntryAngle (1013) equals RampAngle and LateralDistance_1013, and
        ''' HelicalEntryAngle2 (1084) equals RampAngleSecondary. The secondary entry codes form a
        ''' run: EntryModeSecondary 1083, HelicalEntryAngle2 1084, PitchPercentAbovePartSecondary
        ''' 1085, HelixRadiusMinSecondary 1086, HelixRadiusMaxSecondary 1087,
        ''' EntryModeSecondaryEnabled 1088.
        ''' </summary>
        Public Const HelicalEntryAngle As String = "1013"
        Public Const HelicalEntryAngle2 As String = "1084"
        Public Const HelixAngle As String = "3389"
        Public Const HelixDiameter As String = "3390"
        Public Const HelixDiameterToolDiameterPercentage As String = "7739"
        ''' <summary>
        ''' HelixRadius and HelixRadiusMax are both 1270, and HelixRadiusMin is 1376. Among the
        ''' entry radii, MaximumEntryRadius and MinimumEntryRadius_1270 both hold 1270, and
        ''' MinimumEntryRadius and MaximumEntryRadius_1376 both hold 1376.
        ''' </summary>
        Public Const HelixRadius As String = "1270"
        Public Const HelixRadiusMax As String = "1270"
        Public Const HelixRadiusMaxSecondary As String = "1087"
        Public Const HelixRadiusMin As String = "1376"
        Public Const HelixRadiusMinSecondary As String = "1086"
        ''' <summary>
        ''' Most Holder entries fall between 819 and 835, with HolderDimensionA to F consecutive at
        ''' 827 to 832. HolderThickness shares 828 with HolderDimensionB. HolderGeometry (441),
        ''' HolderDiameter (850), HolderComment (871) and HolderClearance (3470) lie outside that
        ''' range.
        ''' </summary>
        Public Const HolderBoringBarType As String = "835"
        Public Const HolderClampStyle As String = "824"
        Public Const HolderClearance As String = "3470"
        Public Const HolderClearanceAngle As String = "825"
        Public Const HolderComment As String = "871"
        Public Const HolderDiameter As String = "850"
        Public Const HolderDimensionA As String = "827"
        Public Const HolderDimensionB As String = "828"
        Public Const HolderDimensionC As String = "829"
        Public Const HolderDimensionD As String = "830"
        Public Const HolderDimensionE As String = "831"
        Public Const HolderDimensionF As String = "832"
        Public Const HolderGeometry As String = "441"
        Public Const HolderHand As String = "826"
        Public Const HolderID As String = "820"
        Public Const HolderLeadAngle As String = "819"
        Public Const HolderShankDiameter As String = "834"
        Public Const HolderStyle As String = "823"
        Public Const HolderThickness As String = "828"
        Public Const HolderType As String = "822"
        ''' <summary>
        ''' HoleDiameter and ThreadHoleDiameter_404 share "404"; the plain ThreadHoleDiameter is
        ''' 5321.
        ''' </summary>
        Public Const HoleDiameter As String = "404"
        Public Const HoleOrder As String = "3928"
        Public Const HorizontalAlignment As String = "6252"
        Public Const HorizontalAngleTolerance As String = "1298"
        Public Const HorizontalCornerCuttingStrategy As String = "3359"
        Public Const HorizontalCornerPassMovement As String = "3358"
        Public Const HorizontalCornerStrategy As String = "3357"
        Public Const HorizontalSpacingPercent As String = "3679"
        Public Const HRegisterStrategy As String = "5256"
        Public Const HSO_CuttingStrategy As String = "6657"
        Public Const HubProfile As String = "3376"
        Public Const HubStockAllowance As String = "6683"
        Public Const HybridStrategy As String = "7493"
        Public Const ICDiameter As String = "2537"
        Public Const ID As String = "7463"
        Public Const IgnoreHoleGeometry As String = "3650"
        Public Const IgnoreRoughRadius As String = "6725"
        Public Const IgnoreTaperedCutter As String = "7757"

        Public Const ImmediateOffsets As String = "145"      'Output immediate offsets
        Public Const ImpellerAxis As String = "3220"
        Public Const ImpellerStrategy As String = "3286"
        Public Const InArcAngle As String = "3403"
        Public Const InArcRadius As String = "3401"
        Public Const IncludeGDMLFromCheck As String = "6826"
        Public Const IncludeIslands As String = "1388"
        Public Const IncrDepthCalculation As String = "1391"
        Public Const IncreasedISH As String = "5174"
        Public Const IncreasedTd As String = "5173"
        ''' <summary>
        ''' IncrementalDepth is 175, and IncrementalDepth_1014 sits just after the 1013 used by
        ''' RampAngle.
        ''' </summary>
        Public Const IncrementalDepth As String = "175"
        Public Const IncrementalDepth_1014 As String = "1014"
        Public Const IncrementalDistanceK As String = "5016"
        Public Const IncrementalOffset As String = "6753"
        Public Const IncrementalOffsetPercent As String = "6755"
        ''' <summary>
        ''' IncrementalStartPointDistance (7421) has contour and filling variants at 7443 and 7444,
        ''' not next to it.
        ''' </summary>
        Public Const IncrementalStartPointDistance As String = "7421"
        Public Const IncrementalStartPointDistanceContour As String = "7443"
        Public Const IncrementalStartPointDistanceFilling As String = "7444"
        Public Const IncrementCalculation As String = "6815"
        Public Const IncrementDepthLimit As String = "1213"
        Public Const IncrementDepthType As String = "1214"
        Public Const IncrementDirection As String = "7725"
        Public Const IncrementOfEntries As String = "5317"
        Public Const incrZCutoff As String = "7043"
        Public Const incrZskim As String = "7042"
        Public Const IndexAngle As String = "5401"
        Public Const InfeedDirection As String = "7823"
        Public Const InfeedPattern As String = "355"
        Public Const InitialAxisOrientation As String = "6871"
        Public Const InitialClearance As String = "171"
        Public Const InitialDRegister As String = "5067"
        ''' <summary>
        ''' InitialFeedratePM is "5081", as are LandCutInitialFeedratePM, LandCutStartupFeedrate and
        ''' PrimaryCutStartupFeedrate. InitialFeedratePM_533 matches StartupFeedrate.
        ''' </summary>
        Public Const InitialFeedratePM As String = "5081"
        Public Const InitialFeedratePM_533 As String = "533"
        Public Const InitialHRegister As String = "5067"
        Public Const InitialMoveDirection As String = "3424"
        Public Const InitialMoveValue As String = "3425"
        Public Const InitialMoveValueAngle As String = "3442"
        ''' <summary>
        ''' InitialOffset has three codes: 5092 (also LandCutInitialOffset), 538 (in the finish
        ''' feedrate block) and 6752, which sits just before IncrementalOffset (6753) and
        ''' StockAllowance_6754.
        ''' </summary>
        Public Const InitialOffset As String = "5092"
        Public Const InitialOffset_538 As String = "538"
        Public Const InitialOffset_6752 As String = "6752"
        ''' <summary>
        ''' InitialPower is "5070", shared with LandCutInitialPower, LandCutStartupEpack and
        ''' PrimaryCutStartupEpack. InitialPower_290 is a separate code.
        ''' </summary>
        Public Const InitialPower As String = "5070"
        Public Const InitialPower_290 As String = "290"
        Public Const InitialS As String = "460"
        Public Const InitialT As String = "458"
        Public Const InitialTandS As String = "280"
        Public Const InitialTankControl As String = "534"
        Public Const InitialTaperCompensation As String = "705"
        Public Const InitialWireControl As String = "294"
        ''' <summary>
        ''' Inline1 to Inline4 are 606 to 609, the same values as String606 to String609. InlineG11
        ''' (610) continues the run and is shared with CutConditions and LandCutInlineG11, while
        ''' PrimaryCutInlineG11 is 611, equal to String611.
        ''' </summary>
        Public Const Inline1 As String = "606"
        Public Const Inline2 As String = "607"
        Public Const Inline3 As String = "608"
        Public Const Inline4 As String = "609"
        ''' <summary>
        ''' InlineAngle is 1226, just after DirectionOfToolAxis (1225), and InlineAngle_6021 pairs
        ''' with CrossAngle_6022. InlineAngleSide (6965) likewise pairs with CrossAngleSide (6966).
        ''' </summary>
        Public Const InlineAngle As String = "1226"
        Public Const InlineAngle_6021 As String = "6021"
        Public Const InlineAngleMax As String = "7705"
        Public Const InlineAngleMin As String = "7704"
        Public Const InlineAngleSide As String = "6965"
        Public Const InlineG11 As String = "610"
        Public Const InnerDiameter As String = "855"
        Public Const InputType As String = "3375"
        Public Const InRampAngle As String = "3399"
        Public Const InRampLength As String = "3397"
        Public Const InsertComment As String = "872"
        Public Const InsertCrossSectionType As String = "818"
        ''' <summary>
        ''' InsertDimensionX and InsertDimensionY (838, 839) are consecutive. InsertLength shares
        ''' 105 with Length and ToolLength, and InsertWidth has three codes: 106, 2539 and 6708.
        ''' </summary>
        Public Const InsertDimensionX As String = "838"
        Public Const InsertDimensionY As String = "839"
        Public Const InsertEdgeLength As String = "840"
        Public Const InsertGeometry As String = "440"
        Public Const InsertHand As String = "837"
        Public Const InsertHeight As String = "2540"
        Public Const InsertID As String = "811"
        Public Const InsertLength As String = "105"
        Public Const InsertShape As String = "814"
        Public Const InsertSize As String = "836"
        Public Const InsertThickness As String = "815"
        Public Const InsertTolerance As String = "817"
        Public Const InsertType As String = "383"
        Public Const InsertType_2535 As String = "2535"
        Public Const InsertWidth As String = "106"
        Public Const InsertWidth_2539 As String = "2539"
        Public Const InsertWidth_6708 As String = "6708"
        Public Const InsideProfile As String = "3158"
        Public Const IntermediateDirection As String = "3309"
        Public Const InternalCavityProfile As String = "3160"
        Public Const InternalCornerRounding As String = "5335"
        Public Const InternalCorners As String = "5159"
        Public Const InternalCornersRadiusValue As String = "5160"
        Public Const InternalCornersRadiusValue_248 As String = "248"
        Public Const InternalCornersSectors As String = "422"
        Public Const InternalCornerStyle As String = "6739"
        Public Const InterpolationMode As String = "522"
        Public Const IntersectionClearance As String = "3683"
        Public Const IntersectionFeedratePercent As String = "3686"
        Public Const IntersectionMove As String = "3685"
        Public Const InvertToolDirection As String = "1775"
        Public Const IslandCollisionCheck As String = "442"
        ''' <summary>
        ''' IslandFeatures and InternalCavityProfile both hold "3160".
        ''' </summary>
        Public Const IslandFeatures As String = "3160"
        ''' <summary>
        ''' IsoFileName is "605", also ProgramName_605 and String605. IsoFileName_619 is "619", also
        ''' SecondWireType, String619 and TraversePointTable.
        ''' </summary>
        Public Const IsoFileName As String = "605"
        Public Const IsoFileName_619 As String = "619"
        Public Const IsStandardCycle As String = "2229"
        Public Const KBMLowerWireGuide As String = "5246"
        Public Const KBMProfileOrientation As String = "5248"
        Public Const KBMProfileType As String = "5249"
        Public Const KBMUpperWireGuide As String = "5247"
        Public Const KBMWireDiameter As String = "5250"
        Public Const KeepTAParallelToSyncLines As String = "6651"
        ''' <summary>
        ''' LandClearance and PrimaryClearance share 6724, and PrimaryClearance_6723 gives the
        ''' primary side a second code one lower.
        ''' </summary>
        Public Const LandClearance As String = "6724"
        ''' <summary>
        ''' LandCompactDataString (7018) and PrimaryCompactDataString (7019) are adjacent, land
        ''' first.
        ''' </summary>
        Public Const LandCompactDataString As String = "7018"
        Public Const LandCutEffectivePartHeight As String = "5030"
        Public Const LandCutInitialFeedratePM As String = "5081"
        Public Const LandCutInitialOffset As String = "5092"
        Public Const LandCutInitialPower As String = "5070"
        Public Const LandCutInlineG11 As String = "610"
        Public Const LandCutRoughCCWRadius As String = "5115"
        Public Const LandCutRoughCWRadius As String = "5104"
        Public Const LandCutRoughEpack As String = "5071"
        Public Const LandCutRoughFeedratePM As String = "5082"
        Public Const LandCutRoughFlush As String = "5082"
        Public Const LandCutRoughOffset As String = "5093"
        Public Const LandCutRoughPower As String = "5071"
        Public Const LandCutRoughPowerE As String = "5071"
        Public Const LandCutRoughRegister As String = "5181"
        Public Const LandCutRoughRegisterContent As String = "5093"
        Public Const LandCutRoughRegisterD As String = "5181"
        Public Const LandCutRoughReverseRegister As String = "5104"
        Public Const LandCutSkim1CCWRadius As String = "5116"
        Public Const LandCutSkim1CWRadius As String = "5105"
        Public Const LandCutSkim1Epack As String = "5072"
        Public Const LandCutSkim1FeedratePM As String = "5083"
        Public Const LandCutSkim1Flush As String = "5083"
        Public Const LandCutSkim1Offset As String = "5094"
        Public Const LandCutSkim1Power As String = "5072"
        Public Const LandCutSkim1PowerE As String = "5072"
        Public Const LandCutSkim1Register As String = "5182"
        Public Const LandCutSkim1RegisterContent As String = "5094"
        Public Const LandCutSkim1RegisterD As String = "5182"
        Public Const LandCutSkim1ReverseRegister As String = "5105"
        Public Const LandCutSkim2CCWRadius As String = "5117"
        Public Const LandCutSkim2CWRadius As String = "5106"
        Public Const LandCutSkim2Epack As String = "5073"
        Public Const LandCutSkim2FeedratePM As String = "5084"
        Public Const LandCutSkim2Flush As String = "5084"
        Public Const LandCutSkim2Offset As String = "5095"
        Public Const LandCutSkim2Power As String = "5073"
        Public Const LandCutSkim2PowerE As String = "5073"
        Public Const LandCutSkim2Register As String = "5183"
        Public Const LandCutSkim2RegisterContent As String = "5095"
        Public Const LandCutSkim2RegisterD As String = "5183"
        Public Const LandCutSkim2ReverseRegister As String = "5106"
        Public Const LandCutSkim3CCWRadius As String = "5118"
        Public Const LandCutSkim3CWRadius As String = "5107"
        Public Const LandCutSkim3Epack As String = "5074"
        Public Const LandCutSkim3FeedratePM As String = "5085"
        Public Const LandCutSkim3Flush As String = "5085"
        Public Const LandCutSkim3Offset As String = "5096"
        Public Const LandCutSkim3Power As String = "5074"
        Public Const LandCutSkim3PowerE As String = "5074"
        Public Const LandCutSkim3Register As String = "5184"
        Public Const LandCutSkim3RegisterContent As String = "5096"
        Public Const LandCutSkim3RegisterD As String = "5184"
        Public Const LandCutSkim3ReverseRegister As String = "5107"
        Public Const LandCutSkim4CCWRadius As String = "5119"
        Public Const LandCutSkim4CWRadius As String = "5108"
        Public Const LandCutSkim4Epack As String = "5075"
        Public Const LandCutSkim4FeedratePM As String = "5086"
        Public Const LandCutSkim4Flush As String = "5086"
        Public Const LandCutSkim4Offset As String = "5097"
        Public Const LandCutSkim4Power As String = "5075"
        Public Const LandCutSkim4PowerE As String = "5075"
        Public Const LandCutSkim4Register As String = "5185"
        Public Const LandCutSkim4RegisterContent As String = "5097"
        Public Const LandCutSkim4RegisterD As String = "5185"
        Public Const LandCutSkim4ReverseRegister As String = "5108"
        Public Const LandCutSkim5CCWRadius As String = "5120"
        Public Const LandCutSkim5CWRadius As String = "5109"
        Public Const LandCutSkim5Epack As String = "5076"
        Public Const LandCutSkim5FeedratePM As String = "5087"
        Public Const LandCutSkim5Flush As String = "5087"
        Public Const LandCutSkim5Offset As String = "5098"
        Public Const LandCutSkim5Power As String = "5076"
        Public Const LandCutSkim5PowerE As String = "5076"
        Public Const LandCutSkim5Register As String = "5186"
        Public Const LandCutSkim5RegisterContent As String = "5098"
        Public Const LandCutSkim5RegisterD As String = "5186"
        Public Const LandCutSkim5ReverseRegister As String = "5109"
        Public Const LandCutSkim6CCWRadius As String = "5121"
        Public Const LandCutSkim6CWRadius As String = "5110"
        Public Const LandCutSkim6Epack As String = "5077"
        Public Const LandCutSkim6FeedratePM As String = "5088"
        Public Const LandCutSkim6Flush As String = "5088"
        Public Const LandCutSkim6Offset As String = "5099"
        Public Const LandCutSkim6Power As String = "5077"
        Public Const LandCutSkim6PowerE As String = "5077"
        Public Const LandCutSkim6Register As String = "5187"
        Public Const LandCutSkim6RegisterContent As String = "5099"
        Public Const LandCutSkim6RegisterD As String = "5187"
        Public Const LandCutSkim6ReverseRegister As String = "5110"
        Public Const LandCutSkim7CCWRadius As String = "5122"
        Public Const LandCutSkim7CWRadius As String = "5111"
        Public Const LandCutSkim7Epack As String = "5078"
        Public Const LandCutSkim7FeedratePM As String = "5089"
        Public Const LandCutSkim7Flush As String = "5089"
        Public Const LandCutSkim7Offset As String = "5100"
        Public Const LandCutSkim7Power As String = "5078"
        Public Const LandCutSkim7PowerE As String = "5078"
        Public Const LandCutSkim7Register As String = "5188"
        Public Const LandCutSkim7RegisterContent As String = "5100"
        Public Const LandCutSkim7RegisterD As String = "5188"
        Public Const LandCutSkim7ReverseRegister As String = "5111"
        Public Const LandCutSkim8CCWRadius As String = "5123"
        Public Const LandCutSkim8CWRadius As String = "5112"
        Public Const LandCutSkim8Epack As String = "5079"
        Public Const LandCutSkim8FeedratePM As String = "5090"
        Public Const LandCutSkim8Flush As String = "5090"
        Public Const LandCutSkim8Offset As String = "5101"
        Public Const LandCutSkim8Power As String = "5079"
        Public Const LandCutSkim8PowerE As String = "5079"
        Public Const LandCutSkim8Register As String = "5189"
        Public Const LandCutSkim8RegisterContent As String = "5101"
        Public Const LandCutSkim8RegisterD As String = "5189"
        Public Const LandCutSkim8ReverseRegister As String = "5112"
        Public Const LandCutSkim9CCWRadius As String = "5124"
        Public Const LandCutSkim9CWRadius As String = "5113"
        Public Const LandCutSkim9Epack As String = "5080"
        Public Const LandCutSkim9FeedratePM As String = "5091"
        Public Const LandCutSkim9Flush As String = "5091"
        Public Const LandCutSkim9Offset As String = "5102"
        Public Const LandCutSkim9Power As String = "5080"
        Public Const LandCutSkim9PowerE As String = "5080"
        Public Const LandCutSkim9Register As String = "5190"
        Public Const LandCutSkim9RegisterContent As String = "5102"
        Public Const LandCutSkim9RegisterD As String = "5190"
        Public Const LandCutSkim9ReverseRegister As String = "5113"
        Public Const LandCutStartupEpack As String = "5070"
        Public Const LandCutStartupFeedrate As String = "5081"
        Public Const LandCutTechnology As String = "601"
        Public Const LandCutTechnologyFile As String = "601"
        Public Const LandQualityTarget As String = "618"
        Public Const LandSequenceName As String = "950"
        Public Const LandTechnology As String = "601"
        Public Const LaserState As String = "6949"
        Public Const LastPassPercent As String = "3463"
        Public Const LastPointReturnPlane As String = "507"
        Public Const LateralAlternateDirection As String = "6827"
        Public Const LateralClearance As String = "2210"
        Public Const LateralDistance As String = "3304"
        Public Const LateralDistance_1013 As String = "1013"
        Public Const LateralDistanceDiameterPercentage As String = "7737"
        Public Const LateralFeedRatePercent As String = "3201"
        Public Const LateralIncrement As String = "6829"
        Public Const LateralPassIncrement As String = "217"
        Public Const LateralSpringPass As String = "6931"
        Public Const LatheChipBreakingIntervalDistance As String = "3966"
        Public Const LatheChipBreakingMinimumIntervalDistance As String = "3967"
        Public Const LatheChipBreakingMode As String = "3964"
        Public Const LatheChipBreakingRetractDistance As String = "3965"
        Public Const LatheToolDiameter As String = "6710"
        Public Const LatheToolOrientation As String = "2502"
        Public Const LatheToolOrientation_402 As String = "402"
        Public Const LatheToolOrientationAngle As String = "2503"
        Public Const LatheToolOrientationAngle_2501 As String = "2501"
        Public Const LatheTrailingToolOrientation As String = "2514"
        Public Const LatheTrailingToolOrientationAngle As String = "2515"
        Public Const LayerChangeStrategies As String = "7411"
        Public Const LayerChangeType As String = "7412"
        Public Const LayerRanges As String = "7442"
        Public Const LayerRangeType As String = "7712"
        Public Const LayersHeight As String = "7301"
        Public Const LayersRangeStartHeight As String = "7711"
        Public Const LBackwardDistance As String = "3429"
        Public Const LeadInAngle As String = "1150"
        Public Const LeadInArcAngle As String = "1786"
        Public Const LeadInClearance As String = "500"
        Public Const LeadInDistance As String = "227"
        Public Const LeadingToolDefinition As String = "7256"
        Public Const LeadInNormalDistance As String = "2905"
        Public Const LeadInNormalDistance_2915 As String = "2915"
        Public Const LeadInOutDistance As String = "227"
        Public Const LeadInOutStartAngle As String = "953"
        Public Const LeadInOutType As String = "228"
        Public Const LeadInPointX As String = "3170"
        Public Const LeadInPointY As String = "3171"
        Public Const LeadInPointZ As String = "3184"
        Public Const LeadInRadius As String = "226"
        Public Const LeadInRadius_2911 As String = "2911"
        Public Const LeadInSide As String = "1152"
        Public Const LeadInTangentDistance As String = "2903"
        Public Const LeadInTangentDistance_2913 As String = "2913"
        Public Const LeadInType As String = "228"
        Public Const LeadInType_887 As String = "887"
        Public Const LeadInType_1781 As String = "1781"
        Public Const LeadInXOffset As String = "2907"
        Public Const LeadInXOffset_2923 As String = "2923"
        Public Const LeadInZOffset As String = "2909"
        Public Const LeadInZOffset_2925 As String = "2925"
        Public Const LeadOutAngle As String = "1151"
        Public Const LeadOutAngle_3454 As String = "3454"
        Public Const LeadOutArcAngle As String = "1787"
        Public Const LeadOutDistance As String = "411"
        Public Const LeadOutDistance1 As String = "411"
        Public Const LeadOutDistance2 As String = "695"
        Public Const LeadOutNormalDistance As String = "2906"
        Public Const LeadOutNormalDistance_2916 As String = "2916"
        Public Const LeadOutPointX As String = "3172"
        Public Const LeadOutPointY As String = "3173"
        Public Const LeadOutPointZ As String = "3185"
        Public Const LeadOutRadius As String = "673"
        Public Const LeadOutRadius_2912 As String = "2912"
        Public Const LeadOutSide As String = "1153"
        Public Const LeadOutTangentDistance As String = "2904"
        Public Const LeadOutTangentDistance_2914 As String = "2914"
        Public Const LeadOutType As String = "410"
        Public Const LeadOutType_888 As String = "888"
        Public Const LeadOutType_1784 As String = "1784"
        Public Const LeadOutXOffset As String = "2908"
        Public Const LeadOutXOffset_2924 As String = "2924"
        Public Const LeadOutZOffset As String = "2910"
        Public Const LeadOutZOffset_2926 As String = "2926"
        Public Const LeadReferenceDirection As String = "7474"
        Public Const LeadValue As String = "264"
        Public Const LeadVariation As String = "277"
        Public Const Length As String = "105"
        Public Const LengthCompOverride As String = "7200"
        Public Const LengthCompRegister As String = "121"
        Public Const LengthCompRegister_527 As String = "527"
        Public Const LengthCompRegister2 As String = "528"
        Public Const LevelHeight As String = "5171"
        Public Const LimitAngleBetweenPoints As String = "6511"
        Public Const LimitDeviationOnToolAxisTrace As String = "6513"
        Public Const LimitDistanceBetweenPoints As String = "3321"
        Public Const LimitMaxAngle As String = "6816"
        Public Const LimitPassesToStock As String = "3408"
        Public Const LimitSlopeAngle As String = "3352"
        Public Const LineAngle As String = "6621"
        Public Const LinearityTolerance As String = "2026"
        Public Const LinkDistance As String = "3311"
        Public Const LinkRampAngle As String = "6619"
        Public Const LinkRampHeight As String = "6620"
        Public Const LiveStockUpdating As String = "3687"
        Public Const LocalShiftX As String = "3902"
        Public Const LocalShiftY As String = "3903"
        Public Const LocalShiftZ As String = "3904"
        Public Const LookAhead As String = "235"
        Public Const LoopAroundCorners As String = "3209"
        Public Const LoopExtraMoves As String = "7468"
        Public Const LoopingFaces As String = "6969"
        Public Const LowerContourXY As String = "297"
        Public Const LowerNozzle As String = "184"
        Public Const LowerProfile As String = "3417"
        Public Const LowerQualityTarget As String = "620"
        Public Const LowerWireGuideZ4 As String = "184"
        Public Const LWireDiameter As String = "3428"
        Public Const M106 As String = "294"
        Public Const M71ApproachDistance As String = "531"
        Public Const Machine As String = "7768"
        Public Const MachineAlong As String = "166"
        Public Const MachineAwarenessSide As String = "6889"
        Public Const MachineIndex As String = "5024"
        Public Const MachineModel As String = "5024"
        Public Const MachineNotRuledSurfaces As String = "6812"
        Public Const MachineType As String = "5024"
        Public Const MachiningArea As String = "2007"
        Public Const MachiningAreaSearchFactor As String = "2008"
        Public Const MachiningAreaType As String = "2007"
        Public Const MachiningDirection As String = "1285"
        Public Const MachiningDirection_1280 As String = "1280"
        Public Const MachiningDirection_1288 As String = "1288"
        Public Const MachiningDirection_1427 As String = "1427"
        Public Const MachiningInsideStock As String = "6990"
        Public Const MachiningPattern As String = "3222"
        Public Const MachiningPriority As String = "1387"
        Public Const MachiningPriority_7736 As String = "7736"
        Public Const MachiningProfiles As String = "3366"
        Public Const MachiningSequence As String = "1247"
        Public Const MachiningStrategy As String = "1361"
        Public Const MachiningStrategy_3661 As String = "3661"
        Public Const MachiningStrategy_6809 As String = "6809"
        Public Const MachiningStrategy_7787 As String = "7787"
        Public Const MachiningStrategyContour As String = "7426"
        Public Const MachiningStrategyFilling As String = "7425"
        Public Const MainProgramNumber As String = "604"
        Public Const MajorDiameter As String = "307"
        Public Const MajorDiameter_893 As String = "893"
        Public Const MasterChannel As String = "6790"
        Public Const MaterialType As String = "7311"
        Public Const MaxAngleBetweenFaces As String = "7784"
        Public Const MaxAngleBetweenPoints As String = "6512"
        Public Const MaxAngleFromReferenceAxis As String = "6817"
        Public Const MaxAngleOnToolTrace As String = "6514"
        Public Const MaxAnglePerDist As String = "7703"
        Public Const MaxAngleWithIncrementDirection As String = "7758"
        Public Const MaxChamferAngleFeature As String = "2027"
        Public Const MaxCornerTouchAngle As String = "1281"
        Public Const MaxDepthOfCut As String = "217"
        Public Const MaxDistanceBetweenPoints As String = "3322"
        Public Const MaxFeedrateModifier As String = "7734"
        Public Const MaxFeedratePercentage As String = "6689"
        Public Const MaximizeZigZagDeposition As String = "7431"
        Public Const MaximumAngle As String = "3257"
        Public Const MaximumAngle_3308 As String = "3308"
        Public Const MaximumAngleFromNormal As String = "3219"
        Public Const MaximumBAngle As String = "882"
        Public Const MaximumBAxisFeedrate As String = "1093"
        Public Const MaximumCornerAngle As String = "1281"
        Public Const MaximumDistance As String = "5307"
        Public Const MaximumDistance_5177 As String = "5177"
        Public Const MaximumEntryRadius As String = "1270"
        Public Const MaximumEntryRadius_1376 As String = "1376"
        Public Const MaximumEntryRadius2 As String = "1087"
        Public Const MaximumFeedratePM As String = "190"
        Public Const MaximumFeedratePR As String = "419"
        Public Const MaximumFeedratePT As String = "419"
        Public Const MaximumHoleDiameter As String = "2933"
        Public Const MaximumHorizontalCornerAngle As String = "3363"
        Public Const MaximumIncrementalDepth As String = "3380"
        Public Const MaximumLateralOffset As String = "3371"
        Public Const MaximumLeadAngle As String = "884"
        Public Const MaximumLinkDistance As String = "3306"
        Public Const MaximumLinkDistance_3311 As String = "3311"
        Public Const MaximumLinkDistanceToolDiameterPercentage As String = "7740"
        Public Const MaximumRPM As String = "198"
        Public Const MaximumSlopeAngle As String = "3337"
        Public Const MaximumStepPercentOfDiameter As String = "444"
        Public Const MaximumThreadDiameter As String = "3024"
        Public Const MaximumTiltAngle As String = "3412"
        Public Const MaximumVerticalCornerAngle As String = "3361"
        Public Const MaximumX As String = "3385"
        Public Const MaximumY As String = "3387"
        Public Const MaxLaserPower As String = "6937"
        Public Const MaxNumberOfSteps As String = "7829"
        Public Const MaxPassesDistance As String = "6687"
        Public Const MaxPassesDistanceToolDiameterPercentage As String = "7747"
        Public Const MaxRotaryFeedrate As String = "1263"
        Public Const MaxSlopeAngle As String = "1287"
        Public Const MaxSlopeAngle_1299 As String = "1299"
        Public Const MaxSpindleSpeedRPM As String = "1221"
        Public Const MaxStockThickness As String = "6814"
        Public Const MaxTiltAngle As String = "7805"
        Public Const MaxTiltingAngle As String = "6649"
        Public Const MaxTrochoidWidth As String = "7215"
        Public Const MaxTrochoidWidthPatio As String = "7216"
        Public Const MaxTrochoidWidthRatio As String = "7216"
        Public Const MaxVertPlunge As String = "6676"
        Public Const MaxZDifference As String = "3407"
        Public Const MaxZDifferenceAcross As String = "3406"
        Public Const MeasureAxis As String = "5311"
        Public Const MeasurementAxis As String = "3436"
        Public Const MeasurePoint As String = "3423"
        Public Const MeasuringTolerance As String = "5017"
        Public Const MeasuringType As String = "5312"
        Public Const MedianProfileTolerance As String = "5462"
        Public Const MeltPoolDiameter As String = "103"
        Public Const MeltPoolHeight As String = "853"
        Public Const MethodOfCompensation As String = "3426"
        Public Const MidFoilSurface As String = "6515"
        Public Const MinChamferAngleFeature As String = "2005"
        Public Const MinDepthOfCut As String = "899"
        Public Const MinDepthOfCut_2932 As String = "2932"
        Public Const MiniBoringH As String = "867"
        Public Const MiniBoringL0 As String = "864"
        Public Const MiniBoringL1 As String = "865"
        Public Const MiniBoringL2 As String = "866"
        Public Const MinimalLayerTime As String = "7820"
        Public Const MinimizeChangeOf As String = "880"
        Public Const MinimizeRotation As String = "3464"
        Public Const MinimizeRotation_6026 As String = "6026"
        Public Const MinimumAngle As String = "3256"
        Public Const MinimumAngle_1287 As String = "1287"
        Public Const MinimumBAngle As String = "881"
        Public Const MinimumCornerRadius As String = "6615"
        Public Const MinimumEntryRadius As String = "1376"
        Public Const MinimumEntryRadius_1270 As String = "1270"
        Public Const MinimumEntryRadius2 As String = "1086"
        Public Const MinimumHoleDiameter As String = "2934"
        Public Const MinimumHorizontalArea As String = "1741"
        Public Const MinimumHorizontalCornerAngle As String = "3362"
        Public Const MinimumLeadAngle As String = "883"
        Public Const MinimumLength As String = "1289"
        Public Const MinimumLoopWidth As String = "3404"
        Public Const MinimumMaterialThickness As String = "3466"
        Public Const MinimumMaterialThicknessFloors As String = "6934"
        Public Const MinimumMaterialThicknessWalls As String = "3466"
        Public Const MinimumPeck As String = "3656"
        Public Const MinimumRadiusLastCut As String = "5163"
        Public Const MinimumRampWidth As String = "3383"
        Public Const MinimumRampWidthToolDiameterPercentage As String = "7744"
        Public Const MinimumSlopeAngle As String = "3336"
        Public Const MinimumSlopeArea As String = "1741"
        Public Const MinimumTrochoidalRadiusAbsolute As String = "6843"
        Public Const MinimumTrochoidRadius As String = "6616"
        Public Const MinimumTrochoidRadiusMM As String = "6843"
        Public Const MinimumVerticalCornerAngle As String = "3360"
        Public Const MinimumX As String = "3384"
        Public Const MinimumY As String = "3386"
        Public Const MinMoveLength As String = "7303"
        Public Const MinorDiameter As String = "1372"
        Public Const MinorDiameter_894 As String = "894"
        Public Const MinProfileHoleDiameter As String = "7779"
        Public Const MinSpindleSpeedRPM As String = "1222"
        Public Const MinTiltAngle As String = "7804"
        Public Const MirrorForMoldWork As String = "6249"
        Public Const ModelLimitOffset As String = "3271"
        Public Const MoldCutPassesMode As String = "3288"
        Public Const MoldFollowCurvedFloor As String = "6837"
        Public Const MoldLinearAxesMovement As String = "6967"
        Public Const MorphMove As String = "1420"
        Public Const MotionType As String = "7748"
        Public Const MPartDirection As String = "3443"
        Public Const MTOL As String = "5331"
        Public Const MultiThreadCuttingMode As String = "942"
        Public Const MultiThreadSpiral As String = "6883"
        Public Const NcCode As String = "3451"
        Public Const NcCode_616 As String = "616"
        Public Const NCCompensation As String = "245"
        Public Const NCOutputUnit As String = "141"
        Public Const NegativeAllowanceMode As String = "1239"
        Public Const NewCoolant As String = "7254"
        Public Const NewHorizontalToolID As String = "711"
        Public Const NewToolForHorizontal As String = "1246"
        Public Const NominalDiameter As String = "2205"
        Public Const NonCrossPocketFeatures As String = "3161"
        Public Const NormalEntryDistance As String = "226"
        Public Const NormalLeadInDistance As String = "227"
        Public Const NozzleFlowRate As String = "214"
        Public Const NullBand As String = "2224"
        Public Const NumberOfBlades As String = "3453"
        Public Const NumberOfFinishPasses As String = "941"
        Public Const NumberOfFlutes As String = "111"
        Public Const NumberOfInserts As String = "111"
        Public Const NumberOfLeads As String = "735"
        Public Const NumberOfOperations As String = "5402"
        Public Const NumberOfPasses As String = "218"
        Public Const NumberOfRepetitions As String = "640"
        Public Const NumberOfRotations As String = "218"
        Public Const NumberOfRoughPasses As String = "218"
        Public Const NumberOfTouches As String = "5015"
        Public Const ObjectFilename As String = "604"
        Public Const Offset As String = "225"
        Public Const Offset_233 As String = "233"
        Public Const OffsetCornerBlend As String = "236"
        Public Const OffsetCornerBlend_5056 As String = "5056"
        Public Const OffsetCornerBlend2 As String = "5056"
        Public Const OffsetCurve As String = "6018"
        Public Const OffsetDistance As String = "6019"
        Public Const OffsetDrillingSpindleSpeedRPM As String = "540"
        Public Const OffsetDrillingSpindleSpeedSPM As String = "541"
        Public Const OffsetDrillingZFeedratePM As String = "538"
        Public Const OffsetDrillingZFeedratePR As String = "539"
        Public Const OffsetForFinish As String = "232"
        Public Const OffsetForRough As String = "233"
        Public Const OffsetFromWall As String = "2009"
        Public Const OffsetOutputType As String = "939"
        Public Const OffsetRegisterNC As String = "122"
        Public Const OffsetRegisterValue As String = "225"
        Public Const OffsetSide As String = "1207"
        Public Const OffsetSide_6882 As String = "6882"
        Public Const OffsetSideComputer As String = "234"
        Public Const OffsetStrategy As String = "5230"
        Public Const OffsetToolpath As String = "5252"
        Public Const OffsetToolRadius As String = "780"
        Public Const OffsetType As String = "549"
        Public Const OffsetValue As String = "6847"
        Public Const OldApproachCoolant As String = "3678"
        Public Const OldRetractCoolant As String = "3681"
        Public Const OnEndPass As String = "7727"
        Public Const OnStartPass As String = "7726"
        Public Const OpenEdgeOffset As String = "1094"
        Public Const OpenPocketLeadIn As String = "1095"
        Public Const OpenPocketLeadInOutNormalDistance As String = "1783"
        Public Const OpenPocketLeadInOutTangentDistance As String = "1782"
        Public Const OpenPocketLeadInOutType As String = "1781"
        Public Const OpenPocketLeadOut As String = "1096"
        Public Const OpenPocketPattern As String = "3276"
        Public Const OpenStartEndExtension As String = "7781"
        Public Const OpenStartEndExtensionPercentage As String = "7780"
        Public Const OperationName As String = "613"
        Public Const OptimalCuttingAngle As String = "1700"
        Public Const OptimizationMode As String = "3323"
        Public Const OptimizeMultiThreadPattern As String = "7750"
        Public Const Orientation As String = "842"
        Public Const Orientation_1370 As String = "1370"
        Public Const Orientation_7403 As String = "7403"
        Public Const OrientationAngle As String = "2544"
        Public Const OrientationEndPointX As String = "6642"
        Public Const OrientationEndPointY As String = "6643"
        Public Const OrientationEndPointZ As String = "6644"
        Public Const OrientationFromMidFoilSurface As String = "6520"
        Public Const OrientationProfile As String = "3265"
        Public Const OrientationSmoothingFactor As String = "6522"
        Public Const OrientationStartPointX As String = "6639"
        Public Const OrientationStartPointY As String = "6640"
        Public Const OrientationStartPointZ As String = "6641"
        Public Const OrientationStrategy As String = "3246"
        Public Const OrientationTable As String = "7801"
        Public Const OutArcAngle As String = "3402"
        Public Const OutArcRadius As String = "3400"
        Public Const OutputHeader1 As String = "5233"
        Public Const OutputHeader2 As String = "5234"
        Public Const OutputLandAIC As String = "716"
        Public Const OutputLandSFCC As String = "714"
        Public Const OutputPrimaryAIC As String = "716"
        Public Const OutputPrimaryAIC_717 As String = "717"
        Public Const OutputPrimarySFCC As String = "714"
        Public Const OutputPrimarySFCC_715 As String = "715"
        Public Const OutputRoughPasses As String = "1396"
        Public Const OutputScreenMessages As String = "5023"
        Public Const OutputTaperCodes As String = "441"
        Public Const OutputTaperedEntryLine As String = "148"
        Public Const OutputTwistCodes As String = "437"
        Public Const OutputZPlanes As String = "545"
        Public Const OutputZValue As String = "1218"
        Public Const OutRampAngle As String = "3398"
        Public Const OutRampLength As String = "3396"
        Public Const OutsideProfile As String = "3157"
        Public Const OverallLength As String = "852"
        Public Const Overhang As String = "1373"
        Public Const OverhangDirection As String = "1749"
        Public Const OverlapDistance As String = "3373"
        Public Const OverlapDistancePercentageOfDiameter As String = "7826"
        Public Const OverrideToolControlDiameter As String = "7797"
        Public Const OverTravelDistance As String = "2220"
        Public Const PalletChangeMode As String = "5049"
        Public Const PalletNumber As String = "5047"
        Public Const PalletSwivelSeconds As String = "5048"
        Public Const ParametricAdjustment As String = "1360"
        Public Const ParametricDirection As String = "6009"
        Public Const ParametricDirection_6015 As String = "6015"
        Public Const ParkAxisModeX As String = "6503"
        Public Const ParkAxisModeY As String = "6504"
        Public Const ParkAxisModeZ As String = "6505"
        Public Const ParkPositionX As String = "425"
        Public Const ParkPositionY As String = "426"
        Public Const ParkPositionZ As String = "427"
        Public Const ParkXReferencePositionID As String = "6506"
        Public Const ParkYReferencePositionID As String = "6507"
        Public Const ParkZReferencePositionID As String = "6508"
        Public Const PartApproximation As String = "877"
        Public Const PartChute As String = "499"
        Public Const PartialContactFeedratePercent As String = "3684"
        Public Const PartSurface As String = "396"
        Public Const PartType As String = "3011"
        Public Const PassAngle As String = "216"
        Public Const PassesDistance As String = "6902"
        Public Const PassesOnly As String = "532"
        Public Const PassHeight As String = "6901"
        Public Const PassMovement As String = "1361"
        Public Const PassOrder As String = "1361"
        Public Const PassPosition As String = "718"
        Public Const PassPositionPercent As String = "3409"
        Public Const PassPositionZ As String = "3325"
        Public Const PathLength As String = "5175"
        Public Const PeckClearance_3657 As String = "3657"
        Public Const PeckDecrement As String = "3655"
        Public Const PeckIncrement As String = "180"
        Public Const PeckingDistance As String = "943"
        Public Const PeckingMode As String = "3654"
        Public Const PeckOrder As String = "1425"
        Public Const Peeling As String = "7499"
        Public Const PenetrationDistance As String = "3217"
        Public Const PercentageOfElimination As String = "6693"
        Public Const PercentageOfRadius As String = "1099"
        Public Const PercentOfCalculatedFeed As String = "492"
        Public Const PercentOfFirstRotation As String = "444"
        Public Const PercentOfFourthRotation As String = "361"
        Public Const PercentOfMeltPoolDiameter As String = "331"
        Public Const PercentOfSecondRotation As String = "359"
        Public Const PercentOfThirdRotation As String = "360"
        Public Const PercentOfToolOverhang As String = "1363"
        Public Const PhysicalWireOffset As String = "6737"
        Public Const PickupAxis As String = "7246"
        Public Const PickUpCycle As String = "6740"
        Public Const PickupMode As String = "5025"
        Public Const PickupReferencePositionGlobalX As String = "7243"
        Public Const PickupReferencePositionGlobalY As String = "7244"
        Public Const PickupReferencePositionGlobalZ As String = "7245"
        Public Const PickupReferencePositionX As String = "7234"
        Public Const PickupReferencePositionY As String = "7235"
        Public Const PickupReferencePositionZ As String = "7236"
        Public Const PickupWorkpieceAdapterPositionX As String = "7237"
        Public Const PickupWorkpieceAdapterPositionY As String = "7238"
        Public Const PickupWorkpieceAdapterPositionZ As String = "7239"
        Public Const PieceHeight As String = "176"
        Public Const PieceLength As String = "220"
        Public Const PieceWidth As String = "219"
        Public Const PinchMilling As String = "3465"
        Public Const PinchTurningMode As String = "2516"
        Public Const Pitch As String = "1856"
        Public Const Pitch_1269 As String = "1269"
        Public Const PitchPercentAbovePart As String = "1269"
        Public Const PitchPercentAbovePartSecondary As String = "1085"
        Public Const PlaneName As String = "3233"
        Public Const PlaneStartPointX As String = "3234"
        Public Const PlaneStartPointY As String = "3235"
        Public Const PlaneStartPointZ As String = "3236"
        Public Const PLeftTaperRegister As String = "342"
        Public Const PlungeAlongProfile As String = "6704"
        Public Const PlungeFeedRatePercent As String = "3202"
        Public Const PlungePattern As String = "1423"
        Public Const PlungeStrategy As String = "1424"
        Public Const PocketCutOutside As String = "1790"
        Public Const PocketStrategy As String = "403"
        Public Const PocketType As String = "760"
        Public Const Point1 As String = "6004"
        Public Const Point2 As String = "6006"
        Public Const PointNumber As String = "5027"
        Public Const PointNumber_593 As String = "593"
        Public Const PointSelectionOnProfile As String = "3290"
        Public Const PolarInterpolation As String = "672"
        Public Const PositioningWithoutErosion As String = "455"
        Public Const PositionOnBoundaryProfile As String = "3275"
        Public Const PositionOnCheckSurface As String = "3272"
        Public Const PositionOnModelLimit As String = "1022"
        Public Const PositionX As String = "425"
        Public Const PositionY As String = "426"
        Public Const PositionZ As String = "427"
        Public Const PowderFeed As String = "6939"
        Public Const PowderFeed2 As String = "6942"
        Public Const PowderSpeed As String = "6938"
        Public Const PowderState As String = "6948"
        Public Const Power As String = "281"
        Public Const PowerDownDistance As String = "551"
        Public Const PowerMaster As String = "295"
        Public Const PowerOutputType As String = "939"
        Public Const PowerUpDistance As String = "531"
        Public Const PowerZ As String = "395"
        Public Const PowerZ_565 As String = "565"
        Public Const PredefinedPoints As String = "3351"
        Public Const PredefinedPoints_3395 As String = "3395"
        Public Const PreferredCutCondition As String = "7701"
        Public Const PreferredCutCondition_7724 As String = "7724"
        Public Const PreferredCutCondition_7789 As String = "7789"
        Public Const PreFinish As String = "1394"
        Public Const PreFinishCuttingDirection As String = "6896"
        Public Const PreFinishMode As String = "6893"
        Public Const PreFinishPassesNumber As String = "6894"
        Public Const PreFinishSpiralMove As String = "6895"
        Public Const PreserveRadialWall As String = "1739"
        Public Const PreserveSharpEdges As String = "3342"
        Public Const PreserveSharpEdges_7479 As String = "7479"
        Public Const PreventBackwardRotation As String = "6524"
        Public Const PreventPlungingControl As String = "6801"
        Public Const PreventToolCenterCut As String = "3415"
        Public Const PreviousOperations As String = "3153"
        Public Const PreviousToolDiameter As String = "1282"
        Public Const PRightTaperRegister As String = "341"
        Public Const PrimaryAxisClamp As String = "3957"
        Public Const PrimaryClearance As String = "6724"
        Public Const PrimaryClearance_6723 As String = "6723"
        Public Const PrimaryCompactDataString As String = "7019"
        Public Const PrimaryCut As String = "5052"
        Public Const PrimaryCutEffectivePartHeight As String = "5068"
        Public Const PrimaryCutInitialFeedratePM As String = "5136"
        Public Const PrimaryCutInitialOffset As String = "5147"
        Public Const PrimaryCutInitialPower As String = "5125"
        Public Const PrimaryCutInlineG11 As String = "611"
        Public Const PrimaryCutRoughCCWRadius As String = "5170"
        Public Const PrimaryCutRoughCCWRadius_5115 As String = "5115"
        Public Const PrimaryCutRoughCWRadius As String = "5159"
        Public Const PrimaryCutRoughCWRadius_5104 As String = "5104"
        Public Const PrimaryCutRoughEpack As String = "5071"
        Public Const PrimaryCutRoughEpack_5126 As String = "5126"
        Public Const PrimaryCutRoughFeedratePM As String = "5082"
        Public Const PrimaryCutRoughFeedratePM_5137 As String = "5137"
        Public Const PrimaryCutRoughFlush As String = "5082"
        Public Const PrimaryCutRoughFlush_5137 As String = "5137"
        Public Const PrimaryCutRoughOffset As String = "5093"
        Public Const PrimaryCutRoughOffset_5148 As String = "5148"
        Public Const PrimaryCutRoughPower As String = "5071"
        Public Const PrimaryCutRoughPower_5126 As String = "5126"
        Public Const PrimaryCutRoughPowerE As String = "5071"
        Public Const PrimaryCutRoughPowerE_5126 As String = "5126"
        Public Const PrimaryCutRoughRegister As String = "5193"
        Public Const PrimaryCutRoughRegister_5181 As String = "5181"
        Public Const PrimaryCutRoughRegisterContent As String = "5093"
        Public Const PrimaryCutRoughRegisterContent_5148 As String = "5148"
        Public Const PrimaryCutRoughRegisterD As String = "5181"
        Public Const PrimaryCutRoughRegisterD_5193 As String = "5193"
        Public Const PrimaryCutRoughReverseRegister As String = "5104"
        Public Const PrimaryCutRoughReverseRegister_5159 As String = "5159"
        Public Const PrimaryCutSkim1CCWRadius As String = "5116"
        Public Const PrimaryCutSkim1CCWRadius_5171 As String = "5171"
        Public Const PrimaryCutSkim1CWRadius As String = "5105"
        Public Const PrimaryCutSkim1CWRadius_5160 As String = "5160"
        Public Const PrimaryCutSkim1Epack As String = "5072"
        Public Const PrimaryCutSkim1Epack_5127 As String = "5127"
        Public Const PrimaryCutSkim1FeedratePM As String = "5083"
        Public Const PrimaryCutSkim1FeedratePM_5138 As String = "5138"
        Public Const PrimaryCutSkim1Flush As String = "5083"
        Public Const PrimaryCutSkim1Flush_5138 As String = "5138"
        Public Const PrimaryCutSkim1Offset As String = "5094"
        Public Const PrimaryCutSkim1Offset_5149 As String = "5149"
        Public Const PrimaryCutSkim1Power As String = "5072"
        Public Const PrimaryCutSkim1Power_5127 As String = "5127"
        Public Const PrimaryCutSkim1PowerE As String = "5072"
        Public Const PrimaryCutSkim1PowerE_5127 As String = "5127"
        Public Const PrimaryCutSkim1Register As String = "5182"
        Public Const PrimaryCutSkim1Register_5194 As String = "5194"
        Public Const PrimaryCutSkim1RegisterContent As String = "5094"
        Public Const PrimaryCutSkim1RegisterContent_5149 As String = "5149"
        Public Const PrimaryCutSkim1RegisterD As String = "5182"
        Public Const PrimaryCutSkim1RegisterD_5194 As String = "5194"
        Public Const PrimaryCutSkim1ReverseRegister As String = "5105"
        Public Const PrimaryCutSkim1ReverseRegister_5160 As String = "5160"
        Public Const PrimaryCutSkim2CCWRadius As String = "5117"
        Public Const PrimaryCutSkim2CCWRadius_5172 As String = "5172"
        Public Const PrimaryCutSkim2CWRadius As String = "5106"
        Public Const PrimaryCutSkim2CWRadius_5161 As String = "5161"
        Public Const PrimaryCutSkim2Epack As String = "5073"
        Public Const PrimaryCutSkim2Epack_5128 As String = "5128"
        Public Const PrimaryCutSkim2FeedratePM As String = "5084"
        Public Const PrimaryCutSkim2FeedratePM_5139 As String = "5139"
        Public Const PrimaryCutSkim2Flush As String = "5084"
        Public Const PrimaryCutSkim2Flush_5139 As String = "5139"
        Public Const PrimaryCutSkim2Offset As String = "5095"
        Public Const PrimaryCutSkim2Offset_5150 As String = "5150"
        Public Const PrimaryCutSkim2Power As String = "5073"
        Public Const PrimaryCutSkim2Power_5128 As String = "5128"
        Public Const PrimaryCutSkim2PowerE As String = "5073"
        Public Const PrimaryCutSkim2PowerE_5128 As String = "5128"
        Public Const PrimaryCutSkim2Register As String = "5183"
        Public Const PrimaryCutSkim2Register_5195 As String = "5195"
        Public Const PrimaryCutSkim2RegisterContent As String = "5095"
        Public Const PrimaryCutSkim2RegisterContent_5150 As String = "5150"
        Public Const PrimaryCutSkim2RegisterD As String = "5183"
        Public Const PrimaryCutSkim2RegisterD_5195 As String = "5195"
        Public Const PrimaryCutSkim2ReverseRegister As String = "5106"
        Public Const PrimaryCutSkim2ReverseRegister_5161 As String = "5161"
        Public Const PrimaryCutSkim3CCWRadius As String = "5118"
        Public Const PrimaryCutSkim3CCWRadius_5173 As String = "5173"
        Public Const PrimaryCutSkim3CWRadius As String = "5107"
        Public Const PrimaryCutSkim3CWRadius_5162 As String = "5162"
        Public Const PrimaryCutSkim3Epack As String = "5074"
        Public Const PrimaryCutSkim3Epack_5129 As String = "5129"
        Public Const PrimaryCutSkim3FeedratePM As String = "5085"
        Public Const PrimaryCutSkim3FeedratePM_5140 As String = "5140"
        Public Const PrimaryCutSkim3Flush As String = "5085"
        Public Const PrimaryCutSkim3Flush_5140 As String = "5140"
        Public Const PrimaryCutSkim3Offset As String = "5096"
        Public Const PrimaryCutSkim3Offset_5151 As String = "5151"
        Public Const PrimaryCutSkim3Power As String = "5074"
        Public Const PrimaryCutSkim3Power_5129 As String = "5129"
        Public Const PrimaryCutSkim3PowerE As String = "5074"
        Public Const PrimaryCutSkim3PowerE_5129 As String = "5129"
        Public Const PrimaryCutSkim3Register As String = "5184"
        Public Const PrimaryCutSkim3Register_5196 As String = "5196"
        Public Const PrimaryCutSkim3RegisterContent As String = "5096"
        Public Const PrimaryCutSkim3RegisterContent_5151 As String = "5151"
        Public Const PrimaryCutSkim3RegisterD As String = "5184"
        Public Const PrimaryCutSkim3RegisterD_5196 As String = "5196"
        Public Const PrimaryCutSkim3ReverseRegister As String = "5107"
        Public Const PrimaryCutSkim3ReverseRegister_5162 As String = "5162"
        Public Const PrimaryCutSkim4CCWRadius As String = "5119"
        Public Const PrimaryCutSkim4CCWRadius_5174 As String = "5174"
        Public Const PrimaryCutSkim4CWRadius As String = "5108"
        Public Const PrimaryCutSkim4CWRadius_5163 As String = "5163"
        Public Const PrimaryCutSkim4Epack As String = "5075"
        Public Const PrimaryCutSkim4Epack_5130 As String = "5130"
        Public Const PrimaryCutSkim4FeedratePM As String = "5086"
        Public Const PrimaryCutSkim4FeedratePM_5141 As String = "5141"
        Public Const PrimaryCutSkim4Flush As String = "5086"
        Public Const PrimaryCutSkim4Flush_5141 As String = "5141"
        Public Const PrimaryCutSkim4Offset As String = "5097"
        Public Const PrimaryCutSkim4Offset_5152 As String = "5152"
        Public Const PrimaryCutSkim4Power As String = "5075"
        Public Const PrimaryCutSkim4Power_5130 As String = "5130"
        Public Const PrimaryCutSkim4PowerE As String = "5075"
        Public Const PrimaryCutSkim4PowerE_5130 As String = "5130"
        Public Const PrimaryCutSkim4Register As String = "5185"
        Public Const PrimaryCutSkim4Register_5197 As String = "5197"
        Public Const PrimaryCutSkim4RegisterContent As String = "5097"
        Public Const PrimaryCutSkim4RegisterContent_5152 As String = "5152"
        Public Const PrimaryCutSkim4RegisterD As String = "5185"
        Public Const PrimaryCutSkim4RegisterD_5197 As String = "5197"
        Public Const PrimaryCutSkim4ReverseRegister As String = "5108"
        Public Const PrimaryCutSkim4ReverseRegister_5163 As String = "5163"
        Public Const PrimaryCutSkim5CCWRadius As String = "5120"
        Public Const PrimaryCutSkim5CCWRadius_5175 As String = "5175"
        Public Const PrimaryCutSkim5CWRadius As String = "5109"
        Public Const PrimaryCutSkim5CWRadius_5164 As String = "5164"
        Public Const PrimaryCutSkim5Epack As String = "5076"
        Public Const PrimaryCutSkim5Epack_5131 As String = "5131"
        Public Const PrimaryCutSkim5FeedratePM As String = "5087"
        Public Const PrimaryCutSkim5FeedratePM_5142 As String = "5142"
        Public Const PrimaryCutSkim5Flush As String = "5087"
        Public Const PrimaryCutSkim5Flush_5142 As String = "5142"
        Public Const PrimaryCutSkim5Offset As String = "5098"
        Public Const PrimaryCutSkim5Offset_5153 As String = "5153"
        Public Const PrimaryCutSkim5Power As String = "5076"
        Public Const PrimaryCutSkim5Power_5131 As String = "5131"
        Public Const PrimaryCutSkim5PowerE As String = "5076"
        Public Const PrimaryCutSkim5PowerE_5131 As String = "5131"
        Public Const PrimaryCutSkim5Register As String = "5186"
        Public Const PrimaryCutSkim5Register_5198 As String = "5198"
        Public Const PrimaryCutSkim5RegisterContent As String = "5098"
        Public Const PrimaryCutSkim5RegisterContent_5153 As String = "5153"
        Public Const PrimaryCutSkim5RegisterD As String = "5186"
        Public Const PrimaryCutSkim5RegisterD_5198 As String = "5198"
        Public Const PrimaryCutSkim5ReverseRegister As String = "5109"
        Public Const PrimaryCutSkim5ReverseRegister_5164 As String = "5164"
        Public Const PrimaryCutSkim6CCWRadius As String = "5121"
        Public Const PrimaryCutSkim6CCWRadius_5176 As String = "5176"
        Public Const PrimaryCutSkim6CWRadius As String = "5110"
        Public Const PrimaryCutSkim6CWRadius_5165 As String = "5165"
        Public Const PrimaryCutSkim6Epack As String = "5077"
        Public Const PrimaryCutSkim6Epack_5132 As String = "5132"
        Public Const PrimaryCutSkim6FeedratePM As String = "5088"
        Public Const PrimaryCutSkim6FeedratePM_5143 As String = "5143"
        Public Const PrimaryCutSkim6Flush As String = "5088"
        Public Const PrimaryCutSkim6Flush_5143 As String = "5143"
        Public Const PrimaryCutSkim6Offset As String = "5099"
        Public Const PrimaryCutSkim6Offset_5154 As String = "5154"
        Public Const PrimaryCutSkim6Power As String = "5077"
        Public Const PrimaryCutSkim6Power_5132 As String = "5132"
        Public Const PrimaryCutSkim6PowerE As String = "5077"
        Public Const PrimaryCutSkim6PowerE_5132 As String = "5132"
        Public Const PrimaryCutSkim6Register As String = "5187"
        Public Const PrimaryCutSkim6Register_5199 As String = "5199"
        Public Const PrimaryCutSkim6RegisterContent As String = "5099"
        Public Const PrimaryCutSkim6RegisterContent_5154 As String = "5154"
        Public Const PrimaryCutSkim6RegisterD As String = "5187"
        Public Const PrimaryCutSkim6RegisterD_5199 As String = "5199"
        Public Const PrimaryCutSkim6ReverseRegister As String = "5110"
        Public Const PrimaryCutSkim6ReverseRegister_5165 As String = "5165"
        Public Const PrimaryCutSkim7CCWRadius As String = "5122"
        Public Const PrimaryCutSkim7CCWRadius_5177 As String = "5177"
        Public Const PrimaryCutSkim7CWRadius As String = "5111"
        Public Const PrimaryCutSkim7CWRadius_5166 As String = "5166"
        Public Const PrimaryCutSkim7Epack As String = "5078"
        Public Const PrimaryCutSkim7Epack_5133 As String = "5133"
        Public Const PrimaryCutSkim7FeedratePM As String = "5089"
        Public Const PrimaryCutSkim7FeedratePM_5144 As String = "5144"
        Public Const PrimaryCutSkim7Flush As String = "5089"
        Public Const PrimaryCutSkim7Flush_5144 As String = "5144"
        Public Const PrimaryCutSkim7Offset As String = "5100"
        Public Const PrimaryCutSkim7Offset_5155 As String = "5155"
        Public Const PrimaryCutSkim7Power As String = "5078"
        Public Const PrimaryCutSkim7Power_5133 As String = "5133"
        Public Const PrimaryCutSkim7PowerE As String = "5078"
        Public Const PrimaryCutSkim7PowerE_5133 As String = "5133"
        Public Const PrimaryCutSkim7Register As String = "5188"
        Public Const PrimaryCutSkim7Register_5200 As String = "5200"
        Public Const PrimaryCutSkim7RegisterContent As String = "5100"
        Public Const PrimaryCutSkim7RegisterContent_5155 As String = "5155"
        Public Const PrimaryCutSkim7RegisterD As String = "5188"
        Public Const PrimaryCutSkim7RegisterD_5200 As String = "5200"
        Public Const PrimaryCutSkim7ReverseRegister As String = "5111"
        Public Const PrimaryCutSkim7ReverseRegister_5166 As String = "5166"
        Public Const PrimaryCutSkim8CCWRadius As String = "5123"
        Public Const PrimaryCutSkim8CCWRadius_5178 As String = "5178"
        Public Const PrimaryCutSkim8CWRadius As String = "5112"
        Public Const PrimaryCutSkim8CWRadius_5167 As String = "5167"
        Public Const PrimaryCutSkim8Epack As String = "5079"
        Public Const PrimaryCutSkim8Epack_5134 As String = "5134"
        Public Const PrimaryCutSkim8FeedratePM As String = "5090"
        Public Const PrimaryCutSkim8FeedratePM_5145 As String = "5145"
        Public Const PrimaryCutSkim8Flush As String = "5090"
        Public Const PrimaryCutSkim8Flush_5145 As String = "5145"
        Public Const PrimaryCutSkim8Offset As String = "5101"
        Public Const PrimaryCutSkim8Offset_5156 As String = "5156"
        Public Const PrimaryCutSkim8Power As String = "5079"
        Public Const PrimaryCutSkim8Power_5134 As String = "5134"
        Public Const PrimaryCutSkim8PowerE As String = "5079"
        Public Const PrimaryCutSkim8PowerE_5134 As String = "5134"
        Public Const PrimaryCutSkim8Register As String = "5189"
        Public Const PrimaryCutSkim8Register_5201 As String = "5201"
        Public Const PrimaryCutSkim8RegisterContent As String = "5101"
        Public Const PrimaryCutSkim8RegisterContent_5156 As String = "5156"
        Public Const PrimaryCutSkim8RegisterD As String = "5189"
        Public Const PrimaryCutSkim8RegisterD_5201 As String = "5201"
        Public Const PrimaryCutSkim8ReverseRegister As String = "5112"
        Public Const PrimaryCutSkim8ReverseRegister_5167 As String = "5167"
        Public Const PrimaryCutSkim9CCWRadius As String = "5124"
        Public Const PrimaryCutSkim9CCWRadius_5179 As String = "5179"
        Public Const PrimaryCutSkim9CWRadius As String = "5113"
        Public Const PrimaryCutSkim9CWRadius_5168 As String = "5168"
        Public Const PrimaryCutSkim9Epack As String = "5080"
        Public Const PrimaryCutSkim9Epack_5135 As String = "5135"
        Public Const PrimaryCutSkim9FeedratePM As String = "5091"
        Public Const PrimaryCutSkim9FeedratePM_5146 As String = "5146"
        Public Const PrimaryCutSkim9Flush As String = "5091"
        Public Const PrimaryCutSkim9Flush_5146 As String = "5146"
        Public Const PrimaryCutSkim9Offset As String = "5102"
        Public Const PrimaryCutSkim9Offset_5157 As String = "5157"
        Public Const PrimaryCutSkim9Power As String = "5080"
        Public Const PrimaryCutSkim9Power_5135 As String = "5135"
        Public Const PrimaryCutSkim9PowerE As String = "5080"
        Public Const PrimaryCutSkim9PowerE_5135 As String = "5135"
        Public Const PrimaryCutSkim9Register As String = "5190"
        Public Const PrimaryCutSkim9Register_5202 As String = "5202"
        Public Const PrimaryCutSkim9RegisterContent As String = "5102"
        Public Const PrimaryCutSkim9RegisterContent_5157 As String = "5157"
        Public Const PrimaryCutSkim9RegisterD As String = "5190"
        Public Const PrimaryCutSkim9RegisterD_5202 As String = "5202"
        Public Const PrimaryCutSkim9ReverseRegister As String = "5113"
        Public Const PrimaryCutSkim9ReverseRegister_5168 As String = "5168"
        Public Const PrimaryCutStartupDistance As String = "531"
        Public Const PrimaryCutStartupEpack As String = "5070"
        Public Const PrimaryCutStartupEpack_5125 As String = "5125"
        Public Const PrimaryCutStartupFeedrate As String = "5081"
        Public Const PrimaryCutStartupFeedrate_5136 As String = "5136"
        Public Const PrimaryCutStrategy As String = "5011"
        Public Const PrimaryCutStrategy_5001 As String = "5001"
        Public Const PrimaryCutTechnologyFile As String = "602"
        Public Const PrimaryDistance As String = "90"
        Public Const PrimarySequenceName As String = "751"
        Public Const PrimaryStop As String = "5226"
        Public Const PrimaryTechnology As String = "602"
        Public Const PrimaryTechnologyFile As String = "602"
        Public Const PrintOutput As String = "2225"
        Public Const Priority As String = "3005"
        Public Const PriorityCode As String = "596"
        Public Const PriorityStrategy As String = "7472"
        Public Const ProbeCycleType As String = "2200"
        Public Const ProbeFaceAngle As String = "2244"
        Public Const ProbeFaces As String = "2201"
        Public Const ProbePoints As String = "2226"
        Public Const ProbeReference As String = "2228"
        Public Const ProbeToolManufacturer As String = "7255"
        Public Const ProbeX As String = "2202"
        Public Const ProbeY As String = "2203"
        Public Const ProbeZ As String = "2204"
        Public Const ProcessAsCommand As String = "700"
        Public Const ProcessMainAndSubFiles As String = "700"
        Public Const ProcessOrder As String = "1398"
        Public Const Profile As String = "3154"
        Public Const ProfileLocation As String = "5407"
        Public Const ProfileOffsetPercent As String = "1276"
        Public Const ProfilesSynchronization As String = "3418"
        Public Const ProfilesSynchronization_6810 As String = "6810"
        Public Const ProfitMillingIncrementalDepth As String = "6722"
        Public Const ProfitMillingSpindleSpeedRPM As String = "6720"
        Public Const ProfitMillingSpindleSpeedSPM As String = "6721"
        Public Const ProfitMillingXYFeedratePM As String = "6718"
        Public Const ProfitMillingXYFeedratePT As String = "6719"
        Public Const ProgramName As String = "620"
        Public Const ProgramName_605 As String = "605"
        Public Const ProgramNumber As String = "155"
        Public Const ProgramPlane As String = "297"
        Public Const ProgramPlaneI As String = "179"
        Public Const ProgramPlaneJ As String = "297"
        Public Const ProgramPlaneP As String = "297"
        Public Const ProgramPlaneUV As String = "473"
        Public Const ProgramPlaneUV_179 As String = "179"
        Public Const ProgramPlaneXY As String = "297"
        Public Const ProgressiveScalingFactor As String = "7751"
        Public Const ProjectElement As String = "3159"
        Public Const ProjectionDistance As String = "3232"
        Public Const ProjectToolPathDown As String = "6501"
        Public Const ProtectionMode As String = "1235"
        Public Const ProtectionStrategy As String = "296"
        Public Const PullOutAngle As String = "430"
        Public Const PullOutMode As String = "783"
        Public Const PunchAndDieClearance As String = "592"
        Public Const QAngle As String = "3433"
        Public Const QualityTarget As String = "618"
        Public Const RadialAroundAxisType As String = "7765"
        Public Const RadialOffsetFactor As String = "3448"
        Public Const RadialPointX As String = "7762"
        Public Const RadialPointY As String = "7763"
        Public Const RadialPointZ As String = "7764"
        Public Const Radius As String = "6245"
        Public Const RadiusEntryMode As String = "249"
        Public Const RaiseHeight As String = "5170"
        Public Const RampAngle As String = "1013"
        Public Const RampAngle_3381 As String = "3381"
        Public Const RampAngleSecondary As String = "1084"
        Public Const RampHeight As String = "3382"
        Public Const RampLength As String = "7435"
        Public Const RampLinkMaxDistance As String = "6618"
        Public Const RAngle As String = "3420"
        Public Const RapidConcaveAreas As String = "1364"
        Public Const RapidLinksStrategies As String = "3211"
        Public Const RapidLinkType As String = "3305"
        Public Const RapidOver As String = "1364"
        Public Const RapidPartialDepth As String = "1389"
        Public Const RCorner As String = "3434"
        Public Const ReadTaperFromFeature As String = "2548"
        Public Const ReconnectionDistance As String = "3341"
        Public Const RectangleHeight As String = "2232"
        Public Const RectangleWidth As String = "2231"
        Public Const ReducedP As String = "5172"
        Public Const ReferenceAxis As String = "3255"
        Public Const ReferenceAxis_3431 As String = "3431"
        Public Const ReferenceAxis_7469 As String = "7469"
        Public Const ReferenceAxisSync As String = "3472"
        Public Const ReferenceDepthOfCut As String = "1768"
        Public Const ReferenceDiameter As String = "103"
        Public Const ReferenceDirection As String = "6892"
        Public Const ReferencePlane As String = "297"
        Public Const ReferencePlaneUVZ5 As String = "179"
        Public Const ReferencePlaneXYZ1 As String = "297"
        Public Const ReferencePlaneZ1 As String = "297"
        Public Const ReferencePlaneZ2 As String = "178"
        Public Const ReferenceRadius As String = "7833"
        Public Const ReferenceTool As String = "3354"
        Public Const ReferenceToolRadius As String = "3461"
        Public Const Register As String = "122"
        Public Const RegisterNumber As String = "122"
        Public Const RelativeX As String = "2234"
        Public Const RelativeXPercent As String = "2235"
        Public Const RelativeY As String = "2237"
        Public Const RelativeYPercent As String = "2238"
        Public Const ReliefAngle As String = "115"
        Public Const ReliefClearance As String = "6740"
        Public Const RemachiningEndOffset As String = "6654"
        Public Const RemachiningEndPercentage As String = "6656"
        Public Const RemachiningLimitOptions As String = "6652"
        Public Const RemachiningStartOffset As String = "6653"
        Public Const RemachiningStartPercentage As String = "6655"
        Public Const RemoveBackwardRotation As String = "6700"
        Public Const RemoveFinalIncompletePasses As String = "3414"
        Public Const RepositionDistance As String = "790"
        Public Const ResetBitFromChannelID As String = "5105"
        Public Const ResetBitToChannelID As String = "5106"
        Public Const RetraceLateralClearance As String = "1456"
        Public Const RetractBetweenCuts As String = "1397"
        Public Const RetractChamferAngle As String = "352"
        Public Const RetractChamferDist As String = "353"
        Public Const RetractCoolant As String = "3676"
        Public Const RetractCoolantPressure As String = "3677"
        Public Const RetractCoolantPressureValue As String = "3689"
        Public Const RetractDistance As String = "411"
        Public Const RetractFeed As String = "6714"
        Public Const RetractFeedMove As String = "698"
        Public Const RetractFeedratePercent As String = "3659"
        Public Const RetractForBridge As String = "1018"
        Public Const RetractForCheckSurface As String = "1021"
        Public Const RetractForIdepth As String = "433"
        Public Const RetractForIdepth_1018 As String = "1018"
        Public Const RetractHeight As String = "443"
        Public Const Retraction As String = "6677"
        Public Const RetractLength As String = "5231"
        Public Const RetractMode As String = "730"
        Public Const RetractMoveBetweenCuts As String = "5235"
        Public Const RetractMoveType As String = "5235"
        Public Const RetractOffSurface As String = "5019"
        Public Const RetractOptimization As String = "3203"
        Public Const RetractPercentOfDepth As String = "736"
        Public Const RetractPlane As String = "935"
        Public Const RetractPlane_1024 As String = "1024"
        Public Const RetractSpindleDirection As String = "3675"
        Public Const RetractSpindleSpeedRPM As String = "1709"
        Public Const RetractSpindleSpeedSPM As String = "1713"
        Public Const ReturnLevel As String = "5315"
        Public Const ReturnMode As String = "428"
        Public Const ReturnPlane As String = "177"
        Public Const ReverseCut As String = "229"
        Public Const ReverseCutStrategy As String = "5036"
        Public Const ReverseCuttingDirection As String = "3229"
        Public Const ReverseCuttingStrategy As String = "7475"
        Public Const ReverseDepostion As String = "7437"
        Public Const ReverseDirection As String = "6645"
        Public Const ReverseHoleOrder As String = "229"
        Public Const ReverseOffsetDirection As String = "6020"
        Public Const ReverseProjectionSide As String = "3231"
        Public Const ReverseRegister As String = "457"
        Public Const ReverseStepOverDirection As String = "3230"
        Public Const ReverseToolDirection As String = "1775"
        Public Const RigidTapping As String = "3658"
        Public Const RollAroundEdges As String = "3458"
        Public Const RollIn As String = "1788"
        Public Const RollInOutFeedratePercent As String = "6840"
        Public Const RollInOutRadiusAbsolute As String = "6838"
        Public Const RollInOutRadiusPercent As String = "6839"
        Public Const RollInRadius As String = "1789"
        Public Const RotaryMachining As String = "3664"
        Public Const RotateEntryPoint As String = "5274"
        Public Const Rotation As String = "5306"
        Public Const RotationCenterX As String = "3344"
        Public Const RotationCenterY As String = "3345"
        Public Const Rough5AxisEndPointX As String = "6661"
        Public Const Rough5AxisEndPointY As String = "6662"
        Public Const Rough5AxisEndPointZ As String = "6663"
        Public Const Rough5AxisStartPointX As String = "6658"
        Public Const Rough5AxisStartPointY As String = "6659"
        Public Const Rough5AxisStartPointZ As String = "6660"
        Public Const Rough5DriveEntityType As String = "6680"
        Public Const Rough5InvertNormal As String = "6679"
        Public Const Rough5RevolutionCurve As String = "6678"
        Public Const Rough5SeamPointX As String = "6664"
        Public Const Rough5SeamPointY As String = "6665"
        Public Const Rough5SeamPointZ As String = "6666"
        Public Const RoughClearanceGroove As String = "6702"
        Public Const RoughEPack As String = "281"
        Public Const RoughFeedrate As String = "191"
        Public Const RoughingDirection As String = "3287"
        Public Const RoughnessUnit As String = "5043"
        Public Const RoughOffsetValue As String = "233"
        Public Const RoughOffsetValue_5093 As String = "5093"
        Public Const RoughOffsetValue2 As String = "233"
        Public Const RoughPass As String = "238"
        Public Const RoughPasses As String = "238"
        Public Const RoughPattern As String = "270"
        Public Const RoughReverseSurfaceNormal As String = "6686"
        Public Const RoughStock As String = "272"
        Public Const RoughStockAllowance As String = "233"
        Public Const RoughToDiameter As String = "307"
        Public Const RoundAllCorners As String = "3329"
        Public Const RoundContactCorners As String = "3327"
        Public Const Rounding As String = "6886"
        Public Const RuledFeature As String = "3204"
        Public Const RuledFeatureLeftMain As String = "3280"
        Public Const RuledFeatureLeftSplitter As String = "3283"
        Public Const RuledFeatureRightMain As String = "3281"
        Public Const RuledFeatureRightSplitter As String = "3284"
        Public Const RuledThresholdTolerance As String = "3459"
        Public Const RunTimeFinishQualityTarget As String = "7253"
        Public Const RunTimeLandQualityName As String = "7252"
        Public Const RunTimeLowerQualityName As String = "7253"
        Public Const RunTimeQualityName As String = "7252"
        Public Const RunTimeUpperQualityName As String = "7251"
        Public Const SaveAreaContour As String = "1229"
        Public Const SaveCover As String = "2000"
        Public Const SaveFeatureCircle As String = "2006"
        Public Const SaveFeatureContour As String = "2001"
        Public Const SaveProfile As String = "1277"
        Public Const SaveTopFeatureContour As String = "1229"
        Public Const ScaleFactor As String = "537"
        Public Const ScallopHeight As String = "392"
        Public Const ScallopHeightForHorizontalAreas As String = "392"
        Public Const ScallopHeightForZMachining As String = "2702"
        Public Const SearchAngle As String = "3026"
        Public Const SearchFactor As String = "1232"
        Public Const SearchFactorFeature As String = "2026"
        Public Const SecondAngle As String = "2208"
        Public Const SecondAngleLimitation As String = "6975"
        Public Const SecondaryAxisClamp As String = "3958"
        Public Const SecondaryDistance As String = "5223"
        Public Const SecondaryStop As String = "5227"
        Public Const SecondDepth As String = "359"
        Public Const SecondFixedAngle As String = "6974"
        Public Const SecondMaximumAngle As String = "6973"
        Public Const SecondMinimumAngle As String = "6972"
        Public Const SecondNumberOfPasses As String = "364"
        Public Const SecondProfile As String = "6013"
        Public Const SecondReferenceAxis As String = "6971"
        Public Const SecondWireType As String = "619"
        Public Const SectionsType As String = "1362"
        Public Const SecurityLevel As String = "5314"
        Public Const SelectApproachPoint As String = "794"
        Public Const SelectRetractPoint As String = "795"
        Public Const SelectTool As String = "6502"
        Public Const SemiFinishingAllowance As String = "2517"
        Public Const SemiFinishingTool As String = "711"
        Public Const SemiFinishStock As String = "232"
        Public Const SeparationCutClearance As String = "5323"
        Public Const SeparationCutDistance As String = "90"
        Public Const SequenceName As String = "950"
        Public Const SetBitFromChannelID As String = "5108"
        Public Const SetBitStateEnabled As String = "5109"
        Public Const SetLimits As String = "3391"
        Public Const SetPulseChannelID As String = "5124"
        Public Const SetPulseImpulseLength As String = "5114"
        Public Const SetPulseStateEnabled As String = "5125"
        Public Const SetUpWorkCoordinate As String = "6739"
        Public Const ShallowMachiningPattern As String = "7484"
        Public Const ShankAllowance As String = "2525"
        Public Const ShankAngle As String = "2524"
        Public Const ShankAxB As String = "6709"
        Public Const ShankBottomLength As String = "2522"
        Public Const ShankClearance As String = "3225"
        Public Const ShankCollisionClearance As String = "7802"
        Public Const ShankDiameter As String = "851"
        Public Const ShankExtension As String = "2533"
        Public Const ShankGeometry As String = "2546"
        Public Const ShankProfile As String = "2546"
        Public Const ShankTopDiameter As String = "2521"
        Public Const ShankType As String = "2520"
        Public Const SharpCorner As String = "7770"
        Public Const SharpCornerMode As String = "293"
        Public Const SharpCornerPockets As String = "2028"
        Public Const SharpEdgeClearance As String = "3343"
        Public Const ShellTolerance As String = "5461"
        Public Const ShiftDistance As String = "1740"
        Public Const ShiftDistance_233 As String = "233"
        Public Const ShowUncutAreas As String = "1211"
        Public Const ShroudProfile As String = "3377"
        Public Const SideClearance As String = "3320"
        Public Const SideReliefAngle As String = "816"
        Public Const SignedCompensationCode As String = "243"
        Public Const SimulateThreadHole As String = "5320"
        Public Const SimulationColor As String = "1356"
        Public Const SingleCut As String = "3207"
        Public Const SingleFinalPass As String = "6694"
        Public Const SinglePass As String = "6699"
        Public Const SinglePassPositionValueX As String = "6803"
        Public Const SinglePassPositionValueY As String = "6806"
        Public Const SinglePassPositionValueZ As String = "6690"
        Public Const SingleStrokeFontName As String = "6234"
        Public Const SkimCutOff As String = "5222"
        Public Const SkimReentryIncrement As String = "5275"
        Public Const SliceHeight As String = "7821"
        Public Const SliceShift As String = "6970"
        Public Const SliceThickness As String = "6904"
        Public Const SlopeAngleThreshold As String = "7756"
        Public Const SlopeLimitOffset As String = "3338"
        Public Const SlopeMachining As String = "1288"
        Public Const SlopeThresholdTolerance As String = "3353"
        Public Const SlotMillType As String = "2532"
        Public Const SlotWidth As String = "6763"
        Public Const SlugEvacuation As String = "409"
        Public Const SlugRemoved As String = "514"
        Public Const SlugStop As String = "5228"
        Public Const SlugStop_223 As String = "223"
        Public Const SlugStrategy As String = "5338"
        Public Const SlugWeldingCoreStitchControl As String = "6950"
        Public Const SlugWeldingStitchGap As String = "6953"
        Public Const SlugWeldingStitchNumber As String = "6952"
        Public Const SlugWeldingStitchSpacingDistance As String = "6951"
        Public Const SmoothBridge As String = "722"
        Public Const SmoothBridge_1401 As String = "1401"
        Public Const SmoothingDistance As String = "3405"
        Public Const SmoothSharpCorner As String = "722"
        Public Const SmoothTransitions As String = "6841"
        Public Const SodickCutoffFeedrate As String = "191"
        Public Const SodickCutOffPower As String = "281"
        Public Const SodickCutOffRegister As String = "122"
        Public Const SODICKLandDielectric As String = "708"
        Public Const SODICKPrimaryDielectric As String = "709"
        Public Const SodickRegister As String = "122"
        Public Const SodickRoughFeedrate As String = "191"
        Public Const SodickRoughPower As String = "281"
        Public Const SodickSkimFeedrate As String = "191"
        Public Const SodickSkimPower As String = "281"
        Public Const SodickSkimRegister As String = "122"
        Public Const SparkGap As String = "5304"
        Public Const SpecifyDoubleTouchDistance As String = "2239"
        Public Const SpecifyLateralDistances As String = "2246"
        Public Const SpecifyRelativeXTouch As String = "2233"
        Public Const SpecifyRelativeYTouch As String = "2236"
        Public Const SpeedOfPositioning As String = "191"
        Public Const SpeedRPM As String = "5406"
        Public Const SpeedUnit As String = "196"
        Public Const SpikeLengthTolerance As String = "5464"
        Public Const SpindleDirection As String = "195"
        Public Const SpindleOrientationAngle As String = "3668"
        Public Const SpindlePriority As String = "118"
        Public Const SpindleRange As String = "197"
        Public Const SpindleRPM As String = "3663"
        Public Const SpindleSpeedRPM As String = "194"
        Public Const SpindleSpeedSPM As String = "418"
        Public Const SpindleSynchronization As String = "733"
        Public Const SpineCurve As String = "6638"
        Public Const SpineEndPointX As String = "3243"
        Public Const SpineEndPointY As String = "3244"
        Public Const SpineEndPointZ As String = "3245"
        Public Const SpineProfile As String = "3238"
        Public Const SpineStartPointX As String = "3240"
        Public Const SpineStartPointY As String = "3241"
        Public Const SpineStartPointZ As String = "3242"
        Public Const SpiralCenterX As String = "3349"
        Public Const SpiralCenterY As String = "3350"
        Public Const SpiralCenterZ As String = "7427"
        Public Const SpiralEndRadius As String = "3347"
        Public Const SpiralExpand As String = "1392"
        Public Const Spiraling As String = "6880"
        Public Const SpiralMove As String = "1399"
        Public Const SpiralMoveDepth As String = "6929"
        Public Const SpiralMoveLateral As String = "6930"
        Public Const SpiralRampAngle As String = "6926"
        Public Const SpiralRampHeight As String = "6927"
        Public Const SpiralRampStart As String = "6925"
        Public Const SpiralStartRadius As String = "3346"
        Public Const SpiralTolerance As String = "1046"
        Public Const SplitFace As String = "6010"
        Public Const SplitterBlade As String = "3282"
        Public Const SplitType As String = "6001"
        Public Const SpringPasses As String = "1371"
        Public Const StartAngle As String = "6246"
        Public Const StartAngle_216 As String = "216"
        Public Const StartAngle_895 As String = "895"
        Public Const StartArcAngle As String = "3315"
        Public Const StartArcRadius As String = "3313"
        Public Const StartArcRadiusToolDiameterPercentage As String = "7745"
        Public Const StartCenterHole As String = "2549"
        Public Const StartCondition As String = "241"
        Public Const StartCondition_674 As String = "674"
        Public Const StartDeltaZ As String = "3369"
        Public Const StartDepth As String = "174"
        Public Const StartElement As String = "3181"
        Public Const StartEndCenterHole As String = "2547"
        Public Const StartEndPass As String = "7827"
        Public Const StartEndSurfaces As String = "3447"
        Public Const StartExtension As String = "5342"
        Public Const StartExtension_2927 As String = "2927"
        Public Const StartExtensionIn As String = "2927"
        Public Const StartExtensionLeads As String = "896"
        Public Const StartFromOutside As String = "6500"
        Public Const StartingDepth As String = "174"
        Public Const StartingDepth_3369 As String = "3369"
        Public Const StartLowerPointX As String = "6984"
        Public Const StartLowerPointY As String = "6985"
        Public Const StartLowerZ As String = "6986"
        Public Const StartNewLayerFromPreviousEnd As String = "7436"
        Public Const StartOffsetPositioningType As String = "7231"
        Public Const StartOrientation As String = "2995"
        Public Const StartOrientationPositionX As String = "2996"
        Public Const StartOrientationPositionY As String = "2997"
        Public Const StartOvercut As String = "6758"
        Public Const StartOvercutPercentage As String = "678"
        Public Const StartPassPositionValueX As String = "6804"
        Public Const StartPassPositionValueY As String = "6807"
        Public Const StartPassPositionValueZ As String = "6691"
        Public Const StartPoint As String = "10"
        Public Const StartPointDefined As String = "1297"
        Public Const StartPointType As String = "394"
        Public Const StartPointX As String = "3332"
        Public Const StartPointX_3167 As String = "3167"
        Public Const StartPointX_3261 As String = "3261"
        Public Const StartPointX_3393 As String = "3393"
        Public Const StartPointX_6239 As String = "6239"
        Public Const StartPointX_7728 As String = "7728"
        Public Const StartPointY As String = "3333"
        Public Const StartPointY_3168 As String = "3168"
        Public Const StartPointY_3262 As String = "3262"
        Public Const StartPointY_3394 As String = "3394"
        Public Const StartPointY_6240 As String = "6240"
        Public Const StartPointY_7729 As String = "7729"
        Public Const StartPointZ As String = "6241"
        Public Const StartPointZ_3263 As String = "3263"
        Public Const StartPointZ_7730 As String = "7730"
        Public Const StartPositionX As String = "152"
        Public Const StartPositionY As String = "153"
        Public Const StartPositionZ As String = "154"
        Public Const StartProfile As String = "3376"
        Public Const StartProfileOffset As String = "3216"
        Public Const StartRadius As String = "3346"
        Public Const StartupDistance As String = "531"
        Public Const StartupEPack As String = "280"
        Public Const StartupFeedrate As String = "533"
        Public Const StartUpperPointX As String = "6978"
        Public Const StartUpperPointY As String = "6979"
        Public Const StartUpperPointZ As String = "6980"
        Public Const StartWorkCoordinate As String = "6738"
        Public Const StationID As String = "6760"
        Public Const StayInsideFeature As String = "6262"
        Public Const SteadyRestFollowWorkpiece As String = "6772"
        Public Const SteadyRestID As String = "799"
        Public Const SteadyRestPositioningType As String = "6771"
        Public Const SteadyRestPositionX As String = "7752"
        Public Const SteadyRestPositionY As String = "7753"
        Public Const SteadyRestPositionZ As String = "7754"
        Public Const SteepShallowOverlap As String = "7473"
        Public Const StepChangeInRPM As String = "1220"
        Public Const StepEndingAngle As String = "1209"
        Public Const StepIncrement As String = "217"
        Public Const StepIncrementBoundary As String = "7721"
        Public Const StepOver As String = "217"
        Public Const StepOver_7305 As String = "7305"
        Public Const StepOverControl As String = "1750"
        Public Const StepOverMode As String = "1422"
        Public Const StepOverMode_1791 As String = "1791"
        Public Const StepOverType As String = "7807"
        Public Const StepPercentOfDiameter As String = "444"
        Public Const StepPercentOfWidth As String = "444"
        Public Const StepStartSurfaceRatio As String = "1234"
        Public Const StepTolerance As String = "182"
        Public Const StockAllowance As String = "272"
        Public Const StockAllowance_233 As String = "233"
        Public Const StockAllowance_5400 As String = "5400"
        Public Const StockAllowance_6907 As String = "6907"
        Public Const StockAllowance_6754 As String = "6754"
        Public Const StockAllowanceFloors As String = "272"
        Public Const StockAllowanceFloors_3218 As String = "3218"
        Public Const StockAllowanceWalls As String = "233"
        Public Const StockAllPreviousOperations As String = "1854"
        Public Const StockAutomation As String = "1851"
        Public Const StockCavityDetection As String = "7818"
        Public Const StockClearance As String = "500"
        Public Const StockDiameter As String = "434"
        Public Const StockForFinish As String = "351"
        Public Const StockGridValue As String = "1852"
        Public Const StockLength As String = "2901"
        Public Const StockMinimumArea As String = "1853"
        Public Const StockOffset As String = "3369"
        Public Const StockOffsetX As String = "504"
        Public Const StockOffsetZ As String = "503"
        Public Const StockType As String = "2931"
        Public Const StopAfterCycle As String = "555"
        Public Const StopAtFloor As String = "3205"
        Public Const StopBeforeCycle As String = "554"
        Public Const StopCode As String = "213"
        Public Const StopCode_5226 As String = "5226"
        Public Const StopCodeStrategy As String = "213"
        Public Const StopLaser As String = "7432"
        Public Const StopLaserMinimalDistance As String = "7424"
        Public Const StopLaserUseMinimalDistance As String = "7441"
        Public Const StopperReposition As String = "6762"
        Public Const Strategy As String = "1374"
        Public Const Strategy_304 As String = "304"
        Public Const Strategy_1361 As String = "1361"
        Public Const Strategy_6824 As String = "6824"
        Public Const String604 As String = "604"
        Public Const String605 As String = "605"
        Public Const String606 As String = "606"
        Public Const String607 As String = "607"
        Public Const String608 As String = "608"
        Public Const String609 As String = "609"
        Public Const String611 As String = "611"
        Public Const String612 As String = "612"
        Public Const String614 As String = "614"
        Public Const String615 As String = "615"
        Public Const String616 As String = "616"
        Public Const String617 As String = "617"
        Public Const String619 As String = "619"
        Public Const String620 As String = "620"
        Public Const SubFeatureFaces As String = "7429"
        Public Const SubFeatureName As String = "7402"
        Public Const SubFeatureParameter As String = "7401"
        Public Const SubFeatureSolids As String = "7404"
        Public Const SubFeatureSurfaces As String = "7430"
        Public Const SubGrooveOrder As String = "1426"
        Public Const SubGroupFinishStrategy As String = "7260"
        Public Const SubmergedTank As String = "511"
        Public Const SubPlaneQ As String = "179"
        Public Const SubPocketsOrder As String = "244"
        Public Const SubRegionLink As String = "1385"
        Public Const SubTechno As String = "6913"
        Public Const SupportRequired As String = "7302"
        Public Const SuppressLandCutRough As String = "5242"
        Public Const SuppressPrimaryCutRough As String = "5243"
        Public Const SurfaceAccuracy As String = "3474"
        Public Const SurfaceSideDefined As String = "1231"
        Public Const SwarfBestFit As String = "6811"
        Public Const SwarfIncrementStrategy As String = "6857"
        Public Const SwarfInput As String = "6813"
        Public Const SwarfStartFromOffsetConstantHeight As String = "6858"
        Public Const SwarfStartFromOffsetMorph As String = "6846"
        Public Const SwitchingMachiningOn As String = "5054"
        Public Const SwitchingMachiningOn_300 As String = "300"
        Public Const SynchronizationReferenceAxis As String = "3419"
        Public Const TableToNext As String = "473"
        Public Const TailStock As String = "278"
        Public Const TailstockDisengagement As String = "3960"
        Public Const TailstockName As String = "6765"
        Public Const TailstockSelectableType As String = "7767"
        Public Const TangentArcOutput As String = "5272"
        Public Const TangentDistance As String = "3446"
        Public Const TangentDistanceToolDiameterPercentage As String = "7742"
        Public Const TangentEntryDistance As String = "227"
        Public Const TangentExtension As String = "6891"
        Public Const TangentFeature As String = "2025"
        Public Const TangentPassExtension As String = "3324"
        Public Const TangentPassExtensionIn As String = "3324"
        Public Const TangentPassExtensionOut As String = "3450"
        Public Const TangentRampAngle As String = "6835"
        Public Const TankControl As String = "534"
        Public Const Taper As String = "341"
        Public Const TaperAngle As String = "284"
        Public Const TaperAngle_108 As String = "108"
        Public Const TaperAngle_1375 As String = "1375"
        Public Const TaperAngleClearance As String = "6976"
        Public Const TaperAngleClearance_7702 As String = "7702"
        Public Const TaperedIslandAngle As String = "1384"
        Public Const TaperedWallAngle As String = "1375"
        Public Const TaperMode As String = "282"
        Public Const TaperRegister As String = "341"
        Public Const TaperValue As String = "284"
        Public Const TargetSurfacesSmoothingFactor As String = "6527"
        Public Const TCRBottomLeftVertexX As String = "6669"
        Public Const TCRBottomLeftVertexY As String = "6670"
        Public Const TCRBottomLeftVertexZ As String = "6671"
        Public Const TCRBottomRightVertexX As String = "6673"
        Public Const TCRBottomRightVertexY As String = "6674"
        Public Const TCRBottomRightVertexZ As String = "6675"
        Public Const TCRCuttingPasses As String = "6682"
        Public Const TCRLeftRightAutoSync As String = "6667"
        Public Const TCRSideSurfLeft As String = "6668"
        Public Const TCRSideSurfRight As String = "6672"
        Public Const Technology As String = "602"
        Public Const Technology_601 As String = "601"
        Public Const TechnologyCode As String = "583"
        Public Const TechnologyFile As String = "601"
        Public Const TechnologyHeight As String = "176"
        Public Const TerminalType As String = "1022"
        Public Const TerminalZLevel As String = "1223"
        Public Const TertiaryAxisClamp As String = "3959"
        Public Const Text As String = "513"
        Public Const Text_6231 As String = "6231"
        Public Const TextDirection As String = "3691"
        Public Const TextPattern As String = "6251"
        Public Const ThermalOptimization As String = "7310"
        Public Const THHolderClearance As String = "7716"
        Public Const ThirdAngle As String = "2209"
        Public Const ThirdDepth As String = "360"
        Public Const ThirdNumberOfPasses As String = "365"
        Public Const THJumpOverCollisions As String = "7717"
        Public Const THOperationType As String = "7718"
        Public Const THOverlap As String = "7714"
        Public Const ThreadAngle As String = "552"
        Public Const ThreadAngle_6884 As String = "6884"
        Public Const ThreadAngle_2531 As String = "2531"
        Public Const ThreadCuttingAngle As String = "216"
        Public Const ThreadCuttingMode As String = "354"
        Public Const ThreadDefinition As String = "891"
        Public Const ThreadDepth As String = "892"
        Public Const ThreadDepth10 As String = "2983"
        Public Const ThreadDepth11 As String = "2984"
        Public Const ThreadDepth12 As String = "2985"
        Public Const ThreadDepth13 As String = "2986"
        Public Const ThreadDepth14 As String = "2987"
        Public Const ThreadDepth15 As String = "2988"
        Public Const ThreadDepth16 As String = "2989"
        Public Const ThreadDepth17 As String = "2990"
        Public Const ThreadDepth18 As String = "2991"
        Public Const ThreadDepth19 As String = "2992"
        Public Const ThreadDepth2 As String = "2975"
        Public Const ThreadDepth20 As String = "2993"
        Public Const ThreadDepth3 As String = "2976"
        Public Const ThreadDepth4 As String = "2977"
        Public Const ThreadDepth5 As String = "2978"
        Public Const ThreadDepth6 As String = "2979"
        Public Const ThreadDepth7 As String = "2980"
        Public Const ThreadDepth8 As String = "2981"
        Public Const ThreadDepth9 As String = "2982"
        Public Const ThreadDepthCalculation As String = "762"
        Public Const ThreadHoleDiameter As String = "5321"
        Public Const ThreadHoleDiameter_404 As String = "404"
        Public Const ThreadPerUnit As String = "491"
        Public Const ThreadsPerLead As String = "735"
        Public Const ThreadType As String = "2530"
        Public Const ThreadWithBathZ As String = "5319"
        Public Const ThroughDepth As String = "1395"
        Public Const ThroughPointX As String = "3247"
        Public Const ThroughPointY As String = "3248"
        Public Const ThroughPointZ As String = "3249"
        Public Const Thrust As String = "7201"
        Public Const THShankClearance As String = "7715"
        Public Const THSuppressOriginalOperation As String = "7713"
        Public Const THTrimHolderCollision As String = "7719"
        Public Const TiltedHoles As String = "2022"
        Public Const TiltedSurface As String = "1212"
        Public Const TiltingAngle As String = "6600"
        Public Const TiltReferenceAxis As String = "3413"
        Public Const TimeOut As String = "5121"
        Public Const TimeOutValue As String = "5122"
        Public Const TipAlreadyIncluded As String = "461"
        Public Const TipAngle As String = "108"      'Tip angle
        Public Const TipDepth As String = "399"
        Public Const TipDiameter As String = "858"
        Public Const TipLength As String = "113"
        Public Const TipRadius As String = "7477"
        Public Const Tolerance As String = "1046"
        Public Const Tolerance_6017 As String = "6017"
        Public Const Tolerance_7300 As String = "7300"
        Public Const Tool1ID As String = "498"
        Public Const Tool1XStockForFinish As String = "422"
        Public Const Tool1ZStockForFinish As String = "421"
        Public Const Tool2ID As String = "711"
        Public Const Tool2XStockForFinish As String = "2518"
        Public Const Tool2ZStockForFinish As String = "2517"
        Public Const Tool3ID As String = "1707"
        Public Const ToolAngle As String = "414"
        Public Const ToolAngle_108 As String = "108"
        Public Const ToolAngle0 As String = "869"
        Public Const ToolAngle1 As String = "862"
        Public Const ToolAxisControl As String = "7800"
        Public Const ToolAxisPositioning As String = "7700"
        Public Const ToolAxisSmoothing As String = "6859"
        Public Const ToolAxisVariation As String = "7808"
        Public Const ToolBlend As String = "236"
        Public Const ToolCenterPercent As String = "3445"
        Public Const ToolChange As String = "6502"
        Public Const ToolCompensation As String = "1284"
        Public Const ToolCrossAngle As String = "6909"
        Public Const ToolCrossMax As String = "7309"
        Public Const ToolCrossMin As String = "7308"
        Public Const ToolDepth As String = "1274"
        Public Const ToolDiameter As String = "103"
        Public Const ToolDiameter_413 As String = "413"
        Public Const ToolDirection As String = "1774"
        Public Const ToolDirectionTowardThroughPoint As String = "3250"
        Public Const ToolFilletRadius As String = "863"
        Public Const ToolGeometry As String = "440"
        Public Const ToolID As String = "498"
        Public Const ToolInline As String = "7307"
        Public Const ToolInlineAngle As String = "6908"
        Public Const ToolLength As String = "105"
        Public Const ToolMaterial As String = "420"
        Public Const ToolMotionPattern As String = "760"
        Public Const ToolMotionPattern_1243 As String = "1243"
        Public Const ToolMotionPattern_1206 As String = "1206"
        Public Const ToolMotionPattern_1278 As String = "1278"
        Public Const ToolMovementType As String = "1272"
        Public Const ToolNoseCompensation As String = "412"
        Public Const ToolNoseRadius As String = "437"
        Public Const ToolNoseWidth As String = "861"
        Public Const ToolNumber As String = "101"
        Public Const ToolOffsetNumber As String = "2222"
        Public Const ToolPositionAngle As String = "3665"
        Public Const ToolPositionOnCurve As String = "3223"
        Public Const ToolPositionOnCurve_1273 As String = "1273"
        Public Const ToolRadius As String = "370"
        Public Const ToolReference As String = "6873"
        Public Const ToolRotationX As String = "6783"
        Public Const ToolRotationY As String = "6784"
        Public Const ToolRotationZ As String = "6785"
        Public Const ToolRPM As String = "3662"
        Public Const ToolShiftX As String = "526"
        Public Const ToolShiftY As String = "860"
        Public Const ToolShiftZ As String = "127"
        Public Const ToolStyle As String = "110"
        Public Const ToolThickness As String = "399"
        Public Const ToolTip As String = "113"
        Public Const ToolTrajectory As String = "1230"
        Public Const ToolUnit As String = "813"
        Public Const ToolUpperDiameter As String = "2528"
        Public Const ToolVectorX As String = "1089"
        Public Const ToolVectorY As String = "1090"
        Public Const ToolVectorZ As String = "1091"
        Public Const TopLimitRemapped As String = "7418"
        Public Const TopRadius As String = "2534"
        Public Const TopZLimit As String = "1293"
        Public Const TopZLimitFeature As String = "2002"
        Public Const TopZLimitRemapped As String = "6875"
        Public Const TotalBarLength As String = "726"
        Public Const TotalDepth As String = "176"
        Public Const TotalXStock As String = "504"
        Public Const TotalZStock As String = "503"
        Public Const TouchOffAngle As String = "2504"
        Public Const TowardProfile As String = "3449"
        Public Const TrackThickness As String = "6903"
        Public Const TrailingDistance As String = "713"
        Public Const TrailingHeadID As String = "841"
        Public Const TrailingToolDefinition As String = "7257"
        Public Const TrailingToolID As String = "711"
        Public Const TrailingTurretID As String = "779"
        Public Const TransitionAngle As String = "885"
        Public Const TransitionClearance As String = "7230"
        Public Const TransitionMoveFeedratePM As String = "542"
        Public Const TransitionMoveFeedratePT As String = "543"
        Public Const TransitionMoveType As String = "954"
        Public Const TransitionStrategy As String = "5253"
        Public Const TransverseFeedratePercent As String = "2930"
        Public Const TravelMode As String = "5029"
        Public Const TraversePointTable As String = "619"
        Public Const TrimCollisionEnableJump As String = "6631"
        Public Const TrimCollisionReorganize As String = "6632"
        Public Const TrimFeature As String = "3169"
        Public Const TrimHolder As String = "6915"
        Public Const Trimming As String = "1026"
        Public Const TrimmingChain As String = "6851"
        Public Const TrimView As String = "6852"
        Public Const TrimViewKeepInside As String = "6849"
        Public Const TrimViewReorganize As String = "6856"
        Public Const TrochoidalMove As String = "1429"
        Public Const TrochoidalStrategy As String = "3326"
        Public Const TrochoidFeedratePM As String = "1708"
        Public Const TrochoidFeedratePM_6607 As String = "6607"
        Public Const TrochoidFeedratePT As String = "1712"
        Public Const TrochoidFeedratePT_6608 As String = "6608"
        Public Const TrochoidMaxRadiusPercentOfDiameter As String = "1726"
        Public Const TrochoidMaxRadiusPercentOfDiameter_6606 As String = "6606"
        Public Const TrochoidMinRadiusPercentOfDiameter As String = "1725"
        Public Const TrochoidMinRadiusPercentOfDiameter_6605 As String = "6605"
        Public Const TrochoidStepOver As String = "1743"
        Public Const TrochoidStepPercentOfDiameter As String = "1744"
        Public Const TrochoidTransitionFeedPercent As String = "492"
        Public Const TruePositionTolerance As String = "2219"
        Public Const TurretID As String = "792"
        Public Const TurretID_856 As String = "856"
        Public Const TurretTrailingDistance As String = "713"
        Public Const TwistHeight As String = "305"
        Public Const TwistRotate As String = "308"
        Public Const TwistScale As String = "309"
        Public Const TwistX As String = "306"
        Public Const TwistY As String = "307"
        Public Const TypeOfCut As String = "432"
        Public Const TypeOfMachining As String = "594"
        Public Const TypeOfPath As String = "3439"
        Public Const TypeOfPositioningMovements As String = "355"
        Public Const TypeOfWork As String = "262"
        Public Const TypeOfWork_261 As String = "261"
        Public Const UnderCutMachining As String = "868"
        Public Const UndercuttingMode As String = "2929"
        Public Const UpperContourUV As String = "179"
        Public Const UpperNozzle As String = "185"
        Public Const UpperProfile As String = "3416"
        Public Const UpperQualityTarget As String = "617"
        Public Const UpperTolerance As String = "2223"
        Public Const UpperWireGuideZ3 As String = "185"
        Public Const UseApproachPoint As String = "3260"
        Public Const UseAutomation As String = "3453"
        Public Const UseChamferDiameter As String = "1734"
        Public Const UseDecaPoint As String = "592"
        Public Const UseFeedSpeedKB As String = "1762"
        Public Const UseFoilSurface As String = "6968"
        Public Const UsePartCatcher As String = "499"
        Public Const UserDriveCurve As String = "7440"
        Public Const UseReferenceTool As String = "3460"
        Public Const UserFinishQualityTarget As String = "603"
        Public Const UserLandQualityTarget As String = "601"
        Public Const UserLowerQualityTarget As String = "603"
        Public Const UserQualityTarget As String = "601"
        Public Const UserStartPoint As String = "7806"
        Public Const UserUpperQualityTarget As String = "602"
        Public Const UseVerticalMode As String = "1773"
        Public Const UVPlaneHeight As String = "3021"
        Public Const VariablePrintSpeed As String = "7824"
        Public Const VaryStepByScallop As String = "371"
        Public Const VaryStepByScallopForHorizontalAreas As String = "371"
        Public Const VaryStepByScallopForZMachining As String = "2701"
        Public Const VectorAttraction As String = "6932"
        Public Const VectorChains As String = "6928"
        Public Const VerticalAlignment As String = "6253"
        Public Const VerticalCornerCuttingStrategy As String = "1361"
        Public Const VerticalCornerStrategy As String = "3356"
        Public Const VerticalDistance As String = "3301"
        Public Const VerticalDistance_3318 As String = "3318"
        Public Const VerticalHoles As String = "2020"
        Public Const VerticalPockets As String = "2023"
        Public Const VerticalSpacingPercent As String = "3680"
        Public Const VerticalWallMachining As String = "1292"
        Public Const WaitBitChannelID As String = "5111"
        Public Const WaitBitStateEnabled As String = "5112"
        Public Const WaitBitTimeOut As String = "5113"
        Public Const WaitBitTimeOutValue As String = "5322"
        Public Const WaitPortID As String = "5119"
        Public Const WaitPortMask As String = "5120"
        Public Const WallAngleLimit As String = "3340"
        Public Const WallClearance As String = "7483"
        Public Const WallFinishPass As String = "3179"
        Public Const WallType As String = "1739"
        Public Const WAxisApproachSpeed As String = "191"
        Public Const WebPocketWidth As String = "2206"
        Public Const WeldingProgram As String = "7423"
        Public Const WidthOfCut As String = "6711"
        Public Const WindowsFontData As String = "6233"
        Public Const Wire As String = "3430"
        Public Const WireBreak As String = "5303"
        Public Const WireControl As String = "294"
        Public Const WireDiameter As String = "103"
        Public Const WireDiameter_7313 As String = "7313"
        Public Const WireFeed As String = "6940"
        Public Const WireFeedSpeed As String = "7312"
        Public Const WireFile As String = "603"
        Public Const WireSpecification As String = "5062"
        Public Const WireSpeed As String = "5302"
        Public Const WireSpeed_6943 As String = "6943"
        Public Const WorkingDiameter As String = "274"
        Public Const WorkOffsetNumber As String = "2221"
        Public Const WorkOffsetRotationPlane As String = "3906"
        Public Const WorkOffsetRotationPlaneUx As String = "3950"
        Public Const WorkOffsetRotationPlaneUy As String = "3951"
        Public Const WorkOffsetRotationPlaneUz As String = "3952"
        Public Const WorkOffsetRotationPlaneVx As String = "3953"
        Public Const WorkOffsetRotationPlaneVy As String = "3954"
        Public Const WorkOffsetRotationPlaneVz As String = "3955"
        Public Const WorkOffsetTable As String = "603"
        Public Const WorkOffsetTransformation As String = "3901"
        Public Const WorkpieceBottom As String = "178"
        Public Const WorkpieceHeight As String = "176"
        Public Const WorkpieceMaterial As String = "5060"
        Public Const WorkpieceName As String = "597"
        Public Const WorkpiecePosition As String = "6733"
        Public Const WorkpieceThickness As String = "179"
        Public Const WorkpieceTop As String = "179"
        Public Const WorkplaneName As String = "6870"
        Public Const WorkplaneOverride As String = "6860"
        Public Const WorkplaneUX As String = "6864"
        Public Const WorkplaneUY As String = "6865"
        Public Const WorkplaneUZ As String = "6866"
        Public Const WorkplaneVX As String = "6867"
        Public Const WorkplaneVY As String = "6868"
        Public Const WorkplaneVZ As String = "6869"
        Public Const WorkplaneX As String = "6861"
        Public Const WorkplaneY As String = "6862"
        Public Const WorkplaneZ As String = "6863"
        Public Const Wrap As String = "6255"
        Public Const WrapFeature As String = "3601"
        Public Const WrapLeadinMove As String = "1736"
        Public Const WrapLeadoutMove As String = "1737"
        Public Const WrapMoveType As String = "1738"
        Public Const WStepRatio As String = "5466"
        Public Const X As String = "5013"
        Public Const XClearanceAbsolute As String = "357"
        Public Const XCoordinateAxis As String = "1357"
        Public Const XDistance As String = "6741"
        Public Const XStepForRough As String = "502"
        Public Const XStock As String = "269"
        Public Const XStockForFinish As String = "422"
        Public Const XStockForRough As String = "269"
        Public Const XTaperComponent As String = "268"
        Public Const XYFeedratePM As String = "191"
        Public Const XYFeedratePT As String = "416"
        Public Const XYPlaneHeight As String = "3020"

        Public Const Y As String = "5014"
        Public Const YCoordinateAxis As String = "1358"
        Public Const YDistance As String = "6742"
        Public Const YTaperComponent As String = "269"
        Public Const ZAllowance As String = "7420"
        Public Const ZAxisSave As String = "176"
        Public Const ZCalculation As String = "1422"
        Public Const ZClearanceAbsolute As String = "356"
        Public Const ZCoordinateAxis As String = "1359"
        Public Const ZFeedratePM As String = "192"
        Public Const ZFeedratePM_191 As String = "191"
        Public Const ZFeedratePR As String = "416"
        Public Const ZFeedratePT As String = "417"
        Public Const ZFeedratePT_416 As String = "416"
        Public Const ZigzagDiagonalPattern As String = "6706"
        Public Const ZLevelCutOnVerticalCorners As String = "3355"
        Public Const ZLimitsWorkplane As String = "7794"
        Public Const ZOffset As String = "3368"
        Public Const ZOffset_7462 As String = "7462"
        Public Const ZPosition As String = "3325"

        Public Const ZStepForRough As String = "501"
        Public Const ZStock As String = "268"
        Public Const ZStockForFinish As String = "421"
        Public Const ZStockForRough As String = "268"
    End Class
End Class
