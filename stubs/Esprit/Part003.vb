' Plain stand-in of the host CAM program's API (not the maker's code): the members that the eMerge
' add-in (003) calls, with plain behaviour.

Namespace ESPRIT.NetApi.Ribbon

  ''' <summary>The key of the ribbon button that was clicked.</summary>
  Public Class ButtonClickEventArgs
    Inherits EventArgs
    Public Sub New(key As String)
      Me.Key = key
    End Sub
    Public ReadOnly Property Key As String
  End Class

  Partial Public Interface IRibbon
    Event OnButtonClick As EventHandler(Of ButtonClickEventArgs)
  End Interface

  Partial Public Interface IRibbonButton
    Property Checked As Boolean
    Property Enabled As Boolean
  End Interface

  Partial Public Class RibbonStandIn
    Public Event OnButtonClick As EventHandler(Of ButtonClickEventArgs) Implements IRibbon.OnButtonClick

    ''' <summary>The user clicks the button of that key: the ribbon raises OnButtonClick.</summary>
    Public Sub ClickButton(key As String)
      RaiseEvent OnButtonClick(Me, New ButtonClickEventArgs(key))
    End Sub
  End Class

  Partial Public Class RibbonButton
    Public Property Checked As Boolean Implements IRibbonButton.Checked
    Public Property Enabled As Boolean = True Implements IRibbonButton.Enabled
  End Class

End Namespace

Namespace EspritCommands

  Public Delegate Sub _IAddInEvents_OnCommandEventHandler(Cookie As Integer, UserId As Integer)

  Partial Public Class AddIn
    Public Event OnCommand As _IAddInEvents_OnCommandEventHandler

    ''' <summary>The user runs a command that an add-in added: the host raises OnCommand.</summary>
    Public Sub RunCommand(cookie As Integer, userId As Integer)
      RaiseEvent OnCommand(cookie, userId)
    End Sub
  End Class

End Namespace

Namespace EspritTools

  Partial Public Class Tools
    ''' <summary>Adds a new tool of that style to the document's tools.</summary>
    Public Function Add(toolStyle As Global.EspritConstants.espToolType) As Global.EspritTechnology.Tool
      Dim tool As New Global.EspritTechnology.Tool() With {.ToolStyle = toolStyle}
      _items.Add(tool)
      Return tool
    End Function
  End Class

End Namespace
