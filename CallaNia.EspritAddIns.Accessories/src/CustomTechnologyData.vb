Imports EspritTechnology

' Custom Technology class which provides generic methods for getting parameter values.
Public MustInherit Class CustomTechnologyData
  Private ReadOnly technology As ITechnology
  Public Sub New(technology As ITechnology)
    Me.technology = technology
  End Sub

  ' Returns the value of a parameter as boolean.
  Protected Function GetBooleanValue(clCodeStr As String) As Boolean
    Return CBool(technology(clCodeStr).Value)
  End Function

  ' Returns the absolute value of a parameter as double.
  Protected Function GetDoubleValueAbs(clCodeStr As String) As Double
    ' Abs is applied after conversion, so -2.5 gives 2.5.
    Return System.Math.Abs(CDbl(technology(clCodeStr).Value))
  End Function

  ' Returns the value of a parameter as double.
  Protected Function GetDoubleValue(clCodeStr As String) As Double
    Return CDbl(technology(clCodeStr).Value)
  End Function

  ' Returns the absolute value of a parameter as integer.
  Protected Function GetIntegerValueAbs(clCodeStr As String) As Integer
    ' CInt rounds half to even before Abs, so -2.5 becomes -2 and then 2; Integer.MinValue makes
    ' Abs throw OverflowException.
    Return System.Math.Abs(CInt(technology(clCodeStr).Value))
  End Function

  ' Returns the value of a parameter as integer.
  Protected Function GetIntegerValue(clCodeStr As String) As Integer
    ' CInt rounds half to even, so 2.5 gives 2 and 3.5 gives 4.
    Return CInt(technology(clCodeStr).Value)
  End Function

  ' Returns the value of a parameter as string.
  Protected Function GetStringValue(clCodeStr As String) As String
    Return technology(clCodeStr).Value.ToString()
  End Function

End Class
