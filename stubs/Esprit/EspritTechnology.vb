' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace EspritTechnology

  Public Delegate Sub _IParameterEvents_OnModifyEventHandler()

  Partial Public Interface IGeometry
    Inherits IEnumerable
    Function Add(Optional arg1 As Object = Nothing) As Object
    Sub Clear()
  End Interface

  Partial Public Interface IParameter
    Property Value As Object
  End Interface

  Partial Public Interface ITechnology
    Inherits IEnumerable
    Function AddClCode(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing) As Object
    Function CopyTo(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
    Property CustomProperties As Global.EspritProperties.CustomProperties
    Function HasClCode(Optional arg1 As Object = Nothing) As Boolean
    Default ReadOnly Property Item(index As Object) As Parameter
    Property Name As String
    Sub RemoveClCode(Optional arg1 As Object = Nothing)
    Property TechnologySubType As Object
    Property TechnologyType As Object
  End Interface

  Partial Public Interface ITool
    Property Coolant As Object
    Property ToolID As String
    Property ToolStyle As Object
  End Interface

  Partial Public Class Parameter
    Public Property Background As Object
    Public Property Caption As String
    Public Property ClCode As Integer
    Public Property Expression As String
    Public Property Foreground As Object
    Public Property Hidden As Boolean
    Public Property Locked As Boolean
    Public Property Name As String
    ''' <summary>Raised when the value is set.</summary>
    Public Event OnModify As _IParameterEvents_OnModifyEventHandler
    Public Property TechnologyCodeType As Object
    Public Property UserAdded As Boolean
    Private _value As Object

    Public Property Value As Object
      Get
        Return _value
      End Get
      Set(value As Object)
        _value = value
        RaiseEvent OnModify()
      End Set
    End Property
  End Class

  ''' <summary>
  ''' What a technology is (a stand-in helper): the parameters it holds, found by name, by the
  ''' text of their CL code or by number from 1.
  ''' </summary>
  Partial Public MustInherit Class TechnologyBase
    Inherits Global.Esprit.HostCollection
    Implements ITechnology

    Private _name As String
    Private _customProperties As New Global.EspritProperties.CustomProperties()
    Private _subType As Object

    Public Property TechnologyType As Object

    Protected Function FindParameter(clCode As Object) As Parameter
      If clCode Is Nothing OrElse Not IsNumeric(clCode) Then Return Nothing
      Return _items.OfType(Of Parameter)().FirstOrDefault(Function(parameter) parameter.ClCode = CInt(clCode))
    End Function

    Protected Function FindItem(index As Object) As Object
      If TypeOf index Is String Then
        Dim found = _items.OfType(Of Parameter)().FirstOrDefault(Function(parameter) parameter.Name = CStr(index))
        Return If(found, FindParameter(index))
      End If
      Return ItemAt(index)
    End Function

    Private Function ITechnology_AddClCode(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing) As Object Implements ITechnology.AddClCode
      Dim parameter = New Parameter With {.ClCode = CInt(arg1), .TechnologyCodeType = arg2, .Name = CStr(arg3), .Caption = CStr(arg3), .UserAdded = True}
      _items.Add(parameter)
      Return parameter
    End Function

    ''' <summary>Copies the values of the parameters into the same-named parameters of the target.</summary>
    Private Function ITechnology_CopyTo(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object Implements ITechnology.CopyTo
      Dim target = CType(arg1, ITechnology)
      For Each parameter In _items.OfType(Of Parameter)()
        Dim targetParameter = TryCast(target(parameter.Name), Parameter)
        If targetParameter IsNot Nothing Then targetParameter.Value = parameter.Value
      Next
      Return target
    End Function

    Private Property ITechnology_CustomProperties As Global.EspritProperties.CustomProperties Implements ITechnology.CustomProperties
      Get
        Return _customProperties
      End Get
      Set(value As Global.EspritProperties.CustomProperties)
        _customProperties = value
      End Set
    End Property

    Private Function ITechnology_HasClCode(Optional arg1 As Object = Nothing) As Boolean Implements ITechnology.HasClCode
      Return FindParameter(arg1) IsNot Nothing
    End Function

    Private ReadOnly Property ITechnology_Item(index As Object) As Parameter Implements ITechnology.Item
      Get
        Return TryCast(FindItem(index), Parameter)
      End Get
    End Property

    Private Property ITechnology_Name As String Implements ITechnology.Name
      Get
        Return _name
      End Get
      Set(value As String)
        _name = value
      End Set
    End Property

    Private Sub ITechnology_RemoveClCode(Optional arg1 As Object = Nothing) Implements ITechnology.RemoveClCode
      _items.Remove(FindParameter(arg1))
    End Sub

    Private Property ITechnology_TechnologySubType As Object Implements ITechnology.TechnologySubType
      Get
        Return _subType
      End Get
      Set(value As Object)
        _subType = value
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

  Partial Public Class Technology
    Inherits TechnologyBase

    Public Function HasClCode(Optional arg1 As Object = Nothing) As Boolean
      Return FindParameter(arg1) IsNot Nothing
    End Function

    Default Public ReadOnly Property Item(index As Object) As Parameter
      Get
        Return TryCast(FindItem(index), Parameter)
      End Get
    End Property

    Public Property PostCode As Integer

    Public Sub RemoveClCode(Optional arg1 As Object = Nothing)
      _items.Remove(FindParameter(arg1))
    End Sub
  End Class

  Partial Public Class TechnologyUtility
    Public Function CreateTechnology(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      ' This stub returns Nothing whatever the type passed, unlike the host, which creates a new
      ' technology of the requested type.
      Return Nothing
    End Function
    Public Function IsTool(Optional arg1 As Object = Nothing) As Boolean
      ' This stub always answers False, whatever object is passed, unlike the host, which tells
      ' whether the technology is a tool.
      Return Nothing
    End Function
    Public Function IsToolValidForOperation(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Boolean
      ' This stub always answers False, so no tool is accepted for any operation here, unlike the
      ' host, which checks the tool against the operation.
      Return Nothing
    End Function
    ''' <summary>The technologies of a process file that SaveProcess wrote, their values as text.</summary>
    Public Function OpenProcess(Optional arg1 As Object = Nothing) As IEnumerable
      Return ReadProcess(IO.File.ReadAllLines(CStr(arg1)), CStr(arg1))
    End Function
    ''' <summary>The technologies of the lines that ProcessLines wrote; source names them in the error.</summary>
    Friend Shared Function ReadProcess(lines As IEnumerable(Of String), source As String) As List(Of Technology)
      Dim technologies As New List(Of Technology)
      For Each line In lines
        Dim fields = line.Split(ControlChars.Tab)
        If fields(0) = "technology" Then
          technologies.Add(New Technology() With {.TechnologyType = [Enum].Parse(GetType(Global.EspritConstants.espTechnologyType), fields(1))})
        ElseIf fields.Length = 4 AndAlso technologies.Any() Then
          technologies.Last().AddParameter(New Parameter() With {.ClCode = CInt(fields(0)), .Name = fields(1), .Caption = fields(1), .Value = fields(2),
                                           .TechnologyCodeType = If(fields(3) = "", Nothing, [Enum].Parse(GetType(Global.EspritConstants.espTechnologyCodeType), fields(3)))})
        ElseIf fields.Length = 1 AndAlso technologies.Any() Then
          technologies.Last().ClRecords.Add(line)
        Else
          Throw New IO.InvalidDataException(source & " is not a process file.")
        End If
      Next
      Return technologies
    End Function
    ''' <summary>
    ''' The technologies of a text that SaveToString wrote (one: its type, parameters and CL records),
    ''' with the feed parameter (CL code 613) every operation's technology has.
    ''' </summary>
    Public Function OpenProcessFromString(Optional arg1 As Object = Nothing) As Object
      Dim technologies As List(Of Technology) = ReadProcess(CStr(arg1).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries), "The text")
      If Not technologies(0).HasClCode(613) Then technologies(0).AddParameter(New Parameter() With {.Name = "Feed", .Caption = "Feed", .ClCode = 613, .Expression = ""})
      Return technologies
    End Function
    Public Function RegisterIcon(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing, Optional arg4 As Object = Nothing) As Object
      ' This stub registers no icon and returns Nothing, whatever the arguments.
      Return Nothing
    End Function
    ''' <summary>Writes the technologies to the process file (see ProcessLines).</summary>
    Public Function SaveProcess(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      IO.File.WriteAllLines(CStr(arg2), ProcessLines(CType(arg1, IEnumerable)))
      Return Nothing
    End Function
    ''' <summary>
    ''' The technologies as lines: a "technology" line with the type of each, then a line a
    ''' parameter (CL code, name, value and code type, tab-separated), then its CL records.
    ''' </summary>
    Friend Shared Function ProcessLines(technologies As IEnumerable) As List(Of String)
      Dim lines As New List(Of String)
      For Each technology As Technology In technologies
        lines.Add("technology" & vbTab & CType(technology.TechnologyType, Global.EspritConstants.espTechnologyType).ToString())
        For Each parameter In technology.OfType(Of Parameter)()
          lines.Add(parameter.ClCode & vbTab & parameter.Name & vbTab & Convert.ToString(parameter.Value, Globalization.CultureInfo.InvariantCulture) & vbTab & Convert.ToString(parameter.TechnologyCodeType))
        Next
        lines.AddRange(technology.ClRecords)
      Next
      Return lines
    End Function
    Public Function SaveProcessToString(Optional arg1 As Object = Nothing) As String
      ' This stub returns Nothing instead of the technology written as text, unlike the host's
      ' SaveProcessToString.
      Return Nothing
    End Function
  End Class

  Partial Public Class TechnologyUtilityClass
    Inherits TechnologyUtility
  End Class

  Partial Public Class Tool
    Inherits Technology
    Public Property ToolID As String
    Public Property ToolStyle As Object
  End Class

  Partial Public Class DraftFeatureRecognition
    Inherits Technology
    Public Property DisplayErrorMessages As Boolean
    Public Property PartType As Object
    Public Property Priority As Object
  End Class

End Namespace
