' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace ESPRIT.NetApi.Ribbon

  Partial Public Interface IRibbon
    Function FindRibbonTab(Optional arg1 As Object = Nothing) As Object
    Property Tabs As Object
  End Interface

  Partial Public Interface IRibbonButton
  End Interface

  Partial Public Interface IRibbonButtonInfo
  End Interface

  Partial Public Interface IRibbonGroup
    Property Key As String
    Property Parent As Object
  End Interface

  Partial Public Interface IRibbonItems
    Function AddButton(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing, Optional arg4 As Object = Nothing) As Object
    Function AddSplitButton(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing) As Object
  End Interface

  Partial Public Interface IRibbonSplitButton
  End Interface

  Partial Public Interface IRibbonTab
    Property Groups As Global.ESPRIT.TechPageGUI.Groups
    Property Visible As Boolean
  End Interface

  Partial Public Class RibbonButtonInfo
    Public Property Caption As String
    Public Property Icon As Object
    Public Property Key As String
  End Class

End Namespace
