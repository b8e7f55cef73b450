Partial Public Class TurningPulloutParameters

    ''' <summary>Each pullout parameter that others follow gets its change handler.</summary>
    Private Sub AddHandlers()
        AddHandler Me.InsertPullout.OnModify, AddressOf InsertPulloutChanged
        AddHandler Me.PulloutCriterion.OnModify, AddressOf PullOutCriterionChanged
        If Me.PulloutAngle IsNot Nothing Then AddHandler Me.PulloutAngle.OnModify, AddressOf PulloutAngleChanged
        If Me.InitialRetractAngle IsNot Nothing Then AddHandler Me.InitialRetractAngle.OnModify, AddressOf InitialRetractAngleChanged
        If Me.ParkAxisModeX IsNot Nothing Then AddHandler Me.ParkAxisModeX.OnModify, AddressOf ParkAxisModeXChanged
        If Me.ParkAxisModeZ IsNot Nothing Then AddHandler Me.ParkAxisModeZ.OnModify, AddressOf ParkAxisModeZChanged
        If Me.ThreadingCannedCycle IsNot Nothing Then AddHandler Me.ThreadingCannedCycle.OnModify, AddressOf ThreadingCannedCycle_OnModify
    End Sub

    ''' <summary>Gives the initial retract angle the value and hands the value back.</summary>
    Private Function ResetInitialRetractAngle(value As Double) As Double
        Me.InitialRetractAngle.Value = value
        Return value
    End Function

    ''' <summary>Chip break and dwell pull out by cut length: the criterion is set so and locked.</summary>
    Private Sub SetPulloutCriterionByMaximumCutLength()
        If GetPulloutCriterionValue() <> TurningPulloutTechnology.PulloutCriterion.PulloutByMaximumCutLength Then
            Me.SetPulloutCriterion(TurningPulloutTechnology.PulloutCriterion.PulloutByMaximumCutLength)
        End If
        AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.LockParameter(Me.PulloutCriterion)
    End Sub

    ''' <summary>
    ''' Parking between threading passes needs the passes written out: a threading canned cycle
    ''' is turned off while the pullout type is Park.
    ''' </summary>
    Private Sub CheckThreadingCannedCycleValue(modifiedFromUI As Boolean)
        If Me.ThreadingCannedCycle Is Nothing OrElse Me.PulloutType <> TurningPulloutTechnology.PulloutType.Park Then Return
        If CInt(Me.ThreadingCannedCycle.Value) <> 0 Then Me.ThreadingCannedCycle.Value = 0
    End Sub

End Class
