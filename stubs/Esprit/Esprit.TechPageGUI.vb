' Plain stand-in of the host CAM program's API (not the maker's code): a technology page's layout
' (groups, sub-groups and their controls, each control with its parameters by CL code), kept in
' memory. Drawing the page is the host's.

Imports System.Collections.ObjectModel

Namespace ESPRIT.TechPageGUI

  ''' <summary>A parameter of a page control: its CL code and name.</summary>
  Partial Public Class Parameter
    Public Property CLCode As Integer
    Public Property Name As String
  End Class

  ''' <summary>The parameters of a control, found by CL code.</summary>
  Partial Public Class Parameters
    Inherits KeyedCollection(Of Integer, Parameter)
    Protected Overrides Function GetKeyForItem(item As Parameter) As Integer
      Return item.CLCode
    End Function
  End Class

  ''' <summary>A control of the page.</summary>
  Partial Public Class GuiItem
    Public Property Name As String
    Public Property HideCaption As Boolean
    Public ReadOnly Property Parameters As New Parameters()
  End Class

  ''' <summary>The controls of a group or sub-group, in order, found by name.</summary>
  Partial Public Class GuiItems
    Inherits KeyedCollection(Of String, GuiItem)
    Protected Overrides Function GetKeyForItem(item As GuiItem) As String
      Return item.Name
    End Function
  End Class

  Partial Public Class SubGroup
    Public Property Name As String
    Public Property ResourceID As String
    Public ReadOnly Property GuiItems As New GuiItems()
  End Class

  Partial Public Class SubGroups
    Inherits KeyedCollection(Of String, SubGroup)
    Protected Overrides Function GetKeyForItem(item As SubGroup) As String
      Return item.Name
    End Function
  End Class

  Partial Public Class Group
    Public Property Name As String
    Public Property ResourceID As String
    Public ReadOnly Property GuiItems As New GuiItems()
    Public ReadOnly Property SubGroups As New SubGroups()
  End Class

  Partial Public Class Groups
    Inherits KeyedCollection(Of String, Group)
    Protected Overrides Function GetKeyForItem(item As Group) As String
      Return item.Name
    End Function
  End Class

  ''' <summary>A technology page: its groups (tabs).</summary>
  Partial Public Class TechInfo
    Public ReadOnly Property Groups As New Groups()

    Public Enum DigitizeType
      Chain = 0
      eDigitizePartOperation = 1
    End Enum
  End Class

  Partial Public Class CustomEnumItem
    Public Sub New(text As String, value As Integer, image As Object)
      Me.Text = text
      Me.Value = value
      Me.Image = image
    End Sub

    Public ReadOnly Property Text As String
    Public ReadOnly Property Value As Integer
    Public ReadOnly Property Image As Object
  End Class

  ''' <summary>The choices of an enumerated parameter.</summary>
  Partial Public Class CustomEnum
    Inherits Collection(Of CustomEnumItem)
  End Class

  Partial Public Class TechParameterArray
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterColorPicker
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterDBControl
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterEDMCutSettingsGrid
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterEnum
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterEnumReal
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterFileList
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterFontPicker
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterInteger
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterPercent
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterReal
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterReal2
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterReal3
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterText
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterToolControl
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterWorkPlanes
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterZFromPlane
    Inherits GuiItem
  End Class

  Partial Public Class TechParameterEnumRealDigitize
    Inherits GuiItem
    Public Property CalculationStyle As TechParameterRealDigitize.CalculationType
  End Class

  Partial Public Class TechParameterRealDigitize
    Inherits GuiItem
    Public Property CalculationStyle As CalculationType

    Public Enum CalculationType
      X = 0
      Y = 1
      Z = 2
    End Enum
  End Class

  Partial Public Class TechParameterFileBrowse
    Inherits GuiItem
    Public Property BrowseType As FileBrowseType

    Public Enum FileBrowseType
      Geometry = 0
      Holder = 1
    End Enum
  End Class

  Partial Public Class TechParameterGraphicObjectMultiSelect
    Inherits GuiItem
    Public ReadOnly Property DigitizeTypes As New List(Of TechInfo.DigitizeType)
  End Class

  Partial Public Class TechParameterGraphicObjectSingleSelect
    Inherits GuiItem
    Public ReadOnly Property DigitizeTypes As New List(Of TechInfo.DigitizeType)
  End Class

  Partial Public Class TechParameterMultiLineText
    Inherits GuiItem
    Public Property Height As Integer
    Public Property MaxLines As Integer
    Public Property vScrollBar As Boolean
  End Class

  Partial Public Class TechParameterToolPicture
    Inherits GuiItem
    Public Property ToolPictureType As eToolPictureType

    Public Enum eToolPictureType
      Tool = 0
      Insert = 1
      Holder = 2
      Shank = 3
      MillCustom = 4
      TurnCustom = 5
    End Enum
  End Class

  Partial Public Class TechParameterXYZSelect
    Inherits GuiItem
    Public Property CalculationStyle As ValueCalculationStyle
    Public Property EnableZ As Boolean = True

    Public Enum ValueCalculationStyle
      Common = 0
    End Enum
  End Class

End Namespace
