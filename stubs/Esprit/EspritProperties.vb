' Plain stand-in of the host CAM program's API (not the maker's code): custom properties kept
' in memory. A collection of custom properties is itself a custom property, so sets nest.

Imports EspritConstants

Namespace EspritProperties

  Partial Public Class CustomProperty
    Public Property Name As String = ""
    Public Property Caption As String = ""
    Public Property Description As String = ""
    Public Property VariableType As espPropertyType
    Public Overridable Property Value As Object
    Public Property [ReadOnly] As Boolean
    Public Property Visible As Boolean = True
    Public Property Bold As Boolean
    Public Property Italic As Boolean
    Public Property BackColor As Integer
    Public Property ForeColor As Integer

    ''' <summary>Adds a copy of this property (with all it holds) to another collection.</summary>
    Public Overridable Function Copy(target As CustomProperties) As CustomProperty
      Dim duplicate = target.Add(Name, Caption, VariableType, Value)
      CopyAttributesTo(duplicate)
      Return duplicate
    End Function

    Protected Sub CopyAttributesTo(duplicate As CustomProperty)
      duplicate.Description = Description : duplicate.ReadOnly = [ReadOnly] : duplicate.Visible = Visible
      duplicate.Bold = Bold : duplicate.Italic = Italic : duplicate.BackColor = BackColor : duplicate.ForeColor = ForeColor
    End Sub
  End Class

  ''' <summary>A named set of custom properties, numbered from 1 or found by name.</summary>
  Partial Public Class CustomProperties
    Inherits CustomProperty
    Implements IEnumerable

    Private ReadOnly _items As New List(Of CustomProperty)

    Public Sub New()
      VariableType = espPropertyType.espPTCollection
    End Sub

    Public ReadOnly Property Count As Integer
      Get
        Return _items.Count
      End Get
    End Property

    ''' <summary>The set itself is its value.</summary>
    Public Overrides Property Value As Object
      Get
        Return Me
      End Get
      Set(value As Object)
      End Set
    End Property

    Default Public ReadOnly Property Item(index As Object) As CustomProperty
      Get
        If TypeOf index Is String Then
          Dim found = _items.FirstOrDefault(Function(p) p.Name = CStr(index))
          If found Is Nothing Then Throw New ArgumentException("No custom property " & CStr(index))
          Return found
        End If
        Return _items(CInt(index) - 1)
      End Get
    End Property

    ''' <summary>Adds a property; a collection type adds a nested set. A name already used throws.</summary>
    Public Function Add(name As String, caption As String, variableType As espPropertyType, Optional value As Object = Nothing) As CustomProperty
      If _items.Any(Function(p) p.Name = name) Then Throw New ArgumentException("A custom property " & name & " exists")
      Dim added As CustomProperty
      If variableType = espPropertyType.espPTCollection Then
        added = New CustomProperties()
      Else
        added = New CustomProperty() With {.VariableType = variableType}
        If value IsNot Nothing AndAlso value IsNot Type.Missing Then added.Value = value
      End If
      added.Name = name
      added.Caption = If(caption, name)
      _items.Add(added)
      Return added
    End Function

    Public Sub Remove(index As Object)
      _items.Remove(Item(index))
    End Sub

    Public Overrides Function Copy(target As CustomProperties) As CustomProperty
      Dim duplicate = CType(target.Add(Name, Caption, espPropertyType.espPTCollection), CustomProperties)
      CopyAttributesTo(duplicate)
      For Each child In _items
        child.Copy(duplicate)
      Next
      Return duplicate
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return _items.GetEnumerator()
    End Function
  End Class

End Namespace
