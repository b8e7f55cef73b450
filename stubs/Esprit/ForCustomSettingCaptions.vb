' Plain stand-in of the host CAM program's API (not the maker's code): the members that the Custom
' Setting Caption Manager and Designer call and the base lacks. A document's machine
' setup names its machine file and raises OnModify when another is set; a technology created by type
' holds its parameters (ten custom settings among them); the technology page lists the visible
' parameters of a technology by caption.

Namespace Esprit

  Public Delegate Sub _IMachineSetupEvents_OnModifyEventHandler()

  Partial Public Class MachineSetup
    Public Event OnModify As _IMachineSetupEvents_OnModifyEventHandler

    Private _MachineFileName As String = ""

    ''' <summary>The machine file of the setup; setting another one raises OnModify.</summary>
    Public Property MachineFileName As String
      Get
        Return _MachineFileName
      End Get
      Set(value As String)
        If value = _MachineFileName Then Return
        _MachineFileName = value
        RaiseEvent OnModify()
      End Set
    End Property
  End Class

  Partial Public Class Application
    ''' <summary>
    ''' Opens a document that was read before (the stand-in host keeps the documents closed in its
    ''' run) with what it holds, and raises AfterDocumentOpen.
    ''' </summary>
    Public Function OpenDocument(fileName As String, content As Document) As Document
      If Document IsNot Nothing Then CloseDocument()
      Document = content
      Document.DocumentProperties.Path = fileName
      Document.Saved = True
      RaiseEvent AfterDocumentOpen(fileName)
      Return Document
    End Function

    ''' <summary>A path with its %NAME% variables expanded.</summary>
    Public Function ExpandPath(path As String) As String
      If path Is Nothing Then Return Nothing
      Return Environment.ExpandEnvironmentVariables(path)
    End Function
  End Class

End Namespace

