' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace EspritMenus

  Partial Public Interface IMenu
    Inherits IEnumerable
    Function Add(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing, Optional arg4 As Object = Nothing) As Object
    ReadOnly Property Count As Integer
    Default ReadOnly Property Item(index As Object) As Object
    Sub Remove(Optional arg1 As Object = Nothing)
  End Interface

  Partial Public Interface IMenuItem
    Property Command As String
    Property SubMenu As Object
    Property Type As Object
  End Interface

  Partial Public Class MenuItem
    Public Property Command As String
    Public Property Name As String
  End Class

  Partial Public Class Menus
    Inherits Global.Esprit.HostCollection(Of Global.EspritMenus.IMenu)
  End Class

End Namespace
