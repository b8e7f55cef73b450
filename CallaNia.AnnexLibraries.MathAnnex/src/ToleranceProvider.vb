''' <summary>
''' Defines a shared tolerance value for use in evaluating double values for equality. 
''' </summary>
<HideModuleName>
Friend Module ToleranceProvider
	''' <summary>
	''' One SystemTolerance is shared by every caller in the assembly. Setting
	''' DefaultTolerance.Value changes every comparison made through these functions.
	''' </summary>
	Private _DefaultTolerance As New SystemTolerance
	Public ReadOnly Property DefaultTolerance As SystemTolerance
		Get
			Return _DefaultTolerance
		End Get
	End Property
	''' <summary>
	''' Determines if the two values are interpreted as equal within the tolerance value assigned to the DefaultTolerance.Value property.
	''' </summary>
	Public Function EqualWithinTolerance(ByVal value1 As Double, ByVal value2 As Double) As Boolean
		' The test is inclusive, so a difference equal to the tolerance counts as equal. NaN is
		' never equal, never within and never over tolerance.
		Return Math.Abs(value1 - value2) <= _DefaultTolerance.Value
	End Function
	''' <summary>
	''' Determines if the value is positively or negatively over the tolerance assigned to the DefaultTolerance.Value property.
	''' </summary>
	Public Function OverTolerance(ByVal value As Double) As Boolean
		Return Math.Abs(value) > _DefaultTolerance.Value
	End Function
	''' <summary>
	''' Determines if a value is to be interpreted as zero based on the DefaultTolerance.Value tolerance. Returns true if within the tolerance range.
	''' </summary>
	Public Function WithinTolerance(ByVal value As Double) As Boolean
		Return Math.Abs(value) <= _DefaultTolerance.Value
	End Function
End Module
