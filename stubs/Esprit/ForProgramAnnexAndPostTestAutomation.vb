' Plain stand-in of the host CAM program's API (not the maker's code): the members that ProgramAnnex
' and Post Test Automation call and the base lacks. The host application is reached
' from outside by CreateObject("Esprit.Application.20"). A part document is a plain text file:
' "Name=value" lines for its properties and its machine setup's "MachineFileName", then
' "Tool=id|name" and "Operation=key|name|CL record;CL record;..." lines. NC output of a document
' writes the CL records of its unsuppressed operations to a CL file, and its tools to a lookup
' table beside it, which the gp.exe stand-in posts.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Esprit

  Public Delegate Sub _IApplicationEvents_OnErrorEventHandler(ErrorCode As Integer, Description As String, ByRef bOverride As Boolean)
  Public Delegate Sub _IApplicationEvents_OnMessageBoxEventHandler(Description As String, ByRef bOverride As Boolean)

  <ComVisible(True), ProgId("Esprit.Application.20")>
  Partial Public Class Application
    Public Property Visible As Boolean
    Public Event OnError As _IApplicationEvents_OnErrorEventHandler
    Public Event OnMessageBox As _IApplicationEvents_OnMessageBoxEventHandler

    Public ReadOnly Property Application As Application
      Get
        Return Me
      End Get
    End Property

    ''' <summary>Opens a part document file as the active document (the open events are raised) and reads it.</summary>
    Public Function Open(FileName As String, Optional Password As Object = Nothing) As Document
      If Not File.Exists(FileName) Then Throw New COMException("File not found: " & FileName)
      Dim opened As Document = OpenDocument(IO.Path.GetFullPath(FileName))
      opened.Read(FileName)
      Return opened
    End Function

    ''' <summary>A new empty document becomes the active one.</summary>
    Public Function [New](Optional Template As Object = Nothing) As Document
      Return NewDocument(If(TypeOf Template Is String, CStr(Template), ""))
    End Function

    Public Sub Quit()
      CloseDocument()
    End Sub
  End Class

  Partial Public Class Document
    Public Property Parts As New Parts From {New Part}
    Public Property StockAutomation As New StockAutomation
    Public Property Tools As Object = New Global.EspritTools.Tools

    Private ncCodeValue As NCCode
    Public ReadOnly Property NCCode As NCCode
      Get
        If ncCodeValue Is Nothing Then ncCodeValue = New NCCode(Me)
        Return ncCodeValue
      End Get
    End Property

    Private redrawSuspensions As Integer

    Public Sub FlushEvents()
    End Sub

    Public Sub SuspendRedraw()
      redrawSuspensions += 1
    End Sub

    ''' <summary>Returns the suspensions still pending.</summary>
    Public Function ResumeRedraw() As Integer
      If redrawSuspensions > 0 Then redrawSuspensions -= 1
      Return redrawSuspensions
    End Function

    ''' <summary>Writes the document to its path; the build and date last saved are updated.</summary>
    Public Sub Save()
      If String.IsNullOrEmpty(DocumentProperties.Path) Then Throw New COMException("The document has no file name.")
      With DocumentProperties
        .BuildLastSaved = CurrentBuild()
        .DateLastSaved = Now
        Dim lines As New List(Of String) From {"Author=" & .Author, "Company=" & .Company, "Title=" & .Title,
          "Notes=" & If(.Notes, "").Replace(vbCrLf, "\n"), "BuildCreated=" & .BuildCreated, "BuildLastSaved=" & .BuildLastSaved,
          "DateCreated=" & .DateCreated, "DateLastSaved=" & .DateLastSaved.ToString("s"), "LicenseTypeSaved=" & .LicenseTypeSaved,
          "MachineFileName=" & InitialMachineSetup.MachineFileName}
        For Each tool As Global.EspritTechnology.Tool In DirectCast(Tools, Global.EspritTools.Tools)
          lines.Add("Tool=" & tool.ToolID & "|" & tool.ToolName)
        Next
        For Each operation As PartOperation In PartOperations
          lines.Add("Operation=" & operation.Key & "|" & operation.Name & "|" & String.Join(";", operation.Technology.ClRecords))
        Next
        File.WriteAllLines(.Path, lines)
      End With
      Saved = True
    End Sub

    ''' <summary>The build the host's registry names, or else the version of the install's host
    ''' program file, as a document saved now records it.</summary>
    Friend Shared Function CurrentBuild() As String
      Try
        Using key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\D.P.Technology\ESPRIT\20")
          Dim build As String = CStr(key.GetValue("CurrentBuild"))
          If String.IsNullOrEmpty(build) Then build = FileVersionInfo.GetVersionInfo(IO.Path.Combine(CStr(key.OpenSubKey("Setup").GetValue("InstallPath")), "Prog", "esprit.exe")).FileVersion
          Return build
        End Using
      Catch ex As Exception
        Return "20.0.0"
      End Try
    End Function

    ''' <summary>Reads the properties, tools and operations of a part document file (see the top of this file).</summary>
    Friend Sub Read(path As String)
      For Each line As String In File.ReadAllLines(path)
        Dim equals As Integer = line.IndexOf("="c)
        If equals < 0 Then Continue For
        Dim name As String = line.Substring(0, equals), value As String = line.Substring(equals + 1)
        Dim fields() As String = value.Split("|"c)
        Select Case name
          Case "Tool"
            DirectCast(Tools, Global.EspritTools.Tools).Add(New Global.EspritTechnology.Tool With {.ToolID = fields(0), .ToolName = fields(1)})
          Case "Operation"
            Dim technology As New Global.EspritTechnology.Technology
            technology.ClRecords.AddRange(fields(2).Split(";"c))
            PartOperations.Add(New PartOperation With {.Key = fields(0), .Name = fields(1), .Technology = technology, .Rebuildable = True, .Document = Me})
          Case "MachineFileName"
            InitialMachineSetup.MachineFileName = value
          Case "Notes"
            DocumentProperties.Notes = value.Replace("\n", vbCrLf)
          Case Else
            Dim [property] = GetType(DocumentProperties).GetProperty(name)
            If [property] IsNot Nothing Then [property].SetValue(DocumentProperties, Convert.ChangeType(value, [property].PropertyType))
        End Select
      Next
      Saved = True
    End Sub
  End Class

  Partial Public Class DocumentProperties
    Public Property Author As String
    Public Property Company As String
    Public Property Title As String
    Public Property BuildCreated As String
    Public Property BuildLastSaved As String
    Public Property DateCreated As String
    Public Property LicenseTypeSaved As Integer
  End Class

  Partial Public Class Windows
    Public Sub Remove(Index As Object)
      RemoveItem(Index)
    End Sub
  End Class

  Partial Public Class Part
  End Class

  Public Class Parts
    Inherits HostCollection
    Friend Sub Add(part As Part)
      _items.Add(part)
    End Sub
  End Class

  Partial Public Class MachineSetup
    ''' <summary>Writes the machine setup file: "Name=value" lines.</summary>
    Public Sub Save(FileName As String)
      File.WriteAllLines(FileName, {"MachineFileName=" & MachineFileName, "SpindleMaxRPM=" & MachineDefinition.SpindleMaxRPM})
    End Sub

    ''' <summary>Writes the machine setup as XML.</summary>
    Public Sub Export(FileName As String)
      Call New XElement("MachineSetup", New XElement("MachineFileName", MachineFileName), New XElement("SpindleMaxRPM", MachineDefinition.SpindleMaxRPM)).Save(FileName)
    End Sub
  End Class

  Partial Public Class PartOperation
    ''' <summary>Normal, or out of date once the operation was rebuilt and not yet written out.</summary>
    Public Property State As Global.EspritConstants.espOperationState = Global.EspritConstants.espOperationState.espOperationStateNormal
  End Class

  Public Class StockAutomation
    ''' <summary>Every operation's stock is computed at once here.</summary>
    Public Function GetState(opr As PartOperation) As Global.EspritConstants.espStockAutomationState
      Return Global.EspritConstants.espStockAutomationState.espStockAutomationStateNormal
    End Function
  End Class

  ''' <summary>The NC output of a document.</summary>
  Public Class NCCode
    Private ReadOnly owner As Document
    Friend Sub New(document As Document)
      owner = document
    End Sub
    ''' <summary>The file the last output was written to.</summary>
    Public Property Path As String
    ''' <summary>The lookup table written with it ("T{id}={name}" a tool), or Nothing when the document has no tools.</summary>
    Public Property LookupFile As String

    ''' <summary>Writes the CL records of the unsuppressed operations, headed by the part's
    ''' name, to a new file in the temporary folder; Path names it.</summary>
    Public Sub CreateProgramNCOutput(Optional Output As Object = Nothing, Optional OutputType As Global.EspritConstants.espNCCodeType = Global.EspritConstants.espNCCodeType.espNCCodeTypeActivePostFile,
                                     Optional ShowPostMessages As Boolean = True)
      Dim records As New List(Of String) From {"PARTNO " & IO.Path.GetFileNameWithoutExtension(If(owner.DocumentProperties.Path, "NEW"))}
      For Each operation As PartOperation In owner.PartOperations
        If Not operation.Suppress Then records.AddRange(operation.Technology.ClRecords)
      Next
      records.Add("FINI")
      Dim target As String = If(TypeOf Output Is String, CStr(Output), IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetFileNameWithoutExtension(If(owner.DocumentProperties.Path, "NEW")) & ".cl"))
      File.WriteAllLines(target, records)
      Path = target
      Dim tools As Global.EspritTools.Tools = DirectCast(owner.Tools, Global.EspritTools.Tools)
      LookupFile = If(tools.Count = 0, Nothing, IO.Path.ChangeExtension(target, ".lookup"))
      If LookupFile IsNot Nothing Then File.WriteAllLines(LookupFile, tools.Cast(Of Global.EspritTechnology.Tool).Select(Function(tool) "T" & tool.ToolID & "=" & tool.ToolName))
    End Sub
  End Class

