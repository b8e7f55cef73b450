' Plain stand-in of the host CAM program's API (not the maker's code): the knowledge base's
' speeds and feeds lists. Filling them reads the host's knowledge-base database, which is not
' here, so they stay empty.

Namespace ESPRIT.KBMDAL.Collections.SpeedsFeeds

  Partial Public Class MaterialClass
    Public Property Id As Guid
    Public Property Name As String
  End Class

  Partial Public Class MaterialClasses
    Inherits Global.Esprit.HostCollection
    Public Sub FillByStandard(Optional arg1 As Object = Nothing)
    End Sub
  End Class

  Partial Public Class MaterialCondition
    Public Property Id As Guid
    Public Property Name As String
  End Class

  Partial Public Class MaterialConditions
    Inherits Global.Esprit.HostCollection
    Public Sub FillByClass(Optional arg1 As Object = Nothing)
    End Sub
  End Class

  Partial Public Class Standard
    Public Property Id As Guid
    Public Property Name As String
  End Class

  Partial Public Class Standards
    Inherits Global.Esprit.HostCollection
    Public Sub Fill()
    End Sub
  End Class

End Namespace
