' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace EspritTools

  Partial Public Class Tools
    Inherits Global.Esprit.HostCollection(Of Global.EspritTechnology.Tool)
  End Class

End Namespace
