' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace Esprit

  Partial Public Class ESPBOUNDINGBOX
    Public Property MaxPointx As Double
    Public Property MaxPointy As Double
    Public Property MaxPointz As Double
    Public Property MinPointx As Double
    Public Property MinPointy As Double
    Public Property MinPointz As Double
  End Class

  Partial Public Structure ESPPLANE
    Public Property Ux As Double
    Public Property Uy As Double
    Public Property Uz As Double
    Public Property Vx As Double
    Public Property Vy As Double
    Public Property Vz As Double
    Public Property Wx As Double
    Public Property Wy As Double
    Public Property Wz As Double
    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double
  End Structure

  Partial Public Interface IMachineAxis
    Property Line As Global.EspritGeometry.ComLine
  End Interface

  ''' <summary>One item of a toolpath: its kind, its geometry and its numbers.</summary>
  Partial Public Structure ToolPathItem
    Public Property AuxCode As Integer
    Public Property data As Object
    Public Property ElementData As Double()
    Public Property Type As Global.EspritConstants.espToolPathItemType
  End Structure

End Namespace
