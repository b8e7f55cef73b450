''' <summary>
''' Holds the numeric technology sub-type values for profile threading rough and finish work, and
''' the CL code numbers for their parameters in two forms: CLStr_ as text and CL_ as an enum with
''' the same numbers.
''' </summary>
Public Class ProfileThreadingCLCodes
	Public Shared ReadOnly ProfileThreadingTechnologySubType As Integer = 4585
	Public Shared ReadOnly ProfileThreadingFinishTechnologySubType As Integer = 70121

	''' <summary>
	''' Text forms of the CL_ codes for lookups keyed by string; CL_ also has EdgeShiftRegister,
	''' RoughMaximumStepPercentOfWidth and TotalThreadLeads, which have no string form here.
	''' </summary>
	Public Class CLStr_
		Public Shared ReadOnly BackClearanceAngle As String = "180"
		Public Shared ReadOnly CollisionDetection As String = "235"
		Public Shared ReadOnly ControlEdgeShift As String = "699"
		Public Shared ReadOnly EndOffsetPositioningType As String = "7232"
		Public Shared ReadOnly FinishDirection As String = "1427"
		Public Shared ReadOnly FinishMode As String = "505"
		Public Shared ReadOnly FinishStepAlong As String = "1717"
		Public Shared ReadOnly FrontClearanceAngle As String = "397"
		Public Shared ReadOnly FullEngagePeckIncrement As String = "183"
		''' <summary>
		''' Shares "180" with BackClearanceAngle, so a lookup keyed by this text cannot tell the two
		''' apart.
		''' </summary>
		Public Shared ReadOnly LegacyFullEngagePeckIncrement As String = "180"
		''' <summary>
		''' CStr(4085) yields "4085", the same kind of value as the quoted literals around it.
		''' </summary>
		Public Shared ReadOnly PassesEndMode As String = CStr(4085)
		Public Shared ReadOnly RoughDepthVariation As String = "1422"
		Public Shared ReadOnly RoughMaximumStepOver As String = "217"
		Public Shared ReadOnly RoughPasses As String = "238"
		Public Shared ReadOnly RoughingDirection As String = "1424"
		Public Shared ReadOnly StartOffsetPositioningType As String = "7231"
		Public Shared ReadOnly ToolBlend As String = "236"
		Public Shared ReadOnly TotalThreadLength As String = CStr(4087)
		Public Shared ReadOnly UndercuttingMode As String = "2929"
		''' <summary>
		''' Same number as ProfileThreadingTechnologySubType.
		''' </summary>
		Public Shared ReadOnly ProfileFeatureSelection As String = CStr(4585)
	End Class

	Public Enum CL_
		BackClearanceAngle = 180
		CollisionDetection = 235
		ControlEdgeShift = 699
		EdgeShiftRegister = 700
		EndOffsetPositioningType = 7232
		FinishDirection = 1427
		FinishMode = 505
		FinishStepAlong = 1717
		FrontClearanceAngle = 397
		FullEngagePeckIncrement = 183
		''' <summary>
		''' Same value as BackClearanceAngle; converting 180 back to a CL_ name may give either
		''' member, so compare by value, not by name.
		''' </summary>
		LegacyFullEngagePeckIncrement = 180
		PassesEndMode = 4085
		RoughDepthVariation = 1422
		RoughMaximumStepOver = 217
		RoughMaximumStepPercentOfWidth = 444
		RoughPasses = 238
		RoughingDirection = 1424
		StartOffsetPositioningType = 7231
		ToolBlend = 236
		TotalThreadLeads = 4086
		TotalThreadLength = 4087
		UndercuttingMode = 2929
		ProfileFeatureSelection = 4585
	End Enum
End Class
