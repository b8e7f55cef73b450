' Extends the base display options with a decimal-place count for parametric U/V values and two
' face-selection step percentages for U and V. Each setter silently drops values that are out of
' range or unchanged. The percent getters round to the base class's percent precision on every
' read.
Imports System.Runtime.Serialization
Imports System.ComponentModel
''' <summary>
''' Contains the flags that determine the naming convention and number of decimal places
''' applied in ESPRIT dialog boxes.
''' </summary>
<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class DisplayOptions
	Inherits DisplayOptionsBase
	<DataMember(Name:="NumberOfDecimalPlacesParametricUV")>
	Protected _NumberOfDecimalPlacesParametricUV As Integer = 6
	<DataMember(Name:="UIncrementPercent")>
	Protected _UIncrementPercent As Decimal = 20D
	<DataMember(Name:="VIncrementPercent")>
	Protected _VIncrementPercent As Decimal = 20D

	<CategoryResource("NumberOfDecimalPlaces", False)>
	<DisplayNameResource("ParametricUV", False)>
	<DefaultValue(6)>
	Public Property NumberOfDecimalPlacesParametricUV As Integer
		Get
			Return _NumberOfDecimalPlacesParametricUV
		End Get
		Set(value As Integer)
			' Only values from 0 through 15 that differ from the current one are stored; anything
			' else is dropped without error.
			If value <> _NumberOfDecimalPlacesParametricUV AndAlso value >= 0 AndAlso value <= 15 Then
				_NumberOfDecimalPlacesParametricUV = value
			End If
		End Set
	End Property

	<CategoryResource("FaceSelection", False)>
	<DisplayNameResource("PercentIncrementU", False)>
	<DefaultValue(GetType(Decimal), "20")>
	<RefreshProperties(System.ComponentModel.RefreshProperties.[All])>
	Public Property UIncrementPercent As Decimal
		Get
			' Rounded on read to NumberOfDecimalPlacesForPercent, which defaults to 0. A stored
			' 20.6 reads as 21, and 20.5 reads as 20 because Math.Round on a Decimal rounds halves
			' to even.
			Return Math.Round(_UIncrementPercent, NumberOfDecimalPlacesForPercent)
		End Get
		Set(value As Decimal)
			' Only 0 through 100 inclusive is accepted.
			If _UIncrementPercent <> value AndAlso value >= 0D AndAlso value <= 100D Then
				_UIncrementPercent = value
			End If
		End Set
	End Property

	<CategoryResource("FaceSelection", False)>
	<DisplayNameResource("PercentIncrementV", False)>
	<DefaultValue(GetType(Decimal), "20")>
	<RefreshProperties(System.ComponentModel.RefreshProperties.[All])>
	Public Property VIncrementPercent As Decimal
		Get
			Return Math.Round(_VIncrementPercent, NumberOfDecimalPlacesForPercent)
		End Get
		Set(value As Decimal)
			If _VIncrementPercent <> value AndAlso value >= 0D AndAlso value <= 100D Then
				_VIncrementPercent = value
			End If
		End Set
	End Property

End Class