End Namespace

Namespace EspritTechnology

  Partial Public Class Technology
    ''' <summary>The CL records this operation's technology produces.</summary>
    Friend ReadOnly Property ClRecords As New List(Of String)

    ''' <summary>The technology as text: its type, parameters and CL records, a line each, as in a process file.</summary>
    Public Function SaveToString() As String
      Return String.Join(vbLf, TechnologyUtility.ProcessLines({Me}))
    End Function
  End Class

  Partial Public Class Tool
    Public Property ToolName As String
  End Class

  Partial Public Class TechnologyUtilityClass
    Inherits TechnologyUtility
  End Class

End Namespace

Namespace EspritTools

  Partial Public Class Tools
    Friend Sub Add(tool As Global.EspritTechnology.Tool)
      _items.Add(tool)
    End Sub
    ''' <summary>Writes the tool library: one "id name" line a tool.</summary>
    Public Sub Save(FileName As String)
      Dim lines As New List(Of String)
      For Each tool As Global.EspritTechnology.Tool In Me
        lines.Add(tool.ToolID & " " & tool.ToolName)
      Next
      File.WriteAllLines(FileName, lines)
    End Sub
  End Class

End Namespace

Namespace EspritConstants

  Public Enum espOperationState
    espOperationStateNormal = 0
    espOperationStateOutOfDate = 1
  End Enum

  Public Enum espStockAutomationState
    espStockAutomationStateNormal = 0
    espStockAutomationStateWaiting = 1
    espStockAutomationStateWaitingForMillTurn = 2
    espStockAutomationStateNoSolution = 3
    espStockAutomationStateUnavailable = 4
  End Enum

  ''' <summary>Numbered as Post Test Automation's output file name endings are indexed.</summary>
  Public Enum espNCCodeType
    espNCCodeTypeStandard = 0
    espNCCodeTypeLong = 1
    espNCCodeTypeExtended = 2
    espNCCodeTypeActivePostFile = 3
    espNCCodeTypeCL = 4
  End Enum

