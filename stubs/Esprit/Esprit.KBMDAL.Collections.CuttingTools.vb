' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace ESPRIT.KBMDAL.Collections.CuttingTools

  Partial Public Class CuttingTools
    Inherits Global.Esprit.HostCollection
    Public Sub Fill(Optional arg1 As Object = Nothing)
    End Sub
  End Class

End Namespace
