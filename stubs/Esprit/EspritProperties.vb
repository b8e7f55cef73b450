' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace EspritProperties

  Partial Public Class CustomProperties
    Inherits Global.Esprit.HostCollection
    Default Public ReadOnly Property Item(index As Object) As Global.EspritProperties.CustomProperty
      Get
        Return CType(ItemAt(index), Global.EspritProperties.CustomProperty)
      End Get
    End Property
  End Class

  Partial Public Class CustomProperty
    Public Property Name As String
    Public Property Value As Object
    Public Property VariableType As Object
  End Class

End Namespace
