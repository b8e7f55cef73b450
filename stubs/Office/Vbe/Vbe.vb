' Plain stand-in of the VBA IDE object model that the host hands out (not the maker's code): VBA
' projects with their components (modules kept as text) and references, in memory. A component
' exports to a file and imports from one; its kind comes from the file's extension.

Namespace Microsoft.Vbe.Interop

  Public Enum vbext_ComponentType
    vbext_ct_StdModule = 1
    vbext_ct_ClassModule = 2
    vbext_ct_MSForm = 3
    vbext_ct_ActiveXDesigner = 11
    vbext_ct_Document = 100
  End Enum

  Public Enum vbext_RefKind
    vbext_rk_TypeLib = 0
    vbext_rk_Project = 1
  End Enum

  ''' <summary>The VBA IDE: its open projects.</summary>
  Partial Public Class VBE
    Public ReadOnly Property VBProjects As New VBProjects()
  End Class

  ''' <summary>A list found by name or by number from 1.</summary>
  Public MustInherit Class NamedList(Of T)
    Implements IEnumerable

    Protected ReadOnly Items As New List(Of T)

    Protected MustOverride Function ItemName(item As T) As String

    Public ReadOnly Property Count As Integer
      Get
        Return Items.Count
      End Get
    End Property

    Default Public ReadOnly Property Item(index As Object) As T
      Get
        If TypeOf index Is String Then
          For Each entry In Items
            If String.Equals(ItemName(entry), CStr(index), StringComparison.OrdinalIgnoreCase) Then Return entry
          Next
          Throw New ArgumentException("Subscript out of range: " & CStr(index))
        End If
        Return Items(CInt(index) - 1)
      End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return Items.GetEnumerator()
    End Function
  End Class

  Partial Public Class VBProjects
    Inherits NamedList(Of VBProject)

    Protected Overrides Function ItemName(item As VBProject) As String
      Return item.Name
    End Function

    ''' <summary>Opens a project (as the host does for its global and document projects).</summary>
    Public Function Add(name As String, fileName As String) As VBProject
      Dim project = New VBProject() With {.Name = name, .FileName = fileName}
      Items.Add(project)
      Return project
    End Function
  End Class

  Partial Public Class VBProject
    Public Property Name As String
    Public Property FileName As String
    Public ReadOnly Property VBComponents As New VBComponents()
    Public ReadOnly Property References As New References()
  End Class

  Partial Public Class VBComponents
    Inherits NamedList(Of VBComponent)

    Protected Overrides Function ItemName(item As VBComponent) As String
      Return item.Name
    End Function

    Public Function Add(componentType As vbext_ComponentType) As VBComponent
      Dim component = New VBComponent() With {.Name = "Module" & (Items.Count + 1), .Type = componentType}
      Items.Add(component)
      Return component
    End Function

    ''' <summary>Adds a component read from a file: named after the file, of the kind its extension tells.</summary>
    Public Function Import(fileName As String) As VBComponent
      Dim componentType As vbext_ComponentType
      Select Case IO.Path.GetExtension(fileName).ToLowerInvariant()
        Case ".cls" : componentType = vbext_ComponentType.vbext_ct_ClassModule
        Case ".frm" : componentType = vbext_ComponentType.vbext_ct_MSForm
        Case ".dsr" : componentType = vbext_ComponentType.vbext_ct_ActiveXDesigner
        Case Else : componentType = vbext_ComponentType.vbext_ct_StdModule
      End Select
      Dim component = New VBComponent() With {.Name = IO.Path.GetFileNameWithoutExtension(fileName), .Type = componentType}
      component.CodeModule.AddFromString(IO.File.ReadAllText(fileName))
      Items.Add(component)
      Return component
    End Function
  End Class

  Partial Public Class VBComponent
    Public Property Name As String
    Public Property Type As vbext_ComponentType
    Public ReadOnly Property CodeModule As New CodeModule()

    ''' <summary>Writes the component's code to a file.</summary>
    Public Sub Export(fileName As String)
      IO.File.WriteAllText(fileName, CodeModule.Lines(1, CodeModule.CountOfLines))
    End Sub
  End Class

  ''' <summary>The code of a component, as numbered lines (from 1).</summary>
  Partial Public Class CodeModule
    Private ReadOnly _lines As New List(Of String)

    Public ReadOnly Property CountOfLines As Integer
      Get
        Return _lines.Count
      End Get
    End Property

    ''' <summary>The lines before the first procedure.</summary>
    Public ReadOnly Property CountOfDeclarationLines As Integer
      Get
        Dim first = _lines.FindIndex(Function(line) IsProcedureStart(line))
        Return If(first < 0, _lines.Count, first)
      End Get
    End Property

    Private Shared Function IsProcedureStart(line As String) As Boolean
      Dim words = line.Trim().Split(" "c)
      Dim i = If(words.Length > 1 AndAlso {"public", "private", "friend"}.Contains(words(0).ToLowerInvariant()), 1, 0)
      Return words.Length > i AndAlso {"sub", "function", "property"}.Contains(words(i).ToLowerInvariant())
    End Function

    Public Function Lines(startLine As Integer, count As Integer) As String
      Return String.Join(vbCrLf, _lines.Skip(startLine - 1).Take(count))
    End Function

    Public Sub AddFromString(code As String)
      _lines.AddRange(code.Replace(vbCrLf, vbLf).TrimEnd(ControlChars.Lf).Split(ControlChars.Lf))
    End Sub
  End Class

  Partial Public Class References
    Inherits NamedList(Of Reference)

    Protected Overrides Function ItemName(item As Reference) As String
      Return item.Name
    End Function

    ''' <summary>Adds a type library reference by its GUID and version.</summary>
    Public Function AddFromGuid(guid As String, major As Integer, minor As Integer) As Reference
      Dim reference = New Reference() With {.Guid = guid, .Major = major, .Minor = minor, .Name = guid, .Type = vbext_RefKind.vbext_rk_TypeLib}
      Items.Add(reference)
      Return reference
    End Function

    Public Function AddFromFile(fileName As String) As Reference
      Dim reference = New Reference() With {.FullPath = fileName, .Name = IO.Path.GetFileNameWithoutExtension(fileName), .Type = vbext_RefKind.vbext_rk_Project}
      Items.Add(reference)
      Return reference
    End Function
  End Class

  Partial Public Class Reference
    Public Property Name As String
    Public Property Guid As String = ""
    Public Property Major As Integer
    Public Property Minor As Integer
    Public Property FullPath As String = ""
    Public Property Type As vbext_RefKind
  End Class

End Namespace
