Imports System.Runtime.CompilerServices
''' <summary>
''' Extension forms of the Double helpers, for callers that write value.D2R() or value.ToPercent.
''' </summary>
Public Module MathExtensions
	<Extension>
	Public Function D2R(ByVal angle As Double) As Double
		Return TrigonometryUtilities.D2R(angle)
	End Function
	<Extension>
	Public Function ToPercent(ByVal value As Double) As Decimal
		Return MathUtilities.ToPercent(value)
	End Function
End Module
