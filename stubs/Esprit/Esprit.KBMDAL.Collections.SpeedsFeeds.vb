' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace ESPRIT.KBMDAL.Collections.SpeedsFeeds

  Partial Public Class MaterialClass
  End Class

  Partial Public Class MaterialClasses
    Inherits Global.Esprit.HostCollection
    Public Sub FillByStandard(Optional arg1 As Object = Nothing)
    End Sub
  End Class

  Partial Public Class MaterialCondition
  End Class

  Partial Public Class MaterialConditions
    Inherits Global.Esprit.HostCollection
    Public Sub FillByClass(Optional arg1 As Object = Nothing)
    End Sub
  End Class

  Partial Public Class Standard
  End Class

  Partial Public Class Standards
    Inherits Global.Esprit.HostCollection
    Public Sub Fill()
    End Sub
  End Class

End Namespace
