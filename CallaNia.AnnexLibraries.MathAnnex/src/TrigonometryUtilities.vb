''' <summary>
''' Circular trigonometry helpers and degree/radian conversion. All angles are in radians.
''' </summary>
Public Class TrigonometryUtilities
	''' <summary>Pi divided by 2 (Pi / 2), also 90 degrees in radians.</summary>
	Public Const PiHalves As Double = Math.PI / 2.0
	''' <summary>2 times Pi, also 360 degrees in radians.</summary>
	Public Const TwicePi As Double = 2.0 * Math.PI
	''' <summary>3 times Pi divided by 2, also 270 degrees in radians.</summary>
	Public Const THREE_PI_2 As Double = 3.0 * Math.PI / 2.0
	''' <summary>Used to convert degrees as radians, as in angle1 * TrigUtilities.D2RConversionFactor.</summary>
	Public Const D2RConversionFactor As Double = Math.PI / 180.0
	''' <summary>Used to convert radians to degrees, as in angle1 * TrigUtilities.R2DConversionFactor.</summary>
	Public Const R2DConversionFactor As Double = 180.0 / Math.PI
	''' <summary>The standard exception message.</summary>
	Private Const ExceptionMessage As String = "Argument is outside the domain of the function. The absolute value of X  cannot be less than 1."
	Public Shared Function AngleDifferenceIsEvenPiMultiple(ByVal angle1 As Double, ByRef angle2 As Double) As Boolean
		' Measures the difference in whole turns. CInt rounds to the nearest integer, so 2.9999999
		' turns becomes 3 and leaves a remainder near zero. For example, 0 and 4π give 2 turns and
		' True, while 0 and π give 0.5 and False.
		Dim turns As Double = ((angle2 - angle1) / TwicePi)
		' Turn counts beyond Integer range throw OverflowException.
		Dim wholeTurns As Integer = CInt(turns)
		' The shared default tolerance is applied to turns, not radians: 0.000001 turns is about
		' 0.0000063 radians.
		Return EqualWithinTolerance(turns - wholeTurns, 0.0)
	End Function
	''' <summary>Used to convert degrees to radians, as in angle1 * TrigUtilities.D2RConversionFactor.</summary>
	Public Shared Function D2R(ByVal angle As Double) As Double
		Return angle * D2RConversionFactor
	End Function
	''' <summary>Used to convert radians to degrees, as in angle1 * TrigUtilities.R2DConversionFactor.</summary>
	Public Shared Function R2D(ByVal angle As Double) As Double
		Return angle * R2DConversionFactor
	End Function
	''' <summary>The secant of an angle, 1 divided by the cosine of the angle.</summary>
	Public Shared Function Sec(ByVal angle As Double) As Double
		' Math.Cos(PiHalves) is about 6.1e-17 rather than zero, so Sec(PiHalves) returns about
		' 1.6e16, not infinity.
		Return 1.0 / Math.Cos(angle)
	End Function
	''' <summary>The cosecant of an angle, 1 divided by the sine of the angle.</summary>
	Public Shared Function Csc(ByVal angle As Double) As Double
		Return 1.0 / Math.Sin(angle)
	End Function
	''' <summary>The cotangent of an angle, 1 divided by the tangent of the angle.</summary>
	Public Shared Function Cot(ByVal angle As Double) As Double
		Return 1.0 / Math.Tan(angle)
	End Function
	''' <summary>The inverse of the Sec function.</summary>
	Public Shared Function ArcSec(ByVal value As Double) As Double
		If Math.Abs(value) < 1.0 Then
			Throw New ArgumentOutOfRangeException("value", ExceptionMessage)
		End If
		' Returns an angle from 0 to π. NaN passes the range check and returns NaN.
		Return Math.Acos(1.0 / value)
	End Function
	''' <summary>The inverse of the csc function.</summary>
	Public Shared Function ArcCsc(ByVal value As Double) As Double
		If Math.Abs(value) < 1.0 Then
			Throw New ArgumentOutOfRangeException("value", ExceptionMessage)
		End If
		' Returns an angle from -π/2 to π/2.
		Return Math.Asin(1.0 / value)
	End Function
	''' <summary>The inverse of the cot function.</summary>
	Public Shared Function ArcCot(ByVal value As Double) As Double
		' Zero is handled here to avoid the 1/0 division. Negative values give results below zero,
		' for example ArcCot(-1) is -π/4.
		If value = 0.0 Then
			Return PiHalves
		Else
			Return Math.Atan(1.0 / value)
		End If
	End Function
	''' <summary>Returns True if the sweep equals Two-Pi, i.e. the arc encloses a full circle.</summary>
	Public Shared Function SweepIsTwicePi(ByVal startAngle As Double, ByVal endAngle As Double) As Boolean
		' The absolute difference ignores direction, so a sweep from 2π down to 0 also counts. A
		' sweep of 4π does not.
		Return EqualWithinTolerance(Math.Abs(endAngle - startAngle), TwicePi)
	End Function
End Class
