''' <summary>
''' Defines a system library tolerance value for use in evaluating double values for equality.
''' </summary>
Public Class SystemTolerance
	''' <summary>
	''' This is the floor for Value and also the starting tolerance. With it, 1.0000005 and 1.0
	''' compare equal, but 1.000002 and 1.0 do not.
	''' </summary>
	Private Const MinimumTolerance As Double = 0.000001
	Protected _Value As Double = MinimumTolerance
	''' <summary>
	''' Determines if the two values are interpreted as equal within the specified tolerance value.
	''' </summary>
	Public Function EqualWithinTolerance(ByVal value1 As Double, ByVal value2 As Double) As Boolean
		Return Math.Abs(value1 - value2) <= _Value
	End Function
	''' <summary>
	''' Determines if the two values are interpreted as equal within the specified tolerance value.
	''' </summary>
	Public Shared Function EqualWithinTolerance(ByVal value1 As Double, ByVal value2 As Double, ByVal tolerance As Double) As Boolean
		' The Shared overloads apply the given tolerance with no minimum. A negative tolerance
		' makes every equality and within test false.
		Return Math.Abs(value1 - value2) <= tolerance
	End Function
	''' <summary>
	''' Determines if the value is positively or negatively over the specified tolerance value.
	''' </summary>
	Public Function OverTolerance(ByVal value As Double) As Boolean
		' For any value other than NaN, this is the exact complement of WithinTolerance.
		Return Math.Abs(value) > _Value
	End Function
	''' <summary>
	''' Determines if the value is positively or negatively over the specified tolerance value.
	''' </summary>
	Public Shared Function OverTolerance(ByVal value As Double, ByVal tolerance As Double) As Boolean
		Return Math.Abs(value) > tolerance
	End Function
	''' <summary>
	''' Gets (or Sets) the tolerance value used during each calculation and comparison. The value property must be >= 0.000001. If the assigned value is less than 0.000001, it is ignored and the existing tolerance value remains in effect.
	''' </summary>
	Public Property Value As Double
		Get
			Return _Value
		End Get
		Set(ByVal newValue As Double)
			' Values below the minimum, including zero, negatives and NaN, are ignored without
			' error, and the previous tolerance stays.
			If newValue >= MinimumTolerance Then _Value = newValue
		End Set
	End Property
	''' <summary>
	''' Determines if a value is to be interpreted as zero based on the specified tolerance value. Returns true if within the tolerance range.
	''' </summary>
	Public Function WithinTolerance(ByVal value As Double) As Boolean
		Return Math.Abs(value) <= _Value
	End Function
	''' <summary>
	''' Determines if a value is to be interpreted as zero based on the specified tolerance value. Returns true if within the tolerance range.
	''' </summary>
	Public Shared Function WithinTolerance(ByVal value As Double, ByVal tolerance As Double) As Boolean
		Return Math.Abs(value) <= tolerance
	End Function
End Class
