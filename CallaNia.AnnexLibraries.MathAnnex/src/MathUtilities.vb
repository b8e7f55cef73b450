''' <summary>
''' Shared helpers for averages, extremes, squares, step division, random numbers, percent
''' conversion and truncation.
''' </summary>
Public Class MathUtilities
	''' <summary>
	''' This is an instance field, unlike the Shared members, so it is read through an object of
	''' this class.
	''' </summary>
	Public ReadOnly Ln2 As Double = Math.Log(2.0)
	''' <summary> 
	''' Returns the arithmetic mean of the array of Doubles.
	''' </summary>
	Public Shared Function AverageOf(ByVal ParamArray values As Double()) As Double
		' A call with no values passes an empty array, and LINQ Average then throws
		' InvalidOperationException.
		Return values.Average
	End Function
	''' <summary> 
	''' Returns the arithmetic mean of the array of Doubles. The average will be rounded to the indicated number of decimal places.
	''' </summary>
	Public Shared Function AverageOf(ByVal numberOfDecimalPlaces As Integer, ByVal ParamArray values As Double()) As Double
		' Any count outside 0 to 17, including negatives, returns the unrounded mean. Math.Round
		' rounds midpoints to even, so a mean of 2.5 at zero places gives 2.
		Select Case numberOfDecimalPlaces
			Case 0 To 17
				Return Math.Round(values.Average, Math.Min(numberOfDecimalPlaces, 15))
			Case Else
				Return values.Average
		End Select
	End Function
	''' <summary> 
	''' Returns the arithmetic mean of the array of decimal values. 
	''' </summary>
	Public Shared Function AverageOf(ByVal ParamArray values As Decimal()) As Decimal
		Return values.Average
	End Function
	''' <summary> 
	''' Returns the arithmetic mean of the array of decimal values. The average will be rounded to the indicated number of decimal places.
	''' </summary>
	Public Shared Function AverageOf(ByVal numberOfDecimalPlaces As Integer, ByVal ParamArray values As Decimal()) As Decimal
		' Same 0 to 17 rule as the Double overload: outside it the unrounded mean is returned.
		Select Case numberOfDecimalPlaces
			Case 0 To 17
				Return Math.Round(values.Average, numberOfDecimalPlaces)
			Case Else
				Return values.Average
		End Select
	End Function
	''' <summary> 
	''' Returns an interval given the maximum interval allowed (stepOver), assuming it evenly divides between the specified wind start and end.
	''' </summary>
	''' <returns> The parameter 'returnNumberOfSteps' will be assigned the number of steps applied. </returns>
	Public Shared Function EvenStepOver(ByVal span As Double, ByVal maximumStepOver As Double, Optional ByRef returnNumberOfSteps As Integer = Nothing) As Double
		' Example: span 10 with maximum 3 gives 3.33 steps, rounded up to 4, so each step is 2.5
		' and never exceeds the maximum.
		Dim numberOfSteps As Double = Math.Abs(span / maximumStepOver)
		' An exact ratio such as 9 over 3 keeps 3 steps, so the step equals the maximum. A zero
		' maximum makes the ratio infinite, and the Integer conversion throws OverflowException.
		returnNumberOfSteps = Math.Floor(numberOfSteps)
		If numberOfSteps > returnNumberOfSteps Then
			returnNumberOfSteps += 1
		End If
		' The step keeps the sign of span, so -10 with maximum 3 gives -2.5. A zero span gives
		' zero steps and NaN.
		Return (span / returnNumberOfSteps)
	End Function
	''' <summary> 
	''' Returns an interval given the maximum interval allowed (stepOver), assuming it evenly divides between the specified wind start and end.
	''' </summary>
	''' <returns> The parameter 'returnNumberOfSteps' will be assigned the number of steps applied. </returns>
	Public Shared Function EvenStepOver(ByVal startValue As Double, ByVal endValue As Double, ByVal maximumStepOver As Double, Optional ByRef returnNumberOfSteps As Integer = Nothing) As Double
		' The span is negative when endValue is below startValue.
		Dim span As Double = endValue - startValue
		Return MathUtilities.EvenStepOver(span, maximumStepOver, returnNumberOfSteps)
	End Function
	Private Shared randomGenerator As Random
	''' <summary> 
	''' Returns a random number between the specified parameters.
	''' </summary>
	Public Shared Function GetRandom(ByVal minimum As Integer, ByVal maximum As Integer, Optional ByVal maximumInclusive As Boolean = True) As Integer
		' One generator is created on first use and then reused, so rapid calls continue one
		' sequence instead of each making a fresh time-seeded Random.
		If randomGenerator Is Nothing Then randomGenerator = New Random
		' Random.Next excludes its upper bound, so adding 1 makes maximum reachable: (1, 6) yields
		' 1 through 6. Next throws ArgumentOutOfRangeException when minimum exceeds the resulting
		' bound.
		If maximumInclusive Then maximum += 1
		Return randomGenerator.Next(minimum, maximum)
	End Function
	''' <summary> 
	''' The multiplicative inverse.
	''' </summary>
	Public Shared Function Inverse(ByVal value As Double) As Double
		' Zero gives positive or negative infinity rather than an error.
		Return 1.0 / value
	End Function
	''' <summary> 
	''' The multiplicative inverse.
	''' </summary>
	Public Shared Function Inverse(ByVal value As Decimal) As Decimal
		' Unlike the Double overload, zero throws DivideByZeroException.
		Return Decimal.One / value
	End Function
	''' <summary> 
	''' Return True if the integer is an even number (as opposed to an odd number).
	''' </summary>
	Public Shared Function IsEven(ByVal value As Integer) As Boolean
		Return (value Mod 2) = 0
	End Function
	''' <summary> 
	''' Return True if the integer is an even number (as opposed to an odd number).
	''' </summary>
	Public Shared Function IsEven(ByVal value As Long) As Boolean
		Return (value Mod 2) = 0
	End Function
	''' <summary> 
	''' Return True if the integer is an odd number (as opposed to an even number).
	''' </summary>
	Public Shared Function IsOdd(ByVal value As Integer) As Boolean
		' Mod keeps the sign of the dividend, so -3 Mod 2 is -1. Testing for not zero therefore
		' covers negative odd numbers.
		Return (value Mod 2) <> 0
	End Function
	''' <summary> 
	''' Return True if the integer is an odd number (as opposed to an even number).
	''' </summary>
	Public Shared Function IsOdd(ByVal value As Long) As Boolean
		Return (value Mod 2) <> 0
	End Function
	''' <summary> 
	''' Returns the highest value in the array of signed bytes.
	''' </summary>
	Public Shared Function MaximumOf(ByVal ParamArray values As SByte()) As SByte
		Return values.Max
	End Function
	''' <summary> 
	''' Returns the highest value in the array of unsigned bytes.
	''' </summary>
	Public Shared Function MaximumOf(ByVal ParamArray values As Byte()) As Byte
		Return values.Max
	End Function
	''' <summary> 
	''' Returns the highest integer value in the array of signed integers.
	''' </summary>
	Public Shared Function MaximumOf(ByVal ParamArray values As Short()) As Short
		Return values.Max
	End Function
	''' <summary> 
	''' Returns the highest integer value in the array of unsigned integers.
	''' </summary>
	Public Shared Function MaximumOf(ByVal ParamArray values As UShort()) As UShort
		Return values.Max
	End Function
	''' <summary> 
	''' Returns the highest integer value in the array of signed integers.
	''' </summary>
	Public Shared Function MaximumOf(ByVal ParamArray values As Integer()) As Integer
		Return values.Max
	End Function
	''' <summary> 
	''' Returns the highest integer value in the array of unsigned integers.
	''' </summary>
	Public Shared Function MaximumOf(ByVal ParamArray values As UInteger()) As UInteger
		Return values.Max
	End Function
	''' <summary> 
	''' Returns the highest long integer value in the array of signed long integers.
	''' </summary>
	Public Shared Function MaximumOf(ByVal ParamArray values As Long()) As Long
		Return values.Max
	End Function
	''' <summary> 
	''' Returns the highest long integer value in the array of unsigned long integers.
	''' </summary>
	Public Shared Function MaximumOf(ByVal ParamArray values As ULong()) As ULong
		Return values.Max
	End Function
	''' <summary> 
	''' Returns the highest value in the array of Singles.
	''' </summary>
	Public Shared Function MaximumOf(ByVal ParamArray values As Single()) As Single
		Return values.Max
	End Function
	''' <summary> 
	''' Returns the highest value in the array of Doubles.
	''' </summary>
	Public Shared Function MaximumOf(ByVal ParamArray values As Double()) As Double
		Return values.Max
	End Function
	''' <summary> 
	''' Returns the highest value in the array of decimal values.
	''' </summary>
	Public Shared Function MaximumOf(ByVal ParamArray values As Decimal()) As Decimal
		Return values.Max
	End Function
	''' <summary>
	''' Returns the lowest value in the array of signed bytes.
	''' </summary>
	Public Shared Function MinimumOf(ByVal ParamArray values As SByte()) As SByte
		Return values.Min
	End Function
	''' <summary>
	''' Returns the lowest value in the array of unsigned bytes.
	''' </summary>
	Public Shared Function MinimumOf(ByVal ParamArray values As Byte()) As Byte
		Return values.Min
	End Function
	''' <summary>
	''' Returns the lowest value in the array of signed integers.
	''' </summary>
	Public Shared Function MinimumOf(ByVal ParamArray values As Short()) As Short
		Return values.Min
	End Function
	''' <summary>
	''' Returns the lowest value in the array of unsigned integers.
	''' </summary>
	Public Shared Function MinimumOf(ByVal ParamArray values As UShort()) As UShort
		Return values.Min
	End Function
	''' <summary>
	''' Returns the lowest value in the array of signed integers.
	''' </summary>
	Public Shared Function MinimumOf(ByVal ParamArray values As Integer()) As Integer
		Return values.Min
	End Function
	''' <summary>
	''' Returns the lowest value in the array of unsigned integers.
	''' </summary>
	Public Shared Function MinimumOf(ByVal ParamArray values As UInteger()) As UInteger
		Return values.Min
	End Function
	''' <summary>
	''' Returns the lowest value in the array of signed long integer.
	''' </summary>
	Public Shared Function MinimumOf(ByVal ParamArray values As Long()) As Long
		Return values.Min
	End Function
	''' <summary>
	''' Returns the lowest value in the array of unsigned long integer.
	''' </summary>
	Public Shared Function MinimumOf(ByVal ParamArray values As ULong()) As ULong
		Return values.Min
	End Function
	''' <summary>
	''' Returns the lowest value in the array of Singles.
	''' </summary>
	Public Shared Function MinimumOf(ByVal ParamArray values As Single()) As Single
		Return values.Min
	End Function
	''' <summary>
	''' Returns the lowest value in the array of Doubles.
	''' </summary>
	Public Shared Function MinimumOf(ByVal ParamArray values As Double()) As Double
		Return values.Min
	End Function
	''' <summary>
	''' Returns the lowest value in the array of decimal values.
	''' </summary>
	Public Shared Function MinimumOf(ByVal ParamArray values As Decimal()) As Decimal
		Return values.Min
	End Function
	''' <summary>
	''' Returns the square of a number.
	''' </summary>
	Public Shared Function [Square](ByVal value As SByte) As SByte
		' Visual Basic keeps the operand type for the product, so a result beyond that type's
		' range raises OverflowException under integer overflow checking. For SByte, 12 squared
		' (144) already exceeds 127.
		Return value * value
	End Function
	''' <summary>
	''' Returns the square of a number.
	''' </summary>
	Public Shared Function [Square](ByVal value As Byte) As Byte
		' 16 squared exceeds 255, so inputs above 15 overflow.
		Return value * value
	End Function
	''' <summary>
	''' Returns the square of a number.
	''' </summary>
	Public Shared Function [Square](ByVal value As Short) As Short
		Return value * value
	End Function
	''' <summary>
	''' Returns the square of a number.
	''' </summary>
	Public Shared Function [Square](ByVal value As UShort) As UShort
		Return value * value
	End Function
	''' <summary>
	''' Returns the square of a number.
	''' </summary>
	Public Shared Function [Square](ByVal value As Integer) As Integer
		Return value * value
	End Function
	''' <summary>
	''' Returns the square of a number.
	''' </summary>
	Public Shared Function [Square](ByVal value As UInteger) As UInteger
		Return value * value
	End Function
	''' <summary>
	''' Returns the square of a number.
	''' </summary>
	Public Shared Function [Square](ByVal value As Long) As Long
		Return value * value
	End Function
	''' <summary>
	''' Returns the square of a number.
	''' </summary>
	Public Shared Function [Square](ByVal value As ULong) As ULong
		Return value * value
	End Function
	''' <summary>
	''' Returns the square of a number.
	''' </summary>
	Public Shared Function [Square](ByVal value As Single) As Single
		' Single and Double products beyond range become infinity instead of throwing.
		Return value * value
	End Function
	''' <summary>
	''' Returns the square of a number.
	''' </summary>
	Public Shared Function [Square](ByVal value As Double) As Double
		Return value * value
	End Function
	''' <summary>
	''' Returns the square of a number.
	''' </summary>
	Public Shared Function [Square](ByVal value As Decimal) As Decimal
		' Decimal products beyond its range throw OverflowException.
		Return value * value
	End Function
	''' <summary>
	''' Returns the total sum of the squares of the values.
	''' </summary>
	Public Shared Function SumOfSquares(ByVal ParamArray values As SByte()) As SByte
		' The running total has the element type, so the sum is capped at 127: 8 and 8 give 128
		' and overflow. An empty call returns 0.
		Dim total As SByte = 0
		For Each value As SByte In values
			total += value * value
		Next
		Return total
	End Function
	''' <summary>
	''' Returns the total sum of the squares of the values.
	''' </summary>
	Public Shared Function SumOfSquares(ByVal ParamArray values As Byte()) As Byte
		' Byte totals stop at 255: 10 and 11 give 221, while 12 and 12 give 288 and overflow.
		Dim total As Byte = 0
		For Each value As Byte In values
			total += value * value
		Next
		Return total
	End Function
	''' <summary>
	''' Returns the total sum of the squares of the values.
	''' </summary>
	Public Shared Function SumOfSquares(ByVal ParamArray values As Short()) As Short
		Dim total As Short = 0
		For Each value As Short In values
			total += value * value
		Next
		Return total
	End Function
	''' <summary>
	''' Returns the total sum of the squares of the values.
	''' </summary>
	Public Shared Function SumOfSquares(ByVal ParamArray values As UShort()) As UShort
		Dim total As UShort = 0
		For Each value As UShort In values
			total += value * value
		Next
		Return total
	End Function
	''' <summary>
	''' Returns the total sum of the squares of the values.
	''' </summary>
	Public Shared Function SumOfSquares(ByVal ParamArray values As Integer()) As Integer
		' LINQ Sum over Integer adds with overflow checking, so a total beyond Integer range
		' throws OverflowException. An empty call returns 0.
		Return values.Select(Function(v) v * v).Sum
	End Function
	''' <summary>
	''' Returns the total sum of the squares of the values.
	''' </summary>
	Public Shared Function SumOfSquares(ByVal ParamArray values As UInteger()) As UInteger
		Dim total As UInteger = 0
		For Each value As UInteger In values
			total += value * value
		Next
		Return total
	End Function
	''' <summary>
	''' Returns the total sum of the squares of the values.
	''' </summary>
	Public Shared Function SumOfSquares(ByVal ParamArray values As Long()) As Long
		Return values.Select(Function(v) v * v).Sum
	End Function
	''' <summary>
	''' Returns the total sum of the squares of the values.
	''' </summary>
	Public Shared Function SumOfSquares(ByVal ParamArray values As ULong()) As ULong
		Dim total As ULong = 0
		For Each value As ULong In values
			total += value * value
		Next
		Return total
	End Function
	''' <summary>
	''' Returns the total sum of the squares of the values.
	''' </summary>
	Public Shared Function SumOfSquares(ByVal ParamArray values As Single()) As Single
		' Single sums beyond range give infinity rather than an error.
		Return values.Select(Function(v) v * v).Sum
	End Function
	''' <summary>
	''' Returns the total sum of the squares of the values.
	''' </summary>
	Public Shared Function SumOfSquares(ByVal ParamArray values As Double()) As Double
		Return values.Select(Function(v) v * v).Sum
	End Function
	''' <summary>
	''' Returns the total sum of the squares of the values.
	''' </summary>
	Public Shared Function SumOfSquares(ByVal ParamArray values As Decimal()) As Decimal
		Return values.Select(Function(v) v * v).Sum
	End Function
	''' <summary>
	''' Converts a ratio, a number between 0.0 and 1.0 inclusive, into a percent, a number between 0 and 100 inclusive.
	''' </summary>
	''' <remarks>
	''' If the value is less than zero, its value is changed to the absolute value. If a value greater than one is passed, 50% (one-half) is returned.
	''' </remarks>
	Public Shared Function ToPercent(ByVal value As Double) As Decimal
		' Negative ratios are read as their magnitude, so -0.25 gives 25.
		value = Math.Abs(value)
		' Values above 1.0, and NaN, match no range and fall through to the 50 result.
		Select Case value
			Case 0.0 To 1.0
				Return 100D * CDec(value)
			Case Else
				Return 50D
		End Select
	End Function
	''' <summary>
	''' Converts a percent, a number between 0 and 100 inclusive, into a ratio, a number between 0.0 and 1.0 inclusive.
	''' </summary>
	''' <remarks>
	''' When the percent decrease or increase is specified, values greater than +100 (an increase of 1 to 2 times) will return 1.0, while values between -100 and 0 (a decrease to nothing) will return 0.0. Values less than -100 represent a negative ratio and will return zero (the ratio will be returned as an absolute value).
	''' </remarks>
	Public Shared Function ToRatio(ByVal percentValue As Double) As Double
		Select Case percentValue
			' Values above 100 clamp to 1.0, so 150 gives 1.0, not 1.5. Values above 0 up to 100
			' divide directly, so 50 gives 0.5.
			Case Is > 100.0
				Return 1.0
			Case 0.0
				Return 0.0
			' In this range the value is read as a decrease from the whole: -25 becomes 75, giving
			' 0.75, and -100 gives 0.
			Case -100.0 To 0.0
				percentValue += 100.0
			Case Is < -100.0
				Return 0.0
		End Select
		Return percentValue / 100.0
	End Function
	''' <summary>
	''' Truncates the decimal places of the provided value by the number of digits specified.
	''' </summary>
	''' <param name="value">The value to truncate.</param>
	''' <param name="numberOfDigits">The number of digits to truncate the decimal to, default value is zero.</param>
	Public Shared Function Trunc(ByVal value As Double, Optional ByVal numberOfDigits As Integer = 0) As Double
		' A negative digit count is treated as positive, so -2 acts like 2.
		numberOfDigits = Math.Abs(numberOfDigits)
		If numberOfDigits > 0 Then
			' This builds 10 to the power numberOfDigits as a Double.
			Dim factor As Double = Math.Pow(10.0, numberOfDigits)
			' Fix drops the fraction toward zero: 3.14159 with 2 digits becomes 314.159, then 314,
			' then 3.14. Likewise -2.567 becomes -2.56.
			Return Fix(factor * value) / factor
		Else
			Return Fix(value)
		End If
	End Function
End Class
