''' <summary>
''' Provides a default instance of the <see cref="SystemTolerance"/> class which can be used without
''' having to define a variable and instantiate it. To use this class, simply call the shared methods
''' using the form SystemToleranceProvider.&lt;MethodName&gt;. Or to access the instance of the provider
''' itself (e.g., to access the Value property), assign it to a variable of type SystemTolerance.
''' E.g.,
''' <code>
''' Dim tol As SystemTolerance = SystemToleranceProvider.DefaultSystemTolerance
''' tol.Value = 0.003
''' </code>
''' </summary>
<HideModuleName()>
Public Module SystemToleranceProvider
  ''' <summary>
  ''' Holds an instance of the SystemTolerance class for the module.
  ''' </summary>
  Private _DefaultSystemTolerance As New SystemTolerance
  ''' <summary>
  ''' Gets an instance of the SystemTolerance class to the outside world.
  ''' </summary>
  Public ReadOnly Property DefaultSystemTolerance() As SystemTolerance
    Get
      ' One shared instance; setting its Value changes the result of every function in this
      ' module.
      Return _DefaultSystemTolerance
    End Get
  End Property
  ''' <summary>
  ''' Each function here forwards to the shared instance, so its current Value is the tolerance
  ''' used.
  ''' </summary>
  Public Function EqualWithinTolerance(ByVal value1 As Double, ByVal value2 As Double) As Boolean
    Return DefaultSystemTolerance.EqualWithinTolerance(value1, value2)
  End Function
  Public Function GreaterThanOrEqualWithinTolerance(ByVal value1 As Double, ByVal value2 As Double) As Boolean
    Return DefaultSystemTolerance.GreaterThanOrEqualWithinTolerance(value1, value2)
  End Function
  ''' <summary>
  ''' With the default 0.000001, 0.0000005 is not greater than zero but 0.000002 is.
  ''' </summary>
  Public Function GreaterThanZero(ByVal value As Double) As Boolean
    Return DefaultSystemTolerance.GreaterThanZero(value)
  End Function
  Public Function LessThanOrEqualWithinTolerance(ByVal value1 As Double, ByVal value2 As Double) As Boolean
    Return DefaultSystemTolerance.LessThanOrEqualWithinTolerance(value1, value2)
  End Function
  Public Function OverTolerance(ByVal value As Double) As Boolean
    Return DefaultSystemTolerance.OverTolerance(value)
  End Function
  Public Function WithinTolerance(ByVal value As Double) As Boolean
    Return DefaultSystemTolerance.WithinTolerance(value)
  End Function
End Module
