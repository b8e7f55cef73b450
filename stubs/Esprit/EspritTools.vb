' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace EspritTools

  Partial Public Class Tools
    Inherits Global.Esprit.HostCollection
    Default Public ReadOnly Property Item(index As Object) As Global.EspritTechnology.Tool
      Get
        Return CType(ItemAt(index), Global.EspritTechnology.Tool)
      End Get
    End Property
    Public Sub Remove(Optional arg1 As Object = Nothing)
      RemoveItem(arg1)
    End Sub
  End Class

End Namespace