End Namespace

Namespace EspritCommands

  Public Delegate Sub _IAddInEvents_OnCommandUIEventHandler(Cookie As Integer, UserId As Integer, ByRef Enabled As Boolean, ByRef Checked As Boolean)

  Partial Public Class AddIn
    Private cookies As Integer
    Private ReadOnly commands As New Dictionary(Of Integer, String)
    Public Event OnCommandUI As _IAddInEvents_OnCommandUIEventHandler

    Public Function GetCookie() As Integer
      cookies += 1
      Return cookies
    End Function

    ''' <summary>Registers a command and returns its id.</summary>
    Public Function AddCommand(Cookie As Integer, UserId As Integer, Name As String) As Integer
      Dim id As Integer = commands.Count + 1
      commands(id) = Name
      Return id
    End Function
  End Class

End Namespace

Namespace EspritUtils

  Public Interface Utility
    Function GetInstallPath() As String
  End Interface

  ''' <summary>Reads the install path that the host's installer writes to the registry.</summary>
  Public Class UtilityClass
    Implements Utility
    Public Function GetInstallPath() As String Implements Utility.GetInstallPath
      Using key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\D.P.Technology\ESPRIT\20\Setup")
        Return CStr(key?.GetValue("InstallPath"))
      End Using
    End Function
  End Class

