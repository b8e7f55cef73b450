''' <summary>
''' Computes reciprocal hyperbolic functions as one over the matching Math function, and inverse
''' hyperbolic functions through their logarithm forms, all in shared methods that keep no state.
''' </summary>
Public Class HyperbolicTrigUtilities
	Public Shared Function Sech(ByVal angle As Double) As Double
		Return 1.0 / Math.Cosh(angle)
	End Function
	Public Shared Function Csch(ByVal angle As Double) As Double
		Return 1.0 / Math.Sinh(angle)
	End Function
	Public Shared Function Coth(ByVal angle As Double) As Double
		Return 1.0 / Math.Tanh(angle)
	End Function
	Public Shared Function ArcSinh(ByVal value As Double) As Double
		Return Math.Log(value + Math.Sqrt(value * value + 1.0))
	End Function
	Public Shared Function ArcCosh(ByVal value As Double) As Double
		Return Math.Log(value + Math.Sqrt(value * value - 1.0))
	End Function
	Public Shared Function ArcTanh(ByVal value As Double) As Double
		' For example, value = 0.5 gives ln(1.5 / 0.5) / 2, which is ln 3 / 2, about 0.549.
		Return Math.Log((1.0 + value) / (1.0 - value)) / 2.0
	End Function
	Public Shared Function ArcSech(ByVal value As Double) As Double
		Return Math.Log((Math.Sqrt(1.0 - value * value) + 1.0) / value)
	End Function
	Public Shared Function ArcCsch(ByVal value As Double) As Double
		' Math.Sign matches the root's sign to value, so value = -1 gives (-√2 + 1) / -1, about
		' 0.414, and a result of about -0.881.
		Return Math.Log((Math.Sign(value) * Math.Sqrt(value * value + 1.0) + 1.0) / value)
	End Function
	Public Shared Function ArcCoth(ByVal value As Double) As Double
		Return Math.Log((value + 1.0) / (value - 1.0)) / 2.0
	End Function
End Class
