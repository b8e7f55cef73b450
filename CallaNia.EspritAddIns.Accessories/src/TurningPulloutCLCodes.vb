''' <summary>
''' Turning Pullout specific Constants (CL Codes)
''' </summary>
''' <remarks></remarks>
Public Class TurningPulloutCLCodes
    ''' <summary>
    ''' Each field holds the numeric key of the CL_ member with the same name as text
    ''' (CL_.InsertPullout gives "4069"), for indexers that take a string key. Keep each field
    ''' in step with its CL_ member, because the manager reads values through these strings.
    ''' </summary>
    Public Class CLStr_
        ''' <summary>Insert Pullout (as string)</summary>
        ''' <remarks>0 = Off; 1 = PULLOUT; 2 = 'one of retract'; 3 = 'outward clearance'; 4 = 'park stop'; 5 = 'inward clearance'; 6 = 'chipbreak'; 7 = 'dwell'; 8 = 'chipbreaking stop'; </remarks>
        Public Shared ReadOnly InsertPullout As String = CL_.InsertPullout
        ''' <summary>Pullout Strategy (as string)</summary>
        ''' <remarks>0 = PULLOUT ONLY FOR ROUGH PASSES; 1 = ONLY FOR FINISH PASSES; 2 = FOR BOTH ROUGH AND FINISH PASSES; 3 = PULLOUT INDEXABLE</remarks>
        Public Shared ReadOnly PulloutStrategy As String = CL_.PulloutStrategy
        ''' <summary>Pullout Criterion (as string)</summary>
        ''' <remarks>0 = BY MAX CUT LENGTH; 1 = BY NUMBER OF PASSES</remarks>
        Public Shared ReadOnly PulloutCriterion As String = CL_.PulloutCriterion
        ''' <summary>Maximum Cut Length (as string)</summary>
        Public Shared ReadOnly MaximumCutLength As String = CL_.MaximumCutLength
        ''' <summary>Maximum Cut Time (as string)</summary>
        ''' <remarks>Threading</remarks>
        Public Shared ReadOnly MaximumCutTime As String = CL_.MaximumCutTime
        ''' <summary>Number of Passes (as string)</summary>
        Public Shared ReadOnly NumberOfPasses As String = CL_.NumberOfPasses
        ''' <summary>Initial Retract Angle (as string)</summary>
        Public Shared ReadOnly InitialRetractAngle As String = CL_.InitialRetractAngle
        ''' <summary>Initial Retract Distance (as string)</summary>
        Public Shared ReadOnly InitialRetractDistance As String = CL_.InitialRetractDistance
        ''' <summary>Initial Retract Movement (as string)</summary>
        Public Shared ReadOnly InitialRetractMovement As String = CL_.InitialRetractMovement
        ''' <summary>Retract Type (as string)</summary>
        ''' <remarks>X Before Z; Z Before X; X and Z</remarks>
        Public Shared ReadOnly RetractType As String = CL_.RetractType
        ''' <summary>Approach Type (as string)</summary>
        ''' <remarks>X Before Z; Z Before X; X and Z</remarks>
        Public Shared ReadOnly ApproachType As String = CL_.ApproachType
        ''' <summary>Deburrr Overlap (as string)</summary>
        ''' <remarks>(Only for Grooving cycles)</remarks>
        Public Shared ReadOnly DeburrOverlap As String = CL_.DeburrOverlap
        ''' <summary>Park Axis Mode X (AxialPark)</summary>
        ''' <remarks></remarks>
        Public Shared ReadOnly ParkAxisModeX As String = CL_.ParkAxisModeX
        ''' <summary>Park Axis Mode Z (AxialPark)</summary>
        ''' <remarks></remarks>
        Public Shared ReadOnly ParkAxisModeZ As String = CL_.ParkAxisModeZ
        ''' <summary>Park Position X (aka 'Other Last Pass Diam.')</summary>
        ''' <remarks></remarks>
        Public Shared ReadOnly ParkPositionX As String = CL_.ParkPositionX
        ''' <summary>Park Position Z</summary>
        ''' <remarks></remarks>
        Public Shared ReadOnly ParkPositionZ As String = CL_.ParkPositionZ
        ''' <summary>Park Return Mode</summary>
        ''' <remarks>Default = X; 1 = Z</remarks>
        Public Shared ReadOnly ParkReturnMode As String = CL_.ParkReturnMode
        ''' <summary>Stop Code</summary>
        ''' <remarks>0 = 'no'; 3 = 'optional'; 4 = 'mandatory'</remarks>
        Public Shared ReadOnly StopCode As String = CL_.StopCode
        ''' <summary>Stop Comment</summary>
        Public Shared ReadOnly StopComment As String = CL_.StopComment
    End Class

    ''' <summary>
    ''' Defines all Turning Pullout specific CL Code keys
    ''' </summary>
    ''' <remarks>
    ''' Using AsInteger from code for CustomEnums, Esprit.pdf p.5022 or E1040
    ''' </remarks>
    Public Enum CL_
        ''' <summary>Insert Pullout (as string)</summary>
        ''' <remarks>0 = Off; 1 = PULLOUT; 2 = 'one of retract'; 3 = 'outward clearance'; 4 = 'park stop'; 5 = 'inward clearance'; 6 = 'chipbreak'; 7 = 'dwell'; 8 = 'chipbreaking stop'; </remarks>
        InsertPullout = 4069
        ''' <summary>Pullout Strategy (as string)</summary>
        ''' <remarks>0 = PULLOUT ONLY FOR ROUGH PASSES; 1 = ONLY FOR FINISH PASSES; 2 = FOR BOTH ROUGH AND FINISH PASSES; 3 = PULLOUT INDEXABLE</remarks>
        PulloutStrategy = 4070
        ''' <summary>Pullout Criterion (as string)</summary>
        ''' <remarks>0 = BY MAX CUT LENGTH; 1 = BY NUMBER OF PASSES</remarks>
        PulloutCriterion = 4071
        ''' <summary>Maximum Cut Length (as string)</summary>
        MaximumCutLength = 4072
        ''' <summary>Number of Passes (as string)</summary>
        NumberOfPasses = 4073
        ''' <summary>Initial Retract Angle (as string)</summary>
        InitialRetractAngle = 4074
        ''' <summary>Initial Retract Distance (as string)</summary>
        InitialRetractDistance = 4075
        ''' <summary>Initial Retract Movement (as string)</summary>
        InitialRetractMovement = 4076
        ''' <summary>Retract Type (as string)</summary>
        ''' <remarks>X Before Z; Z Before X; X and Z</remarks>
        RetractType = 4077
        ''' <summary>Approach Type (as string)</summary>
        ''' <remarks>X Before Z; Z Before X; X and Z</remarks>
        ApproachType = 4078
        ''' <summary>Maximum Cut Time (as string)</summary>
        ''' <remarks>Threading</remarks>
        MaximumCutTime = 4079
        ''' <summary>Deburrr Overlap (as string)</summary>
        ''' <remarks>(Only for Grooving cycles)</remarks>
        DeburrOverlap = 3373
        ''' <summary>Park Axis Mode X (AxialPark)</summary>
        ''' <remarks></remarks>
        ParkAxisModeX = 6503
        ''' <summary>Park Axis Mode Z (AxialPark)</summary>
        ''' <remarks></remarks>
        ParkAxisModeZ = 6505
        ''' <summary>Park Position X (aka 'Other Last Pass Diam.')</summary>
        ''' <remarks></remarks>
        ParkPositionX = 425
        ''' <summary>Park Position Z</summary>
        ''' <remarks></remarks>
        ParkPositionZ = 427
        ''' <summary>Park Return Mode</summary>
        ''' <remarks>Default = X; 1 = Z</remarks>
        ParkReturnMode = 428
        ''' <summary>Dwell Time</summary>
        DwellTime = 212
        ''' <summary>Stop Code</summary>
        ''' <remarks>0 = 'no'; 3 = 'optional'; 4 = 'mandatory'</remarks>
        StopCode = 213
        ''' <summary>Stop Comment</summary>
        StopComment = 4750
    End Enum

    ''' <summary>
    ''' The implicit values 0 to 8 follow the InsertPullout value list in the same order: Off,
    ''' PULLOUT, one of retract, outward clearance, park stop, inward clearance, chipbreak,
    ''' dwell and chipbreaking stop. Inserting or reordering members moves every later value off
    ''' its InsertPullout code.
    ''' </summary>
    Public Enum CLCodeChangeType
        ''' <summary>
        ''' 0: InsertPullout off. This is the only value that InsertPulloutEnabled treats as
        ''' disabled.
        ''' </summary>
        InsertPulloutOff
        ''' <summary>
        ''' 1: the park pullout, the same value that PulloutTypePark tests for.
        ''' </summary>
        InsertPulloutPark
        AfterInitialRetract
        ClearanceOutbound
        ParkStop
        ClearanceInbound
        ''' <summary>
        ''' 6: one of the two extra items the tech page offers only for non-threading cycles.
        ''' </summary>
        InsertPulloutChipBreak
        ''' <summary>
        ''' 7: the dwell item. Like chip break, it is offered only when the cycle is not
        ''' threading.
        ''' </summary>
        InsertDwellOnly
        ''' <summary>
        ''' 8: the last InsertPullout value. The tech page never offers it as an item.
        ''' </summary>
        ChipBreakStop
    End Enum
End Class
