' Plain stand-in of the host CAM program's API (not the maker's code): the members that the
' add-in base (001) uses beyond those of 006 and 015.

Namespace Esprit

  Partial Public Class Application
    ''' <summary>The handle of the host's main window; the stand-in has none, so 0.</summary>
    Public Property HWND As Integer
  End Class

End Namespace
