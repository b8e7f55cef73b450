' Plain stand-in of the host CAM program's API (not the maker's code): the application, its
' configuration and windows. It keeps what is set, holds one open document, raises the document
' events where the host would, and its licence check always refuses.

Namespace Esprit

  ''' <summary>
  ''' The host application. The stand-in host program creates it and drives it through
  ''' <see cref="OpenDocument"/>, <see cref="NewDocument"/>, <see cref="CloseDocument"/> and
  ''' <see cref="Shutdown"/>, which raise the events the add-ins follow.
  ''' </summary>
  Partial Public Class Application
    Implements IDualApplication

    Public Event AfterDocumentOpen(fileName As String)
    Public Event AfterTemplateOpen(fileName As String)
    Public Event AfterNewDocumentOpen()
    Public Event BeforeDocumentClose()
    Public Event AfterDocumentClose()
    Public Event BeforeQuit()

    Public Property AddIn As Global.EspritCommands.AddIn = New Global.EspritCommands.AddIn()
    Public Property MajorVersion As Integer = 1
    Public Property MinorVersion As Integer = 0
    Public Property ReleaseNumber As Integer = 0
    Public Property BuildNumber As Integer = 0
    Public Property LicenseKey As String = ""
    Public Property HWND As Integer
    Public Property CommandProcessingState As Object
    Public Property Processing As Boolean
    Public Property Configuration As New Configuration() Implements IDualApplication.Configuration
    Public Property Document As Document
    Public Property Ribbon As Object = New Global.ESPRIT.NetApi.Ribbon.RibbonStandIn()
    Public Property TempDir As String = IO.Path.GetTempPath()
    Public Property VBE As New Global.Microsoft.Vbe.Interop.VBE()
    Public Property OutputWindow As New OutputWindow()
    Public Property EventWindow As New EventWindow()
    Public Property Menus As New Global.EspritMenus.Menus()
    Public Property SolidSession As New Global.EspritSolids.SolidSession()
    Public Property HolesRecognition As New Global.EspritSolidsHoles.HolesRecognition()

    ''' <summary>The host's licence check: no option is licensed here.</summary>
    Public Function OptionLicensed(optionNumber As Integer) As Boolean
      Return False
    End Function

    ''' <summary>Opens a document from a file name (nothing is read) and raises AfterDocumentOpen.</summary>
    Public Function OpenDocument(fileName As String) As Document
      If Document IsNot Nothing Then CloseDocument()
      Document = New Document(Me)
      Document.DocumentProperties.Path = fileName
      Document.Saved = True
      RaiseEvent AfterDocumentOpen(fileName)
      Return Document
    End Function

    ''' <summary>Opens a new document from a template and raises AfterTemplateOpen.</summary>
    Public Function NewDocument(Optional templateFileName As String = "") As Document
      If Document IsNot Nothing Then CloseDocument()
      Document = New Document(Me)
      RaiseEvent AfterTemplateOpen(templateFileName)
      Return Document
    End Function

    ''' <summary>Closes the open document, raising BeforeDocumentClose and AfterDocumentClose.</summary>
    Public Sub CloseDocument()
      If Document Is Nothing Then Return
      RaiseEvent BeforeDocumentClose()
      Document = Nothing
      RaiseEvent AfterDocumentClose()
    End Sub

    ''' <summary>The host shutting down: raises BeforeQuit, then closes the open document.</summary>
    Public Sub Shutdown()
      RaiseEvent BeforeQuit()
      CloseDocument()
    End Sub

  End Class

  Partial Public Interface IDualApplication
  End Interface

  Partial Public Class Configuration
    Public Property ApproximationTolerance As Double = 0.001
    Public Property BmpFile As New BmpFileSettings()
    Public Property Language As Global.EspritConstants.espLanguage = Global.EspritConstants.espLanguage.espLanguageEnglishUs
    Public Property STLFile As New STLFileSettings()
    Public Property SystemUnit As Global.EspritConstants.espUnitType = Global.EspritConstants.espUnitType.espMetric
    Public Property UseDefaultAttributes As Boolean = True
    Public Property DefaultColor As UInteger
    Public Property DefaultLineType As Global.EspritConstants.espLineType
    Public Property DefaultLineWeight As Global.EspritConstants.espLineWeight

    ''' <summary>
    ''' The folder of a kind of file: the folder named by the environment variable
    ''' ESPRIT_&lt;fileType&gt; where set, else a folder of that name under the temporary folder.
    ''' </summary>
    Public Function GetFileDirectory(fileType As Global.EspritConstants.espFileType, Optional location As Global.EspritConstants.espFileLocationType = 0) As String
      Dim folder = Environment.GetEnvironmentVariable("ESPRIT_" & fileType.ToString())
      If String.IsNullOrEmpty(folder) Then folder = IO.Path.Combine(IO.Path.GetTempPath(), "Esprit", location.ToString(), fileType.ToString())
      Return folder
    End Function
  End Class

  Partial Public Class BmpFileSettings
    Public Property Height As Integer = 16
    Public Property Width As Integer = 16
  End Class

  Partial Public Class STLFileSettings
    Public Property AutoScale As Boolean
  End Class

  Partial Public Class DocumentProperties
    Public Property Path As String = ""
    Public Property DateLastSaved As Date
    Public Property Notes As String = ""
  End Class

  Partial Public Interface IOutputWindow
    Sub Clear()
    Sub Text(text As String)
    Property Visible As Boolean
  End Interface

  ''' <summary>The output window: keeps all text written to it.</summary>
  Partial Public Class OutputWindow
    Implements IOutputWindow

    Public ReadOnly Property Contents As New Text.StringBuilder()
    Public Property Visible As Boolean Implements IOutputWindow.Visible

    Public Sub Clear() Implements IOutputWindow.Clear
      Contents.Clear()
    End Sub

    Public Sub Text(text As String) Implements IOutputWindow.Text
      Contents.Append(text)
    End Sub
  End Class

  ''' <summary>The event window: keeps every message added, with its type and category.</summary>
  Partial Public Class EventWindow
    Public ReadOnly Property Messages As New List(Of String)

    Public Sub AddMessage(messageType As Global.EspritConstants.espMessageType, category As String, text As String)
      Messages.Add(messageType.ToString() & vbTab & category & vbTab & text)
    End Sub
  End Class

  Partial Public Interface IWindow
  End Interface

  Partial Public Class Window
    Implements IWindow
    Public Sub Fit()
    End Sub
    Public Sub Refresh()
    End Sub
  End Class

  Partial Public Interface IWindows
    Inherits IEnumerable
  End Interface

  Partial Public Class Windows
    Inherits HostCollection
    Implements IWindows

    ''' <summary>The first window; making a window active brings it to the front.</summary>
    Public Property ActiveWindow As Window
      Get
        If _items.Count = 0 Then _items.Add(New Window())
        Return CType(_items(0), Window)
      End Get
      Set(value As Window)
        _items.Remove(value)
        _items.Insert(0, value)
      End Set
    End Property

    Default Public ReadOnly Property Item(index As Object) As Window
      Get
        Return CType(ItemAt(index), Window)
      End Get
    End Property
  End Class

  Partial Public Class Pane
    Public Property Visible As Boolean
    Public Property Control As Object
    Public Sub SetControl(control As Object)
      Me.Control = control
    End Sub
  End Class

  Partial Public Interface ICustomSettings
    Inherits IEnumerable
  End Interface

  Partial Public Class CustomSetting
    Public Property Name As String
    Public Property SettingType As Global.EspritConstants.espCustomSettingType
    Public Property Value As Object
  End Class

End Namespace
