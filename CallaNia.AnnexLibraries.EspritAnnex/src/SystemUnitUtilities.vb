' Reads and switches ESPRIT's inch/metric system unit, converts lengths between the two units, and
' tags text such as file names with the matching unit word. Current-unit queries go through
' EspritManager.SystemUnit, and SetSystemUnit and SwapSystemUnit change
' EspritManager.Configuration. The text helpers detect a unit word with case-insensitive regexes,
' then either replace it or insert " Inch" or " Metric" ahead of the extension through
' PathNameUtilities.
Imports System.Text.RegularExpressions
Imports EspritConstants
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class SystemUnitUtilities

#Region " Public Constants"

  Public Const InchSystemName As String = "Inch"
  ''' <summary>
  ''' There are 25.4 millimetres per inch, and the reverse factor is about 0.03937.
  ''' </summary>
  Public Const InchToMetricConversionFactor As Double = 25.4
  Public Const MetricSystemName As String = "Metric"
  Public Const MetricToInchConversionFactor As Double = (1.0 / 25.4)

#End Region

#Region " Private Constants"

  Private Const InchSystemNameForInsert As String = (" " & InchSystemName)
  Private Const MetricSystemNameForInsert As String = (" " & MetricSystemName)

#End Region

#Region " Private Static Variables"

  ''' <summary>
  ''' The captured non-letter before the word means "part inch" and "10inch" match. "Pinch" does not
  ''' match, and neither does a unit word at the very start of the text.
  ''' </summary>
  Private Shared ReadOnly InchRegex As New System.Text.RegularExpressions.Regex("([^A-Z])inch", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
  Private Shared ReadOnly MetricRegex As New System.Text.RegularExpressions.Regex("([^A-Z])metric", System.Text.RegularExpressions.RegexOptions.IgnoreCase)

  ''' <summary>
  ''' The current unit's name comes first and the opposite name second. ConvertSTLFile relies on
  ''' this order.
  ''' </summary>
  Private Shared ReadOnly _SystemUnitNames As String()() = New String()() {New String() {InchSystemName, MetricSystemName}, _
                                                                           New String() {MetricSystemName, InchSystemName}}

#End Region

#Region " Public Shared Methods"

  Public Shared Function ContainsInch(ByVal text As String) As Boolean
    Return InchRegex.Match(text).Success
  End Function

  Public Shared Function ContainsMetric(ByVal text As String) As Boolean
    Return MetricRegex.Match(text).Success
  End Function

  Public Shared Function InchMetric(ByVal inchValue As Double) As Double
    If EspritManager.SystemUnit(espUnitType.espInch) <> espUnitType.espInch Then
      ' In a metric document, 2 becomes 50.8. In an inch document, the value is returned
      ' unchanged.
      Return inchValue * InchToMetricConversionFactor
    End If
    Return inchValue
  End Function

  Public Shared Function InchMetric(ByVal inchValue As Double, Optional ByVal metricDecimalPlaces As Nullable(Of Integer) = Nothing) As Double
    If EspritManager.SystemUnit(espUnitType.espInch) = espUnitType.espInch Then
      Return inchValue
    End If

    Dim result As Double = inchValue * InchToMetricConversionFactor
    If metricDecimalPlaces.HasValue AndAlso (metricDecimalPlaces.Value >= 0) Then
      ' Rounding happens only on the metric path and only for zero or more places, so 0.3 rounded
      ' to 2 places gives 7.62.
      result = Math.Round(result, metricDecimalPlaces.Value)
    End If
    Return result
  End Function

  Public Shared Function InchMetric(ByVal inchValue As Double, ByVal metricValue As Double) As Double
    If EspritManager.SystemUnit(espUnitType.espInch) <> espUnitType.espInch Then
      ' A separately supplied metric value is chosen instead of being converted.
      Return metricValue
    End If
    Return inchValue
  End Function

  Public Shared Function InsertInchOnly(ByVal text As String) As String
    ' Text that already carries the unit word is returned unchanged, so the word is not added
    ' twice.
    If InchRegex.Match(text).Success Then Return text
    Return PathNameUtilities.InsertAheadOfExtension(text, InchSystemNameForInsert)
  End Function

  Public Shared Function InsertMetricOnly(ByVal text As String) As String
    If MetricRegex.Match(text).Success Then Return text
    Return PathNameUtilities.InsertAheadOfExtension(text, MetricSystemNameForInsert)
  End Function

  Public Shared Function ReplaceInchOrInsertMetric(ByVal text As String) As String
    With InchRegex
      If .Match(text).Success Then
        ' Every match is replaced, and $1 keeps the preceding character, so "part inch.stl"
        ' becomes "part Metric.stl".
        Return .Replace(text, "$1Metric")
      End If
    End With

    Return PathNameUtilities.InsertAheadOfExtension(text, MetricSystemNameForInsert)
  End Function

  Public Shared Function ReplaceMetricOrInsertInch(ByVal text As String) As String
    With MetricRegex
      If .Match(text).Success Then
        Return .Replace(text, "$1Inch")
      End If
    End With

    Return PathNameUtilities.InsertAheadOfExtension(text, InchSystemNameForInsert)
  End Function

  Public Shared Sub SetSystemUnit(ByVal unit As espUnitType)
    With EspritManager.Configuration
      ' The setting is written only when it actually differs.
      If .SystemUnit <> unit Then .SystemUnit = unit
    End With
  End Sub

  Public Shared Function SwapSystemUnit() As Boolean
    ' With no open document, priorUnit stays empty. The function then reaches its end without a
    ' Return and yields False.
    Dim priorUnit As Nullable(Of espUnitType) = If(EspritManager.Document IsNot Nothing, EspritManager.SystemUnit(espUnitType.espInch), New Nullable(Of espUnitType))
    If priorUnit.HasValue Then
      With EspritManager.Configuration
        If .SystemUnit = espUnitType.espInch Then
          .SystemUnit = espUnitType.espMetric
        Else
          .SystemUnit = espUnitType.espInch
        End If

        ' Reports whether the configured unit now differs from the unit read before the swap.
        Return (.SystemUnit <> priorUnit.Value)
      End With
    End If
  End Function

  Public Shared Function SystemUnitConversionFactor() As Double
    If EspritManager.SystemUnit(espUnitType.espInch) = espUnitType.espInch Then
      ' This factor converts current-unit values into the opposite unit: 25.4 from inch, and
      ' 1/25.4 from metric.
      Return InchToMetricConversionFactor
    End If
    Return MetricToInchConversionFactor
  End Function

  Public Shared Function SystemUnitName() As String
    If EspritManager.SystemUnit(espUnitType.espInch) = espUnitType.espInch Then
      Return InchSystemName
    End If
    Return MetricSystemName
  End Function

  Public Shared Function SystemUnitNameOpposite() As String
    If EspritManager.SystemUnit(espUnitType.espInch) = espUnitType.espInch Then
      Return MetricSystemName
    End If
    Return InchSystemName
  End Function

  Public Shared Function SystemUnitNames() As String()
    If EspritManager.SystemUnit(espUnitType.espInch) = espUnitType.espInch Then
      Return _SystemUnitNames(0)
    End If
    Return _SystemUnitNames(1)
  End Function

  Public Shared Function SystemUnitTypeOpposite() As espUnitType
    If EspritManager.SystemUnit(espUnitType.espInch) = espUnitType.espInch Then
      Return espUnitType.espMetric
    End If
    Return espUnitType.espInch
  End Function

  Public Shared Function UnitConversionFactor(ByVal unitType As espUnitType) As Double
    ' Any unit other than espInch is treated as metric by these unit-type helpers.
    If unitType = espUnitType.espInch Then
      Return InchToMetricConversionFactor
    End If
    Return MetricToInchConversionFactor
  End Function

  Public Shared Function UnitName(ByVal unitType As espUnitType) As String
    If unitType = espUnitType.espInch Then
      Return InchSystemName
    End If
    Return MetricSystemName
  End Function

  Public Shared Function UnitNameOpposite(ByVal unitType As espUnitType) As String
    If unitType = espUnitType.espInch Then
      Return MetricSystemName
    End If
    Return InchSystemName
  End Function

  Public Shared Function UnitTypeOpposite(ByVal unitType As espUnitType) As espUnitType
    If unitType = espUnitType.espInch Then
      Return espUnitType.espMetric
    End If
    Return espUnitType.espInch
  End Function

#End Region

End Class
