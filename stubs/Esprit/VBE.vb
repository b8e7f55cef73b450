' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace Microsoft.Vbe.Interop

  Partial Public Class CodeModule
    Public Property CountOfDeclarationLines As Integer
    Public Property CountOfLines As Integer
    Public Function Lines(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As String
      Return Nothing
    End Function
  End Class

  Partial Public Class Reference
    Public Property FullPath As String
    Public Property Guid As String
    Public Property Major As Integer
    Public Property Minor As Integer
    Public Property Name As String
    Public Property Type As Object
  End Class

  Partial Public Class VBComponent
    Public Sub Export(Optional arg1 As Object = Nothing)
    End Sub
    Public Property Name As String
    Public Property Type As Object
  End Class

  Partial Public Class VBE
    Public Property VBProjects As Object
  End Class

  Public Enum vbext_ComponentType
    vbext_ct_ActiveXDesigner = 0
    vbext_ct_ClassModule = 1
    vbext_ct_MSForm = 2
    vbext_ct_StdModule = 3
  End Enum

  Partial Public Class VBProject
    Public Property FileName As String
    Public Property References As Object
    Public Property VBComponents As Object
  End Class

End Namespace
