' Reads the turning pullout parameters from a technology and keeps the tech-page locks, colours
' and visibility consistent as the user edits them. The constructor fetches each parameter through
' the annex helpers into read-only fields. For each one it starts from an existing CL value where
' one is present, otherwise from the stored My.Settings value. After the page UI loads,
' OnTechPageUiLoaded hides what does not apply to contour or threading work, attaches handlers and
' applies the state for the current insert pullout type. The change handlers then re-derive that
' state from the pullout type, the criterion and the park axis modes. SaveSettings writes the
' values back as defaults for the next construction, and skips the parameters that are left
' Nothing when threading.
Imports System.Drawing
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.CLCodes
Imports CallaNia.AnnexLibraries.EspritAnnex.TechnologyParameterUtilities
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports ESPRIT.TechPageGUI

Partial Public Class TurningPulloutParameters
    ''' <summary>
    ''' Fetches every parameter once, in an order the later steps rely on: FeedratePM and
    ''' MaximumCutLength must exist before UpdateMaximumCutTime runs, and IsThreading must be set
    ''' before the threading-only parameters are skipped.
    ''' </summary>
    Sub New(ByVal technology As EspritTechnology.ITechnology)
        With technology
            Me.FeedratePM = .Parameter("191")

            ' PulloutAngle is only read when CL 430 is present, so it stays Nothing otherwise; its
            ' value is cached in pulloutAngleValue for PulloutAngleChanged to compare against.
            If .HasClCode(CType(430, CL)) Then
                Me.PulloutAngle = .Parameter("430")
                Me.pulloutAngleValue = CDbl(Me.PulloutAngle.Value)
            End If

            ' The two flags test the raw technology type number and are mutually exclusive, so at
            ' most one of them is True.
            Me._IsContour = (CInt(.TechnologyType) = 396)
            Me._IsThreading = (CInt(.TechnologyType) = 180)
        End With

        ' An existing InsertPullout CL value wins over the stored setting, so reopening a
        ' technology keeps its pullout type.
        If technology.HasClCode(TurningPulloutCLCodes.CL_.InsertPullout) Then
            Dim insertPulloutParameter As EspritTechnology.Parameter = technology.Parameter(TurningPulloutCLCodes.CLStr_.InsertPullout)
            ' When the existing parameter has code type 67, its CL code is removed before GetEnum
            ' runs, but its value has already been captured in insertPulloutParameter and is still
            ' used as the starting value.
            If insertPulloutParameter.TechnologyCodeType = CType(67, EspritConstants.espTechnologyCodeType) Then
                technology.RemoveClCode(TurningPulloutCLCodes.CL_.InsertPullout)
            End If
            Me.InsertPullout = GetEnum(technology, 4069, My.Resources.TurningPulloutInsertPullouts, CInt(insertPulloutParameter.Value), Nothing)
        Else
            Me.InsertPullout = GetEnum(technology, 4069, My.Resources.TurningPulloutInsertPullouts, My.Settings.TurningPulloutInsertPulloutType, Nothing)
        End If
        ' Each remaining Get call pairs a CL code number with a resource caption and passes the
        ' matching My.Settings value as the default.
        Me.ApproachType = GetEnum(technology, 4078, My.Resources.TurningPulloutApproachType, My.Settings.TurningPulloutApproachType, Nothing)

        ' InitialRetractMovement and the other threading-excluded parameters below stay Nothing
        ' for threading, which is why the setters and SaveSettings test IsThreading before
        ' touching them.
        If Not Me.IsThreading Then
            Me.InitialRetractMovement = GetEnum(technology, 4076, My.Resources.TurningPulloutInitialRetractMovement, My.Settings.TurningPulloutInitialRetractMovement, Nothing)
        End If
        Me.ParkAxisModeX = GetEnum(technology, 6503, My.Resources.TurningPulloutParkAxisX, My.Settings.TurningPulloutParkAxisModeX, Nothing)
        Me.ParkAxisModeZ = GetEnum(technology, 6505, My.Resources.TurningPulloutParkAxisZ, My.Settings.TurningPulloutParkAxisModeZ, Nothing)
        Me.ParkReturnMode = GetEnum(technology, 428, My.Resources.TurningPulloutReturnMode, My.Settings.TurningPulloutReturnMode, Nothing)
        Me.PulloutCriterion = GetEnum(technology, 4071, My.Resources.TurningPulloutCriterion, My.Settings.TurningPulloutCriterion, Nothing)
        Me.PulloutStrategy = GetEnum(technology, 4070, My.Resources.TurningPulloutStrategy, My.Settings.TurningPulloutStrategy, Nothing)
        Me.RetractType = GetEnum(technology, 4077, My.Resources.TurningPulloutRetractType, My.Settings.TurningPulloutRetractType, Nothing)
        Me.StopCode = GetEnum(technology, 213, My.Resources.TurningPulloutStopCode, My.Settings.TurningPulloutStopCode, Nothing)
        Me.StopComment = GetString(technology, 4750, My.Resources.TurningPulloutStopComment, My.Settings.TurningPulloutStopComment, Nothing)

        Me.NumberOfPasses = GetInteger(technology, 4073, My.Resources.TurningPulloutNumberOfPasses, My.Settings.TurningPulloutNumberOfPasses, Nothing)
        If Not Me._IsThreading Then
            Me.DwellTime = GetReal(technology, 212, My.Resources.TurningPulloutDwellTime, My.Settings.TurningPulloutDwellTime, Nothing)

            Me.DeburrOverlap = GetReal(technology, 3373, My.Resources.TurningPulloutDeburrOverlap, My.Settings.TurningPulloutDeburrOverlap, Nothing)
            Me.previousDeburrOverlapValue = CDbl(Me.DeburrOverlap.Value)
            Me.InitialRetractAngle = GetReal(technology, 4074, My.Resources.TurningPulloutInitialRetractAngle, My.Settings.TurningPulloutInitialRetractAngle, Nothing)
            Me.InitialRetractDistance = GetReal(technology, 4075, My.Resources.TurningPulloutInitialRetractDistance, My.Settings.TurningPulloutInitialRetractDistance, Nothing)

        End If

        Me.MaximumCutLength = GetReal(technology, 4072, My.Resources.TurningPulloutMaximumCutLength, My.Settings.TurningPulloutMaximumCutLength, Nothing)
        Me.MaximumCutTime = GetReal(technology, 4079, My.Resources.TurningPulloutMaximumCutTime, My.Settings.TurningPulloutMaximumCutTime, Nothing)
        ' A stored cut time of zero is derived from length and feedrate instead; see
        ' UpdateMaximumCutTime for the arithmetic.
        If CDbl(Me.MaximumCutTime.Value) = 0 Then
            Me.UpdateMaximumCutTime()
        End If

        ' The park positions reuse the X and Z axis-mode captions when they are created and then
        ' have their captions cleared, so only the axis-mode parameters show that text.
        Me.ParkPositionX = GetReal(technology, 425, My.Resources.TurningPulloutParkAxisX, My.Settings.TurningPulloutParkPositionX, Nothing)
        Me.ParkPositionX.Caption = Nothing
        Me.ParkPositionZ = GetReal(technology, 427, My.Resources.TurningPulloutParkAxisZ, My.Settings.TurningPulloutParkPositionZ, Nothing)
        Me.ParkPositionZ.Caption = Nothing

        ' A negative maximum cut length is remembered as 1, for example -5 becomes 1, while 0 and
        ' positive values are kept as they are.
        Me.previousMaximumCutLengthValue = CDbl(Me.MaximumCutLength.Value)
        If Me.previousMaximumCutLengthValue < 0 Then
            Me.previousMaximumCutLengthValue = 1
        End If

        ' ThreadingCannedCycle is only fetched for threading, matching the only call path to
        ' CheckThreadingCannedCycleValue.
        If Me._IsThreading Then
            Me.ThreadingCannedCycle = technology.Parameter("271")
        End If
    End Sub

    ''' <summary>
    ''' Must run after the page UI exists. Hiding comes first so that SetPulloutStrategyLocked,
    ''' which skips hidden parameters, leaves the contour-hidden strategy alone.
    ''' </summary>
    Friend Sub OnTechPageUiLoaded()
        If Me.IsContour Then
            HideParameter(Me.NumberOfPasses)

            HideParameter(Me.PulloutCriterion)
            HideParameter(Me.PulloutStrategy)
        ElseIf Me.IsThreading Then
            HideParameter(Me.MaximumCutLength)
            HideParameter(Me.MaximumCutTime)
        End If

        Me.AddHandlers()

        ' Applies the initial lock and colour state. Passing False tells the threading canned
        ' cycle check that the user did not make this change.
        Me.InsertPulloutChanged(modifiedFromUI:=False)
    End Sub

    Public ReadOnly Property IsContour As Boolean

    Public ReadOnly Property IsThreading As Boolean

    ''' <summary>
    ''' Reads the insert pullout enum as a PulloutType; every branch of InsertPulloutChanged is
    ''' chosen from this value.
    ''' </summary>
    Public ReadOnly Property PulloutType As TurningPulloutTechnology.PulloutType
        Get
            Return CType(Me.InsertPullout.Value, TurningPulloutTechnology.PulloutType)
        End Get
    End Property

    ''' <summary>
    ''' Stores the current page values as the defaults the constructor reads next time. .Save at the
    ''' end persists them.
    ''' </summary>
    Public Sub SaveSettings()
        With My.Settings
            .TurningPulloutApproachType = CInt(Me.ApproachType.Value)
            .TurningPulloutCriterion = CInt(Me.PulloutCriterion.Value)
            ' These parameters are Nothing when threading, so reading their values would fail.
            If Not Me.IsThreading Then
                .TurningPulloutDeburrOverlap = CDbl(Me.DeburrOverlap.Value)
                .TurningPulloutDwellTime = CDbl(Me.DwellTime.Value)
                .TurningPulloutInitialRetractAngle = CDbl(Me.InitialRetractAngle.Value)
                .TurningPulloutInitialRetractDistance = CDbl(Me.InitialRetractDistance.Value)
                .TurningPulloutInitialRetractMovement = CInt(Me.InitialRetractMovement.Value)
            End If
            .TurningPulloutMaximumCutLength = CDbl(Me.MaximumCutLength.Value)
            .TurningPulloutMaximumCutTime = CDbl(Me.MaximumCutTime.Value)
            .TurningPulloutNumberOfPasses = CInt(Me.NumberOfPasses.Value)
            .TurningPulloutParkAxisModeX = CInt(Me.ParkAxisModeX.Value)
            .TurningPulloutParkAxisModeZ = CInt(Me.ParkAxisModeZ.Value)
            .TurningPulloutParkPositionX = CDbl(Me.ParkPositionX.Value)
            .TurningPulloutParkPositionZ = CDbl(Me.ParkPositionZ.Value)
            .TurningPulloutRetractType = CInt(Me.RetractType.Value)
            .TurningPulloutReturnMode = CInt(Me.ParkReturnMode.Value)
            .TurningPulloutStopCode = CInt(Me.StopCode.Value)
            .TurningPulloutStopComment = Me.StopComment.Value.ToString()
            ' PulloutStrategy is guarded against Nothing here, unlike the other parameters.
            If Me.PulloutStrategy IsNot Nothing Then
                .TurningPulloutStrategy = CInt(Me.PulloutStrategy.Value)
            End If

            .Save()
        End With
    End Sub

    ''' <summary>
    ''' Sets the enum directly; the handlers attached in OnTechPageUiLoaded decide what else reacts
    ''' to the change.
    ''' </summary>
    Public Sub SetPulloutCriterion(pulloutCriterionValue As TurningPulloutTechnology.PulloutCriterion)
        Me.PulloutCriterion.Value = pulloutCriterionValue
    End Sub

    Public Sub SetPulloutStrategy(pulloutStrategyValue As TurningPulloutTechnology.PulloutStrategy)
        Me.PulloutStrategy.Value = pulloutStrategyValue
    End Sub

    ''' <summary>
    ''' Keeps the initial retract angle in the range 0 to 90. Example: 200 becomes 200 Mod 180 = 20;
    ''' -30 becomes 30; 120 is mirrored to 180 - 120 = 60. When the remainder modulo 180 passes the
    ''' tolerance check (for example 0 or 180), the stored default is used instead.
    ''' </summary>
    Private Sub InitialRetractAngleChanged()
        Dim pulloutInitialRetractAngleValue As Double = CDbl(Me.InitialRetractAngle.Value)

        ' VB Mod keeps the sign of the dividend, so -180 gives a zero remainder here, while -30
        ' gives -30 and falls through to the range check.
        If SystemToleranceProvider.WithinTolerance(pulloutInitialRetractAngleValue Mod 180) Then
            pulloutInitialRetractAngleValue = Me.ResetInitialRetractAngle(My.Settings.TurningPulloutInitialRetractAngle)
        Else
            If pulloutInitialRetractAngleValue < 0 OrElse pulloutInitialRetractAngleValue > 180 Then
                pulloutInitialRetractAngleValue = Me.ResetInitialRetractAngle(Math.Abs(pulloutInitialRetractAngleValue) Mod 180)
            End If
        End If

        ' Tests the value that ResetInitialRetractAngle returned, so a stored default above 90 is
        ' mirrored as well.
        If pulloutInitialRetractAngleValue > 90 Then
            Me.ResetInitialRetractAngle(180 - pulloutInitialRetractAngleValue)
        End If
    End Sub

    ''' <summary>
    ''' Parameterless overload used as the UI change handler, so the canned cycle check sees the
    ''' change as user-made.
    ''' </summary>
    Private Sub InsertPulloutChanged()
        Me.InsertPulloutChanged(modifiedFromUI:=True)
    End Sub

    ''' <summary>
    ''' Each pullout type sets which groups can be edited. ChipBreak opens the initial retract
    ''' group, Dwell opens only the dwell time and locks the stop code, No locks everything, and
    ''' Park hands control to the criterion and the axis modes.
    ''' </summary>
    Private Sub InsertPulloutChanged(modifiedFromUI As Boolean)
        Select Case Me.PulloutType
            Case TurningPulloutTechnology.PulloutType.ChipBreak
                ' The stop code stays unlocked here because stopLocked defaults to False.
                Me.SetParametersLocked(initialRetractLocked:=False, parkPositionLocked:=True, dwellLocked:=True)
                Me.SetParametersForeground(initialRetractForeground:=UnlockedParameterColor,
                                           parkPositionForeground:=LockedParameterColor,
                                           dwellForeground:=LockedParameterColor)
                Me.SetPulloutCriterionByMaximumCutLength()
                Me.SetPulloutStrategyLocked(locked:=False)
            Case TurningPulloutTechnology.PulloutType.Dwell
                ' stopLocked:=True also forces StopCode to 0 inside SetParametersLocked.
                Me.SetParametersLocked(initialRetractLocked:=True, parkPositionLocked:=True, dwellLocked:=False, stopLocked:=True)
                Me.SetParametersForeground(initialRetractForeground:=LockedParameterColor,
                                           parkPositionForeground:=LockedParameterColor,
                                           dwellForeground:=UnlockedParameterColor, stopLocked:=True)
                Me.SetPulloutCriterionByMaximumCutLength()
                Me.SetPulloutStrategyLocked(locked:=False)
                If Not Me.IsThreading Then
                    ' DwellTime is Nothing when threading, hence the guard before setting its
                    ' background.
                    Me.DwellTime.Background = ColorUtilities.ToUInt32(Color.White)
                End If
            Case TurningPulloutTechnology.PulloutType.No
                ' The cut limits, passes and criterion are locked one by one because
                ' SetParametersLocked does not cover them.
                LockParameter(Me.MaximumCutLength)
                LockParameter(Me.MaximumCutTime)
                LockParameter(Me.NumberOfPasses)
                LockParameter(Me.PulloutCriterion)
                Me.SetPulloutStrategyLocked(locked:=True)
                Me.SetParametersLocked(initialRetractLocked:=True, parkPositionLocked:=True, dwellLocked:=True, stopLocked:=True)
                Me.SetParametersForeground(initialRetractForeground:=LockedParameterColor,
                                           parkPositionForeground:=LockedParameterColor,
                                           dwellForeground:=LockedParameterColor, stopLocked:=True)
            ' The axis modes are applied first, then PullOutCriterionChanged unlocks the park
            ' group and re-applies them, so the final park locks come from the axis modes.
            Case TurningPulloutTechnology.PulloutType.Park
                Me.ParkAxisModeChanged(Me.ParkAxisModeX, Me.ParkPositionX)
                Me.ParkAxisModeChanged(Me.ParkAxisModeZ, Me.ParkPositionZ)
                Me.PullOutCriterionChanged()
                UnlockParameter(Me.PulloutCriterion)
                Me.SetPulloutStrategyLocked(locked:=False)
                If Me.IsThreading Then
                    Me.CheckThreadingCannedCycleValue(modifiedFromUI)
                End If
        End Select
    End Sub

    Private Sub SetPulloutStrategyLocked(locked As Boolean)
        ' A hidden strategy, as in contour work, is left untouched so it is never unlocked while
        ' out of view.
        If Me.PulloutStrategy IsNot Nothing AndAlso Not Me.PulloutStrategy.Hidden Then
            If locked Then
                LockParameter(Me.PulloutStrategy)
            Else
                UnlockParameter(Me.PulloutStrategy)
            End If
        End If
    End Sub

    Private Sub ParkAxisModeXChanged()
        Me.ParkAxisModeChanged(Me.ParkAxisModeX, Me.ParkPositionX)
    End Sub

    Private Sub ParkAxisModeZChanged()
        Me.ParkAxisModeChanged(Me.ParkAxisModeZ, Me.ParkPositionZ)
    End Sub

    ''' <summary>
    ''' Modes 0 and 1 lock the given park position and modes 2 and 3 unlock it; any other value
    ''' leaves its lock as it was. The return mode is then judged from both axes together.
    ''' </summary>
    Private Sub ParkAxisModeChanged(parkAxisMode As EspritTechnology.Parameter, parkPosition As EspritTechnology.Parameter)
        Dim parkAxisModeValue As EspritConstants.espToolChangeMovementType = CInt(parkAxisMode.Value)
        Select Case parkAxisModeValue
            Case 0, 1
                LockParameter(parkPosition)
            Case 2, 3
                UnlockParameter(parkPosition)
        End Select

        Dim parkAxisModeXValue As Integer = CInt(Me.ParkAxisModeX.Value)
        Dim parkAxisModeZValue As EspritConstants.espToolChangeMovementType = CInt(Me.ParkAxisModeZ.Value)
        ' Example: X mode 2 and Z mode 0 leave ParkPositionX unlocked but lock ParkReturnMode,
        ' because either axis at 0 locks it.
        If parkAxisModeXValue = 0 OrElse parkAxisModeZValue = 0 Then
            LockParameter(Me.ParkReturnMode)
        Else
            UnlockParameter(Me.ParkReturnMode)
        End If
    End Sub

    ''' <summary>
    ''' Makes the initial retract angle follow the pullout angle only while the two still match.
    ''' Example: cached 45 and initial 45, a new pullout angle of 30 sets the initial angle to 30;
    ''' an initial angle of 60 is left alone. PulloutAngle exists only when CL 430 is present, and
    ''' InitialRetractAngle only outside threading.
    ''' </summary>
    Private Sub PulloutAngleChanged()
        Dim pulloutAngleValue As Double = CDbl(Me.PulloutAngle.Value)
        If CDbl(Me.InitialRetractAngle.Value) = Me.pulloutAngleValue Then
            Me.InitialRetractAngle.Value = pulloutAngleValue
        End If

        ' Updates the cache after the comparison, so the next change compares against this value.
        Me.pulloutAngleValue = pulloutAngleValue
    End Sub

    Private Function GetPulloutCriterionValue() As TurningPulloutTechnology.PulloutCriterion
        Return CType(Me.PulloutCriterion.Value, TurningPulloutTechnology.PulloutCriterion)
    End Function

    ''' <summary>
    ''' The criterion decides which limits are visible: the cut length and time, or the number of
    ''' passes. The pullout-by-passes branch also locks the initial retract group. Both branches
    ''' unlock the park group, which the Park check below then narrows again.
    ''' </summary>
    Private Sub PullOutCriterionChanged()
        Dim parameter As TurningPulloutTechnology.PulloutCriterion = GetPulloutCriterionValue()

        Select Case parameter
            Case TurningPulloutTechnology.PulloutCriterion.PulloutByMaximumCutLength
                HideParameter(Me.NumberOfPasses)
                ShowAndUnlockParameter(Me.MaximumCutLength)
                ShowAndUnlockParameter(Me.MaximumCutTime)
                Me.SetParametersLocked(initialRetractLocked:=False, parkPositionLocked:=False, dwellLocked:=True)
                Me.SetParametersForeground(initialRetractForeground:=UnlockedParameterColor,
                                           parkPositionForeground:=UnlockedParameterColor,
                                           dwellForeground:=LockedParameterColor)
            Case TurningPulloutTechnology.PulloutCriterion.PulloutByNumberOfPasses
                HideParameter(Me.MaximumCutLength)
                HideParameter(Me.MaximumCutTime)
                ShowAndUnlockParameter(Me.NumberOfPasses)
                Me.SetParametersLocked(initialRetractLocked:=True, parkPositionLocked:=False, dwellLocked:=True)
                Me.SetParametersForeground(initialRetractForeground:=LockedParameterColor,
                                           parkPositionForeground:=UnlockedParameterColor,
                                           dwellForeground:=LockedParameterColor)
        End Select

        ' While parking, the axis modes lock the park positions and the return mode again.
        If Me.PulloutType = TurningPulloutTechnology.PulloutType.Park Then
            Me.ParkAxisModeChanged(Me.ParkAxisModeX, Me.ParkPositionX)
            Me.ParkAxisModeChanged(Me.ParkAxisModeZ, Me.ParkPositionZ)
        End If
    End Sub

    ''' <summary>
    ''' Modify handler for the canned cycle parameter; it always reports the change as user-made.
    ''' </summary>
    Private Sub ThreadingCannedCycle_OnModify()
        Me.CheckThreadingCannedCycleValue(modifiedFromUI:=True)
    End Sub

    ''' <summary>
    ''' Derives cut time as length divided by feedrate, using absolute values. Example: length 50
    ''' and feedrate 200 give 0.25. A feedrate of 0 gives 0 rather than a division by zero.
    ''' </summary>
    Private Sub UpdateMaximumCutTime()
        Dim feedratePMValue As Double = Math.Abs(CDbl(Me.FeedratePM.Value))
        Dim maximumCutLengthValue As Double = Math.Abs(CDbl(Me.MaximumCutLength.Value))

        Me.MaximumCutTime.Value = If(feedratePMValue > 0, maximumCutLengthValue / feedratePMValue, 0)
    End Sub

    ''' <summary>
    ''' ApproachType and RetractType are coloured with the park group. The stop code and comment are
    ''' coloured only from stopLocked, so they follow the same flag as in SetParametersLocked.
    ''' </summary>
    Private Sub SetParametersForeground(initialRetractForeground As UInt32, parkPositionForeground As UInt32, dwellForeground As UInt32, Optional stopLocked As Boolean = False)
        Me.ApproachType.Foreground = parkPositionForeground
        If Not Me.IsThreading Then
            Me.DwellTime.Foreground = dwellForeground

            Me.DeburrOverlap.Foreground = initialRetractForeground
            Me.InitialRetractAngle.Foreground = initialRetractForeground
            Me.InitialRetractDistance.Foreground = initialRetractForeground
            Me.InitialRetractMovement.Foreground = initialRetractForeground
        End If

        Me.ParkAxisModeX.Foreground = parkPositionForeground
        Me.ParkAxisModeZ.Foreground = parkPositionForeground
        Me.ParkPositionX.Foreground = parkPositionForeground
        Me.ParkPositionZ.Foreground = parkPositionForeground
        Me.ParkReturnMode.Foreground = parkPositionForeground
        Me.RetractType.Foreground = parkPositionForeground
        Me.StopCode.Foreground = If(stopLocked, LockedParameterColor, UnlockedParameterColor)
        Me.StopComment.Foreground = Me.StopCode.Foreground
    End Sub

    ''' <summary>
    ''' Must be called with the same flags as SetParametersForeground so that each parameter's lock
    ''' state and colour agree.
    ''' </summary>
    Private Sub SetParametersLocked(initialRetractLocked As Boolean, parkPositionLocked As Boolean, dwellLocked As Boolean, Optional stopLocked As Boolean = False)
        Me.ApproachType.Locked = parkPositionLocked
        If Not Me.IsThreading Then
            Me.DwellTime.Locked = dwellLocked

            Me.DeburrOverlap.Locked = initialRetractLocked
            Me.InitialRetractAngle.Locked = initialRetractLocked
            Me.InitialRetractDistance.Locked = initialRetractLocked
            Me.InitialRetractMovement.Locked = initialRetractLocked
        End If

        Me.ParkAxisModeX.Locked = parkPositionLocked
        Me.ParkAxisModeZ.Locked = parkPositionLocked
        Me.ParkPositionX.Locked = parkPositionLocked
        Me.ParkPositionZ.Locked = parkPositionLocked
        Me.ParkReturnMode.Locked = parkPositionLocked
        Me.RetractType.Locked = parkPositionLocked
        Me.StopCode.Locked = stopLocked
        Me.StopComment.Locked = stopLocked
        ' Locking the stop also clears it to 0, so a Dwell or No pullout never keeps an earlier
        ' stop code.
        If stopLocked Then
            Me.StopCode.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Last seen pullout angle, used by PulloutAngleChanged to tell whether the initial retract
    ''' angle still follows it.
    ''' </summary>
    Private pulloutAngleValue As Double

    ''' <summary>
    ''' All parameter fields are set only in the constructor. Those skipped for threading, or for a
    ''' missing CL 430, remain Nothing.
    ''' </summary>
    Private ReadOnly InsertPullout As EspritTechnology.Parameter
    Private ReadOnly PulloutStrategy As EspritTechnology.Parameter

    Private ReadOnly PulloutCriterion As EspritTechnology.Parameter
    Private ReadOnly PulloutAngle As EspritTechnology.Parameter
    Private ReadOnly DeburrOverlap As EspritTechnology.Parameter

    Private ReadOnly DwellTime As EspritTechnology.Parameter
    Private ReadOnly FeedratePM As EspritTechnology.Parameter
    Private ReadOnly MaximumCutLength As EspritTechnology.Parameter
    Private ReadOnly MaximumCutTime As EspritTechnology.Parameter
    Private ReadOnly NumberOfPasses As EspritTechnology.Parameter

    Private ReadOnly ApproachType As EspritTechnology.Parameter
    Private ReadOnly RetractType As EspritTechnology.Parameter
    Private ReadOnly InitialRetractAngle As EspritTechnology.Parameter
    Private ReadOnly InitialRetractDistance As EspritTechnology.Parameter
    Private ReadOnly InitialRetractMovement As EspritTechnology.Parameter
    Private ReadOnly StopCode As EspritTechnology.Parameter
    Private ReadOnly StopComment As EspritTechnology.Parameter

    Private ReadOnly ParkAxisModeX As EspritTechnology.Parameter
    Private ReadOnly ParkAxisModeZ As EspritTechnology.Parameter
    Private ReadOnly ParkPositionX As EspritTechnology.Parameter
    Private ReadOnly ParkPositionZ As EspritTechnology.Parameter
    Private ReadOnly ParkReturnMode As EspritTechnology.Parameter

    Private ReadOnly ThreadingCannedCycle As EspritTechnology.Parameter

    ''' <summary>
    ''' Snapshot values from construction: the deburr overlap is set only outside threading, and the
    ''' cut length is clamped so that a negative value is stored as 1.
    ''' </summary>
    Private previousDeburrOverlapValue As Double
    Private previousMaximumCutLengthValue As Double
End Class
