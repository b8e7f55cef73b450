Imports EspritConstants
Imports System.Runtime.Serialization
Imports System.ComponentModel
''' <summary>
''' Contains the flags that determine the naming convention and number of decimal places
''' applied in ESPRIT dialog boxes.
''' </summary>
<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class DisplayOptionsBase
	''' <summary>
	''' Not marked as a DataMember, so the unit is not serialized with the counts.
	''' </summary>
	Private _ActiveSystemUnit As espUnitType = espUnitType.espENGLISH
	''' <summary>
	''' Active precision that Refresh copies from the inch or metric count. It is not serialized, so
	''' Refresh must run to bring it in line with the unit.
	''' </summary>
	Protected _NumberOfDecimalPlaces As Integer = 6
	<DataMember(Name:="NumberOfDecimalPlacesInch")>
	Protected _NumberOfDecimalPlacesInch As Integer = 6
	<DataMember(Name:="NumberOfDecimalPlacesMetric")>
	Protected _NumberOfDecimalPlacesMetric As Integer = 4
	<DataMember(Name:="NumberOfDecimalPlacesForAngle")>
	Protected _NumberOfDecimalPlacesForAngle As Integer = 2
	<DataMember(Name:="NumberOfDecimalPlacesForPercent")>
	Protected _NumberOfDecimalPlacesForPercent As Integer = 0
	''' <summary>
	''' Cached format strings, none of them serialized. The Filled ones hold fixed-point "F" formats
	''' and the FormatString ones hold trimmed "0.#" formats.
	''' </summary>
	Private _FilledFormatDefault As String
	Private _FilledFormatAngleValue As String
	Private _FilledFormatInchValue As String
	Private _FilledFormatMetricValue As String
	Private _FilledFormatPercentValue As String
	Private _FormatStringDefault As String
	Private _FormatStringAngleValue As String
	Private _FormatStringInchValue As String
	Private _FormatStringMetricValue As String
	Private _FormatStringPercentValue As String

	<CategoryResource("ActiveDocument", False)>
	<DisplayNameResource("SystemUnit", False)>
	<[ReadOnly](True)>
	Public Property ActiveSystemUnit As espUnitType
		Get
			Return _ActiveSystemUnit
		End Get
		Set
			' Refresh follows the store because switching units changes which count becomes
			' NumberOfDecimalPlaces.
			_ActiveSystemUnit = Value
			Refresh()
		End Set
	End Property

	<Browsable(False)>
	Public ReadOnly Property NumberOfDecimalPlaces As Integer
		Get
			Return _NumberOfDecimalPlaces
		End Get
	End Property

	<CategoryResource("NumberOfDecimalPlaces", False)>
	<DisplayNameResource("Inch", False)>
	<DefaultValue(6)>
	Public Property NumberOfDecimalPlacesInch As Integer
		Get
			Return _NumberOfDecimalPlacesInch
		End Get
		Set(value As Integer)
			' Counts outside 0–15 and unchanged values are ignored, which also skips the Refresh.
			If value <> _NumberOfDecimalPlacesInch AndAlso value >= 0 AndAlso value <= 15 Then
				_NumberOfDecimalPlacesInch = value
				_FilledFormatInchValue = GetFilledFormatString(value)
				_FormatStringInchValue = GetFormatString(value)
				Refresh()
			End If
		End Set
	End Property

	<CategoryResource("NumberOfDecimalPlaces", False)>
	<DisplayNameResource("Metric", False)>
	<DefaultValue(4)>
	Public Property NumberOfDecimalPlacesMetric As Integer
		Get
			Return _NumberOfDecimalPlacesMetric
		End Get
		Set(value As Integer)
			If value <> _NumberOfDecimalPlacesMetric AndAlso value >= 0 AndAlso value <= 15 Then
				_NumberOfDecimalPlacesMetric = value
				_FilledFormatMetricValue = GetFilledFormatString(value)
				_FormatStringMetricValue = GetFormatString(value)
				Refresh()
			End If
		End Set
	End Property

	<CategoryResource("NumberOfDecimalPlaces", False)>
	<DisplayNameResource("AngleValues", False)>
	<DefaultValue(2)>
	Public Property NumberOfDecimalPlacesForAngle As Integer
		Get
			Return _NumberOfDecimalPlacesForAngle
		End Get
		Set(value As Integer)
			' No Refresh here, since the angle count never feeds NumberOfDecimalPlaces.
			If value <> _NumberOfDecimalPlacesForAngle AndAlso value >= 0 AndAlso value <= 15 Then
				_NumberOfDecimalPlacesForAngle = value
				_FilledFormatAngleValue = GetFilledFormatString(value)
				_FormatStringAngleValue = GetFormatString(value)
			End If
		End Set
	End Property

	<CategoryResource("NumberOfDecimalPlaces", False)>
	<DisplayNameResource("PercentValues", False)>
	<DefaultValue(0)>
	Public Property NumberOfDecimalPlacesForPercent As Integer
		Get
			Return _NumberOfDecimalPlacesForPercent
		End Get
		Set(value As Integer)
			If value <> _NumberOfDecimalPlacesForPercent AndAlso value >= 0 AndAlso value <= 15 Then
				_NumberOfDecimalPlacesForPercent = value
				_FilledFormatPercentValue = GetFilledFormatString(value)
				_FormatStringPercentValue = GetFormatString(value)
			End If
		End Set
	End Property

	''' <summary>
	''' Creates a string suitable for use in ToString to "fill in" the desired precision.
	''' </summary>
	Public Shared Function GetFilledFormatString(numberOfDecimalPlaces As Integer) As String
		' Standard fixed-point format: 3 gives "F3", so 1.5 prints as "1.500" with zeros padded to
		' exactly that many decimals.
		Return "F" & numberOfDecimalPlaces
	End Function

	''' <summary>
	''' Creates a string suitable for use in ToString to truncate the desired precision.
	''' </summary>
	Public Shared Function GetFormatString(numberOfDecimalPlaces As Integer) As String
		' Custom format whose "#" digits print only when significant: 3 gives "0.###", so 1.5
		' prints as "1.5" and 1.23456 as "1.235".
		Return "0." & New String("#"c, numberOfDecimalPlaces)
	End Function

	<Browsable(False)>
	Public ReadOnly Property FilledFormatDefault As String
		Get
			Return _FilledFormatDefault
		End Get
	End Property

	<Browsable(False)>
	Public ReadOnly Property FilledFormatAngleValue As String
		Get
			Return _FilledFormatAngleValue
		End Get
	End Property

	<Browsable(False)>
	Public ReadOnly Property FilledFormatInchValue As String
		Get
			Return _FilledFormatInchValue
		End Get
	End Property

	<Browsable(False)>
	Public ReadOnly Property FilledFormatMetricValue As String
		Get
			Return _FilledFormatMetricValue
		End Get
	End Property

	<Browsable(False)>
	Public ReadOnly Property FilledFormatPercentValue As String
		Get
			Return _FilledFormatPercentValue
		End Get
	End Property

	<Browsable(False)>
	Public ReadOnly Property FormatStringDefault As String
		Get
			Return _FormatStringDefault
		End Get
	End Property

	<Browsable(False)>
	Public ReadOnly Property FormatStringAngleValue As String
		Get
			Return _FormatStringAngleValue
		End Get
	End Property

	<Browsable(False)>
	Public ReadOnly Property FormatStringInchValue As String
		Get
			Return _FormatStringInchValue
		End Get
	End Property

	<Browsable(False)>
	Public ReadOnly Property FormatStringMetricValue As String
		Get
			Return _FormatStringMetricValue
		End Get
	End Property

	<Browsable(False)>
	Public ReadOnly Property FormatStringPercentValue As String
		Get
			Return _FormatStringPercentValue
		End Get
	End Property

	''' <summary>
	''' Sets the underlying fields.
	''' </summary>
	Public Sub Refresh()
		' Any unit other than espENGLISH, not just metric, selects the metric count.
		If _ActiveSystemUnit = espUnitType.espENGLISH Then
			_NumberOfDecimalPlaces = _NumberOfDecimalPlacesInch
		Else
			_NumberOfDecimalPlaces = _NumberOfDecimalPlacesMetric
		End If
		_FilledFormatDefault = GetFilledFormatString(_NumberOfDecimalPlaces)
		_FilledFormatAngleValue = GetFilledFormatString(_NumberOfDecimalPlacesForAngle)
		_FilledFormatInchValue = GetFilledFormatString(_NumberOfDecimalPlacesInch)
		_FilledFormatMetricValue = GetFilledFormatString(_NumberOfDecimalPlacesMetric)
		_FilledFormatPercentValue = GetFilledFormatString(NumberOfDecimalPlacesForPercent)
		_FormatStringDefault = GetFormatString(_NumberOfDecimalPlaces)
		_FormatStringAngleValue = GetFormatString(_NumberOfDecimalPlacesForAngle)
		_FormatStringInchValue = GetFormatString(_NumberOfDecimalPlacesInch)
		_FormatStringMetricValue = GetFormatString(_NumberOfDecimalPlacesMetric)
		_FormatStringPercentValue = GetFormatString(NumberOfDecimalPlacesForPercent)
	End Sub
End Class

''' <summary>
''' Supplies the shared DisplayOptions used by the data classes whenever no options are passed, such
''' as in their constructors.
''' </summary>
<HideModuleName()>
Friend Module DefaultDisplayOptionsProvider
	''' <summary>
	''' One instance for every caller, so changing its counts affects every later default rounding.
	''' </summary>
	Private _DefaultDisplayOptions As DisplayOptions

	''' <summary>
	''' Returns the default <see cref="DisplayOptions">Display Options</see>.</summary>
	Public ReadOnly Property DefaultDisplayOptions As DisplayOptions
		Get
			' Created on first access only. Refresh is needed because the constructor leaves the
			' format strings Nothing.
			If _DefaultDisplayOptions Is Nothing Then
				_DefaultDisplayOptions = New DisplayOptions()
				_DefaultDisplayOptions.Refresh()
			End If
			Return _DefaultDisplayOptions
		End Get
	End Property
End Module
