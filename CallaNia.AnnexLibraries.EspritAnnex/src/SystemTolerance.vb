''' <summary>
''' Interprets a tolerance value to be no smaller than this value. Use this value as the tolerance when comparing
''' two values or to determine if a certain value is equal to zero within tolerance.
''' </summary>
Public Class SystemTolerance
  ''' <summary>
  ''' Can be used as a minimum value for the tolerance.
  ''' </summary>
  Private Const MinimumTolerance As Double = 0.000001
  ''' <summary>
  ''' The local working copy of the system tolerance.
  ''' </summary>
  Protected _Value As Double
  ''' <summary>
  ''' Initializes a new instance of the <see cref="SystemTolerance"/> class.
  ''' </summary>
  Public Sub New()
    ' Starts at 0.000001; the setter never lets it go lower.
    _Value = MinimumTolerance
  End Sub
  ''' <summary>
  ''' Determines whether the specified value1 is equal within tolerance to the specified value2.
  ''' </summary>
  ''' <param name="value1">The first value.</param>
  ''' <param name="value2">The second value.</param>
  ''' <returns>
  ''' 	<c>true</c> if the specified value1 is equal within tolerance to the specified value2; otherwise, <c>false</c>.
  ''' </returns>
  Public Function EqualWithinTolerance(ByVal value1 As Double, ByVal value2 As Double) As Boolean
    ' Inclusive: 2.0 and 2.0000005 are equal under the default, as is any pair whose difference
    ' exactly matches the tolerance.
    Return (Math.Abs(value1 - value2) <= _Value)
  End Function
  ''' <summary>
  ''' Determines whether the specified value1 is equal within the specified tolerance to the specified value2.
  ''' </summary>
  ''' <param name="value1">The value1.</param>
  ''' <param name="value2">The value2.</param>
  ''' <param name="tolerance">The tolerance.</param>
  ''' <returns>
  ''' 	<c>true</c> if the specified value1 is equal within the specified tolerance to the specified value2; otherwise, <c>false</c>.
  ''' </returns>
  Public Shared Function EqualWithinTolerance(ByVal value1 As Double, ByVal value2 As Double, ByVal tolerance As Double) As Boolean
    ' The given tolerance is not held to the minimum; 0 demands an exact match and a negative
    ' tolerance is never met.
    Return (Math.Abs(value1 - value2) <= tolerance)
  End Function
  ''' <summary>
  ''' Determines whether the first value is greater than or equal within tolerance to the second value.
  ''' </summary>
  ''' <param name="value1">The first value.</param>
  ''' <param name="value2">The second value.</param>
  ''' <returns>
  ''' 	<c>true</c> if the first value is greater than or equal within tolerance to the second value; otherwise, <c>false</c>.
  ''' </returns>
  Public Function GreaterThanOrEqualWithinTolerance(ByVal value1 As Double, ByVal value2 As Double) As Boolean
    ' True also when value1 falls short by no more than the tolerance, e.g. 4.9999995 against 5
    ' under the default.
    Return (value1 > value2) OrElse EqualWithinTolerance(value1, value2, _Value)
  End Function
  ''' <summary>
  ''' Determines whether the first value is greater than or equal within the specified tolerance to the second value.
  ''' </summary>
  ''' <param name="value1">The first value.</param>
  ''' <param name="value2">The second value.</param>
  ''' <param name="tolerance">The tolerance.</param>
  ''' <returns>
  ''' 	<c>true</c> if the first value is greater than or equal within the specified tolerance to the second value; otherwise, <c>false</c>.
  ''' </returns>
  Public Shared Function GreaterThanOrEqualWithinTolerance(ByVal value1 As Double, ByVal value2 As Double, ByVal tolerance As Double) As Boolean
    Return (value1 > value2) OrElse EqualWithinTolerance(value1, value2, tolerance)
  End Function
  ''' <summary>
  ''' Determines whether the specified value is greater than zero within tolerance.
  ''' </summary>
  ''' <param name="value">The value.</param>
  ''' <returns>
  ''' 	<c>true</c> if the specified value is greater than zero within tolerance; otherwise, <c>false</c>.
  ''' </returns>
  Public Function GreaterThanZero(ByVal value As Double) As Boolean
    ' A value inside the tolerance band counts as zero, so it must both exceed the tolerance in
    ' size and be positive.
    Return (Not WithinTolerance(value, _Value)) AndAlso (value > 0)
  End Function
  ''' <summary>
  ''' Determines whether the first value is less than or equal within tolerance to the second value.
  ''' </summary>
  ''' <param name="value1">The first value.</param>
  ''' <param name="value2">The second value.</param>
  ''' <returns>
  ''' 	<c>true</c> if the first value is less than or equal within tolerance to the second value; otherwise, <c>false</c>.
  ''' </returns>
  Public Function LessThanOrEqualWithinTolerance(ByVal value1 As Double, ByVal value2 As Double) As Boolean
    ' True also when value1 exceeds value2 by no more than the tolerance.
    Return (value1 < value2) OrElse EqualWithinTolerance(value1, value2, _Value)
  End Function
  ''' <summary>
  ''' Determines whether the first value is less than or equal within the specified tolerance to the second value.
  ''' </summary>
  ''' <param name="value1">The first value.</param>
  ''' <param name="value2">The second value.</param>
  ''' <param name="tolerance">The tolerance.</param>
  ''' <returns>
  ''' 	<c>true</c> if the first value is less than or equal within the specified tolerance to the second value; otherwise, <c>false</c>.
  ''' </returns>
  Public Shared Function LessThanOrEqualWithinTolerance(ByVal value1 As Double, ByVal value2 As Double, ByVal tolerance As Double) As Boolean
    Return (value1 < value2) OrElse EqualWithinTolerance(value1, value2, tolerance)
  End Function
  ''' <summary>
  ''' Determines whether the specified value is less than zero within tolerance.
  ''' </summary>
  ''' <param name="value">The value.</param>
  ''' <returns>
  ''' 	<c>true</c> if the specified value is less than zero within tolerance; otherwise, <c>false</c>.
  ''' </returns>
  Public Function LessThanZero(ByVal value As Double) As Boolean
    ' Mirrors GreaterThanZero: values from minus the tolerance up to zero count as zero, not
    ' negative.
    Return (Not WithinTolerance(value, _Value)) AndAlso (value < 0)
  End Function
  ''' <summary>
  ''' Determines whether the absolute value of the specified value is over the tolerance.
  ''' </summary>
  ''' <param name="value">The value.</param>
  ''' <returns>
  ''' 	<c>true</c> if the absolute value of the specified value is over the tolerance; otherwise, <c>false</c>.
  ''' </returns>
  Public Function OverTolerance(ByVal value As Double) As Boolean
    ' Strictly greater, so for any value other than NaN this is the opposite of
    ' WithinTolerance(value).
    Return (Math.Abs(value) > _Value)
  End Function
  ''' <summary>
  ''' Determines whether the absolute value of the specified value is over tolerance.
  ''' </summary>
  ''' <param name="value">The value.</param>
  ''' <param name="tolerance">The tolerance.</param>
  ''' <returns>
  ''' 	<c>true</c> if the absolute value of the specified value is over tolerance; otherwise, <c>false</c>.
  ''' </returns>
  Public Shared Function OverTolerance(ByVal value As Double, ByVal tolerance As Double) As Boolean
    Return (Math.Abs(value) > tolerance)
  End Function
  ''' <summary>
  ''' Gets or sets the tolerance defined by the SystemTolerance instance.
  ''' </summary>
  ''' <value>The tolerance.</value>
  Public Property Value() As Double
    Get
      Return _Value
    End Get
    Set(ByVal val As Double)
      ' Values below 0.000001 and NaN fail this test and are dropped without notice; the previous
      ' tolerance stays.
      If val >= MinimumTolerance Then
        _Value = val
      End If
    End Set
  End Property
  ''' <summary>
  ''' Determines whether the specified value is equal to zero within tolerance.
  ''' </summary>
  ''' <param name="value">The value.</param>
  ''' <returns>
  ''' 	<c>true</c> if the specified value is within tolerance; otherwise, <c>false</c>.
  ''' </returns>
  Public Function WithinTolerance(ByVal value As Double) As Boolean
    ' Inclusive, so a value equal in size to the tolerance counts as zero.
    Return (Math.Abs(value) <= _Value)
  End Function
  ''' <summary>
  ''' Determines whether the specified value is equal to zero within the specified tolerance.
  ''' </summary>
  ''' <param name="value">The value.</param>
  ''' <param name="tolerance">The tolerance.</param>
  ''' <returns>
  ''' 	<c>true</c> if the specified value is zero within the specified tolerance; otherwise, <c>false</c>.
  ''' </returns>
  Public Shared Function WithinTolerance(ByVal value As Double, ByVal tolerance As Double) As Boolean
    ' As with the shared EqualWithinTolerance, no minimum is enforced on tolerance.
    Return (Math.Abs(value) <= tolerance)
  End Function
End Class
