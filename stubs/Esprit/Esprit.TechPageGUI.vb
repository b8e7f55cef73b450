' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace ESPRIT.TechPageGUI

  Partial Public Class CustomEnum
    Public Function Add(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Sub Clear()
    End Sub
  End Class

  Partial Public Class CustomEnumItem
  End Class

  Partial Public Class Group
    Public Property GuiItems As Global.ESPRIT.TechPageGUI.GuiItems
    Public Property Name As String
    Public Property ResourceID As String
    Public Function SubGroups(Optional arg1 As Object = Nothing) As Global.ESPRIT.TechPageGUI.SubGroups
      Return Nothing
    End Function
  End Class

  Partial Public Class Groups
    Inherits Global.Esprit.HostCollection
    Default Public ReadOnly Property Item(index As Object) As Global.ESPRIT.TechPageGUI.Group
      Get
        Return CType(ItemAt(index), Global.ESPRIT.TechPageGUI.Group)
      End Get
    End Property
    Public Sub Remove(Optional arg1 As Object = Nothing)
      RemoveItem(arg1)
    End Sub
    Public Property Add As Object
  End Class

  ''' <summary>A parameter shown on a technology page: its CL code and name.</summary>
  Partial Public Class Parameter
    Public Property CLCode As Integer
    Public Property Name As String
  End Class

  Partial Public Class GuiItem
    Public Property Name As String
    Public Property Parameters As Object
  End Class

  Partial Public Class GuiItems
    Inherits Global.Esprit.HostCollection
    Public Function Add(Optional arg1 As Object = Nothing) As Object
      _items.Add(arg1)
      Return arg1
    End Function
    Public Function Insert(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Default Public ReadOnly Property Item(index As Object) As Global.ESPRIT.TechPageGUI.GuiItem
      Get
        Return CType(ItemAt(index), Global.ESPRIT.TechPageGUI.GuiItem)
      End Get
    End Property
    Public Sub Remove(Optional arg1 As Object = Nothing)
      RemoveItem(arg1)
    End Sub
  End Class

  Partial Public Class SubGroup
    Public Property GuiItems As Global.ESPRIT.TechPageGUI.GuiItems
    Public Property Name As String
    Public Property ResourceID As String
  End Class

  Partial Public Class SubGroups
    Inherits Global.Esprit.HostCollection
    Default Public ReadOnly Property Item(index As Object) As Global.ESPRIT.TechPageGUI.SubGroup
      Get
        Return CType(ItemAt(index), Global.ESPRIT.TechPageGUI.SubGroup)
      End Get
    End Property
    Public Sub Remove(Optional arg1 As Object = Nothing)
      RemoveItem(arg1)
    End Sub
    Public Property Add As Object
  End Class

  Partial Public Class TechInfo
    Public Property Groups As Global.ESPRIT.TechPageGUI.Groups
    Public Enum DigitizeType
      Chain = 0
    End Enum
  End Class

  Partial Public Class TechParameterArray
  End Class

  Partial Public Class TechParameterColorPicker
  End Class

  Partial Public Class TechParameterDBControl
  End Class

  Partial Public Class TechParameterEDMCutSettingsGrid
  End Class

  Partial Public Class TechParameterEnum
  End Class

  Partial Public Class TechParameterEnumReal
  End Class

  Partial Public Class TechParameterEnumRealDigitize
  End Class

  Partial Public Class TechParameterFileBrowse
    Public Property BrowseType As Object
    Public Property HideCaption As Boolean
    Public Enum FileBrowseType
      Geometry = 0
      Holder = 1
    End Enum
  End Class

  Partial Public Class TechParameterFileList
  End Class

  Partial Public Class TechParameterFontPicker
  End Class

  Partial Public Class TechParameterGraphicObjectMultiSelect
    Public Property DigitizeTypes As Object
    Public Property HideCaption As Boolean
  End Class

  Partial Public Class TechParameterGraphicObjectSingleSelect
    Public Property DigitizeTypes As Object
    Public Property HideCaption As Boolean
  End Class

  Partial Public Class TechParameterInteger
  End Class

  Partial Public Class TechParameterMultiLineText
    Public Property Height As Double
    Public Property HideCaption As Boolean
    Public Property MaxLines As Integer
    Public Property vScrollBar As Boolean
  End Class

  Partial Public Class TechParameterPercent
  End Class

  Partial Public Class TechParameterReal
  End Class

  Partial Public Class TechParameterReal2
  End Class

  Partial Public Class TechParameterReal3
  End Class

  Partial Public Class TechParameterRealDigitize
    Public Enum CalculationType
      X = 0
      Y = 1
      Z = 2
    End Enum
  End Class

  Partial Public Class TechParameterText
  End Class

  Partial Public Class TechParameterToolControl
  End Class

  Partial Public Class TechParameterToolPicture
    Public Shared Property eToolPictureType As Object
    Public Property HideCaption As Boolean
    Public Property ToolPictureType As Object
  End Class

  Partial Public Class TechParameterWorkPlanes
  End Class

  Partial Public Class TechParameterXYZSelect
    Public Property CalculationStyle As Object
    Public Property EnableZ As Boolean
    Public Enum ValueCalculationStyle
      Common = 0
    End Enum
  End Class

  Partial Public Class TechParameterZFromPlane
  End Class

End Namespace
