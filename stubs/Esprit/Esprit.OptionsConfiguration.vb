' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace ESPRIT.OptionsConfiguration

  Partial Public Class Factory
    Public Shared Function CreateConfiguration(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
  End Class

End Namespace