Namespace EspritTechnology

  ''' <summary>A technology holds its parameters; they are found by name or by CL code.</summary>
  Partial Public Class Technology
    Implements ITechnology

    Private technologyName As String
    Private technologyCustomProperties As New Global.EspritProperties.CustomProperties()
    Private technologySubType As Object

    ''' <summary>Adds a parameter to the technology.</summary>
    Public Function AddParameter(parameter As Parameter) As Parameter
      _items.Add(parameter)
      Return parameter
    End Function

    Private Function FindClCode(clCode As Object) As Parameter
      Return _items.OfType(Of Parameter)().FirstOrDefault(Function(parameter) parameter.ClCode = CInt(clCode))
    End Function

    Private Function ITechnology_AddClCode(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing) As Object Implements ITechnology.AddClCode
      Return AddParameter(New Parameter With {.ClCode = CInt(arg1), .TechnologyCodeType = arg2, .Name = CStr(arg3), .Caption = CStr(arg3), .UserAdded = True})
    End Function

    ''' <summary>Copies the values of the parameters into the same-named parameters of the target.</summary>
    Private Function ITechnology_CopyTo(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object Implements ITechnology.CopyTo
      Dim target As ITechnology = CType(arg1, ITechnology)
      For Each parameter As Parameter In _items.OfType(Of Parameter)()
        Dim targetParameter As Parameter = TryCast(target(parameter.Name), Parameter)
        If targetParameter IsNot Nothing Then targetParameter.Value = parameter.Value
      Next
      Return target
    End Function

    Private Property ITechnology_CustomProperties As Global.EspritProperties.CustomProperties Implements ITechnology.CustomProperties
      Get
        Return technologyCustomProperties
      End Get
      Set(value As Global.EspritProperties.CustomProperties)
        technologyCustomProperties = value
      End Set
    End Property

    Private Function ITechnology_HasClCode(Optional arg1 As Object = Nothing) As Boolean Implements ITechnology.HasClCode
      Return FindClCode(arg1) IsNot Nothing
    End Function

    ''' <summary>A parameter by its name, else by the text of its CL code, else by its number from 1.</summary>
    Private ReadOnly Property ITechnology_Item(index As Object) As Parameter Implements ITechnology.Item
      Get
        If TypeOf index Is String Then
          Dim found As Object = ItemAt(index)
          If found Is Nothing AndAlso IsNumeric(index) Then found = FindClCode(index)
          Return TryCast(found, Parameter)
        End If
        Return TryCast(ItemAt(index), Parameter)
      End Get
    End Property

    Private Property ITechnology_Name As String Implements ITechnology.Name
      Get
        Return technologyName
      End Get
      Set(value As String)
        technologyName = value
      End Set
    End Property

    Private Sub ITechnology_RemoveClCode(Optional arg1 As Object = Nothing) Implements ITechnology.RemoveClCode
      _items.Remove(FindClCode(arg1))
    End Sub

    Private Property ITechnology_TechnologySubType As Object Implements ITechnology.TechnologySubType
      Get
        Return technologySubType
      End Get
      Set(value As Object)
        technologySubType = value
      End Set
    End Property

    Private Property ITechnology_TechnologyType As Object Implements ITechnology.TechnologyType
      Get
        Return TechnologyType
      End Get
      Set(value As Object)
        TechnologyType = value
      End Set
    End Property
  End Class

  Partial Public Class TechnologyUtility
    ''' <summary>The number of custom settings a technology has (CustomSetting1 ...).</summary>
    Public Const CustomSettingCount As Integer = 10

    ''' <summary>
    ''' A new technology of the type, in the unit: its Unit parameter and its custom settings, each
    ''' captioned "Custom Setting n".
    ''' </summary>
    Public Function CreateTechnology(technologyType As Global.EspritConstants.espTechnologyType, unit As Global.EspritConstants.espUnitType) As ITechnology
      Dim technology As New Technology With {.TechnologyType = technologyType}
      CType(technology, ITechnology).Name = technologyType.ToString()
      technology.AddParameter(New Parameter With {.Name = "Unit", .Caption = "Unit", .Value = If(unit = Global.EspritConstants.espUnitType.espInch, "Inch", "Metric")})
      For number As Integer = 1 To CustomSettingCount
        technology.AddParameter(New Parameter With {.Name = "CustomSetting" & number, .Caption = "Custom Setting " & number, .Value = ""})
      Next
      Return technology
    End Function
  End Class

End Namespace

Namespace ESPRIT.TechEditor

  ''' <summary>What a technology page edits: the technology and how.</summary>
  Public Class DefaultTechnologyHandler
    Public Sub New(technology As Global.EspritTechnology.ITechnology, isEdit As Boolean, techEditType As Global.EspritConstants.espTechEditType)
      Me.Technology = technology
      Me.IsEdit = isEdit
      Me.TechEditType = techEditType
    End Sub

    Public ReadOnly Property Technology As Global.EspritTechnology.ITechnology
    Public ReadOnly Property IsEdit As Boolean
    Public ReadOnly Property TechEditType As Global.EspritConstants.espTechEditType
  End Class

  Public Class Commands
    ''' <summary>A technology page for the handler's technology.</summary>
    Public Function GetTechPage(defaultHandler As DefaultTechnologyHandler) As TechControls.TechPage
      Return New TechControls.TechPage(defaultHandler)
    End Function
  End Class

End Namespace

Namespace ESPRIT.TechEditor.TechControls

  Public Class TechPageExitEventArgs
    Inherits EventArgs
  End Class

  ''' <summary>
  ''' The page of a technology: a label with the caption and a box with the value of each parameter
  ''' that is not hidden, and an OK button that leaves the page.
  ''' </summary>
  Public Class TechPage
    Inherits System.Windows.Forms.Panel

    Public Event OnTechPageExit(sender As Object, e As TechPageExitEventArgs)

    Public Sub New(handler As DefaultTechnologyHandler)
      AutoScroll = True
      Dim top As Integer = 4
      For Each parameter As Global.EspritTechnology.Parameter In handler.Technology
        If parameter.Hidden Then Continue For
        Controls.Add(New System.Windows.Forms.Label With {.Name = parameter.Name, .Text = parameter.Caption, .Left = 4, .Top = top, .Width = 140})
        Controls.Add(New System.Windows.Forms.TextBox With {.Name = parameter.Name & "Value", .Text = CStr(parameter.Value), .Left = 148, .Top = top, .Width = 90})
        top += 26
      Next
      Dim exitButton As New System.Windows.Forms.Button With {.Name = "OK", .Text = "OK", .Left = 4, .Top = top}
      AddHandler exitButton.Click, Sub() RaiseEvent OnTechPageExit(Me, New TechPageExitEventArgs())
      Controls.Add(exitButton)
    End Sub
  End Class

End Namespace

Namespace ESPRIT.OptionsConfiguration

  Partial Public Class Factory
    ''' <summary>The host's options as they are stored: a new copy at each call.</summary>
    Public Shared Function CreateConfiguration() As Model.IConfiguration
      Return New Model.Options()
    End Function
  End Class

End Namespace

Namespace ESPRIT.OptionsConfiguration.Model

  Partial Public Interface IConfiguration
    ReadOnly Property General As GeneralOptions
  End Interface

  ''' <summary>The host's options: the general ones hold the language of its user interface.</summary>
  Public Class Options
    Implements IConfiguration
    Public Property AutoSave As Object Implements IConfiguration.AutoSave
    Public ReadOnly Property General As New GeneralOptions() Implements IConfiguration.General
  End Class

  Public Class GeneralOptions
    Public Property Language As Global.EspritConstants.espLanguage = Global.EspritConstants.espLanguage.espLanguageEnglishUs
  End Class

End Namespace
