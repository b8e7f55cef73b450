Partial Public Class CLCodes
    ''' <summary>
    ''' Every member has an explicit Integer code, so the order of these lines decides no value.
    ''' They are listed alphabetically only to make names easy to find. Many codes carry two or more
    ''' names. For such a code, ToString and Enum.GetName return only one of those names, and which
    ''' one is not fixed, so a name read back may differ from the name that was set. No member
    ''' equals 0, so an unassigned CL field, or CType(0, CL), matches no name and prints as "0".
    ''' CType from an Integer does not check the number, so use Enum.IsDefined to tell whether a
    ''' code read from elsewhere is listed here.
    ''' </summary>
    Public Enum CL

        ''' <summary>
        ''' Step is a Visual Basic keyword, hence the brackets here. After a dot it needs none, so
        ''' CL.Step works. Code 281 is also named Criterion, Power, RoughEPack, SodickCutOffPower,
        ''' SodickRoughPower and SodickSkimPower. A member added without "= value" takes the
        ''' previous member's value plus one, and in this alphabetical list that lands on an
        ''' unrelated code. Every new member needs its own explicit value.
        ''' </summary>
        [Step] = 281
        AboveClearance = 3319
        ''' <summary>
        ''' AccelerationControl (6521) and AccelerationReductionFactor (6523) are not adjacent
        ''' codes. OrientationSmoothingFactor holds 6522 between them, and the run continues with
        ''' PreventBackwardRotation 6524, CutAllBlades 6525, EnablePartSurfacesSmoothing 6526 and
        ''' TargetSurfacesSmoothingFactor 6527.
        ''' </summary>
        AccelerationControl = 6521
        ''' <summary>
        ''' The acceleration and deceleration distances come in consecutive pairs.
        ''' AccelerationDistance 1413 and DecelerationDistance 1414 come first, then
        ''' FloorFinishAccelerationDistance 1415 and FloorFinishDecelerationDistance 1416, directly
        ''' after EntryFeedratePercent at 1412.
        ''' </summary>
        AccelerationDistance = 1413
        AccelerationReductionFactor = 6523
        ''' <summary>
        ''' ACCornerRoundingValue (563) is its own code, separate from CornerRoundingValue (557) and
        ''' from CornerRoundingValue_5273.
        ''' </summary>
        ACCornerRoundingValue = 563
        ActivateThreadingExpert = 5276
        ''' <summary>
        ''' Adaptive shares 718 with PassPosition, so a value set as CL.Adaptive may print as
        ''' PassPosition.
        ''' </summary>
        Adaptive = 718
        AdaptiveControl = 147
        AdaptiveStepOver = 2553
        AdaptOrientationToCurvature = 3208
        AdditionalAngle = 3438
        AdditionToOffset = 5336
        ''' <summary>
        ''' AdditiveDriveEntityType (7414) is a different code from Rough5DriveEntityType (6680),
        ''' although the names end alike.
        ''' </summary>
        AdditiveDriveEntityType = 7414
        ''' <summary>
        ''' AdditiveSubFeatures (7400) starts a consecutive run: SubFeatureParameter 7401,
        ''' SubFeatureName 7402, Orientation_7403 and SubFeatureSolids 7404.
        ''' </summary>
        AdditiveSubFeatures = 7400
        AddSpringPass = 6518
        AdjustFeedrate = 3682
        ''' <summary>
        ''' AdvancedStrategies (5460) heads a run of consecutive codes: ShellTolerance 5461,
        ''' MedianProfileTolerance 5462, CombineArcsTolerance 5463, SpikeLengthTolerance 5464,
        ''' EqualAnglesTolerance 5465, WStepRatio 5466 and ConvertArcToPolygon 5467.
        ''' </summary>
        AdvancedStrategies = 5460
        AdvancedUserMode = 746
        ''' <summary>
        ''' AECIBehaviorAtThreading (5164) is the same code as PrimaryCutSkim5CWRadius_5164 and
        ''' PrimaryCutSkim5ReverseRegister_5164, so writing it writes the setting reached by those
        ''' two names as well.
        ''' </summary>
        AECIBehaviorAtThreading = 5164
        ''' <summary>
        ''' Codes 5104 to 5125 are named here and by the SetBit, ResetBit, WaitBit, WaitPort,
        ''' SetPulse and TimeOut members. They are the same numbers as the land-cut CWRadius,
        ''' CCWRadius and ReverseRegister codes, and 5125 is also PrimaryCutInitialPower.
        ''' AEFASetPort (5115), for example, equals LandCutRoughCCWRadius. AEFASetLevel (5165)
        ''' instead sits on PrimaryCutSkim6CWRadius_5165.
        ''' </summary>
        AEFAMask = 5117
        ''' <summary>
        ''' The AEFA codes fall in this layout. ResetBit is 5104, with ResetBitFromChannelID and
        ''' ResetBitToChannelID at 5105 and 5106. SetBit is 5107, with SetBitFromChannelID 5108 and
        ''' SetBitStateEnabled 5109. WaitBit is 5110, with WaitBitChannelID 5111,
        ''' WaitBitStateEnabled 5112 and WaitBitTimeOut 5113. SetPort, PortID and Mask are 5115 to
        ''' 5117. WaitPort is 5118, with WaitPortID 5119 and WaitPortMask 5120. TimeOut and
        ''' TimeOutValue are 5121 and 5122. SetPulse is 5123, with SetPulseImpulseLength 5114,
        ''' SetPulseChannelID 5124 and SetPulseStateEnabled 5125.
        ''' </summary>
        AEFAPortID = 5116
        ''' <summary>
        ''' AEFAResetBit (5104) also carries LandCutRoughCWRadius, LandCutRoughReverseRegister,
        ''' PrimaryCutRoughCWRadius_5104 and PrimaryCutRoughReverseRegister. It is therefore stage 1
        ''' of the land-cut CW radius run at 5103+k.
        ''' </summary>
        AEFAResetBit = 5104
        AEFASetBit = 5107
        AEFASetLevel = 5165
        AEFASetPort = 5115
        ''' <summary>
        ''' AEFASetPulse (5123) equals LandCutSkim8CCWRadius, which is 5114+9. SetPulseImpulseLength
        ''' sits apart at 5114, a code no land-cut CCWRadius stage reaches, because that run starts
        ''' at Rough, 5115.
        ''' </summary>
        AEFASetPulse = 5123
        AEFAWaitBit = 5110
        AEFAWaitPort = 5118
        ''' <summary>
        ''' AEROBehaviorAtUndercut (5166), AERPReturnCutTechnology (5167) and
        ''' AERRAfterReturnTechnology (5168) are the primary-cut CW radius and ReverseRegister codes
        ''' of Skim7, Skim8 and Skim9, the members suffixed _5166 to _5168.
        ''' </summary>
        AEROBehaviorAtUndercut = 5166
        AERPReturnCutTechnology = 5167
        AERRAfterReturnTechnology = 5168
        ''' <summary>
        ''' AESFDropOutState (5169) lies one past PrimaryCutSkim9CWRadius_5168, the last primary-cut
        ''' CW radius code, and one below PrimaryCutRoughCCWRadius (5170), so it belongs to neither
        ''' stage run.
        ''' </summary>
        AESFDropOutState = 5169
        ''' <summary>
        ''' AfterCycle shares 513 with Text. Text_6231 is a separate code.
        ''' </summary>
        AfterCycle = 513
        ''' <summary>
        ''' AgieVisionCollarType shares 514 with SlugRemoved.
        ''' </summary>
        AgieVisionCollarType = 514
        ''' <summary>
        ''' AgieVisionCorner (236) is also OffsetCornerBlend and ToolBlend. OffsetCornerBlend_5056
        ''' and OffsetCornerBlend2 carry 5056 instead.
        ''' </summary>
        AgieVisionCorner = 236
        ''' <summary>
        ''' AgieVisionHS1 (5048) and AgieVisionHQ1 (5049) share codes with PalletSwivelSeconds and
        ''' PalletChangeMode. The HS and HQ pairs are 5048/5049, 5034/5035 and 5050/5051 for 1, 2
        ''' and 3.
        ''' </summary>
        AgieVisionHQ1 = 5049
        AgieVisionHQ2 = 5035
        AgieVisionHQ3 = 5051
        AgieVisionHS1 = 5048
        AgieVisionHS2 = 5034
        AgieVisionHS3 = 5050
        AgieVisionQuality = 302
        ''' <summary>
        ''' The AgieVision Ra, Te and Tkm codes do not step by index. Ra1 and Ra2 are 581 and 587;
        ''' Tkm1, Tkm2 and Tkm3 are 584, 589 and 599; Te1, Te2 and Te3 are 586, 588 and 598. Each
        ''' must be taken by name, not computed from a neighbour.
        ''' </summary>
        AgieVisionRa1 = 581
        AgieVisionRa2 = 587
        AgieVisionTe1 = 586
        AgieVisionTe2 = 588
        AgieVisionTe3 = 598
        AgieVisionTkm1 = 584
        AgieVisionTkm2 = 589
        AgieVisionTkm3 = 599
        ''' <summary>
        ''' AIControlledApproach and ControlledApproach both carry 940.
        ''' </summary>
        AIControlledApproach = 940
        AICornerControl = 559
        ''' <summary>
        ''' AirFlowSpeed (7314) ends a consecutive run after ThermalOptimization 7310: MaterialType
        ''' 7311, WireFeedSpeed 7312 and WireDiameter_7313.
        ''' </summary>
        AirFlowSpeed = 7314
        ''' <summary>
        ''' AlignmentCycle (3432) falls in the run from ReferenceAxis_3431 to AdditionalAngle 3438,
        ''' which also holds QAngle 3433, RCorner 3434, CylinderRadius 3435, MeasurementAxis 3436
        ''' and AngleBetweenAlignment 3437.
        ''' </summary>
        AlignmentCycle = 3432
        AllContoursClosed = 1240
        ''' <summary>
        ''' AllowanceForRapid (1855) ends the run StockAutomation 1851, StockGridValue 1852,
        ''' StockMinimumArea 1853 and StockAllPreviousOperations 1854. The next code, 1856, is
        ''' Pitch.
        ''' </summary>
        AllowanceForRapid = 1855
        ''' <summary>
        ''' AllowFloatingToolpath (7755) is one of three distinct floating-toolpath codes. The other
        ''' two are AllowFloatingToolpath_7722 and GFAllowFloatingToolpath (6878).
        ''' </summary>
        AllowFloatingToolpath = 7755
        ''' <summary>
        ''' A _NNNN suffix gives a second code a member name when the plain name is already taken.
        ''' Throughout this enum the suffix repeats the member's own value. Visual Basic names
        ''' ignore letter case, so a new name must differ from every existing name by more than
        ''' case.
        ''' </summary>
        AllowFloatingToolpath_7722 = 7722
        ''' <summary>
        ''' AllowInexactModel (2935) sits between MinimumHoleDiameter 2934 and GroupToFolder 2936.
        ''' MaximumHoleDiameter, at 2933, comes before the minimum.
        ''' </summary>
        AllowInexactModel = 2935
        ''' <summary>
        ''' AllowOffsetOverlap (5251) is followed by OffsetToolpath 5252 and TransitionStrategy
        ''' 5253.
        ''' </summary>
        AllowOffsetOverlap = 5251
        AlternateCutDirection = 1705
        ''' <summary>
        ''' AlternateIndexes (5403) sits with IndexAngle 5401, NumberOfOperations 5402 and
        ''' AutomaticIndexer 5404. StockAllowance_5400 comes just before them, and SpeedRPM 5406 and
        ''' ProfileLocation 5407 follow.
        ''' </summary>
        AlternateIndexes = 5403
        AlternatePasses = 3379
        AlwaysCutRethreadWire = 5221
        ''' <summary>
        ''' Angle (216) is also AngleOfPasses, PassAngle, StartAngle_216 and ThreadCuttingAngle.
        ''' StartAngle itself is 6246, and StartAngle_895 is 895.
        ''' </summary>
        Angle = 216
        AngleBetweenAlignment = 3437
        ''' <summary>
        ''' Code 217 has eight names: AngleBetweenPasses, ClearingStep, DepthOfCut, DistanceInMm,
        ''' LateralPassIncrement, MaxDepthOfCut, StepIncrement and StepOver. In a Select Case over
        ''' CL, a Case naming one of them after another is never reached. Adding two of them as keys
        ''' of one Dictionary throws, because they are the same key.
        ''' </summary>
        AngleBetweenPasses = 217
        ''' <summary>
        ''' AngleLimitation 3254, ReferenceAxis 3255, AngleMin 3256, AngleMax 3257 and FixedAngle
        ''' 3258 run in that order. The Second counterparts at 6971 to 6975 move the limitation code
        ''' to the end: SecondReferenceAxis 6971, SecondMinimumAngle 6972, SecondMaximumAngle 6973,
        ''' SecondFixedAngle 6974, SecondAngleLimitation 6975.
        ''' </summary>
        AngleLimitation = 3254
        AngleMax = 3257
        AngleMin = 3256
        AngleOfPasses = 216
        AngleResolution = 7809
        ''' <summary>
        ''' AngleTolerance (2215) opens a run with ExperienceValue 2216, FeedbackPercent 2217,
        ''' DimensionalTolerance 2218 and TruePositionTolerance 2219.
        ''' </summary>
        AngleTolerance = 2215
        ApplyRetractCondition = 3673
        ApplySmoothLinks = 3364
        ApplyToStartPoint = 6742
        ''' <summary>
        ''' ApproachAngle (1237) and DepartureAngle (1236) are adjacent, with the departure code the
        ''' lower one.
        ''' </summary>
        ApproachAngle = 1237
        ''' <summary>
        ''' ApproachChamferAngle (731) and ApproachChamferDist (732) follow ApproachMode 729 and
        ''' RetractMode 730. The retract chamfer pair lies elsewhere, at 352 and 353.
        ''' </summary>
        ApproachChamferAngle = 731
        ApproachChamferDist = 732
        ''' <summary>
        ''' The approach and retract settings run in parallel, five apart. ApproachSpindleDirection
        ''' 3670, ApproachCoolant 3671 and ApproachCoolantPressure 3672 pair with
        ''' RetractSpindleDirection 3675, RetractCoolant 3676 and RetractCoolantPressure 3677. The
        ''' pressure values break the pattern at 3688 and 3689. OldApproachCoolant 3678 and
        ''' OldRetractCoolant 3681 are further separate codes.
        ''' </summary>
        ApproachCoolant = 3671
        ApproachCoolantPressure = 3672
        ApproachCoolantPressureValue = 3688
        ApproachInsideBoundary = 3277
        ApproachMode = 729
        ApproachSpindleDirection = 3670
        ApproachSpindleSpeedRPM = 6720
        ApproachSpindleSpeedSPM = 6721
        ApproachType = 3028
        ''' <summary>
        ''' ArcRadius (3302) and ArcAngle (3303) follow EntryMovesType 3300 and VerticalDistance
        ''' 3301, and precede LateralDistance 3304 and RapidLinkType 3305. ArcRadius_7478 is a
        ''' separate code.
        ''' </summary>
        ArcAngle = 3303
        ArcContactPointPosition = 7766
        ArcCuttingLength = 7480
        ArcRadius = 3302
        ''' <summary>
        ''' ArcRadius_7478 sits in a run with CutterShape 7476, TipRadius 7477,
        ''' PreserveSharpEdges_7479, ArcCuttingLength 7480, EquatorHeight 7481 and
        ''' AutomaticPassAngle 7482.
        ''' </summary>
        ArcRadius_7478 = 7478
        ArcRadiusToolDiameterPercentage = 7738
        ArcTaperedAngle = 7486
        AreaOffset = 1257
        AreasToRemachine = 1279
        AsTechnoAgie = 747
        AutoAdjust = 7769
        AutoAxisAngleCheck = 1262
        ''' <summary>
        ''' AutoCornerRounding shares 237 with ConicalCornerRounding.
        ''' </summary>
        AutoCornerRounding = 237
        ''' <summary>
        ''' AutoHardSync (714) is also OutputLandSFCC and OutputPrimarySFCC. AutoSoftSync (715) is
        ''' also OutputPrimarySFCC_715.
        ''' </summary>
        AutoHardSync = 714
        AutoHub = 6831
        AutoMatchLineStrategy = 3006
        AutomaticEndPassPosition = 6697
        AutomaticIndexer = 5404
        AutomaticPassAngle = 7482
        AutomaticStartPassPosition = 6696
        AutomaticWireThreader = 5055
        ''' <summary>
        ''' AutomaticWireThreader_510 and AutomaticWireThreader (5055) are separate codes.
        ''' </summary>
        AutomaticWireThreader_510 = 510
        AutomaticWorkOffsetRotation = 3905
        AutoPositioning = 401
        AutoShroud = 6832
        AutoSoftSync = 715
        AutoSpindleSpeed = 1219
        AutoTilt = 3410
        ''' <summary>
        ''' AutoTilt_7803 is flanked by MinTiltAngle 7804 and MaxTiltAngle 7805. It is apart from
        ''' the run AutoTilt 3410, AutoTiltMode 3411, MaximumTiltAngle 3412 and TiltReferenceAxis
        ''' 3413.
        ''' </summary>
        AutoTilt_7803 = 7803
        AutoTiltMode = 3411
        ''' <summary>
        ''' AvoidanceCheck and FixtureAvoidance both carry 7496, next to ClearanceOverride 7497 and
        ''' FixtureClearance 7498.
        ''' </summary>
        AvoidanceCheck = 7496
        AxialLength = 3307
        ''' <summary>
        ''' Axis (5308) sits in the run SparkGap 5304, Distance 5305, Rotation 5306, MaximumDistance
        ''' 5307, DirectionAngle 5309, ChuckNumber 5310, MeasureAxis 5311 and MeasuringType 5312.
        ''' </summary>
        Axis = 5308
        ''' <summary>
        ''' Axis1Angle (215) and Axis2Angle (768) are far apart, while Axis1Parked (2512) and
        ''' Axis2Parked (2513) are consecutive.
        ''' </summary>
        Axis1Angle = 215
        Axis1Parked = 2512
        Axis2Angle = 768
        Axis2Parked = 2513
        AxisPositionZ = 535
        AxisRotation = 6698
        AxisValue = 3422
        ''' <summary>
        ''' BackClearanceAngle (180) is carried by CL_180 in the closing block as well as by
        ''' PeckIncrement.
        ''' </summary>
        BackClearanceAngle = 180
        ''' <summary>
        ''' BackClearanceDistance (876) and FrontClearanceDistance (875) are adjacent. Their angle
        ''' counterparts are far apart, at 180 and 397.
        ''' </summary>
        BackClearanceDistance = 876
        ''' <summary>
        ''' BackwardDistance and LBackwardDistance both carry 3429. LWireDiameter is 3428.
        ''' </summary>
        BackwardDistance = 3429
        BAngle = 3427
        BarDiameter = 276
        BarfeedSpindleID = 778
        BarFeedType = 782
        ''' <summary>
        ''' The extension codes run start then end: BaseCurveStartExtension 3960,
        ''' BaseCurveEndExtension 3961, DriveCurveStartExtension 3962 and DriveCurveEndExtension
        ''' 3963. 3960 is also TailstockDisengagement.
        ''' </summary>
        BaseCurveEndExtension = 3961
        BaseCurveStartExtension = 3960
        BeadChangeStrategies = 7433
        BeadChangeType = 7434
        BeginTangentPassPercent = 6634
        BetweenWebPocketCycles = 2243
        BiDirectional = 168
        BitangencyCornerRadius = 7743
        BladeRoughingStrategy = 6695
        BladeRoughReferenceAxis = 6818
        BladeStockAllowance = 6647
        BlendRadius = 2551
        BlendRadiusPercent = 2552
        BMethodOfCalculation = 3444
        ''' <summary>
        ''' BoreDepth (3652) is in a run with IgnoreHoleGeometry 3650, BottomClearance_3651,
        ''' DwellRevolution 3653, PeckingMode 3654, PeckDecrement 3655, MinimumPeck 3656,
        ''' PeckClearance_3657, RigidTapping 3658 and RetractFeedratePercent 3659.
        ''' </summary>
        BoreDepth = 3652
        BoringBarType = 2529
        ''' <summary>
        ''' BottomClearance (2543) and BottomClearance_3651 are separate codes.
        ''' </summary>
        BottomClearance = 2543
        BottomClearance_3651 = 3651
        BottomConditionDistance = 3674
        BottomLimitRemapped = 7419
        BottomRadius = 370
        BottomWallExtension = 3206
        ''' <summary>
        ''' Z limits come in four sets, top before bottom in each. They are TopZLimit 1293 and
        ''' BottomZLimit 1294; TopZLimitFeature 2002, BottomZLimitFeature 2003 and
        ''' DifferenceZFeature 2004; EnableZLimitsRemapped 6874, TopZLimitRemapped 6875 and
        ''' BottomZLimitRemapped 6876; and EnableLimitsRemapped 7417, TopLimitRemapped 7418 and
        ''' BottomLimitRemapped 7419. EnableZLimits is the separate code 6646.
        ''' </summary>
        BottomZLimit = 1294
        BottomZLimitFeature = 2003
        BottomZLimitRemapped = 6876
        BoundaryContour = 1228
        BoundaryCut = 532
        BoundaryFeature = 3151
        BoundaryIslandFeatures = 3152
        BoundaryPasses = 7720
        BoundaryProfiles = 3274
        ''' <summary>
        ''' BridgeMovement shares 1362 with SectionsType.
        ''' </summary>
        BridgeMovement = 1362
        BridgePercentFeedrate = 1704
        BurnToExitPoint = 230
        CalculateStock = 7233
        ''' <summary>
        ''' CannedCycle (271) and CannedCycleNCOutput (267) are separate codes. CannedCycleOnOff0,
        ''' in the closing block, is 90011.
        ''' </summary>
        CannedCycle = 271
        CannedCycleNCOutput = 267
        CastingFeature = 1761
        CavityMovement = 1233
        CCWBlendRadius = 248
        ''' <summary>
        ''' These three names and InternalCornersRadiusValue_248 share 248. Enum.GetValues yields
        ''' one entry per member, so a code with several names appears that many times.
        ''' </summary>
        CCWRadius = 248
        CCWRadiusBlend = 248
        CenterOfRotation = 3156
        ''' <summary>
        ''' CenterPassDepthIncrement shares 1393 with FinishPassIncrement.
        ''' </summary>
        CenterPassDepthIncrement = 1393
        CenterPassMovement = 6877
        ''' <summary>
        ''' CenterPointX, Y and Z (6242 to 6244) sit in a run with StartPointX_6239,
        ''' StartPointY_6240, StartPointZ 6241, Radius 6245, StartAngle 6246, CharacterAngle 6247
        ''' and CharacterSlant 6248. CharacterHeight 6236, CharacterWidth 6237 and
        ''' CharacterWidthPercent 6238 come just before it.
        ''' </summary>
        CenterPointX = 6242
        CenterPointY = 6243
        CenterPointZ = 6244
        ChamferAngle = 3455
        ''' <summary>
        ''' ChamferAngle_370 is the code of BottomRadius and ToolRadius. ChamferAngle itself (3455)
        ''' sits beside ChamferDistance 3456 and ExtensionDistance 3457.
        ''' </summary>
        ChamferAngle_370 = 370
        ChamferAngleThreshold = 7772
        ChamferDiameter = 429
        ChamferDistance = 3456
        ChamferedHoles = 2021
        ChamferedPockets = 2024
        ChamferEntities = 7771
        ChamferLengthLeadIn = 889
        ChamferLengthLeadOut = 890
        ChamferShape = 2527
        ChamferType = 7778
        ''' <summary>
        ''' ChangeDepth (212) is also carried by CL_212 and DwellTime_212 in the closing block,
        ''' besides DwellTime.
        ''' </summary>
        ChangeDepth = 212
        ChangePassStartPosition = 3269
        ''' <summary>
        ''' ChannelID and HeadID both carry 797.
        ''' </summary>
        ChannelID = 797
        CharacterAngle = 6247
        CharacterHeight = 6236
        CharacterSlant = 6248
        CharacterWidth = 6237
        CharacterWidthPercent = 6238
        CheckStockAllowance = 6688
        CheckSurfaceMovement = 1045
        CheckSurfaceOffset = 3273
        CheckSurfaceStockAllowance = 1023
        ChoiceOfEndPosition = 3440
        ChoiceOfFace = 3441
        ChuckNumber = 5310
        CleanUpStock = 232
        ''' <summary>
        ''' Clearance (172) is one above InitialClearance (171). Clearance_303, Clearance_886 and
        ''' Clearance_5028 are three further separate codes.
        ''' </summary>
        Clearance = 172
        Clearance_303 = 303
        Clearance_886 = 886
        Clearance_5028 = 5028
        ClearanceAlongCut = 407
        ClearanceMode = 375
        ClearanceOffEdge = 5018
        ClearanceOverride = 7497
        ClearancePattern = 5339
        ClearanceStrategy = 5341
        ClearingStep = 217
        ClippingDistance = 6992
        ClippingEntity = 6991
        CloseOvercut = 7783
        CloseOverlapPercentage = 7782
        CmdFileName = 604
        CoatingLimit = 7428
        ''' <summary>
        ''' CodeSequence shares 751 with PrimarySequenceName. LandSequenceName and SequenceName
        ''' carry 950.
        ''' </summary>
        CodeSequence = 751
        COEMode = 5332
        ''' <summary>
        ''' CollarZ1, CollarAlpha1, CollarZ2 and CollarAlpha2 run from 5040 to 5043, and 5043 is
        ''' also RoughnessUnit.
        ''' </summary>
        CollarAlpha1 = 5041
        CollarAlpha2 = 5043
        CollarZ1 = 5040
        CollarZ2 = 5042
        CollisionAngle = 879
        ''' <summary>
        ''' CollisionChecking shares 442 with IslandCollisionCheck.
        ''' </summary>
        CollisionChecking = 442
        ''' <summary>
        ''' CollisionDetection (6630) differs from CollisionDetection_235, which is also LookAhead,
        ''' and from CollisionDetection_725.
        ''' </summary>
        CollisionDetection = 6630
        CollisionDetection_235 = 235
        CollisionDetection_725 = 725
        CollisionDistance = 878
        CollisionTolerance = 3471
        CombineArcsTolerance = 5463
        CombineElements = 2028
        ''' <summary>
        ''' Comment carries 7, the lowest code in the enum. Only StartPoint (10) and the 90 group of
        ''' CutOffDistance, PrimaryDistance and SeparationCutDistance also lie below 100.
        ''' </summary>
        Comment = 7
        CompensationTable = 604
        ConcentricFrom = 3374
        Condition1 = 194
        Condition2 = 640
        ConditionSwitch = 229
        ConicalCornerMode = 556
        ConicalCornerRounding = 237
        ConstantArea = 6712
        ''' <summary>
        ''' ConstantRemovalRate (189) starts a consecutive run: MaximumFeedratePM 190, FeedratePM
        ''' 191, ZFeedratePM 192, FeedUnit 193, SpindleSpeedRPM 194, SpindleDirection 195, SpeedUnit
        ''' 196, SpindleRange 197 and MaximumRPM 198. 198 is also CL198_SPINDLE_MAX_RPM.
        ''' </summary>
        ConstantRemovalRate = 189
        ContactCornerRadius = 3328
        ''' <summary>
        ''' ContourDirection shares 222 with Direction_222, while Direction itself is 450.
        ''' </summary>
        ContourDirection = 222
        ContourHeight = 297
        ContouringMode = 505
        ContourNumber = 6906
        ContourPassMovement = 3264
        ContourStrategy = 213
        ''' <summary>
        ''' ContourStrategy_5224 and ContourStrategy1 both carry 5224. The unsuffixed
        ''' ContourStrategy is 213.
        ''' </summary>
        ContourStrategy_5224 = 5224
        ContourStrategy1 = 5224
        ContourToExit = 5326
        ContourToolCrossAngle = 7814
        ContourToolInlineAngle = 7813
        ''' <summary>
        ''' ContourType shares 594 with TypeOfMachining. ContourType_7410 is separate.
        ''' </summary>
        ContourType = 594
        ContourType_7410 = 7410
        ControlDiameter = 6825
        ControlDiameter_7798 = 7798
        ControlDiameter_103 = 103
        ''' <summary>
        ''' ControlEdge (266) and ControlEdgeShift (699) are far-apart codes despite the shared
        ''' prefix.
        ''' </summary>
        ControlEdge = 266
        ControlEdgeShift = 699
        ControlledApproach = 940
        ''' <summary>
        ''' ControlPoint 7450, ControlPoints 7451 and DefaultControlPoint 7452 come first.
        ''' ControlPointType 7460, ControlPointName 7461 and ControlPointZOffset 7462 follow, and
        ''' 7462 is also ZOffset_7462. ID (7463) and the EntryExitPoint X, Y and Z codes (7464 to
        ''' 7466) continue the run.
        ''' </summary>
        ControlPoint = 7450
        ControlPointName = 7461
        ControlPoints = 7451
        ControlPointType = 7460
        ControlPointZOffset = 7462
        ConvertArcToPolygon = 5467
        ''' <summary>
        ''' Coolant shares 214 with Flush and NozzleFlowRate. Coolant_7254 equals NewCoolant.
        ''' </summary>
        Coolant = 214
        Coolant_7254 = 7254
        CoolantCode = 6761
        CoolantOverride = 7101
        ''' <summary>
        ''' CoolantPressure (6775) and CoolantPressureValue (7471) are separate, far-apart codes.
        ''' </summary>
        CoolantPressure = 6775
        CoolantPressureValue = 7471
        ''' <summary>
        ''' CoordinateMode (142) is one above NCOutputUnit (141).
        ''' </summary>
        CoordinateMode = 142
        CoordinateSystem = 525
        CoreholdFeedrate = 6955
        CoreholdPower = 6954
        CoreStrategy = 5337
        ''' <summary>
        ''' Corner (5345) follows StartExtension 5342, EndExtension 5343 and
        ''' ExtendFeatureExtremities 5344.
        ''' </summary>
        Corner = 5345
        CornerDraftAngle = 1290
        CornerMachining = 1283
        CornerPassExtension = 7834
        ''' <summary>
        ''' CornerRadius (3330) is in a run with RoundContactCorners 3327, ContactCornerRadius 3328,
        ''' RoundAllCorners 3329 and CornerRoundingTolerance 3331. CornerRadius_2538 and
        ''' CornerRadius_7485 are separate codes.
        ''' </summary>
        CornerRadius = 3330
        CornerRadius_2538 = 2538
        CornerRadius_7485 = 7485
        ''' <summary>
        ''' CornerRadiusMode shares 282 with TaperMode.
        ''' </summary>
        CornerRadiusMode = 282
        CornerRadiusType = 372
        CornerRoundingTolerance = 3331
        CornerRoundingValue = 557
        CornerRoundingValue_5273 = 5273
        ''' <summary>
        ''' Corners, CornerSlowDown and PowerMaster share 295.
        ''' </summary>
        Corners = 295
        CornerSlowDown = 295
        CouplingAxis = 6791
        CreateCurve = 6011
        Criterion = 281
        ''' <summary>
        ''' The inline and cross angle codes come in parallel sets: InlineAngle 1226 and CrossAngle
        ''' 1261; InlineAngle_6021 and CrossAngle_6022; InlineAngleSide 6965 and CrossAngleSide
        ''' 6966. The Min and Max set runs InlineAngleMin 7704, InlineAngleMax 7705, CrossAngleMin
        ''' 7706 and CrossAngleMax 7707, followed by CrossAngleSideAuto 7708 and CrossAngleAuto
        ''' 7709. In the _602x and Side pairs the inline code is one below the cross code; in the
        ''' Min and Max set it is two below.
        ''' </summary>
        CrossAngle = 1261
        CrossAngle_6022 = 6022
        CrossAngleAuto = 7709
        CrossAngleMax = 7707
        CrossAngleMin = 7706
        CrossAngleSide = 6966
        CrossAngleSideAuto = 7708
        CrossPocketFeatures = 3162
        ''' <summary>
        ''' CurvePositionPercent (6025) and CurvePositionPercent_6016 are separate codes inside the
        ''' run from 6001 to 6026.
        ''' </summary>
        CurvePositionPercent = 6025
        CurvePositionPercent_6016 = 6016
        CurveTolerance = 3029
        CurveType = 6707
        ''' <summary>
        ''' The CustomAxisStartPoint codes 3240 to 3242 and CustomAxisEndPoint codes 3243 to 3245
        ''' are also the SpineStartPoint and SpineEndPoint codes.
        ''' </summary>
        CustomAxisEndPointX = 3243
        CustomAxisEndPointY = 3244
        CustomAxisEndPointZ = 3245
        CustomAxisStartPointX = 3240
        CustomAxisStartPointY = 3241
        CustomAxisStartPointZ = 3242
        ''' <summary>
        ''' CustomCycleDefinition (6750) and CustomCycleItemType (6751) start a run with
        ''' InitialOffset_6752, IncrementalOffset 6753, StockAllowance_6754 and
        ''' IncrementalOffsetPercent 6755. CycleDefinitionItems (6767) and CycleDefinition (6768)
        ''' are separate.
        ''' </summary>
        CustomCycleDefinition = 6750
        CustomCycleItemType = 6751
        ''' <summary>
        ''' CustomSetting n is 630+n for n from 1 to 40, so CustomSetting25 is 655. The names sort
        ''' as text, which is why 10 follows 1. CustomSetting10 (640) is also Condition2 and
        ''' NumberOfRepetitions, and CustomSetting38 (668) is also GlobalCutCode.
        ''' CustomSettingN_Tool is 1750+n for n from 1 to 10.
        ''' </summary>
        CustomSetting1 = 631
        CustomSetting1_Tool = 1751
        CustomSetting10 = 640
        CustomSetting10_Tool = 1760
        CustomSetting11 = 641
        CustomSetting12 = 642
        CustomSetting13 = 643
        CustomSetting14 = 644
        CustomSetting15 = 645
        CustomSetting16 = 646
        CustomSetting17 = 647
        CustomSetting18 = 648
        CustomSetting19 = 649
        CustomSetting2 = 632
        CustomSetting2_Tool = 1752
        CustomSetting20 = 650
        CustomSetting21 = 651
        CustomSetting22 = 652
        CustomSetting23 = 653
        CustomSetting24 = 654
        CustomSetting25 = 655
        CustomSetting26 = 656
        CustomSetting27 = 657
        CustomSetting28 = 658
        CustomSetting29 = 659
        CustomSetting3 = 633
        CustomSetting3_Tool = 1753
        CustomSetting30 = 660
        CustomSetting31 = 661
        CustomSetting32 = 662
        CustomSetting33 = 663
        CustomSetting34 = 664
        CustomSetting35 = 665
        CustomSetting36 = 666
        CustomSetting37 = 667
        CustomSetting38 = 668
        CustomSetting39 = 669
        CustomSetting4 = 634
        CustomSetting4_Tool = 1754
        CustomSetting40 = 670
        CustomSetting5 = 635
        CustomSetting5_Tool = 1755
        CustomSetting6 = 636
        CustomSetting6_Tool = 1756
        CustomSetting7 = 637
        CustomSetting7_Tool = 1757
        CustomSetting8 = 638
        CustomSetting8_Tool = 1758
        CustomSetting9 = 639
        CustomSetting9_Tool = 1759
        ''' <summary>
        ''' CustomSettingStr n is 1799+n, so CustomSettingStr1 is 1800 and CustomSettingStr10 is
        ''' 1809.
        ''' </summary>
        CustomSettingStr1 = 1800
        CustomSettingStr10 = 1809
        CustomSettingStr2 = 1801
        CustomSettingStr3 = 1802
        CustomSettingStr4 = 1803
        CustomSettingStr5 = 1804
        CustomSettingStr6 = 1805
        CustomSettingStr7 = 1806
        CustomSettingStr8 = 1807
        CustomSettingStr9 = 1808
        CustomType = 859
        ''' <summary>
        ''' CustomVectorX, Y and Z (3251 to 3253) follow ThroughPointX, Y and Z (3247 to 3249) and
        ''' ToolDirectionTowardThroughPoint (3250).
        ''' </summary>
        CustomVectorX = 3251
        CustomVectorY = 3252
        CustomVectorZ = 3253
        CutAcross = 3378
        CutAllBlades = 6525
        CutConcaveRegion = 3339
        CutConditions = 610
        CutHorizontalAreas = 1242
        CutNumber_Legacy = 707
        CutOffAdditionalClearance = 6741
        ''' <summary>
        ''' CutOffDistance shares 90 with PrimaryDistance and SeparationCutDistance.
        ''' </summary>
        CutOffDistance = 90
        CutOffSequence = 213
        CutOffStrategy = 5245
        CutPasses = 7759
        ''' <summary>
        ''' CutterCompNC (245) is also FinishCutterCompNC and NCCompensation.
        ''' </summary>
        CutterCompNC = 245
        CutterShape = 7476
        ''' <summary>
        ''' CutTimes (561) and CutTimes_515 are separate codes.
        ''' </summary>
        CutTimes = 561
        CutTimes_515 = 515
        CuttingDirection = 3228
        CuttingDirectionAngleWrstU = 6650
        CuttingLength = 853
        CuttingProfiles = 3366
        ''' <summary>
        ''' CuttingSide shares 234 with OffsetSideComputer. CuttingSide_6822 is separate.
        ''' </summary>
        CuttingSide = 234
        CuttingSide_6822 = 6822
        CuttingStrategy = 1361
        CuttingStrategy_1238 = 1238
        ''' <summary>
        ''' CuttingStrategy_1390 equals FinishCuttingStrategy. CuttingStrategy_1238, _7723 and _7760
        ''' are further separate codes.
        ''' </summary>
        CuttingStrategy_1390 = 1390
        CuttingStrategy_7723 = 7723
        CuttingStrategy_7760 = 7760
        CuttingType = 3291
        CutTowardProfile = 3372
        CutType = 5052
        CutUpHillOnly = 3367
        CutWireBeforeFirstMove = 5022
        ''' <summary>
        ''' CWBlendRadius, CWRadius, CWRadiusBlend and ExternalCornersRadiusValue_247 share 247, one
        ''' below the CCW group.
        ''' </summary>
        CWBlendRadius = 247
        CWRadius = 247
        CWRadiusBlend = 247
        CycleConfiguration = 803
        CycleDefinition = 6768
        CycleDefinitionItems = 6767
        CycleMode = 5301
        CycleMode_5025 = 5025
        ''' <summary>
        ''' CycleType (211) is one below the 212 code of DwellTime and ChangeDepth, and two below
        ''' the 213 group.
        ''' </summary>
        CycleType = 211
        CylinderRadius = 3435
        CylindricalFeatureTolerance = 3602
        CylindricalInterpolation = 672
        DatabaseInputUnit = 512
        DataFromFeature = 5244
        DataTableCode = 205
        ''' <summary>
        ''' The deburr codes run start then end: DeburrStartCutIndex 6726, DeburrEndCutIndex 6727,
        ''' DeburrStartDistance 6728, DeburrEndDistance 6729, then DeburrActivate 6730.
        ''' DeburrTechChange (7014) and the deburr codes between 7773 and 7785 are separate.
        ''' </summary>
        DeburrActivate = 6730
        DeburrChamferDepth = 7773
        DeburrDepth = 7785
        DeburrEndCutIndex = 6727
        DeburrEndDistance = 6729
        DeburrOffset = 7775
        DeburrSharpCornerMode = 7776
        DeburrStartCutIndex = 6726
        DeburrStartDistance = 6728
        DeburrTechChange = 7014
        DecelerationDistance = 1414
        DecoratorsRespectLimits = 6850
        DefaultControlPoint = 7452
        DefaultLeadValue = 3023
        DepartureAngle = 1236
        ''' <summary>
        ''' DepthCalculation (6842), DepthCalculation_1422 and DepthCalculation_6879 are three
        ''' separate codes. IncrDepthCalculation is 1391.
        ''' </summary>
        DepthCalculation = 6842
        DepthCalculation_1422 = 1422
        DepthCalculation_6879 = 6879
        ''' <summary>
        ''' DepthFromFeature shares 1422 with DepthCalculation_1422, DepthVariation_1422,
        ''' StepOverMode and ZCalculation.
        ''' </summary>
        DepthFromFeature = 1422
        DepthIncrement = 6830
        DepthMovementPlace = 1215
        DepthOfCut = 217
        DepthOffsetControl = 7774
        ''' <summary>
        ''' DepthStrategy shares 6840 with RollInOutFeedratePercent.
        ''' </summary>
        DepthStrategy = 6840
        DepthUnderCutExtension = 7817
        ''' <summary>
        ''' DepthVariation (355) is also InfeedPattern and TypeOfPositioningMovements.
        ''' </summary>
        DepthVariation = 355
        DepthVariation_1422 = 1422
        DescentAngle = 6800
        ''' <summary>
        ''' Code 103 is also ControlDiameter_103, MeltPoolDiameter, ReferenceDiameter, ToolDiameter
        ''' and WireDiameter. ToolDiameter_413 and WireDiameter_7313 are separate codes.
        ''' </summary>
        Diameter = 103
        DiamondAngle = 2542
        DieCornerReliefEnable = 6738
        DifferenceZFeature = 2004
        DigitizeInfo1 = 6005
        DigitizeInfo2 = 6007
        DimensionalTolerance = 2218
        Direction = 450
        Direction_222 = 222
        DirectionAngle = 5309
        DirectionOfToolAxis = 1225
        ''' <summary>
        ''' DisplayErrorMessages shares 2027 with MaxChamferAngleFeature.
        ''' </summary>
        DisplayErrorMessages = 2027
        DisplayHoleUsage = 1227
        Distance = 5305
        Distance_5176 = 5176
        Distance_3421 = 3421
        Distance_531 = 531
        ''' <summary>
        ''' DistanceBetweenTouches (2245) is separate from DistanceBetweenTouchesX and Y (2213,
        ''' 2214). Those follow DistanceFromCornerX and Y (2211, 2212) and LateralClearance (2210).
        ''' </summary>
        DistanceBetweenTouches = 2245
        DistanceBetweenTouchesX = 2213
        DistanceBetweenTouchesY = 2214
        DistanceForTechChange = 6736
        DistanceFromCornerX = 2211
        DistanceFromCornerY = 2212
        DistanceInMm = 217
        DistanceMPtoPRX = 152
        DistanceMPtoPRY = 153
        DistanceMPtoPRZ = 154
        DoubleLaminarTrack = 6914
        ''' <summary>
        ''' DoubleTouchDistance (2240) and DoubleTouchDistancePercent (2241) follow
        ''' SpecifyDoubleTouchDistance (2239), with DoubleTouchFace at 2242. The relative touch
        ''' codes keep the same Specify, value, percent order: SpecifyRelativeXTouch 2233, RelativeX
        ''' 2234, RelativeXPercent 2235, then SpecifyRelativeYTouch 2236, RelativeY 2237 and
        ''' RelativeYPercent 2238.
        ''' </summary>
        DoubleTouchDistance = 2240
        DoubleTouchDistancePercent = 2241
        DoubleTouchFace = 2242
        DraftAngle = 6008
        DraftedCornerIncrementalDepth = 1291
        ''' <summary>
        ''' DRegisterStrategy and HRegisterStrategy both carry 5256. InitialDRegister and
        ''' InitialHRegister both carry 5067.
        ''' </summary>
        DRegisterStrategy = 5256
        ''' <summary>
        ''' DrillDepth shares 396 with PartSurface.
        ''' </summary>
        DrillDepth = 396
        DrillHoleDiameter = 1372
        ''' <summary>
        ''' Code 176 has eight names: DrillingDepth, FeedLength, HeightOfCut, PieceHeight,
        ''' TechnologyHeight, TotalDepth, WorkpieceHeight and ZAxisSave.
        ''' </summary>
        DrillingDepth = 176
        DriveCurve = 3175
        DriveCurve_7439 = 7439
        DriveCurveEndExtension = 3963
        DriveCurveStartExtension = 3962
        DriveFeatureOnEdge = 3215
        DriveProfile = 3213
        DriveProfileOffset = 3216
        DriveSegment = 3155
        DriveSpine = 7825
        DriveSurface = 3224
        DriveSurface_6014 = 6014
        DrivingProfile = 3018
        DwellRevolution = 3653
        ''' <summary>
        ''' DwellTime shares 212 with ChangeDepth.
        ''' </summary>
        DwellTime = 212
        ''' <summary>
        ''' DX shares 5044 with EntryExitRadius and EntryRadius_5044. DY is 5045.
        ''' </summary>
        DX = 5044
        DY = 5045
        DynamicProgramZZeroOffset = 745
        EdgeClearance = 345
        ''' <summary>
        ''' Code 700 also names EdgeShiftRegister, ProcessAsCommand and ProcessMainAndSubFiles.
        ''' EdgeShiftRegister_528 is the same code as LengthCompRegister2.
        ''' </summary>
        EdgeCompRegister = 700
        EdgeDefinition = 7795
        ''' <summary>
        ''' EdgePositionX, Y and Z run from 157 to 159, two above ProgramNumber (155).
        ''' </summary>
        EdgePositionX = 157
        EdgePositionY = 158
        EdgePositionZ = 159
        EdgesBtwPartFaces = 7786
        EdgeShiftRegister = 700
        EdgeShiftRegister_528 = 528
        EdgesSelection = 7796
        EffectivePartHeight = 5030
        ''' <summary>
        ''' EliminateSmallRadiusArcs (494) and EliminateSmallRadius (496) are separate codes, two
        ''' apart.
        ''' </summary>
        EliminateSmallRadius = 496
        EliminateSmallRadiusArcs = 494
        EnableCavityDipIn = 724
        EnableCheckCollisionsWithStock = 6633
        ''' <summary>
        ''' EndTangentPassPercent (6635) lies above BeginTangentPassPercent (6634), but
        ''' EnableEndBitangency (6636) lies below EnableStartBitangency (6637). Start and end
        ''' therefore keep no single order across the two pairs.
        ''' </summary>
        EnableEndBitangency = 6636
        EnableLimitsRemapped = 7417
        EnablePartSurfacesSmoothing = 6526
        EnableRTCP = 3200
        EnableSmoothing = 3365
        EnableStartBitangency = 6637
        EnableZLimits = 6646
        EnableZLimitsRemapped = 6874
        EndArcAngle = 3316
        EndArcRadius = 3314
        EndArcRadiusToolDiameterPercentage = 7746
        ''' <summary>
        ''' StartEndCenterHole 2547 and ReadTaperFromFeature 2548 come first, then StartCenterHole
        ''' 2549 and EndCenterHole 2550.
        ''' </summary>
        EndCenterHole = 2550
        ''' <summary>
        ''' EndCondition shares 246 with ExitMode, as StartCondition shares 241 with EntryMode.
        ''' EndCondition_675 and StartCondition_674 are a separate adjacent pair.
        ''' </summary>
        EndCondition = 246
        EndCondition_675 = 675
        EndDeltaZ = 3370
        EndElement = 3182
        EndExtension = 5343
        ''' <summary>
        ''' EndExtension_2928 equals EndExtensionIn, and StartExtension_2927 equals
        ''' StartExtensionIn. The unsuffixed EndExtension (5343) and StartExtension (5342) are
        ''' another pair.
        ''' </summary>
        EndExtension_2928 = 2928
        EndExtensionIn = 2928
        EndExtensionLeads = 897
        EndingDistance = 3237
        ''' <summary>
        ''' The upper and lower point codes run in four triples, each X, Y, Z whatever the exact
        ''' spelling of the name: StartUpperPoint at 6978 to 6980, EndUpperPoint at 6981 to 6983,
        ''' StartLower at 6984 to 6986 and EndLower at 6987 to 6989.
        ''' </summary>
        EndLowerPointY = 6988
        EndLowerPointZ = 6989
        EndLowerX = 6987
        EndOffsetPositioningType = 7232
        EndOvercut = 6759
        EndOvercutPercentage = 679
        ''' <summary>
        ''' The pass position values interleave by axis in single, start, end order. X is 6803, 6804
        ''' and 6805; Y is 6806, 6807 and 6808; Z is 6690, 6691 and 6692, in a separate range.
        ''' EndPassPositionValueZ is therefore 6692, while 6809 is MachiningStrategy_6809.
        ''' </summary>
        EndPassPositionValueX = 6805
        EndPassPositionValueY = 6808
        EndPassPositionValueZ = 6692
        EndPointType = 395
        ''' <summary>
        ''' StartPointX 3332, StartPointY 3333, EndPointX 3334 and EndPointY 3335 are consecutive.
        ''' The EndPoint _3393 and _3394 forms are shared with StartPoint forms, and EndPointZ is
        ''' 7733, in the _7731 run.
        ''' </summary>
        EndPointX = 3334
        EndPointX_3393 = 3393
        EndPointX_7731 = 7731
        EndPointY = 3335
        EndPointY_3394 = 3394
        EndPointY_7732 = 7732
        EndPointZ = 7733
        ''' <summary>
        ''' EndProfile shares 3377 with ShroudProfile, and StartProfile shares 3376 with HubProfile.
        ''' </summary>
        EndProfile = 3377
        ''' <summary>
        ''' EndRadius shares 3347 with SpiralEndRadius, and StartRadius shares 3346 with
        ''' SpiralStartRadius.
        ''' </summary>
        EndRadius = 3347
        EndTangentPassPercent = 6635
        EndUpperPointX = 6981
        EndUpperPointY = 6982
        EndUpperPointZ = 6983
        EngagementAngle = 1769
        EngraveStrategy = 6254
        EntryDistance = 227
        EntryDistance_3666 = 3666
        EntryExitClearance = 500
        EntryExitPointX = 7464
        EntryExitPointY = 7465
        EntryExitPointZ = 7466
        EntryExitRadius = 5044
        ''' <summary>
        ''' EntryExitStrategy and EntryStrategy both carry 5032.
        ''' </summary>
        EntryExitStrategy = 5032
        ''' <summary>
        ''' EntryExitType equals EntryType_5318.
        ''' </summary>
        EntryExitType = 5318
        EntryFailure = 1377
        EntryFeature = 6713
        EntryFeedratePercent = 1412
        EntryFeedratePercent_3667 = 3667
        EntryLength = 1295
        EntryMode = 241
        ''' <summary>
        ''' EntryMode_693 equals EntryPositionMode, and ExitMode_694 equals ExitPositionMode.
        ''' EntryMode_1265 and ExitMode_1266 are another adjacent pair, and EntryMode_1020 stands
        ''' alone.
        ''' </summary>
        EntryMode_693 = 693
        EntryMode_1265 = 1265
        EntryMode_1020 = 1020
        ''' <summary>
        ''' The secondary entry codes run consecutively: EntryModeSecondary 1083; HelicalEntryAngle2
        ''' and RampAngleSecondary 1084; PitchPercentAbovePartSecondary 1085;
        ''' HelixRadiusMinSecondary 1086; HelixRadiusMaxSecondary 1087; EntryModeSecondaryEnabled
        ''' 1088.
        ''' </summary>
        EntryModeSecondary = 1083
        EntryModeSecondaryEnabled = 1088
        EntryMovesAngle = 3388
        EntryMovesStrategies = 3210
        EntryMovesType = 3300
        ''' <summary>
        ''' The unsuffixed entry point names do not form one run. EntryPointX is 3163 and
        ''' EntryPointY 3164, but EntryPointZ is 2920, and EntryPointX_2919 and EntryPointZ_3165
        ''' complete each triple. The exit points mirror this with ExitPointX 2921, ExitPointZ 2922,
        ''' ExitPointX_3186, ExitPointY 3187 and ExitPointZ_3188.
        ''' </summary>
        EntryPointX = 3163
        EntryPointX_2919 = 2919
        EntryPointY = 3164
        EntryPointZ = 2920
        EntryPointZ_3165 = 3165
        EntryPositionMode = 693
        ''' <summary>
        ''' EntryPositionX, Y and Z (5277 to 5279) are followed directly by ExitPositionX, Y and Z
        ''' (5280 to 5282).
        ''' </summary>
        EntryPositionX = 5277
        EntryPositionY = 5278
        EntryPositionZ = 5279
        EntryPtopFeature = 3150
        EntryRadius = 226
        EntryRadius_1267 = 1267
        EntryRadius_5044 = 5044
        EntryStrategy = 5032
        ''' <summary>
        ''' EntryToContour (5325) and ContourToExit (5326) are adjacent.
        ''' </summary>
        EntryToContour = 5325
        EntryType = 228
        EntryType_5318 = 5318
        EqualAnglesTolerance = 5465
        EquatorHeight = 7481
        espChannelDefinitionMode = 6681
        espCustomAxisInputType = 6823
        espPriorityOfIncrement = 6828
        espSteadyRestSelectableType = 7749
        EvenPassesOnSteps = 554
        ExcludeEdges = 7788
        ''' <summary>
        ''' ExitDistance (5238) and ExitRadius (5239) follow ExitType (5237). ExitRadius_5303 is
        ''' also WireBreak, and ExitRadius_1268 is one above EntryRadius_1267.
        ''' </summary>
        ExitDistance = 5238
        ExitLength = 1296
        ExitMode = 246
        ExitMode_694 = 694
        ExitMode_1266 = 1266
        ExitMovesStrategies = 6833
        ExitMovesType = 6834
        ExitPointX = 2921
        ExitPointX_3186 = 3186
        ExitPointY = 3187
        ExitPointZ = 2922
        ExitPointZ_3188 = 3188
        ExitPositionMode = 694
        ExitPositionX = 5280
        ExitPositionY = 5281
        ExitPositionZ = 5282
        ExitRadius = 5239
        ExitRadius_1268 = 1268
        ExitRadius_5303 = 5303
        ExitStrategy = 5301
        ExitType = 5237
        ''' <summary>
        ''' ExitType_5302 shares its code with WireSpeed.
        ''' </summary>
        ExitType_5302 = 5302
        ExperienceValue = 2216
        ExpertPath = 618
        ExtendFeatureExtremities = 5344
        ExtensionDistance = 3457
        ExtensionDistance_6836 = 6836
        ExtensionDistanceToolDiameterPercentage = 7741
        ExternalCorners = 5161
        ExternalCornersRadiusValue = 5162
        ExternalCornersRadiusValue_247 = 247
        ExternalCornersSectors = 421
        ''' <summary>
        ''' ExternalRapidLinksStrategies 3191, ExternalLinkTolerance 3192, ExternalLinkClearance
        ''' 3193 and ExternalLinkTransitionPointX, Y and Z (3194 to 3196) form one run.
        ''' </summary>
        ExternalLinkClearance = 3193
        ExternalLinkTolerance = 3192
        ExternalLinkTransitionPointX = 3194
        ExternalLinkTransitionPointY = 3195
        ExternalLinkTransitionPointZ = 3196
        ExternalRapidLinksStrategies = 3191
        ''' <summary>
        ''' ExtractPositionX, Y and Z run from 7044 to 7046, after incrZskim (7042) and incrZCutoff
        ''' (7043).
        ''' </summary>
        ExtractPositionX = 7044
        ExtractPositionY = 7045
        ExtractPositionZ = 7046
        ''' <summary>
        ''' ExtraMoves shares 409 with SlugEvacuation. ExtraMoves_7467 is separate and sits next to
        ''' LoopExtraMoves 7468.
        ''' </summary>
        ExtraMoves = 409
        ExtraMoves_7467 = 7467
        ExtraPlungeDepth = 6703
        ''' <summary>
        ''' Face (6003) and Faces (6002) are in the run from SplitType 6001 to
        ''' MinimizeRotation_6026. That run also holds Point1 6004, DigitizeInfo1 6005, Point2 6006,
        ''' DigitizeInfo2 6007, FirstProfile and SecondProfile at 6012 and 6013, and OffsetCurve,
        ''' OffsetDistance and ReverseOffsetDirection at 6018 to 6020.
        ''' </summary>
        Face = 6003
        Faces = 6002
        ''' <summary>
        ''' Codes 6950 to 6953 have three sets of names: the Fanuc stitch members, the SlugWelding
        ''' stitch members, and FeedVariation together with FeedrateOptimizationFeedPercent,
        ''' Distance and MinimumFeed. FanucStitchDistance, SlugWeldingStitchSpacingDistance and
        ''' FeedrateOptimizationFeedPercent are all 6951. FanucEDMNumber, SlugWeldingStitchNumber
        ''' and FeedrateOptimizationDistance are all 6952.
        ''' </summary>
        FanucCoreStitchControl = 6950
        FanucEDMNumber = 6952
        FanucStitchDistance = 6951
        FanucStitchGap = 6953
        FastFeedClearance = 6845
        FastProcessing = 1241
        FeatureCovering = 3183
        ''' <summary>
        ''' FeatureKey (2902) follows StockLength (2901) and precedes the lead distance run that
        ''' starts at LeadInTangentDistance 2903.
        ''' </summary>
        FeatureKey = 2902
        Features = 6235
        FeedbackPercent = 2217
        FeedDistance = 7470
        FeedFromReturnPlane = 1545
        FeedLength = 176
        FeedLinks = 3214
        FeedLinkType = 3310
        ''' <summary>
        ''' FeedrateChangeDiameter (2971) and FeedratePercentPastChangeDiameter (2972) come just
        ''' before the ThreadDepthN run, which starts at ThreadDepth2 (2975).
        ''' </summary>
        FeedrateChangeDiameter = 2971
        ''' <summary>
        ''' Per-axis codes run in the order X, Y, Z, Angle1, Angle2, with speeds at 6955 to 6959 and
        ''' accelerations at 6960 to 6964. Angle2 is therefore 6959 and 6964. MinimumFeedPercent
        ''' (6954) and XAxisSpeed (6955) are also CoreholdPower and CoreholdFeedrate.
        ''' </summary>
        FeedrateOptimization = 6933
        FeedrateOptimizationAngle1Acceleration = 6963
        FeedrateOptimizationAngle1Speed = 6958
        FeedrateOptimizationAngle2Acceleration = 6964
        FeedrateOptimizationAngle2Speed = 6959
        FeedrateOptimizationDistance = 6952
        FeedrateOptimizationFeedPercent = 6951
        FeedrateOptimizationMinimumFeed = 6953
        FeedrateOptimizationMinimumFeedPercent = 6954
        FeedrateOptimizationXAxisAcceleration = 6960
        FeedrateOptimizationXAxisSpeed = 6955
        FeedrateOptimizationYAxisAcceleration = 6961
        FeedrateOptimizationYAxisSpeed = 6956
        FeedrateOptimizationZAxisAcceleration = 6962
        FeedrateOptimizationZAxisSpeed = 6957
        FeedratePercentPastChangeDiameter = 2972
        ''' <summary>
        ''' Code 191 is also RoughFeedrate, SpeedOfPositioning, WAxisApproachSpeed, XYFeedratePM,
        ''' ZFeedratePM_191 and the three Sodick feedrate names.
        ''' </summary>
        FeedratePM = 191
        ''' <summary>
        ''' FeedratePR, FeedratePT, XYFeedratePT, ZFeedratePR and ZFeedratePT_416 all write 416.
        ''' FeedratePS is the separate code 7828.
        ''' </summary>
        FeedratePR = 416
        FeedratePS = 7828
        FeedratePT = 416
        ''' <summary>
        ''' FeedReduction (6887) and FeedReductionDistance (6888) are adjacent, after Rounding
        ''' (6886).
        ''' </summary>
        FeedReduction = 6887
        FeedReductionDistance = 6888
        FeedUnit = 193
        FeedVariation = 6950
        FifthDepth = 362
        FifthNumberOfPasses = 367
        ''' <summary>
        ''' FillingStrategy 7304, StepOver_7305, FillingOffset 7306, ToolInline 7307, ToolCrossMin
        ''' 7308 and ToolCrossMax 7309 form a run just above MinMoveLength (7303).
        ''' </summary>
        FillingOffset = 7306
        ''' <summary>
        ''' FillingOverlapType 7810, FillingOverlapDistance 7811 and FillingOverlapFromMeltPool 7812
        ''' precede two tool angle pairs, inline before cross in each: ContourToolInlineAngle 7813
        ''' and ContourToolCrossAngle 7814, then FillingToolInlineAngle 7815 and
        ''' FillingToolCrossAngle 7816.
        ''' </summary>
        FillingOverlapDistance = 7811
        FillingOverlapFromMeltPool = 7812
        FillingOverlapType = 7810
        FillingStrategy = 7304
        FillingToolCrossAngle = 7816
        FillingToolInlineAngle = 7815
        FillingType = 6912
        ''' <summary>
        ''' FinalAxisOrientation (6872) is one above InitialAxisOrientation (6871).
        ''' </summary>
        FinalAxisOrientation = 6872
        ''' <summary>
        ''' FinalDepth shares 3370 with EndDeltaZ. StartDeltaZ (3369) is also StartingDepth_3369 and
        ''' StockOffset.
        ''' </summary>
        FinalDepth = 3370
        FinalRetractLength = 5232
        ''' <summary>
        ''' FinalRetractMoveBetweenCuts and FinalRetractMoveType both carry 5236, one above
        ''' RetractMoveBetweenCuts and RetractMoveType (5235). RetractLength is 5231 and
        ''' FinalRetractLength is 5232.
        ''' </summary>
        FinalRetractMoveBetweenCuts = 5236
        FinalRetractMoveType = 5236
        ''' <summary>
        ''' The T and S codes are scattered. FinalT is 210, FinalS 224 and FinalTandS 550, against
        ''' InitialT 458, InitialS 460 and InitialTandS 280, which is also StartupEPack.
        ''' </summary>
        FinalS = 224
        FinalT = 210
        FinalTandS = 550
        ''' <summary>
        ''' InitialTankControl and TankControl both carry 534, whereas FinalTankControl is 544.
        ''' </summary>
        FinalTankControl = 544
        FinalWireControl = 543
        FinishContouring = 1275
        FinishCutterCompNC = 245
        FinishCuttingStrategy = 1390
        FinishDirection = 1427
        FinishEnableExtraPlunge = 6701
        ''' <summary>
        ''' Codes 538 to 545 are shared across unrelated groups. Codes 538 to 541 are also the
        ''' OffsetDrilling feed and speed names, and 538 is also InitialOffset_538. Codes 542 and
        ''' 543 are the TransitionMove feedrates, and 543 is also FinalWireControl. Code 544 is also
        ''' FinalTankControl, and 545 is also OutputZPlanes.
        ''' </summary>
        FinishFeedratePM = 538
        FinishFeedratePR = 539
        ''' <summary>
        ''' FinishLeadinArcAngle (1786) and FinishLeadoutArcAngle (1787) are the same codes as
        ''' LeadInArcAngle and LeadOutArcAngle.
        ''' </summary>
        FinishLeadinArcAngle = 1786
        ''' <summary>
        ''' The unsuffixed LeadIn and LeadOut tangent, normal and offset names carry 2903 to 2910,
        ''' and their suffixed forms carry the finish codes. LeadInRadius_2911 equals
        ''' FinishLeadInRadius, LeadInTangentDistance_2913 equals FinishLeadInTangentDistance,
        ''' LeadInNormalDistance_2915 equals FinishLeadInNormalDistance, and LeadInXOffset_2923
        ''' equals FinishLeadInXOffset.
        ''' </summary>
        FinishLeadInDistance = 2917
        FinishLeadInNormalDistance = 2915
        FinishLeadInOutDistance = 227
        FinishLeadInOutRadius = 226
        FinishLeadInOutType = 228
        FinishLeadInRadius = 2911
        FinishLeadInTangentDistance = 2913
        ''' <summary>
        ''' FinishLeadInType (1781) is also LeadInType_1781 and OpenPocketLeadInOutType, and
        ''' FinishLeadOutType (1784) is also LeadOutType_1784. OpenPocketLeadInOutTangentDistance
        ''' 1782 and OpenPocketLeadInOutNormalDistance 1783 sit between them.
        ''' </summary>
        FinishLeadInType = 1781
        FinishLeadInXOffset = 2923
        FinishLeadInZOffset = 2925
        FinishLeadoutArcAngle = 1787
        FinishLeadOutDistance = 2918
        FinishLeadOutNormalDistance = 2916
        FinishLeadOutRadius = 2912
        FinishLeadOutTangentDistance = 2914
        FinishLeadOutType = 1784
        FinishLeadOutXOffset = 2924
        FinishLeadOutZOffset = 2926
        FinishMaximumFeedratePM = 544
        FinishMaximumFeedratePT = 545
        FinishMode = 505
        FinishOffsetRegisterNC = 122
        FinishOffsetRegisterValue = 225
        ''' <summary>
        ''' FinishPass (239) is also FinishPasses, FinishSpringPasses and CL_239. RoughPass (238) is
        ''' also RoughPasses and CL_238.
        ''' </summary>
        FinishPass = 239
        FinishPass_3180 = 3180
        FinishPasses = 239
        ''' <summary>
        ''' FinishPassesAfter (1379), FinishPassesExistAt (1381) and FinishPassesAround (1383) are
        ''' two apart. FloorFinishPassesExistAt is the separate code 1720.
        ''' </summary>
        FinishPassesAfter = 1379
        FinishPassesAround = 1383
        FinishPassesExistAt = 1381
        FinishPassIncrement = 1393
        FinishSpindleSpeedRPM = 540
        FinishSpindleSpeedSPM = 541
        FinishSpringPasses = 239
        FinishStockAllowance = 232
        ''' <summary>
        ''' FinishStockAllowanceFloor (1732) and FinishStockAllowanceWalls (1378) are far apart.
        ''' Both differ from FloorFinishStockAllowanceFloor (1723) and
        ''' FloorFinishStockAllowanceWalls (1722), where the walls code comes first.
        ''' </summary>
        FinishStockAllowanceFloor = 1732
        FinishStockAllowanceWalls = 1378
        FinishStockX = 269
        ''' <summary>
        ''' FinishStockXForLeadingTool (422) is also Tool1XStockForFinish, XStockForFinish and
        ''' InternalCornersSectors. The Z form (421) is also Tool1ZStockForFinish, ZStockForFinish
        ''' and ExternalCornersSectors. The trailing pair 2518 and 2517 matches the Tool2 names, and
        ''' 2517 is also SemiFinishingAllowance.
        ''' </summary>
        FinishStockXForLeadingTool = 422
        FinishStockXForTrailingTool = 2518
        FinishStockZ = 268
        FinishStockZForLeadingTool = 421
        FinishStockZForTrailingTool = 2517
        ''' <summary>
        ''' Code 711 is also NewHorizontalToolID, SemiFinishingTool, Tool2ID and TrailingToolID.
        ''' Tool1ID shares 498 with ToolID, and Tool3ID shares 1707 with FloorFinishToolID.
        ''' </summary>
        FinishToolID = 711
        FinishType = 1208
        ''' <summary>
        ''' FinishUseFeedSpeedKB (1763) and FinishTypeOfCut (1764) follow UseFeedSpeedKB (1762). The
        ''' floor-finish pair is FloorFinishUseFeedSpeedKB 1766 and FloorFinishTypeOfCut 1767, and
        ''' plain TypeOfCut is 432.
        ''' </summary>
        FinishTypeOfCut = 1764
        FinishUseFeedSpeedKB = 1763
        FinishXYFeedratePM = 538
        FinishXYFeedratePT = 539
        FinishZFeedratePM = 542
        FinishZFeedratePT = 543
        ''' <summary>
        ''' FirstAngle, SecondAngle and ThirdAngle are 2207 to 2209, just after WebPocketWidth
        ''' (2206).
        ''' </summary>
        FirstAngle = 2207
        ''' <summary>
        ''' FirstDepth to FifthDepth are 357+n (358 to 362). FirstNumberOfPasses to
        ''' FifthNumberOfPasses are 362+n (363 to 367), so each depth and its pass count are 5
        ''' apart. FirstDepth_898 lies outside both runs.
        ''' </summary>
        FirstDepth = 358
        FirstDepth_898 = 898
        FirstNumberOfPasses = 363
        FirstPassPercent = 3462
        ''' <summary>
        ''' FirstPeckIncrement (183) is one above StepTolerance (182) and one below LowerNozzle
        ''' (184).
        ''' </summary>
        FirstPeckIncrement = 183
        FirstProfile = 6012
        FirstRoughCutOn = 213
        FixedAngle = 3258
        ''' <summary>
        ''' FixedAngleSync (3473) follows HolderClearance 3470, CollisionTolerance 3471 and
        ''' ReferenceAxisSync 3472, and precedes SurfaceAccuracy 3474.
        ''' </summary>
        FixedAngleSync = 3473
        FixtureAvoidance = 7496
        FixtureClearance = 7498
        FixtureName = 6732
        FloorFinishAccelerationDistance = 1415
        FloorFinishCuttingStrategy = 1716
        FloorFinishDecelerationDistance = 1416
        FloorFinishEdgeClearance = 1728
        FloorFinishEngagementAngle = 6612
        FloorFinishEntryFailure = 1729
        FloorFinishEntryLength = 1745
        ''' <summary>
        ''' The floor-finish entry and exit codes span two ranges. FloorFinishEntryMode 1724,
        ''' FloorFinishEntryFailure 1729 and FloorFinishExitMode 1730 sit among the other
        ''' floor-finish codes. FloorFinishEntryLength 1745, FloorFinishEntryRadius 1746,
        ''' FloorFinishExitLength 1747 and FloorFinishExitRadius 1748 form a later run. Plain
        ''' EntryLength and ExitLength are 1295 and 1296.
        ''' </summary>
        FloorFinishEntryMode = 1724
        FloorFinishEntryRadius = 1746
        FloorFinishExitLength = 1747
        FloorFinishExitMode = 1730
        FloorFinishExitRadius = 1748
        FloorFinishIncrementalDepth = 1721
        FloorFinishMaximumFeedratePM = 1711
        FloorFinishMaximumFeedratePT = 1715
        ''' <summary>
        ''' FloorFinishMaximumHelixRadius (1726) and FloorFinishMinimumHelixRadius (1725) are also
        ''' TrochoidMaxRadiusPercentOfDiameter and TrochoidMinRadiusPercentOfDiameter.
        ''' </summary>
        FloorFinishMaximumHelixRadius = 1726
        FloorFinishMinimumHelixRadius = 1725
        ''' <summary>
        ''' FloorFinishOutputPasses (1706) is one below FloorFinishToolID (1707), which is also
        ''' Tool3ID.
        ''' </summary>
        FloorFinishOutputPasses = 1706
        FloorFinishPassesExistAt = 1720
        FloorFinishRampAngle = 1727
        FloorFinishRetractDistance = 1731
        FloorFinishSpindleSpeedRPM = 1709
        FloorFinishSpindleSpeedSPM = 1713
        FloorFinishSpiralExpand = 1733
        FloorFinishStepOver = 1717
        FloorFinishStepPercentOfDiameter = 1718
        FloorFinishStockAllowanceFloor = 1723
        FloorFinishStockAllowanceWalls = 1722
        FloorFinishToolID = 1707
        FloorFinishTypeOfCut = 1767
        FloorFinishUseFeedSpeedKB = 1766
        ''' <summary>
        ''' FloorFinishXYFeedratePM (1708) and FloorFinishXYFeedratePT (1712) are also
        ''' TrochoidFeedratePM and TrochoidFeedratePT. The floor-finish spindle speeds 1709 and 1713
        ''' are also RetractSpindleSpeedRPM and RetractSpindleSpeedSPM.
        ''' </summary>
        FloorFinishXYFeedratePM = 1708
        FloorFinishXYFeedratePT = 1712
        FloorFinishZFeedratePM = 1710
        FloorFinishZFeedratePT = 1714
        ''' <summary>
        ''' FloorSurface (6685) lies between HubStockAllowance 6683 and RoughReverseSurfaceNormal
        ''' 6686, ahead of MaxPassesDistance 6687 and CheckStockAllowance 6688.
        ''' </summary>
        FloorSurface = 6685
        Flush = 214
        Flushing = 298
        ''' <summary>
        ''' FontType (6250) is followed by TextPattern 6251, HorizontalAlignment 6252,
        ''' VerticalAlignment 6253, EngraveStrategy 6254 and Wrap 6255.
        ''' </summary>
        FontType = 6250
        FourConditionsOn = 560
        FourthDepth = 361
        FourthNumberOfPasses = 366
        ''' <summary>
        ''' FromPredefinedPoints (3348) and PredefinedPoints (3351) pair with
        ''' FromPredefinedPoints_3392 and PredefinedPoints_3395, so each suffixed form is 44 above
        ''' its plain name.
        ''' </summary>
        FromPredefinedPoints = 3348
        FromPredefinedPoints_3392 = 3392
        FrontClearanceAngle = 397
        FrontClearanceDistance = 875
        FullClearance = 443
        ''' <summary>
        ''' FullClearanceFrom and FullClearanceReference both carry 7100, one below CoolantOverride
        ''' (7101), which CoolantOverride_7101 repeats.
        ''' </summary>
        FullClearanceFrom = 7100
        FullClearanceReference = 7100
        ''' <summary>
        ''' FullEngageFeedPercent shares 1363 with PercentOfToolOverhang.
        ''' </summary>
        FullEngageFeedPercent = 1363
        FullEngagePercentOfRadius = 1428
        FullRetractBetweenHoles = 507
        ''' <summary>
        ''' FullRetractIdepth shares 397 with FrontClearanceAngle.
        ''' </summary>
        FullRetractIdepth = 397
        ''' <summary>
        ''' G40StopCode shares 223 with SlugStop_223, while SlugStop itself is 5228.
        ''' </summary>
        G40StopCode = 223
        ''' <summary>
        ''' G53Mode and GOPMode share 5021.
        ''' </summary>
        G53Mode = 5021
        GapOrAngle = 5046
        ''' <summary>
        ''' The gas, powder and wire feed codes run GasSpeed 6935, GasFeed 6936, MaxLaserPower 6937,
        ''' PowderSpeed 6938, PowderFeed 6939, WireFeed 6940, GasFeed2 6941, PowderFeed2 6942 and
        ''' WireSpeed_6943. PowderState 6948 and LaserState 6949 follow.
        ''' </summary>
        GasFeed = 6936
        GasFeed2 = 6941
        GasSpeed = 6935
        GenerateAllCutsOneDir = 5020
        GFAllowFloatingToolpath = 6878
        GFRemoveFloatingZMinContours = 6885
        GlobalCutCode = 668
        GOPMode = 5021
        ''' <summary>
        ''' GOPPointNumber and PointNumber both carry 5027. PointNumber_593 is separate.
        ''' </summary>
        GOPPointNumber = 5027
        GougeCheckClearance = 7777
        GougeChecking = 1210
        GrooveType = 270
        GroupIdNumber_GIN = 706
        GroupMachinedSurface = 1271
        GroupName = 595
        GroupToFolder = 2936
        GuideDetectionPlate = 443
        ''' <summary>
        ''' HasMinimalLayerTime (7819) and MinimalLayerTime (7820) are adjacent, followed by
        ''' SliceHeight (7821).
        ''' </summary>
        HasMinimalLayerTime = 7819
        HatchRotation = 6905
        HeadID = 797
        HeightOfCut = 176
        HelicalDeposition = 7830
        HelicalEntryAngle = 1013
        HelicalEntryAngle2 = 1084
        HelixAngle = 3389
        HelixDiameter = 3390
        HelixDiameterToolDiameterPercentage = 7739
        HelixRadius = 1270
        HelixRadiusMax = 1270
        HelixRadiusMaxSecondary = 1087
        HelixRadiusMin = 1376
        HelixRadiusMinSecondary = 1086
        HolderBoringBarType = 835
        HolderClampStyle = 824
        HolderClearance = 3470
        HolderClearanceAngle = 825
        HolderComment = 871
        HolderDiameter = 850
        ''' <summary>
        ''' The holder codes run HolderLeadAngle 819, HolderID 820, HolderType 822, HolderStyle 823,
        ''' HolderClampStyle 824, HolderClearanceAngle 825, HolderHand 826, and HolderDimensionA to
        ''' F at 827 to 832. HolderShankDiameter 834 and HolderBoringBarType 835 come after them.
        ''' </summary>
        HolderDimensionA = 827
        HolderDimensionB = 828
        HolderDimensionC = 829
        HolderDimensionD = 830
        HolderDimensionE = 831
        HolderDimensionF = 832
        HolderGeometry = 441
        HolderHand = 826
        HolderID = 820
        HolderLeadAngle = 819
        HolderShankDiameter = 834
        HolderStyle = 823
        ''' <summary>
        ''' HolderThickness shares 828 with HolderDimensionB.
        ''' </summary>
        HolderThickness = 828
        HolderType = 822
        ''' <summary>
        ''' HoleDiameter equals ThreadHoleDiameter_404, while ThreadHoleDiameter itself is 5321.
        ''' </summary>
        HoleDiameter = 404
        HoleOrder = 3928
        HorizontalAlignment = 6252
        HorizontalAngleTolerance = 1298
        ''' <summary>
        ''' The corner codes run ZLevelCutOnVerticalCorners 3355, VerticalCornerStrategy 3356,
        ''' HorizontalCornerStrategy 3357, HorizontalCornerPassMovement 3358 and
        ''' HorizontalCornerCuttingStrategy 3359. Then come MinimumVerticalCornerAngle 3360,
        ''' MaximumVerticalCornerAngle 3361, MinimumHorizontalCornerAngle 3362 and
        ''' MaximumHorizontalCornerAngle 3363. VerticalCornerCuttingStrategy is not in this run; it
        ''' is 1361.
        ''' </summary>
        HorizontalCornerCuttingStrategy = 3359
        HorizontalCornerPassMovement = 3358
        HorizontalCornerStrategy = 3357
        ''' <summary>
        ''' HorizontalSpacingPercent (3679) and VerticalSpacingPercent (3680) are adjacent.
        ''' </summary>
        HorizontalSpacingPercent = 3679
        HRegisterStrategy = 5256
        HSO_CuttingStrategy = 6657
        HubProfile = 3376
        HubStockAllowance = 6683
        HybridStrategy = 7493
        ''' <summary>
        ''' ICDiameter (2537) sits among InsertType_2535, CornerRadius_2538, InsertWidth_2539 and
        ''' InsertHeight 2540, with DiamondAngle at 2542.
        ''' </summary>
        ICDiameter = 2537
        ID = 7463
        IgnoreHoleGeometry = 3650
        IgnoreRoughRadius = 6725
        IgnoreTaperedCutter = 7757
        ImmediateOffsets = 145
        ImpellerAxis = 3220
        ImpellerStrategy = 3286
        ''' <summary>
        ''' In each in and out pair the out code is the lower one: OutRampLength 3396 and
        ''' InRampLength 3397, OutRampAngle 3398 and InRampAngle 3399, OutArcRadius 3400 and
        ''' InArcRadius 3401, OutArcAngle 3402 and InArcAngle 3403.
        ''' </summary>
        InArcAngle = 3403
        InArcRadius = 3401
        IncludeGDMLFromCheck = 6826
        IncludeIslands = 1388
        IncrDepthCalculation = 1391
        IncreasedISH = 5174
        IncreasedTd = 5173
        ''' <summary>
        ''' IncrementalDepth (175) is one above StartDepth and StartingDepth (174).
        ''' IncrementalDepth_1014 is separate and sits beside RampAngle (1013).
        ''' </summary>
        IncrementalDepth = 175
        IncrementalDepth_1014 = 1014
        IncrementalDistanceK = 5016
        IncrementalOffset = 6753
        IncrementalOffsetPercent = 6755
        ''' <summary>
        ''' IncrementalStartPointDistance (7421) is separate from
        ''' IncrementalStartPointDistanceContour (7443) and IncrementalStartPointDistanceFilling
        ''' (7444).
        ''' </summary>
        IncrementalStartPointDistance = 7421
        IncrementalStartPointDistanceContour = 7443
        IncrementalStartPointDistanceFilling = 7444
        IncrementCalculation = 6815
        ''' <summary>
        ''' IncrementDepthLimit (1213), IncrementDepthType (1214) and DepthMovementPlace (1215) are
        ''' consecutive.
        ''' </summary>
        IncrementDepthLimit = 1213
        IncrementDepthType = 1214
        IncrementDirection = 7725
        IncrementOfEntries = 5317
        incrZCutoff = 7043
        incrZskim = 7042
        IndexAngle = 5401
        InfeedDirection = 7823
        InfeedPattern = 355
        InitialAxisOrientation = 6871
        InitialClearance = 171
        InitialDRegister = 5067
        ''' <summary>
        ''' InitialFeedratePM_533 equals StartupFeedrate (533). InitialFeedratePM itself is the
        ''' land-cut stage 0 code, 5081.
        ''' </summary>
        InitialFeedratePM = 5081
        InitialFeedratePM_533 = 533
        InitialHRegister = 5067
        InitialMoveDirection = 3424
        InitialMoveValue = 3425
        InitialMoveValueAngle = 3442
        InitialOffset = 5092
        InitialOffset_538 = 538
        InitialOffset_6752 = 6752
        InitialPower = 5070
        ''' <summary>
        ''' InitialPower_290 is separate from InitialPower (5070).
        ''' </summary>
        InitialPower_290 = 290
        InitialS = 460
        InitialT = 458
        InitialTandS = 280
        InitialTankControl = 534
        InitialTaperCompensation = 705
        InitialWireControl = 294
        ''' <summary>
        ''' Inline1 to Inline4 run from 606 to 609 and are the same codes as String606 to String609.
        ''' </summary>
        Inline1 = 606
        Inline2 = 607
        Inline3 = 608
        Inline4 = 609
        InlineAngle = 1226
        InlineAngle_6021 = 6021
        InlineAngleMax = 7705
        InlineAngleMin = 7704
        InlineAngleSide = 6965
        InlineG11 = 610
        ''' <summary>
        ''' InnerDiameter (855) is one below TurretID_856.
        ''' </summary>
        InnerDiameter = 855
        InputType = 3375
        InRampAngle = 3399
        InRampLength = 3397
        InsertComment = 872
        InsertCrossSectionType = 818
        ''' <summary>
        ''' InsertSize 836, InsertHand 837, InsertDimensionX 838, InsertDimensionY 839 and
        ''' InsertEdgeLength 840 form one run.
        ''' </summary>
        InsertDimensionX = 838
        InsertDimensionY = 839
        InsertEdgeLength = 840
        ''' <summary>
        ''' InsertGeometry shares 440 with ToolGeometry. HolderGeometry shares 441 with
        ''' OutputTaperCodes.
        ''' </summary>
        InsertGeometry = 440
        InsertHand = 837
        InsertHeight = 2540
        InsertID = 811
        InsertLength = 105
        InsertShape = 814
        InsertSize = 836
        InsertThickness = 815
        InsertTolerance = 817
        InsertType = 383
        InsertType_2535 = 2535
        InsertWidth = 106
        InsertWidth_2539 = 2539
        InsertWidth_6708 = 6708
        InsideProfile = 3158
        IntermediateDirection = 3309
        InternalCavityProfile = 3160
        InternalCornerRounding = 5335
        ''' <summary>
        ''' InternalCorners, InternalCornersRadiusValue, ExternalCorners, ExternalCornersRadiusValue
        ''' and MinimumRadiusLastCut (5159 to 5163) share codes with PrimaryCutRoughCWRadius and the
        ''' primary skim CW radius members _5160 to _5163. The AECI, AEFASetLevel, AERO, AERP and
        ''' AERR members continue that run up to 5168.
        ''' </summary>
        InternalCorners = 5159
        InternalCornersRadiusValue = 5160
        InternalCornersRadiusValue_248 = 248
        InternalCornersSectors = 422
        InternalCornerStyle = 6739
        InterpolationMode = 522
        ''' <summary>
        ''' AdjustFeedrate 3682, IntersectionClearance 3683, PartialContactFeedratePercent 3684,
        ''' IntersectionMove 3685 and IntersectionFeedratePercent 3686 form one run, followed by
        ''' LiveStockUpdating 3687.
        ''' </summary>
        IntersectionClearance = 3683
        IntersectionFeedratePercent = 3686
        IntersectionMove = 3685
        ''' <summary>
        ''' InvertToolDirection and ReverseToolDirection both carry 1775, one above ToolDirection
        ''' (1774).
        ''' </summary>
        InvertToolDirection = 1775
        IslandCollisionCheck = 442
        ''' <summary>
        ''' IslandFeatures shares 3160 with InternalCavityProfile.
        ''' </summary>
        IslandFeatures = 3160
        ''' <summary>
        ''' IsoFileName (605) is also ProgramName_605 and String605. IsoFileName_619 belongs to the
        ''' 619 group instead.
        ''' </summary>
        IsoFileName = 605
        IsoFileName_619 = 619
        IsStandardCycle = 2229
        ''' <summary>
        ''' KBMLowerWireGuide 5246, KBMUpperWireGuide 5247, KBMProfileOrientation 5248,
        ''' KBMProfileType 5249 and KBMWireDiameter 5250 are consecutive.
        ''' </summary>
        KBMLowerWireGuide = 5246
        KBMProfileOrientation = 5248
        KBMProfileType = 5249
        KBMUpperWireGuide = 5247
        KBMWireDiameter = 5250
        KeepTAParallelToSyncLines = 6651
        ''' <summary>
        ''' LandClearance shares 6724 with PrimaryClearance. PrimaryClearance_6723 is the code one
        ''' below.
        ''' </summary>
        LandClearance = 6724
        ''' <summary>
        ''' LandCompactDataString (7018) and PrimaryCompactDataString (7019) are adjacent.
        ''' </summary>
        LandCompactDataString = 7018
        ''' <summary>
        ''' LandCutEffectivePartHeight is 5030, shared with EffectivePartHeight, while
        ''' PrimaryCutEffectivePartHeight is 5068. LandCutInlineG11 is 610, shared with InlineG11
        ''' and CutConditions, while PrimaryCutInlineG11 is 611.
        ''' </summary>
        LandCutEffectivePartHeight = 5030
        LandCutInitialFeedratePM = 5081
        LandCutInitialOffset = 5092
        LandCutInitialPower = 5070
        LandCutInlineG11 = 610
        ''' <summary>
        ''' Each land-cut stage k (0 for startup or initial, 1 for Rough, 2 to 10 for Skim1 to
        ''' Skim9) uses Epack, Power and PowerE at 5070+k, FeedratePM and Flush at 5081+k, and
        ''' Offset and RegisterContent at 5092+k. From Rough on it also uses CWRadius and
        ''' ReverseRegister at 5103+k, CCWRadius at 5114+k, and Register and RegisterD at 5180+k.
        ''' Skim3 (k=4) gives 5074, 5085, 5096, 5107, 5118 and 5184. Names that share a code reach
        ''' the same setting, so writing Flush also writes FeedratePM.
        ''' </summary>
        LandCutRoughCCWRadius = 5115
        LandCutRoughCWRadius = 5104
        LandCutRoughEpack = 5071
        LandCutRoughFeedratePM = 5082
        LandCutRoughFlush = 5082
        LandCutRoughOffset = 5093
        LandCutRoughPower = 5071
        LandCutRoughPowerE = 5071
        LandCutRoughRegister = 5181
        LandCutRoughRegisterContent = 5093
        LandCutRoughRegisterD = 5181
        LandCutRoughReverseRegister = 5104
        LandCutSkim1CCWRadius = 5116
        LandCutSkim1CWRadius = 5105
        LandCutSkim1Epack = 5072
        LandCutSkim1FeedratePM = 5083
        LandCutSkim1Flush = 5083
        LandCutSkim1Offset = 5094
        LandCutSkim1Power = 5072
        LandCutSkim1PowerE = 5072
        LandCutSkim1Register = 5182
        LandCutSkim1RegisterContent = 5094
        LandCutSkim1RegisterD = 5182
        LandCutSkim1ReverseRegister = 5105
        LandCutSkim2CCWRadius = 5117
        LandCutSkim2CWRadius = 5106
        LandCutSkim2Epack = 5073
        LandCutSkim2FeedratePM = 5084
        LandCutSkim2Flush = 5084
        LandCutSkim2Offset = 5095
        LandCutSkim2Power = 5073
        LandCutSkim2PowerE = 5073
        LandCutSkim2Register = 5183
        LandCutSkim2RegisterContent = 5095
        LandCutSkim2RegisterD = 5183
        LandCutSkim2ReverseRegister = 5106
        LandCutSkim3CCWRadius = 5118
        LandCutSkim3CWRadius = 5107
        LandCutSkim3Epack = 5074
        LandCutSkim3FeedratePM = 5085
        LandCutSkim3Flush = 5085
        LandCutSkim3Offset = 5096
        LandCutSkim3Power = 5074
        LandCutSkim3PowerE = 5074
        LandCutSkim3Register = 5184
        LandCutSkim3RegisterContent = 5096
        LandCutSkim3RegisterD = 5184
        LandCutSkim3ReverseRegister = 5107
        LandCutSkim4CCWRadius = 5119
        LandCutSkim4CWRadius = 5108
        LandCutSkim4Epack = 5075
        LandCutSkim4FeedratePM = 5086
        LandCutSkim4Flush = 5086
        LandCutSkim4Offset = 5097
        LandCutSkim4Power = 5075
        LandCutSkim4PowerE = 5075
        LandCutSkim4Register = 5185
        LandCutSkim4RegisterContent = 5097
        LandCutSkim4RegisterD = 5185
        LandCutSkim4ReverseRegister = 5108
        LandCutSkim5CCWRadius = 5120
        LandCutSkim5CWRadius = 5109
        LandCutSkim5Epack = 5076
        LandCutSkim5FeedratePM = 5087
        LandCutSkim5Flush = 5087
        LandCutSkim5Offset = 5098
        LandCutSkim5Power = 5076
        LandCutSkim5PowerE = 5076
        LandCutSkim5Register = 5186
        LandCutSkim5RegisterContent = 5098
        LandCutSkim5RegisterD = 5186
        LandCutSkim5ReverseRegister = 5109
        LandCutSkim6CCWRadius = 5121
        LandCutSkim6CWRadius = 5110
        LandCutSkim6Epack = 5077
        LandCutSkim6FeedratePM = 5088
        LandCutSkim6Flush = 5088
        LandCutSkim6Offset = 5099
        LandCutSkim6Power = 5077
        LandCutSkim6PowerE = 5077
        LandCutSkim6Register = 5187
        LandCutSkim6RegisterContent = 5099
        LandCutSkim6RegisterD = 5187
        LandCutSkim6ReverseRegister = 5110
        LandCutSkim7CCWRadius = 5122
        LandCutSkim7CWRadius = 5111
        LandCutSkim7Epack = 5078
        LandCutSkim7FeedratePM = 5089
        LandCutSkim7Flush = 5089
        LandCutSkim7Offset = 5100
        LandCutSkim7Power = 5078
        LandCutSkim7PowerE = 5078
        LandCutSkim7Register = 5188
        LandCutSkim7RegisterContent = 5100
        LandCutSkim7RegisterD = 5188
        LandCutSkim7ReverseRegister = 5111
        LandCutSkim8CCWRadius = 5123
        LandCutSkim8CWRadius = 5112
        LandCutSkim8Epack = 5079
        LandCutSkim8FeedratePM = 5090
        LandCutSkim8Flush = 5090
        LandCutSkim8Offset = 5101
        LandCutSkim8Power = 5079
        LandCutSkim8PowerE = 5079
        LandCutSkim8Register = 5189
        LandCutSkim8RegisterContent = 5101
        LandCutSkim8RegisterD = 5189
        LandCutSkim8ReverseRegister = 5112
        ''' <summary>
        ''' Skim9 (k=10) gives 5080, 5091, 5102, 5113, 5124 and 5190, the top code of each land-cut
        ''' run. Each run ends one below the next run's stage 0: Epack's 5080 is followed by
        ''' FeedratePM's 5081, and FeedratePM's 5091 by Offset's 5092. 5113 is also WaitBitTimeOut,
        ''' and 5124 is also SetPulseChannelID.
        ''' </summary>
        LandCutSkim9CCWRadius = 5124
        LandCutSkim9CWRadius = 5113
        LandCutSkim9Epack = 5080
        LandCutSkim9FeedratePM = 5091
        LandCutSkim9Flush = 5091
        LandCutSkim9Offset = 5102
        LandCutSkim9Power = 5080
        LandCutSkim9PowerE = 5080
        LandCutSkim9Register = 5190
        LandCutSkim9RegisterContent = 5102
        LandCutSkim9RegisterD = 5190
        LandCutSkim9ReverseRegister = 5113
        ''' <summary>
        ''' LandCutStartupEpack, LandCutInitialPower and InitialPower are all 5070, stage 0 of the
        ''' land-cut layout. LandCutStartupFeedrate, LandCutInitialFeedratePM and InitialFeedratePM
        ''' are 5081. LandCutInitialOffset and InitialOffset are 5092.
        ''' </summary>
        LandCutStartupEpack = 5070
        LandCutStartupFeedrate = 5081
        ''' <summary>
        ''' Code 601 is also LandCutTechnologyFile, LandTechnology, Technology_601, TechnologyFile,
        ''' UserLandQualityTarget and UserQualityTarget. Code 602 is Technology, PrimaryTechnology,
        ''' PrimaryTechnologyFile, PrimaryCutTechnologyFile and UserUpperQualityTarget. Code 603 is
        ''' WireFile, WorkOffsetTable, UserFinishQualityTarget and UserLowerQualityTarget.
        ''' </summary>
        LandCutTechnology = 601
        LandCutTechnologyFile = 601
        ''' <summary>
        ''' LandQualityTarget and QualityTarget are 618, also ExpertPath. UpperQualityTarget is 617,
        ''' and LowerQualityTarget is 620, shared with ProgramName.
        ''' </summary>
        LandQualityTarget = 618
        ''' <summary>
        ''' LandSequenceName and SequenceName both carry 950.
        ''' </summary>
        LandSequenceName = 950
        LandTechnology = 601
        LaserState = 6949
        ''' <summary>
        ''' FirstPassPercent (3462) and LastPassPercent (3463) are adjacent, ahead of
        ''' MinimizeRotation (3464) and PinchMilling (3465).
        ''' </summary>
        LastPassPercent = 3463
        ''' <summary>
        ''' LastPointReturnPlane is 507, the same code as FullRetractBetweenHoles. ReturnPlane is
        ''' 177.
        ''' </summary>
        LastPointReturnPlane = 507
        ''' <summary>
        ''' LateralAlternateDirection 6827, espPriorityOfIncrement 6828, LateralIncrement 6829 and
        ''' DepthIncrement 6830 are consecutive.
        ''' </summary>
        LateralAlternateDirection = 6827
        LateralClearance = 2210
        LateralDistance = 3304
        LateralDistance_1013 = 1013
        LateralDistanceDiameterPercentage = 7737
        LateralFeedRatePercent = 3201
        LateralIncrement = 6829
        LateralPassIncrement = 217
        ''' <summary>
        ''' LateralSpringPass (6931), AddSpringPass (6518) and SpringPasses (1371) are three
        ''' separate codes.
        ''' </summary>
        LateralSpringPass = 6931
        ''' <summary>
        ''' LatheChipBreakingMode 3964, LatheChipBreakingRetractDistance 3965,
        ''' LatheChipBreakingIntervalDistance 3966 and LatheChipBreakingMinimumIntervalDistance 3967
        ''' are consecutive, mode first.
        ''' </summary>
        LatheChipBreakingIntervalDistance = 3966
        LatheChipBreakingMinimumIntervalDistance = 3967
        LatheChipBreakingMode = 3964
        LatheChipBreakingRetractDistance = 3965
        LatheToolDiameter = 6710
        ''' <summary>
        ''' LatheToolOrientation (2502) and LatheToolOrientationAngle (2503) are adjacent, and their
        ''' _402 and _2501 forms are separate codes. The trailing-tool pair is 2514 and 2515.
        ''' </summary>
        LatheToolOrientation = 2502
        LatheToolOrientation_402 = 402
        LatheToolOrientationAngle = 2503
        LatheToolOrientationAngle_2501 = 2501
        LatheTrailingToolOrientation = 2514
        LatheTrailingToolOrientationAngle = 2515
        ''' <summary>
        ''' LayerChangeStrategies (7411) and LayerChangeType (7412) keep the same
        ''' strategies-then-type order as BeadChangeStrategies (7433) and BeadChangeType (7434).
        ''' </summary>
        LayerChangeStrategies = 7411
        LayerChangeType = 7412
        LayerRanges = 7442
        LayerRangeType = 7712
        LayersHeight = 7301
        ''' <summary>
        ''' LayersRangeStartHeight (7711) and LayerRangeType (7712) are adjacent. LayerRanges is
        ''' 7442, and LayersHeight is 7301.
        ''' </summary>
        LayersRangeStartHeight = 7711
        LBackwardDistance = 3429
        ''' <summary>
        ''' LeadInAngle 1150, LeadOutAngle 1151, LeadInSide 1152 and LeadOutSide 1153 alternate in
        ''' and out. LeadOutAngle_3454 is separate.
        ''' </summary>
        LeadInAngle = 1150
        LeadInArcAngle = 1786
        LeadInClearance = 500
        LeadInDistance = 227
        LeadingToolDefinition = 7256
        LeadInNormalDistance = 2905
        LeadInNormalDistance_2915 = 2915
        LeadInOutDistance = 227
        ''' <summary>
        ''' LeadInOutStartAngle (953) and TransitionMoveType (954) follow SequenceName (950).
        ''' </summary>
        LeadInOutStartAngle = 953
        LeadInOutType = 228
        ''' <summary>
        ''' LeadInPointX and Y (3170, 3171) and LeadOutPointX and Y (3172, 3173) are consecutive,
        ''' but the Z codes sit apart, at 3184 and 3185.
        ''' </summary>
        LeadInPointX = 3170
        LeadInPointY = 3171
        LeadInPointZ = 3184
        ''' <summary>
        ''' LeadInRadius shares 226 with EntryRadius and NormalEntryDistance. LeadInDistance shares
        ''' 227 with EntryDistance, NormalLeadInDistance and TangentEntryDistance. LeadInType shares
        ''' 228 with EntryType. LeadInRadius_2911, LeadInType_887 and LeadInType_1781 are separate
        ''' codes.
        ''' </summary>
        LeadInRadius = 226
        LeadInRadius_2911 = 2911
        LeadInSide = 1152
        LeadInTangentDistance = 2903
        LeadInTangentDistance_2913 = 2913
        LeadInType = 228
        ''' <summary>
        ''' LeadInType_887 and LeadOutType_888 are adjacent, followed by ChamferLengthLeadIn (889)
        ''' and ChamferLengthLeadOut (890).
        ''' </summary>
        LeadInType_887 = 887
        LeadInType_1781 = 1781
        LeadInXOffset = 2907
        LeadInXOffset_2923 = 2923
        LeadInZOffset = 2909
        LeadInZOffset_2925 = 2925
        LeadOutAngle = 1151
        LeadOutAngle_3454 = 3454
        LeadOutArcAngle = 1787
        ''' <summary>
        ''' LeadOutDistance and LeadOutDistance1 are 411, also RetractDistance. LeadOutDistance2 is
        ''' 695.
        ''' </summary>
        LeadOutDistance = 411
        LeadOutDistance1 = 411
        LeadOutDistance2 = 695
        LeadOutNormalDistance = 2906
        LeadOutNormalDistance_2916 = 2916
        LeadOutPointX = 3172
        LeadOutPointY = 3173
        LeadOutPointZ = 3185
        ''' <summary>
        ''' LeadOutRadius (673) is one above 672, the code of CylindricalInterpolation and
        ''' PolarInterpolation.
        ''' </summary>
        LeadOutRadius = 673
        LeadOutRadius_2912 = 2912
        LeadOutSide = 1153
        LeadOutTangentDistance = 2904
        LeadOutTangentDistance_2914 = 2914
        ''' <summary>
        ''' LeadOutType (410) is one below 411, the code of RetractDistance and LeadOutDistance.
        ''' </summary>
        LeadOutType = 410
        LeadOutType_888 = 888
        LeadOutType_1784 = 1784
        LeadOutXOffset = 2908
        LeadOutXOffset_2924 = 2924
        LeadOutZOffset = 2910
        LeadOutZOffset_2926 = 2926
        LeadReferenceDirection = 7474
        ''' <summary>
        ''' LeadValue (264), LeadVariation (277) and DefaultLeadValue (3023) are separate codes.
        ''' </summary>
        LeadValue = 264
        LeadVariation = 277
        Length = 105
        LengthCompOverride = 7200
        ''' <summary>
        ''' LengthCompRegister is 121, while LengthCompRegister_527 and LengthCompRegister2 (528)
        ''' are separate codes.
        ''' </summary>
        LengthCompRegister = 121
        LengthCompRegister_527 = 527
        LengthCompRegister2 = 528
        LevelHeight = 5171
        ''' <summary>
        ''' The limit and maximum codes pair up: LimitAngleBetweenPoints 6511 with
        ''' MaxAngleBetweenPoints 6512, LimitDeviationOnToolAxisTrace 6513 with MaxAngleOnToolTrace
        ''' 6514, and LimitDistanceBetweenPoints 3321 with MaxDistanceBetweenPoints 3322.
        ''' </summary>
        LimitAngleBetweenPoints = 6511
        LimitDeviationOnToolAxisTrace = 6513
        LimitDistanceBetweenPoints = 3321
        LimitMaxAngle = 6816
        LimitPassesToStock = 3408
        LimitSlopeAngle = 3352
        LineAngle = 6621
        ''' <summary>
        ''' LinearityTolerance shares 2026 with SearchFactorFeature. CombineElements shares 2028
        ''' with SharpCornerPockets.
        ''' </summary>
        LinearityTolerance = 2026
        LinkDistance = 3311
        LinkRampAngle = 6619
        LinkRampHeight = 6620
        LiveStockUpdating = 3687
        ''' <summary>
        ''' LocalShiftX, Y and Z (3902 to 3904) follow WorkOffsetTransformation (3901) and precede
        ''' AutomaticWorkOffsetRotation (3905) and WorkOffsetRotationPlane (3906). That plane's U
        ''' and V components are 3950 to 3955.
        ''' </summary>
        LocalShiftX = 3902
        LocalShiftY = 3903
        LocalShiftZ = 3904
        ''' <summary>
        ''' LookAhead shares 235 with CollisionDetection_235.
        ''' </summary>
        LookAhead = 235
        LoopAroundCorners = 3209
        LoopExtraMoves = 7468
        LoopingFaces = 6969
        LowerContourXY = 297
        ''' <summary>
        ''' LowerNozzle and LowerWireGuideZ4 share 184. UpperNozzle and UpperWireGuideZ3 share 185.
        ''' </summary>
        LowerNozzle = 184
        ''' <summary>
        ''' LowerProfile (3417) is one above UpperProfile (3416).
        ''' </summary>
        LowerProfile = 3417
        LowerQualityTarget = 620
        LowerWireGuideZ4 = 184
        LWireDiameter = 3428
        ''' <summary>
        ''' M106 shares 294 with InitialWireControl and WireControl.
        ''' </summary>
        M106 = 294
        M71ApproachDistance = 531
        Machine = 7768
        MachineAlong = 166
        MachineAwarenessSide = 6889
        ''' <summary>
        ''' MachineIndex, MachineModel and MachineType share 5024.
        ''' </summary>
        MachineIndex = 5024
        MachineModel = 5024
        MachineNotRuledSurfaces = 6812
        MachineType = 5024
        ''' <summary>
        ''' MachiningArea and MachiningAreaType both carry 2007, one below MachiningAreaSearchFactor
        ''' (2008).
        ''' </summary>
        MachiningArea = 2007
        MachiningAreaSearchFactor = 2008
        MachiningAreaType = 2007
        ''' <summary>
        ''' MachiningDirection (1285) and its suffixed forms are four separate codes.
        ''' MachiningDirection_1288 is also SlopeMachining, and MachiningDirection_1427 is also
        ''' FinishDirection.
        ''' </summary>
        MachiningDirection = 1285
        MachiningDirection_1280 = 1280
        MachiningDirection_1288 = 1288
        MachiningDirection_1427 = 1427
        MachiningInsideStock = 6990
        MachiningPattern = 3222
        MachiningPriority = 1387
        MachiningPriority_7736 = 7736
        ''' <summary>
        ''' MachiningProfiles shares 3366 with CuttingProfiles.
        ''' </summary>
        MachiningProfiles = 3366
        MachiningSequence = 1247
        MachiningStrategy = 1361
        MachiningStrategy_3661 = 3661
        MachiningStrategy_6809 = 6809
        MachiningStrategy_7787 = 7787
        ''' <summary>
        ''' MachiningStrategyFilling (7425) is one below MachiningStrategyContour (7426).
        ''' </summary>
        MachiningStrategyContour = 7426
        MachiningStrategyFilling = 7425
        ''' <summary>
        ''' MainProgramNumber carries 604, the same code as CmdFileName, CompensationTable,
        ''' ObjectFilename and String604.
        ''' </summary>
        MainProgramNumber = 604
        ''' <summary>
        ''' MajorDiameter shares 307 with RoughToDiameter and TwistY. MinorDiameter shares 1372 with
        ''' DrillHoleDiameter.
        ''' </summary>
        MajorDiameter = 307
        ''' <summary>
        ''' MajorDiameter_893 and MinorDiameter_894 are adjacent, after ThreadDefinition (891) and
        ''' ThreadDepth (892). The unsuffixed pair is far apart, at 307 and 1372.
        ''' </summary>
        MajorDiameter_893 = 893
        ''' <summary>
        ''' MasterChannel (6790) is one below CouplingAxis (6791).
        ''' </summary>
        MasterChannel = 6790
        MaterialType = 7311
        MaxAngleBetweenFaces = 7784
        MaxAngleBetweenPoints = 6512
        MaxAngleFromReferenceAxis = 6817
        MaxAngleOnToolTrace = 6514
        MaxAnglePerDist = 7703
        MaxAngleWithIncrementDirection = 7758
        ''' <summary>
        ''' MaxChamferAngleFeature (2027) and MinChamferAngleFeature (2005) are far apart.
        ''' </summary>
        MaxChamferAngleFeature = 2027
        ''' <summary>
        ''' MaxCornerTouchAngle shares 1281 with MaximumCornerAngle.
        ''' </summary>
        MaxCornerTouchAngle = 1281
        MaxDepthOfCut = 217
        MaxDistanceBetweenPoints = 3322
        MaxFeedrateModifier = 7734
        MaxFeedratePercentage = 6689
        MaximizeZigZagDeposition = 7431
        ''' <summary>
        ''' MaximumAngle (3257) and MinimumAngle (3256) equal AngleMax and AngleMin.
        ''' MaximumAngle_3308 is separate.
        ''' </summary>
        MaximumAngle = 3257
        MaximumAngle_3308 = 3308
        MaximumAngleFromNormal = 3219
        ''' <summary>
        ''' The B-axis and lead angle limits run min then max: MinimumBAngle 881, MaximumBAngle 882,
        ''' MinimumLeadAngle 883, MaximumLeadAngle 884. They sit between MinimizeChangeOf (880) and
        ''' TransitionAngle (885).
        ''' </summary>
        MaximumBAngle = 882
        MaximumBAxisFeedrate = 1093
        MaximumCornerAngle = 1281
        MaximumDistance = 5307
        MaximumDistance_5177 = 5177
        ''' <summary>
        ''' The suffixed entry radius names cross over. MaximumEntryRadius and
        ''' MinimumEntryRadius_1270 are both 1270, along with HelixRadius and HelixRadiusMax.
        ''' MinimumEntryRadius and MaximumEntryRadius_1376 are both 1376, along with HelixRadiusMin.
        ''' The secondary pair, 1087 and 1086, matches HelixRadiusMaxSecondary and
        ''' HelixRadiusMinSecondary.
        ''' </summary>
        MaximumEntryRadius = 1270
        MaximumEntryRadius_1376 = 1376
        MaximumEntryRadius2 = 1087
        ''' <summary>
        ''' MaximumFeedratePR and MaximumFeedratePT are both 419.
        ''' </summary>
        MaximumFeedratePM = 190
        MaximumFeedratePR = 419
        MaximumFeedratePT = 419
        MaximumHoleDiameter = 2933
        MaximumHorizontalCornerAngle = 3363
        MaximumIncrementalDepth = 3380
        MaximumLateralOffset = 3371
        MaximumLeadAngle = 884
        ''' <summary>
        ''' MaximumLinkDistance (3306) and MaximumLinkDistance_3311 are separate codes, and 3311 is
        ''' also LinkDistance.
        ''' </summary>
        MaximumLinkDistance = 3306
        MaximumLinkDistance_3311 = 3311
        MaximumLinkDistanceToolDiameterPercentage = 7740
        MaximumRPM = 198
        MaximumSlopeAngle = 3337
        MaximumStepPercentOfDiameter = 444
        MaximumThreadDiameter = 3024
        MaximumTiltAngle = 3412
        MaximumVerticalCornerAngle = 3361
        ''' <summary>
        ''' MinimumX 3384, MaximumX 3385, MinimumY 3386 and MaximumY 3387 run min then max for each
        ''' axis.
        ''' </summary>
        MaximumX = 3385
        MaximumY = 3387
        MaxLaserPower = 6937
        MaxNumberOfSteps = 7829
        MaxPassesDistance = 6687
        MaxPassesDistanceToolDiameterPercentage = 7747
        MaxRotaryFeedrate = 1263
        MaxSlopeAngle = 1287
        MaxSlopeAngle_1299 = 1299
        ''' <summary>
        ''' AutoSpindleSpeed 1219, StepChangeInRPM 1220, MaxSpindleSpeedRPM 1221 and
        ''' MinSpindleSpeedRPM 1222 are consecutive, with max before min, unlike the angle limits at
        ''' 881 to 884.
        ''' </summary>
        MaxSpindleSpeedRPM = 1221
        MaxStockThickness = 6814
        MaxTiltAngle = 7805
        MaxTiltingAngle = 6649
        ''' <summary>
        ''' MaxTrochoidWidthPatio and MaxTrochoidWidthRatio share 7216.
        ''' </summary>
        MaxTrochoidWidth = 7215
        MaxTrochoidWidthPatio = 7216
        MaxTrochoidWidthRatio = 7216
        MaxVertPlunge = 6676
        ''' <summary>
        ''' MaxZDifferenceAcross (3406) is one below MaxZDifference (3407).
        ''' </summary>
        MaxZDifference = 3407
        MaxZDifferenceAcross = 3406
        MeasureAxis = 5311
        MeasurementAxis = 3436
        MeasurePoint = 3423
        MeasuringTolerance = 5017
        MeasuringType = 5312
        MedianProfileTolerance = 5462
        ''' <summary>
        ''' MeltPoolDiameter is 103, the same code as ToolDiameter and WireDiameter. MeltPoolHeight
        ''' shares 853 with CuttingLength.
        ''' </summary>
        MeltPoolDiameter = 103
        MeltPoolHeight = 853
        MethodOfCompensation = 3426
        MidFoilSurface = 6515
        MinChamferAngleFeature = 2005
        ''' <summary>
        ''' MinDepthOfCut (899) is one above FirstDepth_898. MinDepthOfCut_2932 is separate.
        ''' </summary>
        MinDepthOfCut = 899
        MinDepthOfCut_2932 = 2932
        ''' <summary>
        ''' MiniBoringL0, L1 and L2 are 864 to 866, with MiniBoringH after them at 867.
        ''' </summary>
        MiniBoringH = 867
        MiniBoringL0 = 864
        MiniBoringL1 = 865
        MiniBoringL2 = 866
        MinimalLayerTime = 7820
        MinimizeChangeOf = 880
        MinimizeRotation = 3464
        MinimizeRotation_6026 = 6026
        MinimumAngle = 3256
        ''' <summary>
        ''' MinimumAngle_1287 is the same code as MaxSlopeAngle.
        ''' </summary>
        MinimumAngle_1287 = 1287
        MinimumBAngle = 881
        MinimumCornerRadius = 6615
        MinimumEntryRadius = 1376
        MinimumEntryRadius_1270 = 1270
        MinimumEntryRadius2 = 1086
        MinimumHoleDiameter = 2934
        ''' <summary>
        ''' MinimumHorizontalArea shares 1741 with MinimumSlopeArea.
        ''' </summary>
        MinimumHorizontalArea = 1741
        MinimumHorizontalCornerAngle = 3362
        MinimumLeadAngle = 883
        MinimumLength = 1289
        MinimumLoopWidth = 3404
        ''' <summary>
        ''' MinimumMaterialThickness and MinimumMaterialThicknessWalls both carry 3466, while
        ''' MinimumMaterialThicknessFloors is 6934.
        ''' </summary>
        MinimumMaterialThickness = 3466
        MinimumMaterialThicknessFloors = 6934
        MinimumMaterialThicknessWalls = 3466
        MinimumPeck = 3656
        MinimumRadiusLastCut = 5163
        ''' <summary>
        ''' MinimumRampWidth (3383) follows RampAngle_3381 and RampHeight (3382).
        ''' </summary>
        MinimumRampWidth = 3383
        MinimumRampWidthToolDiameterPercentage = 7744
        MinimumSlopeAngle = 3336
        MinimumSlopeArea = 1741
        MinimumTrochoidalRadiusAbsolute = 6843
        ''' <summary>
        ''' MinimumTrochoidRadius (6616) is one above MinimumCornerRadius (6615) and separate from
        ''' MinimumTrochoidRadiusMM (6843).
        ''' </summary>
        MinimumTrochoidRadius = 6616
        ''' <summary>
        ''' MinimumTrochoidRadiusMM shares 6843 with MinimumTrochoidalRadiusAbsolute.
        ''' </summary>
        MinimumTrochoidRadiusMM = 6843
        MinimumVerticalCornerAngle = 3360
        MinimumX = 3384
        MinimumY = 3386
        MinMoveLength = 7303
        MinorDiameter = 1372
        MinorDiameter_894 = 894
        MinProfileHoleDiameter = 7779
        MinSpindleSpeedRPM = 1222
        MinTiltAngle = 7804
        MirrorForMoldWork = 6249
        ModelLimitOffset = 3271
        MoldCutPassesMode = 3288
        MoldFollowCurvedFloor = 6837
        MoldLinearAxesMovement = 6967
        MorphMove = 1420
        MotionType = 7748
        MPartDirection = 3443
        MTOL = 5331
        MultiThreadCuttingMode = 942
        MultiThreadSpiral = 6883
        ''' <summary>
        ''' NcCode (3451) and NcCode_616 are separate codes, and 616 is also String616.
        ''' </summary>
        NcCode = 3451
        NcCode_616 = 616
        NCCompensation = 245
        NCOutputUnit = 141
        NegativeAllowanceMode = 1239
        NewCoolant = 7254
        NewHorizontalToolID = 711
        NewToolForHorizontal = 1246
        NominalDiameter = 2205
        NonCrossPocketFeatures = 3161
        ''' <summary>
        ''' NormalEntryDistance writes 226, the code shared with LeadInRadius. It does not write
        ''' 227, the code of NormalLeadInDistance.
        ''' </summary>
        NormalEntryDistance = 226
        NormalLeadInDistance = 227
        NozzleFlowRate = 214
        ''' <summary>
        ''' UpperTolerance (2223), NullBand (2224) and PrintOutput (2225) are consecutive.
        ''' </summary>
        NullBand = 2224
        ''' <summary>
        ''' NumberOfBlades shares 3453 with UseAutomation.
        ''' </summary>
        NumberOfBlades = 3453
        ''' <summary>
        ''' NumberOfFinishPasses (941), MultiThreadCuttingMode (942) and PeckingDistance (943)
        ''' follow ControlledApproach (940).
        ''' </summary>
        NumberOfFinishPasses = 941
        NumberOfFlutes = 111
        ''' <summary>
        ''' NumberOfInserts and NumberOfFlutes share 111. NumberOfPasses, NumberOfRotations and
        ''' NumberOfRoughPasses share 218.
        ''' </summary>
        NumberOfInserts = 111
        ''' <summary>
        ''' NumberOfLeads shares 735 with ThreadsPerLead.
        ''' </summary>
        NumberOfLeads = 735
        NumberOfOperations = 5402
        NumberOfPasses = 218
        NumberOfRepetitions = 640
        NumberOfRotations = 218
        NumberOfRoughPasses = 218
        NumberOfTouches = 5015
        ObjectFilename = 604
        ''' <summary>
        ''' Offset (225) is also OffsetRegisterValue and FinishOffsetRegisterValue. OffsetForFinish
        ''' is 232, shared with FinishStockAllowance, CleanUpStock and SemiFinishStock.
        ''' </summary>
        Offset = 225
        Offset_233 = 233
        ''' <summary>
        ''' OffsetCornerBlend (236) differs from OffsetCornerBlend_5056, which is also
        ''' OffsetCornerBlend2.
        ''' </summary>
        OffsetCornerBlend = 236
        OffsetCornerBlend_5056 = 5056
        OffsetCornerBlend2 = 5056
        OffsetCurve = 6018
        OffsetDistance = 6019
        OffsetDrillingSpindleSpeedRPM = 540
        OffsetDrillingSpindleSpeedSPM = 541
        OffsetDrillingZFeedratePM = 538
        OffsetDrillingZFeedratePR = 539
        OffsetForFinish = 232
        OffsetForRough = 233
        OffsetFromWall = 2009
        OffsetOutputType = 939
        OffsetRegisterNC = 122
        OffsetRegisterValue = 225
        ''' <summary>
        ''' OffsetSide (1207) and OffsetSide_6882 are separate codes.
        ''' </summary>
        OffsetSide = 1207
        OffsetSide_6882 = 6882
        OffsetSideComputer = 234
        OffsetStrategy = 5230
        OffsetToolpath = 5252
        OffsetToolRadius = 780
        OffsetType = 549
        OffsetValue = 6847
        OldApproachCoolant = 3678
        OldRetractCoolant = 3681
        ''' <summary>
        ''' OnStartPass (7726) and OnEndPass (7727) precede StartPointX_7728 to StartPointZ_7730 and
        ''' EndPointX_7731 to EndPointZ (7733), so each end coordinate is three above its start
        ''' coordinate.
        ''' </summary>
        OnEndPass = 7727
        OnStartPass = 7726
        ''' <summary>
        ''' OpenEdgeOffset (1094), OpenPocketLeadIn (1095) and OpenPocketLeadOut (1096) are
        ''' consecutive.
        ''' </summary>
        OpenEdgeOffset = 1094
        OpenPocketLeadIn = 1095
        OpenPocketLeadInOutNormalDistance = 1783
        OpenPocketLeadInOutTangentDistance = 1782
        OpenPocketLeadInOutType = 1781
        OpenPocketLeadOut = 1096
        OpenPocketPattern = 3276
        ''' <summary>
        ''' OpenStartEndExtensionPercentage (7780) is one below OpenStartEndExtension (7781), just
        ''' as CloseOverlapPercentage (7782) is one below CloseOvercut (7783).
        ''' </summary>
        OpenStartEndExtension = 7781
        OpenStartEndExtensionPercentage = 7780
        OperationName = 613
        OptimalCuttingAngle = 1700
        OptimizationMode = 3323
        OptimizeMultiThreadPattern = 7750
        Orientation = 842
        Orientation_1370 = 1370
        Orientation_7403 = 7403
        OrientationAngle = 2544
        ''' <summary>
        ''' OrientationStartPointX, Y and Z (6639 to 6641) are followed directly by
        ''' OrientationEndPointX, Y and Z (6642 to 6644).
        ''' </summary>
        OrientationEndPointX = 6642
        OrientationEndPointY = 6643
        OrientationEndPointZ = 6644
        OrientationFromMidFoilSurface = 6520
        OrientationProfile = 3265
        OrientationSmoothingFactor = 6522
        OrientationStartPointX = 6639
        OrientationStartPointY = 6640
        OrientationStartPointZ = 6641
        OrientationStrategy = 3246
        OrientationTable = 7801
        OutArcAngle = 3402
        OutArcRadius = 3400
        ''' <summary>
        ''' OutputHeader1 (5233) and OutputHeader2 (5234) are adjacent, after RetractLength 5231 and
        ''' FinalRetractLength 5232.
        ''' </summary>
        OutputHeader1 = 5233
        OutputHeader2 = 5234
        OutputLandAIC = 716
        OutputLandSFCC = 714
        OutputPrimaryAIC = 716
        OutputPrimaryAIC_717 = 717
        OutputPrimarySFCC = 714
        OutputPrimarySFCC_715 = 715
        OutputRoughPasses = 1396
        OutputScreenMessages = 5023
        OutputTaperCodes = 441
        OutputTaperedEntryLine = 148
        OutputTwistCodes = 437
        OutputZPlanes = 545
        OutputZValue = 1218
        OutRampAngle = 3398
        OutRampLength = 3396
        OutsideProfile = 3157
        OverallLength = 852
        Overhang = 1373
        OverhangDirection = 1749
        OverlapDistance = 3373
        OverlapDistancePercentageOfDiameter = 7826
        OverrideToolControlDiameter = 7797
        OverTravelDistance = 2220
        PalletChangeMode = 5049
        PalletNumber = 5047
        PalletSwivelSeconds = 5048
        ParametricAdjustment = 1360
        ParametricDirection = 6009
        ParametricDirection_6015 = 6015
        ParkAxisModeX = 6503
        ParkAxisModeY = 6504
        ParkAxisModeZ = 6505
        ParkPositionX = 425
        ParkPositionY = 426
        ParkPositionZ = 427
        ParkXReferencePositionID = 6506
        ParkYReferencePositionID = 6507
        ParkZReferencePositionID = 6508
        PartApproximation = 877
        PartChute = 499
        PartialContactFeedratePercent = 3684
        PartSurface = 396
        PartType = 3011
        PassAngle = 216
        PassesDistance = 6902
        PassesOnly = 532
        PassHeight = 6901
        PassMovement = 1361
        PassOrder = 1361
        PassPosition = 718
        PassPositionPercent = 3409
        PassPositionZ = 3325
        PathLength = 5175
        PeckClearance_3657 = 3657
        PeckDecrement = 3655
        ''' <summary>
        ''' PeckIncrement shares 180 with BackClearanceAngle.
        ''' </summary>
        PeckIncrement = 180
        PeckingDistance = 943
        PeckingMode = 3654
        PeckOrder = 1425
        Peeling = 7499
        PenetrationDistance = 3217
        PercentageOfElimination = 6693
        PercentageOfRadius = 1099
        PercentOfCalculatedFeed = 492
        ''' <summary>
        ''' PercentOfSecondRotation to PercentOfFourthRotation reuse SecondDepth to FourthDepth (359
        ''' to 361). PercentOfFirstRotation, however, is 444, shared with StepPercentOfDiameter,
        ''' StepPercentOfWidth and MaximumStepPercentOfDiameter, not FirstDepth's 358.
        ''' </summary>
        PercentOfFirstRotation = 444
        PercentOfFourthRotation = 361
        PercentOfMeltPoolDiameter = 331
        PercentOfSecondRotation = 359
        PercentOfThirdRotation = 360
        PercentOfToolOverhang = 1363
        PhysicalWireOffset = 6737
        PickupAxis = 7246
        PickUpCycle = 6740
        ''' <summary>
        ''' PickupMode equals CycleMode_5025, while CycleMode itself is 5301, shared with
        ''' ExitStrategy.
        ''' </summary>
        PickupMode = 5025
        PickupReferencePositionGlobalX = 7243
        PickupReferencePositionGlobalY = 7244
        PickupReferencePositionGlobalZ = 7245
        PickupReferencePositionX = 7234
        PickupReferencePositionY = 7235
        PickupReferencePositionZ = 7236
        PickupWorkpieceAdapterPositionX = 7237
        PickupWorkpieceAdapterPositionY = 7238
        PickupWorkpieceAdapterPositionZ = 7239
        PieceHeight = 176
        PieceLength = 220
        PieceWidth = 219
        PinchMilling = 3465
        PinchTurningMode = 2516
        Pitch = 1856
        Pitch_1269 = 1269
        ''' <summary>
        ''' PitchPercentAbovePart and Pitch_1269 are 1269, while Pitch itself is 1856.
        ''' </summary>
        PitchPercentAbovePart = 1269
        PitchPercentAbovePartSecondary = 1085
        PlaneName = 3233
        PlaneStartPointX = 3234
        PlaneStartPointY = 3235
        PlaneStartPointZ = 3236
        PLeftTaperRegister = 342
        PlungeAlongProfile = 6704
        PlungeFeedRatePercent = 3202
        PlungePattern = 1423
        PlungeStrategy = 1424
        PocketCutOutside = 1790
        PocketStrategy = 403
        PocketType = 760
        Point1 = 6004
        Point2 = 6006
        PointNumber = 5027
        PointNumber_593 = 593
        PointSelectionOnProfile = 3290
        PolarInterpolation = 672
        PositioningWithoutErosion = 455
        PositionOnBoundaryProfile = 3275
        PositionOnCheckSurface = 3272
        PositionOnModelLimit = 1022
        ''' <summary>
        ''' PositionX, Y and Z are 425 to 427, the same codes as ParkPositionX, Y and Z.
        ''' </summary>
        PositionX = 425
        PositionY = 426
        PositionZ = 427
        PowderFeed = 6939
        PowderFeed2 = 6942
        PowderSpeed = 6938
        PowderState = 6948
        Power = 281
        PowerDownDistance = 551
        PowerMaster = 295
        PowerOutputType = 939
        PowerUpDistance = 531
        ''' <summary>
        ''' PowerZ shares 395 with EndPointType. PowerZ_565 is separate.
        ''' </summary>
        PowerZ = 395
        PowerZ_565 = 565
        PredefinedPoints = 3351
        PredefinedPoints_3395 = 3395
        PreferredCutCondition = 7701
        PreferredCutCondition_7724 = 7724
        PreferredCutCondition_7789 = 7789
        PreFinish = 1394
        PreFinishCuttingDirection = 6896
        PreFinishMode = 6893
        PreFinishPassesNumber = 6894
        PreFinishSpiralMove = 6895
        PreserveRadialWall = 1739
        PreserveSharpEdges = 3342
        PreserveSharpEdges_7479 = 7479
        PreventBackwardRotation = 6524
        PreventPlungingControl = 6801
        PreventToolCenterCut = 3415
        PreviousOperations = 3153
        PreviousToolDiameter = 1282
        PRightTaperRegister = 341
        PrimaryAxisClamp = 3957
        PrimaryClearance = 6724
        PrimaryClearance_6723 = 6723
        PrimaryCompactDataString = 7019
        ''' <summary>
        ''' PrimaryCut shares 5052 with CutType.
        ''' </summary>
        PrimaryCut = 5052
        PrimaryCutEffectivePartHeight = 5068
        ''' <summary>
        ''' Primary-cut stage codes sit 55 above the land-cut ones, except Register and RegisterD,
        ''' which sit 12 above. For stage k (0 for startup or initial, 1 for Rough, 2 to 10 for
        ''' Skim1 to Skim9):
        ''' </summary>
        PrimaryCutInitialFeedratePM = 5136
        PrimaryCutInitialOffset = 5147
        PrimaryCutInitialPower = 5125
        PrimaryCutInlineG11 = 611
        ''' <summary>
        ''' Unlike the skim stages, the unsuffixed PrimaryCutRoughCWRadius (5159),
        ''' PrimaryCutRoughCCWRadius (5170) and PrimaryCutRoughRegister (5193) carry the primary-cut
        ''' codes. Their _5104, _5115 and _5181 forms carry the land-cut codes.
        ''' PrimaryCutRoughRegisterD and PrimaryCutRoughReverseRegister work the other way round:
        ''' the plain name is the land-cut code.
        ''' </summary>
        PrimaryCutRoughCCWRadius = 5170
        PrimaryCutRoughCCWRadius_5115 = 5115
        PrimaryCutRoughCWRadius = 5159
        PrimaryCutRoughCWRadius_5104 = 5104
        PrimaryCutRoughEpack = 5071
        PrimaryCutRoughEpack_5126 = 5126
        PrimaryCutRoughFeedratePM = 5082
        PrimaryCutRoughFeedratePM_5137 = 5137
        PrimaryCutRoughFlush = 5082
        PrimaryCutRoughFlush_5137 = 5137
        PrimaryCutRoughOffset = 5093
        PrimaryCutRoughOffset_5148 = 5148
        PrimaryCutRoughPower = 5071
        PrimaryCutRoughPower_5126 = 5126
        PrimaryCutRoughPowerE = 5071
        PrimaryCutRoughPowerE_5126 = 5126
        PrimaryCutRoughRegister = 5193
        PrimaryCutRoughRegister_5181 = 5181
        PrimaryCutRoughRegisterContent = 5093
        PrimaryCutRoughRegisterContent_5148 = 5148
        PrimaryCutRoughRegisterD = 5181
        PrimaryCutRoughRegisterD_5193 = 5193
        PrimaryCutRoughReverseRegister = 5104
        PrimaryCutRoughReverseRegister_5159 = 5159
        ''' <summary>
        ''' For Skim1 to Skim9, every unsuffixed PrimaryCutSkim name carries the same code as the
        ''' matching LandCutSkim name. PrimaryCutSkim1Power and LandCutSkim1Power, for example, both
        ''' write 5072. Only the _NNNN forms reach the primary-cut codes.
        ''' </summary>
        PrimaryCutSkim1CCWRadius = 5116
        PrimaryCutSkim1CCWRadius_5171 = 5171
        PrimaryCutSkim1CWRadius = 5105
        PrimaryCutSkim1CWRadius_5160 = 5160
        PrimaryCutSkim1Epack = 5072
        PrimaryCutSkim1Epack_5127 = 5127
        PrimaryCutSkim1FeedratePM = 5083
        PrimaryCutSkim1FeedratePM_5138 = 5138
        PrimaryCutSkim1Flush = 5083
        PrimaryCutSkim1Flush_5138 = 5138
        PrimaryCutSkim1Offset = 5094
        PrimaryCutSkim1Offset_5149 = 5149
        PrimaryCutSkim1Power = 5072
        PrimaryCutSkim1Power_5127 = 5127
        PrimaryCutSkim1PowerE = 5072
        PrimaryCutSkim1PowerE_5127 = 5127
        PrimaryCutSkim1Register = 5182
        PrimaryCutSkim1Register_5194 = 5194
        PrimaryCutSkim1RegisterContent = 5094
        PrimaryCutSkim1RegisterContent_5149 = 5149
        PrimaryCutSkim1RegisterD = 5182
        PrimaryCutSkim1RegisterD_5194 = 5194
        PrimaryCutSkim1ReverseRegister = 5105
        PrimaryCutSkim1ReverseRegister_5160 = 5160
        PrimaryCutSkim2CCWRadius = 5117
        PrimaryCutSkim2CCWRadius_5172 = 5172
        PrimaryCutSkim2CWRadius = 5106
        PrimaryCutSkim2CWRadius_5161 = 5161
        PrimaryCutSkim2Epack = 5073
        PrimaryCutSkim2Epack_5128 = 5128
        PrimaryCutSkim2FeedratePM = 5084
        PrimaryCutSkim2FeedratePM_5139 = 5139
        PrimaryCutSkim2Flush = 5084
        PrimaryCutSkim2Flush_5139 = 5139
        PrimaryCutSkim2Offset = 5095
        PrimaryCutSkim2Offset_5150 = 5150
        PrimaryCutSkim2Power = 5073
        PrimaryCutSkim2Power_5128 = 5128
        PrimaryCutSkim2PowerE = 5073
        PrimaryCutSkim2PowerE_5128 = 5128
        PrimaryCutSkim2Register = 5183
        PrimaryCutSkim2Register_5195 = 5195
        PrimaryCutSkim2RegisterContent = 5095
        PrimaryCutSkim2RegisterContent_5150 = 5150
        PrimaryCutSkim2RegisterD = 5183
        PrimaryCutSkim2RegisterD_5195 = 5195
        PrimaryCutSkim2ReverseRegister = 5106
        PrimaryCutSkim2ReverseRegister_5161 = 5161
        PrimaryCutSkim3CCWRadius = 5118
        PrimaryCutSkim3CCWRadius_5173 = 5173
        PrimaryCutSkim3CWRadius = 5107
        PrimaryCutSkim3CWRadius_5162 = 5162
        PrimaryCutSkim3Epack = 5074
        PrimaryCutSkim3Epack_5129 = 5129
        PrimaryCutSkim3FeedratePM = 5085
        PrimaryCutSkim3FeedratePM_5140 = 5140
        PrimaryCutSkim3Flush = 5085
        PrimaryCutSkim3Flush_5140 = 5140
        PrimaryCutSkim3Offset = 5096
        PrimaryCutSkim3Offset_5151 = 5151
        PrimaryCutSkim3Power = 5074
        PrimaryCutSkim3Power_5129 = 5129
        PrimaryCutSkim3PowerE = 5074
        PrimaryCutSkim3PowerE_5129 = 5129
        PrimaryCutSkim3Register = 5184
        PrimaryCutSkim3Register_5196 = 5196
        PrimaryCutSkim3RegisterContent = 5096
        PrimaryCutSkim3RegisterContent_5151 = 5151
        PrimaryCutSkim3RegisterD = 5184
        PrimaryCutSkim3RegisterD_5196 = 5196
        PrimaryCutSkim3ReverseRegister = 5107
        PrimaryCutSkim3ReverseRegister_5162 = 5162
        PrimaryCutSkim4CCWRadius = 5119
        PrimaryCutSkim4CCWRadius_5174 = 5174
        PrimaryCutSkim4CWRadius = 5108
        PrimaryCutSkim4CWRadius_5163 = 5163
        PrimaryCutSkim4Epack = 5075
        PrimaryCutSkim4Epack_5130 = 5130
        PrimaryCutSkim4FeedratePM = 5086
        PrimaryCutSkim4FeedratePM_5141 = 5141
        PrimaryCutSkim4Flush = 5086
        PrimaryCutSkim4Flush_5141 = 5141
        PrimaryCutSkim4Offset = 5097
        PrimaryCutSkim4Offset_5152 = 5152
        PrimaryCutSkim4Power = 5075
        PrimaryCutSkim4Power_5130 = 5130
        PrimaryCutSkim4PowerE = 5075
        PrimaryCutSkim4PowerE_5130 = 5130
        PrimaryCutSkim4Register = 5185
        PrimaryCutSkim4Register_5197 = 5197
        PrimaryCutSkim4RegisterContent = 5097
        PrimaryCutSkim4RegisterContent_5152 = 5152
        PrimaryCutSkim4RegisterD = 5185
        PrimaryCutSkim4RegisterD_5197 = 5197
        PrimaryCutSkim4ReverseRegister = 5108
        PrimaryCutSkim4ReverseRegister_5163 = 5163
        PrimaryCutSkim5CCWRadius = 5120
        PrimaryCutSkim5CCWRadius_5175 = 5175
        PrimaryCutSkim5CWRadius = 5109
        PrimaryCutSkim5CWRadius_5164 = 5164
        PrimaryCutSkim5Epack = 5076
        PrimaryCutSkim5Epack_5131 = 5131
        PrimaryCutSkim5FeedratePM = 5087
        PrimaryCutSkim5FeedratePM_5142 = 5142
        PrimaryCutSkim5Flush = 5087
        PrimaryCutSkim5Flush_5142 = 5142
        PrimaryCutSkim5Offset = 5098
        PrimaryCutSkim5Offset_5153 = 5153
        PrimaryCutSkim5Power = 5076
        PrimaryCutSkim5Power_5131 = 5131
        PrimaryCutSkim5PowerE = 5076
        PrimaryCutSkim5PowerE_5131 = 5131
        PrimaryCutSkim5Register = 5186
        PrimaryCutSkim5Register_5198 = 5198
        PrimaryCutSkim5RegisterContent = 5098
        PrimaryCutSkim5RegisterContent_5153 = 5153
        PrimaryCutSkim5RegisterD = 5186
        PrimaryCutSkim5RegisterD_5198 = 5198
        PrimaryCutSkim5ReverseRegister = 5109
        PrimaryCutSkim5ReverseRegister_5164 = 5164
        PrimaryCutSkim6CCWRadius = 5121
        PrimaryCutSkim6CCWRadius_5176 = 5176
        PrimaryCutSkim6CWRadius = 5110
        PrimaryCutSkim6CWRadius_5165 = 5165
        PrimaryCutSkim6Epack = 5077
        PrimaryCutSkim6Epack_5132 = 5132
        PrimaryCutSkim6FeedratePM = 5088
        PrimaryCutSkim6FeedratePM_5143 = 5143
        PrimaryCutSkim6Flush = 5088
        PrimaryCutSkim6Flush_5143 = 5143
        PrimaryCutSkim6Offset = 5099
        PrimaryCutSkim6Offset_5154 = 5154
        PrimaryCutSkim6Power = 5077
        PrimaryCutSkim6Power_5132 = 5132
        PrimaryCutSkim6PowerE = 5077
        PrimaryCutSkim6PowerE_5132 = 5132
        PrimaryCutSkim6Register = 5187
        PrimaryCutSkim6Register_5199 = 5199
        PrimaryCutSkim6RegisterContent = 5099
        PrimaryCutSkim6RegisterContent_5154 = 5154
        PrimaryCutSkim6RegisterD = 5187
        PrimaryCutSkim6RegisterD_5199 = 5199
        PrimaryCutSkim6ReverseRegister = 5110
        PrimaryCutSkim6ReverseRegister_5165 = 5165
        PrimaryCutSkim7CCWRadius = 5122
        PrimaryCutSkim7CCWRadius_5177 = 5177
        PrimaryCutSkim7CWRadius = 5111
        PrimaryCutSkim7CWRadius_5166 = 5166
        PrimaryCutSkim7Epack = 5078
        PrimaryCutSkim7Epack_5133 = 5133
        PrimaryCutSkim7FeedratePM = 5089
        PrimaryCutSkim7FeedratePM_5144 = 5144
        PrimaryCutSkim7Flush = 5089
        PrimaryCutSkim7Flush_5144 = 5144
        PrimaryCutSkim7Offset = 5100
        PrimaryCutSkim7Offset_5155 = 5155
        PrimaryCutSkim7Power = 5078
        PrimaryCutSkim7Power_5133 = 5133
        PrimaryCutSkim7PowerE = 5078
        PrimaryCutSkim7PowerE_5133 = 5133
        PrimaryCutSkim7Register = 5188
        PrimaryCutSkim7Register_5200 = 5200
        PrimaryCutSkim7RegisterContent = 5100
        PrimaryCutSkim7RegisterContent_5155 = 5155
        PrimaryCutSkim7RegisterD = 5188
        PrimaryCutSkim7RegisterD_5200 = 5200
        PrimaryCutSkim7ReverseRegister = 5111
        PrimaryCutSkim7ReverseRegister_5166 = 5166
        PrimaryCutSkim8CCWRadius = 5123
        PrimaryCutSkim8CCWRadius_5178 = 5178
        PrimaryCutSkim8CWRadius = 5112
        PrimaryCutSkim8CWRadius_5167 = 5167
        PrimaryCutSkim8Epack = 5079
        PrimaryCutSkim8Epack_5134 = 5134
        PrimaryCutSkim8FeedratePM = 5090
        PrimaryCutSkim8FeedratePM_5145 = 5145
        PrimaryCutSkim8Flush = 5090
        PrimaryCutSkim8Flush_5145 = 5145
        PrimaryCutSkim8Offset = 5101
        PrimaryCutSkim8Offset_5156 = 5156
        PrimaryCutSkim8Power = 5079
        PrimaryCutSkim8Power_5134 = 5134
        PrimaryCutSkim8PowerE = 5079
        PrimaryCutSkim8PowerE_5134 = 5134
        PrimaryCutSkim8Register = 5189
        PrimaryCutSkim8Register_5201 = 5201
        PrimaryCutSkim8RegisterContent = 5101
        PrimaryCutSkim8RegisterContent_5156 = 5156
        PrimaryCutSkim8RegisterD = 5189
        PrimaryCutSkim8RegisterD_5201 = 5201
        PrimaryCutSkim8ReverseRegister = 5112
        PrimaryCutSkim8ReverseRegister_5167 = 5167
        PrimaryCutSkim9CCWRadius = 5124
        PrimaryCutSkim9CCWRadius_5179 = 5179
        PrimaryCutSkim9CWRadius = 5113
        PrimaryCutSkim9CWRadius_5168 = 5168
        PrimaryCutSkim9Epack = 5080
        PrimaryCutSkim9Epack_5135 = 5135
        PrimaryCutSkim9FeedratePM = 5091
        PrimaryCutSkim9FeedratePM_5146 = 5146
        PrimaryCutSkim9Flush = 5091
        PrimaryCutSkim9Flush_5146 = 5146
        PrimaryCutSkim9Offset = 5102
        PrimaryCutSkim9Offset_5157 = 5157
        PrimaryCutSkim9Power = 5080
        PrimaryCutSkim9Power_5135 = 5135
        PrimaryCutSkim9PowerE = 5080
        PrimaryCutSkim9PowerE_5135 = 5135
        PrimaryCutSkim9Register = 5190
        PrimaryCutSkim9Register_5202 = 5202
        PrimaryCutSkim9RegisterContent = 5102
        PrimaryCutSkim9RegisterContent_5157 = 5157
        PrimaryCutSkim9RegisterD = 5190
        PrimaryCutSkim9RegisterD_5202 = 5202
        PrimaryCutSkim9ReverseRegister = 5113
        PrimaryCutSkim9ReverseRegister_5168 = 5168
        ''' <summary>
        ''' PrimaryCutStartupDistance shares 531 with StartupDistance, PowerUpDistance, Distance_531
        ''' and M71ApproachDistance.
        ''' </summary>
        PrimaryCutStartupDistance = 531
        PrimaryCutStartupEpack = 5070
        PrimaryCutStartupEpack_5125 = 5125
        PrimaryCutStartupFeedrate = 5081
        PrimaryCutStartupFeedrate_5136 = 5136
        PrimaryCutStrategy = 5011
        PrimaryCutStrategy_5001 = 5001
        PrimaryCutTechnologyFile = 602
        PrimaryDistance = 90
        PrimarySequenceName = 751
        PrimaryStop = 5226
        PrimaryTechnology = 602
        PrimaryTechnologyFile = 602
        PrintOutput = 2225
        Priority = 3005
        PriorityCode = 596
        PriorityStrategy = 7472
        ProbeCycleType = 2200
        ProbeFaceAngle = 2244
        ProbeFaces = 2201
        ProbePoints = 2226
        ProbeReference = 2228
        ProbeToolManufacturer = 7255
        ProbeX = 2202
        ProbeY = 2203
        ProbeZ = 2204
        ProcessAsCommand = 700
        ProcessMainAndSubFiles = 700
        ProcessOrder = 1398
        Profile = 3154
        ProfileLocation = 5407
        ProfileOffsetPercent = 1276
        ProfilesSynchronization = 3418
        ProfilesSynchronization_6810 = 6810
        ProfitMillingIncrementalDepth = 6722
        ''' <summary>
        ''' ProfitMillingSpindleSpeedRPM and SPM share 6720 and 6721 with ApproachSpindleSpeedRPM
        ''' and SPM.
        ''' </summary>
        ProfitMillingSpindleSpeedRPM = 6720
        ProfitMillingSpindleSpeedSPM = 6721
        ProfitMillingXYFeedratePM = 6718
        ProfitMillingXYFeedratePT = 6719
        ProgramName = 620
        ProgramName_605 = 605
        ProgramNumber = 155
        ''' <summary>
        ''' ProgramPlaneI and ProgramPlaneUV_179 are 179, also WorkpieceTop, WorkpieceThickness,
        ''' SubPlaneQ and UpperContourUV. ProgramPlaneUV itself is 473.
        ''' </summary>
        ProgramPlane = 297
        ProgramPlaneI = 179
        ProgramPlaneJ = 297
        ProgramPlaneP = 297
        ''' <summary>
        ''' ProgramPlaneUV and TableToNext are 473. That is also what CL.Step Or CL.Angle gives (281
        ''' Or 216). The enum has no Flags attribute, and its values are separate codes, so
        ''' combining them with Or yields an unrelated code rather than a set.
        ''' </summary>
        ProgramPlaneUV = 473
        ProgramPlaneUV_179 = 179
        ProgramPlaneXY = 297
        ProgressiveScalingFactor = 7751
        ProjectElement = 3159
        ProjectionDistance = 3232
        ProjectToolPathDown = 6501
        ProtectionMode = 1235
        ProtectionStrategy = 296
        PullOutAngle = 430
        PullOutMode = 783
        PunchAndDieClearance = 592
        QAngle = 3433
        QualityTarget = 618
        RadialAroundAxisType = 7765
        RadialOffsetFactor = 3448
        RadialPointX = 7762
        RadialPointY = 7763
        RadialPointZ = 7764
        Radius = 6245
        RadiusEntryMode = 249
        ''' <summary>
        ''' RaiseHeight, LevelHeight, ReducedP, IncreasedTd, IncreasedISH, PathLength, Distance_5176
        ''' and MaximumDistance_5177 (5170 to 5177) are the same codes as the primary-cut CCW radius
        ''' members, from PrimaryCutRoughCCWRadius through PrimaryCutSkim7CCWRadius_5177.
        ''' </summary>
        RaiseHeight = 5170
        ''' <summary>
        ''' RampAngle shares 1013 with HelicalEntryAngle and LateralDistance_1013.
        ''' RampAngleSecondary shares 1084 with HelicalEntryAngle2.
        ''' </summary>
        RampAngle = 1013
        RampAngle_3381 = 3381
        RampAngleSecondary = 1084
        RampHeight = 3382
        RampLength = 7435
        RampLinkMaxDistance = 6618
        RAngle = 3420
        RapidConcaveAreas = 1364
        RapidLinksStrategies = 3211
        RapidLinkType = 3305
        RapidOver = 1364
        RapidPartialDepth = 1389
        RCorner = 3434
        ReadTaperFromFeature = 2548
        ReconnectionDistance = 3341
        RectangleHeight = 2232
        RectangleWidth = 2231
        ReducedP = 5172
        ReferenceAxis = 3255
        ReferenceAxis_3431 = 3431
        ReferenceAxis_7469 = 7469
        ReferenceAxisSync = 3472
        ReferenceDepthOfCut = 1768
        ReferenceDiameter = 103
        ReferenceDirection = 6892
        ''' <summary>
        ''' ReferencePlane shares 297 with ReferencePlaneXYZ1, ReferencePlaneZ1, ProgramPlane,
        ''' ProgramPlaneJ, ProgramPlaneP, ProgramPlaneXY, ContourHeight and LowerContourXY.
        ''' ReferencePlaneUVZ5 is 179. ReferencePlaneZ2 is 178, shared with WorkpieceBottom.
        ''' </summary>
        ReferencePlane = 297
        ReferencePlaneUVZ5 = 179
        ReferencePlaneXYZ1 = 297
        ReferencePlaneZ1 = 297
        ReferencePlaneZ2 = 178
        ReferenceRadius = 7833
        ReferenceTool = 3354
        ReferenceToolRadius = 3461
        ''' <summary>
        ''' Register and RegisterNumber share 122 with OffsetRegisterNC, FinishOffsetRegisterNC and
        ''' the three Sodick register names.
        ''' </summary>
        Register = 122
        RegisterNumber = 122
        RelativeX = 2234
        RelativeXPercent = 2235
        RelativeY = 2237
        RelativeYPercent = 2238
        ReliefAngle = 115
        ''' <summary>
        ''' ReliefClearance shares 6740 with PickUpCycle.
        ''' </summary>
        ReliefClearance = 6740
        RemachiningEndOffset = 6654
        RemachiningEndPercentage = 6656
        RemachiningLimitOptions = 6652
        RemachiningStartOffset = 6653
        RemachiningStartPercentage = 6655
        RemoveBackwardRotation = 6700
        RemoveFinalIncompletePasses = 3414
        RepositionDistance = 790
        ResetBitFromChannelID = 5105
        ResetBitToChannelID = 5106
        RetraceLateralClearance = 1456
        RetractBetweenCuts = 1397
        RetractChamferAngle = 352
        RetractChamferDist = 353
        RetractCoolant = 3676
        RetractCoolantPressure = 3677
        RetractCoolantPressureValue = 3689
        RetractDistance = 411
        RetractFeed = 6714
        RetractFeedMove = 698
        RetractFeedratePercent = 3659
        RetractForBridge = 1018
        RetractForCheckSurface = 1021
        RetractForIdepth = 433
        RetractForIdepth_1018 = 1018
        ''' <summary>
        ''' RetractHeight shares 443 with FullClearance and GuideDetectionPlate.
        ''' </summary>
        RetractHeight = 443
        Retraction = 6677
        RetractLength = 5231
        RetractMode = 730
        RetractMoveBetweenCuts = 5235
        RetractMoveType = 5235
        RetractOffSurface = 5019
        RetractOptimization = 3203
        RetractPercentOfDepth = 736
        RetractPlane = 935
        RetractPlane_1024 = 1024
        RetractSpindleDirection = 3675
        RetractSpindleSpeedRPM = 1709
        RetractSpindleSpeedSPM = 1713
        ReturnLevel = 5315
        ReturnMode = 428
        ReturnPlane = 177
        ReverseCut = 229
        ReverseCutStrategy = 5036
        ReverseCuttingDirection = 3229
        ReverseCuttingStrategy = 7475
        ReverseDepostion = 7437
        ReverseDirection = 6645
        ''' <summary>
        ''' ReverseHoleOrder shares 229 with ReverseCut and ConditionSwitch.
        ''' </summary>
        ReverseHoleOrder = 229
        ReverseOffsetDirection = 6020
        ReverseProjectionSide = 3231
        ''' <summary>
        ''' ReverseRegister (457) is separate from the per-stage ReverseRegister members at 5104 to
        ''' 5113 and 5159 to 5168.
        ''' </summary>
        ReverseRegister = 457
        ReverseStepOverDirection = 3230
        ReverseToolDirection = 1775
        RigidTapping = 3658
        RollAroundEdges = 3458
        RollIn = 1788
        RollInOutFeedratePercent = 6840
        RollInOutRadiusAbsolute = 6838
        RollInOutRadiusPercent = 6839
        RollInRadius = 1789
        RotaryMachining = 3664
        RotateEntryPoint = 5274
        Rotation = 5306
        RotationCenterX = 3344
        RotationCenterY = 3345
        Rough5AxisEndPointX = 6661
        Rough5AxisEndPointY = 6662
        Rough5AxisEndPointZ = 6663
        Rough5AxisStartPointX = 6658
        Rough5AxisStartPointY = 6659
        Rough5AxisStartPointZ = 6660
        Rough5DriveEntityType = 6680
        Rough5InvertNormal = 6679
        Rough5RevolutionCurve = 6678
        Rough5SeamPointX = 6664
        Rough5SeamPointY = 6665
        Rough5SeamPointZ = 6666
        RoughClearanceGroove = 6702
        RoughEPack = 281
        RoughFeedrate = 191
        RoughingDirection = 3287
        RoughnessUnit = 5043
        RoughOffsetValue = 233
        RoughOffsetValue_5093 = 5093
        RoughOffsetValue2 = 233
        RoughPass = 238
        RoughPasses = 238
        RoughPattern = 270
        RoughReverseSurfaceNormal = 6686
        RoughStock = 272
        ''' <summary>
        ''' Code 233 has eight names: Offset_233, OffsetForRough, RoughOffsetValue,
        ''' RoughOffsetValue2, RoughStockAllowance, ShiftDistance_233, StockAllowance_233 and
        ''' StockAllowanceWalls. RoughOffsetValue_5093 is the land-cut rough offset code instead.
        ''' </summary>
        RoughStockAllowance = 233
        RoughToDiameter = 307
        RoundAllCorners = 3329
        RoundContactCorners = 3327
        Rounding = 6886
        RuledFeature = 3204
        RuledFeatureLeftMain = 3280
        RuledFeatureLeftSplitter = 3283
        RuledFeatureRightMain = 3281
        RuledFeatureRightSplitter = 3284
        RuledThresholdTolerance = 3459
        ''' <summary>
        ''' RunTimeFinishQualityTarget and RunTimeLowerQualityName share 7253.
        ''' RunTimeLandQualityName and RunTimeQualityName share 7252. RunTimeUpperQualityName is
        ''' 7251.
        ''' </summary>
        RunTimeFinishQualityTarget = 7253
        RunTimeLandQualityName = 7252
        RunTimeLowerQualityName = 7253
        RunTimeQualityName = 7252
        RunTimeUpperQualityName = 7251
        SaveAreaContour = 1229
        SaveCover = 2000
        SaveFeatureCircle = 2006
        SaveFeatureContour = 2001
        SaveProfile = 1277
        SaveTopFeatureContour = 1229
        ScaleFactor = 537
        ''' <summary>
        ''' ScallopHeight and ScallopHeightForHorizontalAreas share 392, and the two
        ''' VaryStepByScallop names share 371. The ZMachining forms are separate, at 2702 and 2701.
        ''' </summary>
        ScallopHeight = 392
        ScallopHeightForHorizontalAreas = 392
        ScallopHeightForZMachining = 2702
        SearchAngle = 3026
        SearchFactor = 1232
        SearchFactorFeature = 2026
        SecondAngle = 2208
        SecondAngleLimitation = 6975
        SecondaryAxisClamp = 3958
        SecondaryDistance = 5223
        SecondaryStop = 5227
        SecondDepth = 359
        SecondFixedAngle = 6974
        SecondMaximumAngle = 6973
        SecondMinimumAngle = 6972
        SecondNumberOfPasses = 364
        SecondProfile = 6013
        SecondReferenceAxis = 6971
        ''' <summary>
        ''' SecondWireType shares 619 with IsoFileName_619, TraversePointTable and String619.
        ''' </summary>
        SecondWireType = 619
        SectionsType = 1362
        SecurityLevel = 5314
        SelectApproachPoint = 794
        SelectRetractPoint = 795
        SelectTool = 6502
        SemiFinishingAllowance = 2517
        SemiFinishingTool = 711
        SemiFinishStock = 232
        SeparationCutClearance = 5323
        SeparationCutDistance = 90
        SequenceName = 950
        SetBitFromChannelID = 5108
        SetBitStateEnabled = 5109
        SetLimits = 3391
        SetPulseChannelID = 5124
        SetPulseImpulseLength = 5114
        SetPulseStateEnabled = 5125
        SetUpWorkCoordinate = 6739
        ShallowMachiningPattern = 7484
        ShankAllowance = 2525
        ShankAngle = 2524
        ShankAxB = 6709
        ShankBottomLength = 2522
        ShankClearance = 3225
        ShankCollisionClearance = 7802
        ShankDiameter = 851
        ShankExtension = 2533
        ShankGeometry = 2546
        ''' <summary>The custom shank's profile is its geometry, code 2546.</summary>
        ShankProfile = 2546
        ShankTopDiameter = 2521
        ShankType = 2520
        SharpCorner = 7770
        SharpCornerMode = 293
        SharpCornerPockets = 2028
        SharpEdgeClearance = 3343
        ShellTolerance = 5461
        ShiftDistance = 1740
        ShiftDistance_233 = 233
        ShowUncutAreas = 1211
        ShroudProfile = 3377
        SideClearance = 3320
        SideReliefAngle = 816
        SignedCompensationCode = 243
        SimulateThreadHole = 5320
        SimulationColor = 1356
        SingleCut = 3207
        SingleFinalPass = 6694
        SinglePass = 6699
        SinglePassPositionValueX = 6803
        SinglePassPositionValueY = 6806
        SinglePassPositionValueZ = 6690
        SingleStrokeFontName = 6234
        SkimCutOff = 5222
        SkimReentryIncrement = 5275
        SliceHeight = 7821
        SliceShift = 6970
        SliceThickness = 6904
        SlopeAngleThreshold = 7756
        SlopeLimitOffset = 3338
        SlopeMachining = 1288
        SlopeThresholdTolerance = 3353
        SlotMillType = 2532
        SlotWidth = 6763
        SlugEvacuation = 409
        SlugRemoved = 514
        SlugStop = 5228
        SlugStop_223 = 223
        SlugStrategy = 5338
        ''' <summary>
        ''' These are the same four codes as the Fanuc stitch members: CoreStitchControl 6950,
        ''' StitchSpacingDistance 6951, StitchNumber 6952 and StitchGap 6953.
        ''' </summary>
        SlugWeldingCoreStitchControl = 6950
        SlugWeldingStitchGap = 6953
        SlugWeldingStitchNumber = 6952
        SlugWeldingStitchSpacingDistance = 6951
        SmoothBridge = 722
        SmoothBridge_1401 = 1401
        SmoothingDistance = 3405
        SmoothSharpCorner = 722
        SmoothTransitions = 6841
        SodickCutoffFeedrate = 191
        SodickCutOffPower = 281
        SodickCutOffRegister = 122
        SODICKLandDielectric = 708
        SODICKPrimaryDielectric = 709
        SodickRegister = 122
        SodickRoughFeedrate = 191
        SodickRoughPower = 281
        SodickSkimFeedrate = 191
        SodickSkimPower = 281
        SodickSkimRegister = 122
        SparkGap = 5304
        SpecifyDoubleTouchDistance = 2239
        SpecifyLateralDistances = 2246
        SpecifyRelativeXTouch = 2233
        SpecifyRelativeYTouch = 2236
        SpeedOfPositioning = 191
        SpeedRPM = 5406
        SpeedUnit = 196
        SpikeLengthTolerance = 5464
        SpindleDirection = 195
        SpindleOrientationAngle = 3668
        SpindlePriority = 118
        SpindleRange = 197
        SpindleRPM = 3663
        ''' <summary>
        ''' SpindleSpeedRPM shares 194 with Condition1.
        ''' </summary>
        SpindleSpeedRPM = 194
        SpindleSpeedSPM = 418
        SpindleSynchronization = 733
        SpineCurve = 6638
        SpineEndPointX = 3243
        SpineEndPointY = 3244
        SpineEndPointZ = 3245
        SpineProfile = 3238
        SpineStartPointX = 3240
        SpineStartPointY = 3241
        SpineStartPointZ = 3242
        SpiralCenterX = 3349
        SpiralCenterY = 3350
        SpiralCenterZ = 7427
        SpiralEndRadius = 3347
        SpiralExpand = 1392
        Spiraling = 6880
        SpiralMove = 1399
        SpiralMoveDepth = 6929
        SpiralMoveLateral = 6930
        SpiralRampAngle = 6926
        SpiralRampHeight = 6927
        SpiralRampStart = 6925
        SpiralStartRadius = 3346
        SpiralTolerance = 1046
        SplitFace = 6010
        SplitterBlade = 3282
        SplitType = 6001
        SpringPasses = 1371
        StartAngle = 6246
        StartAngle_216 = 216
        StartAngle_895 = 895
        StartArcAngle = 3315
        StartArcRadius = 3313
        StartArcRadiusToolDiameterPercentage = 7745
        StartCenterHole = 2549
        StartCondition = 241
        StartCondition_674 = 674
        StartDeltaZ = 3369
        StartDepth = 174
        StartElement = 3181
        StartEndCenterHole = 2547
        StartEndPass = 7827
        StartEndSurfaces = 3447
        StartExtension = 5342
        StartExtension_2927 = 2927
        StartExtensionIn = 2927
        StartExtensionLeads = 896
        StartFromOutside = 6500
        StartingDepth = 174
        StartingDepth_3369 = 3369
        StartLowerPointX = 6984
        StartLowerPointY = 6985
        StartLowerZ = 6986
        StartNewLayerFromPreviousEnd = 7436
        StartOffsetPositioningType = 7231
        StartOrientation = 2995
        StartOrientationPositionX = 2996
        StartOrientationPositionY = 2997
        StartOvercut = 6758
        StartOvercutPercentage = 678
        StartPassPositionValueX = 6804
        StartPassPositionValueY = 6807
        StartPassPositionValueZ = 6691
        StartPoint = 10
        StartPointDefined = 1297
        StartPointType = 394
        ''' <summary>
        ''' StartPoint (10) is separate from the StartPointX and StartPointY codes. StartPointX_3393
        ''' and StartPointY_3394 are the same codes as EndPointX_3393 and EndPointY_3394.
        ''' </summary>
        StartPointX = 3332
        StartPointX_3167 = 3167
        StartPointX_3261 = 3261
        StartPointX_3393 = 3393
        StartPointX_6239 = 6239
        StartPointX_7728 = 7728
        StartPointY = 3333
        StartPointY_3168 = 3168
        StartPointY_3262 = 3262
        StartPointY_3394 = 3394
        StartPointY_6240 = 6240
        StartPointY_7729 = 7729
        StartPointZ = 6241
        StartPointZ_3263 = 3263
        StartPointZ_7730 = 7730
        ''' <summary>
        ''' StartPositionX, Y and Z are 152 to 154, the same codes as DistanceMPtoPRX, Y and Z.
        ''' </summary>
        StartPositionX = 152
        StartPositionY = 153
        StartPositionZ = 154
        StartProfile = 3376
        StartProfileOffset = 3216
        StartRadius = 3346
        StartupDistance = 531
        StartupEPack = 280
        StartupFeedrate = 533
        StartUpperPointX = 6978
        StartUpperPointY = 6979
        StartUpperPointZ = 6980
        ''' <summary>
        ''' StartWorkCoordinate shares 6738 with DieCornerReliefEnable, and SetUpWorkCoordinate
        ''' shares 6739 with InternalCornerStyle.
        ''' </summary>
        StartWorkCoordinate = 6738
        StationID = 6760
        StayInsideFeature = 6262
        SteadyRestFollowWorkpiece = 6772
        SteadyRestID = 799
        SteadyRestPositioningType = 6771
        SteadyRestPositionX = 7752
        SteadyRestPositionY = 7753
        SteadyRestPositionZ = 7754
        SteepShallowOverlap = 7473
        StepChangeInRPM = 1220
        StepEndingAngle = 1209
        StepIncrement = 217
        StepIncrementBoundary = 7721
        StepOver = 217
        StepOver_7305 = 7305
        StepOverControl = 1750
        StepOverMode = 1422
        StepOverMode_1791 = 1791
        StepOverType = 7807
        StepPercentOfDiameter = 444
        StepPercentOfWidth = 444
        StepStartSurfaceRatio = 1234
        StepTolerance = 182
        ''' <summary>
        ''' StockAllowance is 272, shared with RoughStock and StockAllowanceFloors.
        ''' StockAllowance_5400, _6754 and _6907 are separate codes.
        ''' </summary>
        StockAllowance = 272
        StockAllowance_233 = 233
        StockAllowance_5400 = 5400
        StockAllowance_6907 = 6907
        StockAllowance_6754 = 6754
        StockAllowanceFloors = 272
        StockAllowanceFloors_3218 = 3218
        StockAllowanceWalls = 233
        StockAllPreviousOperations = 1854
        StockAutomation = 1851
        StockCavityDetection = 7818
        StockClearance = 500
        StockDiameter = 434
        StockForFinish = 351
        StockGridValue = 1852
        StockLength = 2901
        StockMinimumArea = 1853
        StockOffset = 3369
        StockOffsetX = 504
        StockOffsetZ = 503
        StockType = 2931
        StopAfterCycle = 555
        StopAtFloor = 3205
        StopBeforeCycle = 554
        ''' <summary>
        ''' StopCode shares 213 with StopCodeStrategy, ContourStrategy, CutOffSequence and
        ''' FirstRoughCutOn. StopCode_5226 equals PrimaryStop.
        ''' </summary>
        StopCode = 213
        StopCode_5226 = 5226
        StopCodeStrategy = 213
        StopLaser = 7432
        StopLaserMinimalDistance = 7424
        StopLaserUseMinimalDistance = 7441
        StopperReposition = 6762
        Strategy = 1374
        Strategy_304 = 304
        Strategy_1361 = 1361
        Strategy_6824 = 6824
        ''' <summary>
        ''' Each StringNNN member carries its code in its name and shares it with readable names;
        ''' String604, for example, shares with CmdFileName, CompensationTable, MainProgramNumber
        ''' and ObjectFilename. Codes 610, 613 and 618 have no StringNNN name and are reached as
        ''' InlineG11, OperationName and QualityTarget.
        ''' </summary>
        String604 = 604
        String605 = 605
        String606 = 606
        String607 = 607
        String608 = 608
        String609 = 609
        String611 = 611
        String612 = 612
        String614 = 614
        String615 = 615
        String616 = 616
        String617 = 617
        String619 = 619
        String620 = 620
        SubFeatureFaces = 7429
        SubFeatureName = 7402
        SubFeatureParameter = 7401
        SubFeatureSolids = 7404
        SubFeatureSurfaces = 7430
        SubGrooveOrder = 1426
        SubGroupFinishStrategy = 7260
        SubmergedTank = 511
        SubPlaneQ = 179
        SubPocketsOrder = 244
        SubRegionLink = 1385
        SubTechno = 6913
        SupportRequired = 7302
        SuppressLandCutRough = 5242
        SuppressPrimaryCutRough = 5243
        SurfaceAccuracy = 3474
        SurfaceSideDefined = 1231
        SwarfBestFit = 6811
        SwarfIncrementStrategy = 6857
        SwarfInput = 6813
        SwarfStartFromOffsetConstantHeight = 6858
        SwarfStartFromOffsetMorph = 6846
        SwitchingMachiningOn = 5054
        SwitchingMachiningOn_300 = 300
        SynchronizationReferenceAxis = 3419
        TableToNext = 473
        TailStock = 278
        ''' <summary>
        ''' TailstockDisengagement shares 3960 with BaseCurveStartExtension.
        ''' </summary>
        TailstockDisengagement = 3960
        TailstockName = 6765
        TailstockSelectableType = 7767
        TangentArcOutput = 5272
        TangentDistance = 3446
        TangentDistanceToolDiameterPercentage = 7742
        TangentEntryDistance = 227
        TangentExtension = 6891
        TangentFeature = 2025
        TangentPassExtension = 3324
        TangentPassExtensionIn = 3324
        TangentPassExtensionOut = 3450
        TangentRampAngle = 6835
        TankControl = 534
        ''' <summary>
        ''' Taper shares 341 with PRightTaperRegister and TaperRegister.
        ''' </summary>
        Taper = 341
        ''' <summary>
        ''' TaperAngle shares 284 with TaperValue, and TaperAngle_1375 equals TaperedWallAngle.
        ''' </summary>
        TaperAngle = 284
        TaperAngle_108 = 108
        TaperAngle_1375 = 1375
        TaperAngleClearance = 6976
        TaperAngleClearance_7702 = 7702
        TaperedIslandAngle = 1384
        TaperedWallAngle = 1375
        TaperMode = 282
        TaperRegister = 341
        TaperValue = 284
        TargetSurfacesSmoothingFactor = 6527
        TCRBottomLeftVertexX = 6669
        TCRBottomLeftVertexY = 6670
        TCRBottomLeftVertexZ = 6671
        TCRBottomRightVertexX = 6673
        TCRBottomRightVertexY = 6674
        TCRBottomRightVertexZ = 6675
        TCRCuttingPasses = 6682
        TCRLeftRightAutoSync = 6667
        TCRSideSurfLeft = 6668
        TCRSideSurfRight = 6672
        Technology = 602
        Technology_601 = 601
        TechnologyCode = 583
        TechnologyFile = 601
        TechnologyHeight = 176
        TerminalType = 1022
        TerminalZLevel = 1223
        TertiaryAxisClamp = 3959
        Text = 513
        Text_6231 = 6231
        TextDirection = 3691
        TextPattern = 6251
        ThermalOptimization = 7310
        THHolderClearance = 7716
        ThirdAngle = 2209
        ThirdDepth = 360
        ThirdNumberOfPasses = 365
        THJumpOverCollisions = 7717
        THOperationType = 7718
        THOverlap = 7714
        ThreadAngle = 552
        ThreadAngle_6884 = 6884
        ThreadAngle_2531 = 2531
        ThreadCuttingAngle = 216
        ThreadCuttingMode = 354
        ThreadDefinition = 891
        ThreadDepth = 892
        ''' <summary>
        ''' ThreadDepth n is 2973+n for n from 2 to 20, so ThreadDepth10 is 2983. ThreadDepth itself
        ''' is 892, outside this run.
        ''' </summary>
        ThreadDepth10 = 2983
        ThreadDepth11 = 2984
        ThreadDepth12 = 2985
        ThreadDepth13 = 2986
        ThreadDepth14 = 2987
        ThreadDepth15 = 2988
        ThreadDepth16 = 2989
        ThreadDepth17 = 2990
        ThreadDepth18 = 2991
        ThreadDepth19 = 2992
        ThreadDepth2 = 2975
        ThreadDepth20 = 2993
        ThreadDepth3 = 2976
        ThreadDepth4 = 2977
        ThreadDepth5 = 2978
        ThreadDepth6 = 2979
        ThreadDepth7 = 2980
        ThreadDepth8 = 2981
        ThreadDepth9 = 2982
        ThreadDepthCalculation = 762
        ThreadHoleDiameter = 5321
        ThreadHoleDiameter_404 = 404
        ThreadPerUnit = 491
        ThreadsPerLead = 735
        ThreadType = 2530
        ThreadWithBathZ = 5319
        ThroughDepth = 1395
        ThroughPointX = 3247
        ThroughPointY = 3248
        ThroughPointZ = 3249
        Thrust = 7201
        THShankClearance = 7715
        THSuppressOriginalOperation = 7713
        THTrimHolderCollision = 7719
        TiltedHoles = 2022
        TiltedSurface = 1212
        TiltingAngle = 6600
        TiltReferenceAxis = 3413
        TimeOut = 5121
        TimeOutValue = 5122
        TipAlreadyIncluded = 461
        ''' <summary>
        ''' TipAngle shares 108 with TaperAngle_108 and ToolAngle_108.
        ''' </summary>
        TipAngle = 108
        ''' <summary>
        ''' TipDepth shares 399 with ToolThickness.
        ''' </summary>
        TipDepth = 399
        TipDiameter = 858
        TipLength = 113
        TipRadius = 7477
        Tolerance = 1046
        Tolerance_6017 = 6017
        Tolerance_7300 = 7300
        Tool1ID = 498
        Tool1XStockForFinish = 422
        Tool1ZStockForFinish = 421
        Tool2ID = 711
        Tool2XStockForFinish = 2518
        Tool2ZStockForFinish = 2517
        Tool3ID = 1707
        ToolAngle = 414
        ToolAngle_108 = 108
        ToolAngle0 = 869
        ToolAngle1 = 862
        ToolAxisControl = 7800
        ToolAxisPositioning = 7700
        ToolAxisSmoothing = 6859
        ToolAxisVariation = 7808
        ToolBlend = 236
        ToolCenterPercent = 3445
        ''' <summary>
        ''' ToolChange and SelectTool share 6502.
        ''' </summary>
        ToolChange = 6502
        ToolCompensation = 1284
        ToolCrossAngle = 6909
        ToolCrossMax = 7309
        ToolCrossMin = 7308
        ToolDepth = 1274
        ToolDiameter = 103
        ToolDiameter_413 = 413
        ToolDirection = 1774
        ToolDirectionTowardThroughPoint = 3250
        ToolFilletRadius = 863
        ToolGeometry = 440
        ToolID = 498
        ToolInline = 7307
        ToolInlineAngle = 6908
        ''' <summary>
        ''' ToolLength shares 105 with Length and InsertLength.
        ''' </summary>
        ToolLength = 105
        ToolMaterial = 420
        ToolMotionPattern = 760
        ToolMotionPattern_1243 = 1243
        ToolMotionPattern_1206 = 1206
        ToolMotionPattern_1278 = 1278
        ToolMovementType = 1272
        ToolNoseCompensation = 412
        ''' <summary>
        ''' ToolNoseRadius shares 437 with OutputTwistCodes.
        ''' </summary>
        ToolNoseRadius = 437
        ToolNoseWidth = 861
        ToolNumber = 101
        ToolOffsetNumber = 2222
        ToolPositionAngle = 3665
        ToolPositionOnCurve = 3223
        ToolPositionOnCurve_1273 = 1273
        ''' <summary>
        ''' ToolRadius shares 370 with BottomRadius and ChamferAngle_370.
        ''' </summary>
        ToolRadius = 370
        ToolReference = 6873
        ToolRotationX = 6783
        ToolRotationY = 6784
        ToolRotationZ = 6785
        ToolRPM = 3662
        ToolShiftX = 526
        ToolShiftY = 860
        ToolShiftZ = 127
        ToolStyle = 110
        ToolThickness = 399
        ToolTip = 113
        ToolTrajectory = 1230
        ToolUnit = 813
        ToolUpperDiameter = 2528
        ToolVectorX = 1089
        ToolVectorY = 1090
        ToolVectorZ = 1091
        TopLimitRemapped = 7418
        TopRadius = 2534
        TopZLimit = 1293
        TopZLimitFeature = 2002
        TopZLimitRemapped = 6875
        TotalBarLength = 726
        TotalDepth = 176
        TotalXStock = 504
        TotalZStock = 503
        TouchOffAngle = 2504
        TowardProfile = 3449
        TrackThickness = 6903
        TrailingDistance = 713
        TrailingHeadID = 841
        TrailingToolDefinition = 7257
        TrailingToolID = 711
        TrailingTurretID = 779
        TransitionAngle = 885
        TransitionClearance = 7230
        TransitionMoveFeedratePM = 542
        TransitionMoveFeedratePT = 543
        TransitionMoveType = 954
        TransitionStrategy = 5253
        TransverseFeedratePercent = 2930
        TravelMode = 5029
        TraversePointTable = 619
        TrimCollisionEnableJump = 6631
        TrimCollisionReorganize = 6632
        TrimFeature = 3169
        TrimHolder = 6915
        Trimming = 1026
        TrimmingChain = 6851
        TrimView = 6852
        TrimViewKeepInside = 6849
        TrimViewReorganize = 6856
        TrochoidalMove = 1429
        TrochoidalStrategy = 3326
        ''' <summary>
        ''' The unsuffixed trochoid feed and radius names reuse the floor-finish codes 1708, 1712,
        ''' 1725 and 1726. The _6605 to _6608 forms are separate codes.
        ''' </summary>
        TrochoidFeedratePM = 1708
        TrochoidFeedratePM_6607 = 6607
        TrochoidFeedratePT = 1712
        TrochoidFeedratePT_6608 = 6608
        TrochoidMaxRadiusPercentOfDiameter = 1726
        TrochoidMaxRadiusPercentOfDiameter_6606 = 6606
        TrochoidMinRadiusPercentOfDiameter = 1725
        TrochoidMinRadiusPercentOfDiameter_6605 = 6605
        TrochoidStepOver = 1743
        TrochoidStepPercentOfDiameter = 1744
        TrochoidTransitionFeedPercent = 492
        TruePositionTolerance = 2219
        TurretID = 792
        TurretID_856 = 856
        TurretTrailingDistance = 713
        ''' <summary>
        ''' The twist codes run from 305 to 309 in the order Height, X, Y, Rotate, Scale.
        ''' </summary>
        TwistHeight = 305
        TwistRotate = 308
        TwistScale = 309
        TwistX = 306
        TwistY = 307
        TypeOfCut = 432
        TypeOfMachining = 594
        TypeOfPath = 3439
        TypeOfPositioningMovements = 355
        TypeOfWork = 262
        TypeOfWork_261 = 261
        UnderCutMachining = 868
        UndercuttingMode = 2929
        UpperContourUV = 179
        UpperNozzle = 185
        UpperProfile = 3416
        UpperQualityTarget = 617
        UpperTolerance = 2223
        UpperWireGuideZ3 = 185
        UseApproachPoint = 3260
        UseAutomation = 3453
        UseChamferDiameter = 1734
        UseDecaPoint = 592
        UseFeedSpeedKB = 1762
        UseFoilSurface = 6968
        UsePartCatcher = 499
        UserDriveCurve = 7440
        UseReferenceTool = 3460
        UserFinishQualityTarget = 603
        UserLandQualityTarget = 601
        UserLowerQualityTarget = 603
        UserQualityTarget = 601
        UserStartPoint = 7806
        UserUpperQualityTarget = 602
        UseVerticalMode = 1773
        UVPlaneHeight = 3021
        VariablePrintSpeed = 7824
        VaryStepByScallop = 371
        VaryStepByScallopForHorizontalAreas = 371
        VaryStepByScallopForZMachining = 2701
        VectorAttraction = 6932
        VectorChains = 6928
        VerticalAlignment = 6253
        ''' <summary>
        ''' VerticalCornerCuttingStrategy shares 1361 with CuttingStrategy, MachiningStrategy,
        ''' PassMovement, PassOrder and Strategy_1361.
        ''' </summary>
        VerticalCornerCuttingStrategy = 1361
        VerticalCornerStrategy = 3356
        VerticalDistance = 3301
        VerticalDistance_3318 = 3318
        VerticalHoles = 2020
        VerticalPockets = 2023
        VerticalSpacingPercent = 3680
        VerticalWallMachining = 1292
        WaitBitChannelID = 5111
        WaitBitStateEnabled = 5112
        WaitBitTimeOut = 5113
        WaitBitTimeOutValue = 5322
        WaitPortID = 5119
        WaitPortMask = 5120
        WallAngleLimit = 3340
        WallClearance = 7483
        WallFinishPass = 3179
        WallType = 1739
        WAxisApproachSpeed = 191
        WebPocketWidth = 2206
        WeldingProgram = 7423
        WidthOfCut = 6711
        WindowsFontData = 6233
        Wire = 3430
        WireBreak = 5303
        WireControl = 294
        WireDiameter = 103
        WireDiameter_7313 = 7313
        WireFeed = 6940
        WireFeedSpeed = 7312
        WireFile = 603
        WireSpecification = 5062
        WireSpeed = 5302
        WireSpeed_6943 = 6943
        WorkingDiameter = 274
        WorkOffsetNumber = 2221
        WorkOffsetRotationPlane = 3906
        WorkOffsetRotationPlaneUx = 3950
        WorkOffsetRotationPlaneUy = 3951
        WorkOffsetRotationPlaneUz = 3952
        WorkOffsetRotationPlaneVx = 3953
        WorkOffsetRotationPlaneVy = 3954
        WorkOffsetRotationPlaneVz = 3955
        WorkOffsetTable = 603
        WorkOffsetTransformation = 3901
        WorkpieceBottom = 178
        WorkpieceHeight = 176
        WorkpieceMaterial = 5060
        WorkpieceName = 597
        WorkpiecePosition = 6733
        WorkpieceThickness = 179
        WorkpieceTop = 179
        WorkplaneName = 6870
        WorkplaneOverride = 6860
        WorkplaneUX = 6864
        WorkplaneUY = 6865
        WorkplaneUZ = 6866
        WorkplaneVX = 6867
        WorkplaneVY = 6868
        WorkplaneVZ = 6869
        WorkplaneX = 6861
        WorkplaneY = 6862
        WorkplaneZ = 6863
        Wrap = 6255
        WrapFeature = 3601
        WrapLeadinMove = 1736
        WrapLeadoutMove = 1737
        WrapMoveType = 1738
        WStepRatio = 5466
        X = 5013
        XClearanceAbsolute = 357
        XCoordinateAxis = 1357
        ''' <summary>
        ''' XDistance and YDistance share 6741 and 6742 with CutOffAdditionalClearance and
        ''' ApplyToStartPoint.
        ''' </summary>
        XDistance = 6741
        XStepForRough = 502
        XStock = 269
        XStockForFinish = 422
        XStockForRough = 269
        ''' <summary>
        ''' XTaperComponent shares 268 with ZStock, ZStockForRough and FinishStockZ. YTaperComponent
        ''' shares 269 with XStock, XStockForRough and FinishStockX.
        ''' </summary>
        XTaperComponent = 268
        XYFeedratePM = 191
        XYFeedratePT = 416
        XYPlaneHeight = 3020
        Y = 5014
        YCoordinateAxis = 1358
        YDistance = 6742
        YTaperComponent = 269
        ZAllowance = 7420
        ZAxisSave = 176
        ZCalculation = 1422
        ZClearanceAbsolute = 356
        ZCoordinateAxis = 1359
        ''' <summary>
        ''' ZFeedratePM is 192, but ZFeedratePM_191 is 191, the same code as XYFeedratePM. Likewise
        ''' ZFeedratePT is 417, while ZFeedratePT_416 equals XYFeedratePT.
        ''' </summary>
        ZFeedratePM = 192
        ZFeedratePM_191 = 191
        ZFeedratePR = 416
        ZFeedratePT = 417
        ZFeedratePT_416 = 416
        ZigzagDiagonalPattern = 6706
        ZLevelCutOnVerticalCorners = 3355
        ZLimitsWorkplane = 7794
        ZOffset = 3368
        ZOffset_7462 = 7462
        ZPosition = 3325
        ZStepForRough = 501
        ZStock = 268
        ZStockForFinish = 421
        ZStockForRough = 268
        ' Names the Accessories add-in uses: those ending in a number take it; the custom tool
        ' geometries take the numbers Accessories reads them by (440, 441, 2546); the others, whose host
        ' numbers no file gives, take numbers of their own above the host's range.
        CL103_MACHINE_SETTINGS = 103
        CL198_SPINDLE_MAX_RPM = 198
        CL_180 = 180
        CL_212 = 212
        CL_238 = 238
        CL_239 = 239
        CL_397 = 397
        DwellTime_212 = 212
        Stop_213 = 213
        NextCoolant_214 = 214
        Position_4069 = 4069
        CoolantOverride_7101 = 7101
        MainFeedVr = 90001
        MainFpt = 90002
        Custom_Geometry = 440
        CustomToolHolderGeometry = 441
        ToolShankGeometry = 2546
        DrillCycleType = 90006
        TiltedStepOver = 90007
        prDrillClearz = 90008
        ToolWidth = 90009
        K = 90010
        CannedCycleOnOff0 = 90011
        FeedrateMaximumLimitation = 90012
        PrePostOption = 90013
        ThreadInfeedSide = 90014
        LatheTechnologyPageBehaviorMode = 90015
    End Enum
End Class
