' Holds three linked distances for center lines, keeping InsideRadius equal to CrossHairRadius
' plus InsideGapDistance, and two plain flags and an extension distance. Each linked setter drops
' the sign of its value and ignores values that would make the sum invalid. The defaults 10, 20
' and 10 already satisfy the sum.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports System
Imports System.Math
Imports System.Runtime.Serialization
Namespace Configuration
	''' <summary>
	''' Parameters for creating and formatting center lines.
	''' </summary>
	<DataContract(Namespace := "http://www.callania.com/xmlns")> _
	Public Class CenterLineDimensionOptions
		Implements DimensioningUtilities.ICenterLineDimensionOptions

		<DataMember()> Public Property CrossHairRadius() As Double Implements DimensioningUtilities.ICenterLineDimensionOptions.CrossHairRadius
			Get
				Return _CrossHairRadius
			End Get
			Set(value As Double)
				' The sign is dropped, so -15 is stored as 15; zero is ignored and leaves all
				' three values unchanged.
				value = Abs(value)
				If (value > 0) Then
					_CrossHairRadius = value
					' The gap stays fixed and the inside radius moves: with a gap of 10, a
					' crosshair radius of 15 gives an inside radius of 25.
					_InsideRadius = _CrossHairRadius + _InsideGapDistance
				End If
			End Set
		End Property
		Private _CrossHairRadius As Double = 10

		<DataMember()> Public Property InsideRadius() As Double Implements DimensioningUtilities.ICenterLineDimensionOptions.InsideRadius
			Get
				Return _InsideRadius
			End Get
			Set(value As Double)
				value = Abs(value)
				' The value must exceed the crosshair radius so the gap stays positive; with a
				' radius of 10, 8 is ignored while 30 sets the gap to 20.
				If (value > _CrossHairRadius) Then
					_InsideRadius = value
					_InsideGapDistance = _InsideRadius - _CrossHairRadius
				End If
			End Set
		End Property
		Private _InsideRadius As Double = 20

		<DataMember()> Public Property InsideDimensionsPercent As Boolean = True Implements DimensioningUtilities.ICenterLineDimensionOptions.InsideDimensionsPercent

		<DataMember()> Public Property InsideGapDistance() As Double Implements DimensioningUtilities.ICenterLineDimensionOptions.InsideGapDistance
			Get
				Return _InsideGapDistance
			End Get
			Set(value As Double)
				value = Abs(value)
				If (value > 0) Then
					_InsideGapDistance = value
					' Here the crosshair radius stays fixed and the inside radius follows the gap,
					' so a gap of 5 with a radius of 10 gives 15.
					_InsideRadius = _CrossHairRadius + _InsideGapDistance
				End If
			End Set
		End Property
		Private _InsideGapDistance As Double = 10

		<DataMember()> Public Property OutsideExtensionDistance As Double = 10 Implements DimensioningUtilities.ICenterLineDimensionOptions.OutsideExtensionDistance

		<DataMember()> Public Property OutsideDimensionsPercent As Boolean = True Implements DimensioningUtilities.ICenterLineDimensionOptions.OutsideDimensionsPercent
	End Class
End Namespace