End Namespace

Namespace EspritFileAPILib

  Public Enum espFileLicenseType
    espFileLicenseTypeUnknown = 0
    espFileLicenseTypeFull = 1
    espFileLicenseTypeEducational = 2
  End Enum

  ''' <summary>The properties saved in a part document file, read without opening the document.</summary>
  Public Class File
    Private properties As DocumentPropertiesReader
    Public Property Path As String
      Get
        Return properties?.Path
      End Get
      Set(value As String)
        properties = New DocumentPropertiesReader(value)
      End Set
    End Property
    Public ReadOnly Property Author As String
      Get
        Return properties.Value("Author")
      End Get
    End Property
    Public ReadOnly Property BuildCreated As String
      Get
        Return properties.Value("BuildCreated")
      End Get
    End Property
    Public ReadOnly Property BuildLastSaved As String
      Get
        Return properties.Value("BuildLastSaved")
      End Get
    End Property
    Public ReadOnly Property Company As String
      Get
        Return properties.Value("Company")
      End Get
    End Property
    Public ReadOnly Property DateCreated As Object
      Get
        Return properties.Value("DateCreated")
      End Get
    End Property
    Public ReadOnly Property DateLastSaved As Object
      Get
        Return properties.Value("DateLastSaved")
      End Get
    End Property
    Public ReadOnly Property LicenseTypeSaved As espFileLicenseType
      Get
        Dim value As Integer
        Integer.TryParse(properties.Value("LicenseTypeSaved"), value)
        Return CType(value, espFileLicenseType)
      End Get
    End Property
    Public ReadOnly Property Notes As String
      Get
        Return properties.Value("Notes").Replace("\n", vbCrLf)
      End Get
    End Property
    Public ReadOnly Property Title As String
      Get
        Return properties.Value("Title")
      End Get
    End Property
    Public ReadOnly Property Size As Long
      Get
        Return New FileInfo(properties.Path).Length
      End Get
    End Property
    Public ReadOnly Property FolderName As String
      Get
        Return IO.Path.GetDirectoryName(properties.Path)
      End Get
    End Property
  End Class

  ''' <summary>The "Name=value" lines of a part document file; a missing or empty file throws.</summary>
  Friend Class DocumentPropertiesReader
    Public ReadOnly Path As String
    Private ReadOnly values As New Dictionary(Of String, String)
    Public Sub New(filePath As String)
      Path = IO.Path.GetFullPath(filePath)
      For Each line As String In IO.File.ReadAllLines(Path)
        Dim equals As Integer = line.IndexOf("="c)
        If equals > 0 AndAlso Not values.ContainsKey(line.Substring(0, equals)) Then values.Add(line.Substring(0, equals), line.Substring(equals + 1))
      Next
      If values.Count = 0 Then Throw New COMException("Not a part document: " & filePath)
    End Sub
    Public Function Value(name As String) As String
      Dim result As String = Nothing
      If values.TryGetValue(name, result) Then Return result
      Return String.Empty
    End Function
  End Class

End Namespace
