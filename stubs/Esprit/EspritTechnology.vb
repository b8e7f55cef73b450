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
    Default ReadOnly Property Item(index As Object) As Object
    Property Name As String
    Sub RemoveClCode(Optional arg1 As Object = Nothing)
    Property TechnologySubType As Object
    Property TechnologyType As Object
  End Interface

  Partial Public Interface ITool
    Property Coolant As Object
    Property ToolID As String
    Function ToolStyle() As Object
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

  Partial Public Class Technology
    Inherits Global.Esprit.HostCollection
    Public Function HasClCode(Optional arg1 As Object = Nothing) As Boolean
      Return Nothing
    End Function
    Default Public ReadOnly Property Item(index As Object) As Object
      Get
        Return CType(ItemAt(index), Object)
      End Get
    End Property
    Public Property PostCode As Integer
    Public Sub RemoveClCode(Optional arg1 As Object = Nothing)
    End Sub
    Public Property TechnologyType As Object
  End Class

  Partial Public Class TechnologyUtility
    Public Function CreateTechnology(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function IsTool(Optional arg1 As Object = Nothing) As Boolean
      Return Nothing
    End Function
    Public Function IsToolValidForOperation(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Boolean
      Return Nothing
    End Function
    Public Function OpenProcess(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function OpenProcessFromString(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function RegisterIcon(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing, Optional arg4 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function SaveProcess(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function SaveProcessToString(Optional arg1 As Object = Nothing) As String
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
