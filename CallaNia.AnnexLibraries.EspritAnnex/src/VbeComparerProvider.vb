' Supplies shared equality comparers for VBA editor objects, so that collections of code modules,
' components and references can be matched by content rather than by COM object identity. Each
' comparer has a Friend constructor, so outside this assembly the module's properties are the only
' way to get one. Each property creates its comparer on first access and returns that same
' instance afterwards. Code modules compare by line counts and full text, components by type and
' name, and references by type, version, name, GUID and path; text comparisons ignore case.
Imports Microsoft.Vbe.Interop

''' <summary>
''' Keeps the module name out of IntelliSense, so callers use these properties without qualifying
''' them.
''' </summary>
<HideModuleName>
Public Module VbeComparerProvider
  Private _CodeModuleComparer As VBCodeModuleEqualityComparer

  Public ReadOnly Property CodeModuleComparer As VBCodeModuleEqualityComparer
    Get
      If _CodeModuleComparer Is Nothing Then
        _CodeModuleComparer = New VBCodeModuleEqualityComparer
      End If
      Return _CodeModuleComparer
    End Get
  End Property

  Private _VBComponentOrientationComparer As VBComponentEqualityComparer

  Public ReadOnly Property VBComponentOrientationComparer As VBComponentEqualityComparer
    Get
      If _VBComponentOrientationComparer Is Nothing Then
        _VBComponentOrientationComparer = New VBComponentEqualityComparer
      End If
      Return _VBComponentOrientationComparer
    End Get
  End Property

  Private _VBReferenceOrientationComparer As VBReferenceEqualityComparer

  Public ReadOnly Property VBReferenceOrientationComparer As VBReferenceEqualityComparer
    Get
      If _VBReferenceOrientationComparer Is Nothing Then
        _VBReferenceOrientationComparer = New VBReferenceEqualityComparer
      End If
      Return _VBReferenceOrientationComparer
    End Get
  End Property
End Module

Public NotInheritable Class VBCodeModuleEqualityComparer
  Inherits EqualityComparer(Of CodeModule)

  Friend Sub New()
  End Sub

  Public Overrides Function Equals(ByVal x As CodeModule, ByVal y As CodeModule) As Boolean
    ' The two count checks are cheap and reject most differing modules before the whole text is
    ' fetched and compared.
    If x.CountOfDeclarationLines <> y.CountOfDeclarationLines Then
      Return False
    ElseIf x.CountOfLines <> y.CountOfLines Then
      Return False
    ElseIf Not x.Lines(1, x.CountOfLines).Equals(y.Lines(1, y.CountOfLines), StringComparison.OrdinalIgnoreCase) Then
      Return False
    Else
      Return True
    End If
  End Function

  Public Overrides Function GetHashCode(ByVal obj As CodeModule) As Integer
    ' Upper-casing before hashing keeps modules whose text differs only in case, which Equals
    ' treats as equal, on the same hash.
    Return VbeUtilities.GetCode(obj).ToUpperInvariant.GetHashCode
  End Function
End Class

Public NotInheritable Class VBComponentEqualityComparer
  Inherits EqualityComparer(Of VBComponent)

  Friend Sub New()
  End Sub

  Public Overrides Function Equals(ByVal x As VBComponent, ByVal y As VBComponent) As Boolean
    ' Two components with the same name but different kinds, such as a class and a standard
    ' module, count as different.
    If x.Type <> y.Type Then
      Return False
    ElseIf Not x.Name.Equals(y.Name, StringComparison.OrdinalIgnoreCase) Then
      Return False
    Else
      Return True
    End If
  End Function

  Public Overrides Function GetHashCode(ByVal obj As VBComponent) As Integer
    Return obj.Name.ToUpperInvariant.GetHashCode
  End Function
End Class

Public NotInheritable Class VBReferenceEqualityComparer
  Inherits EqualityComparer(Of Reference)

  Friend Sub New()
  End Sub

  Public Overrides Function Equals(ByVal x As Reference, ByVal y As Reference) As Boolean
    If x.Type <> y.Type Then
      Return False
    ElseIf x.Major <> y.Major Then
      Return False
    ElseIf x.Minor <> y.Minor Then
      Return False
    ElseIf Not x.Name.Equals(y.Name, StringComparison.OrdinalIgnoreCase) Then
      Return False
    ElseIf Not x.Guid.Equals(y.Guid) Then
      Return False
    ElseIf Not x.FullPath.Equals(y.FullPath, StringComparison.OrdinalIgnoreCase) Then
      Return False
    Else
      Return True
    End If
  End Function

  Public Overrides Function GetHashCode(ByVal obj As Reference) As Integer
    ' Equals requires equal GUIDs, so hashing the GUID alone gives equal references equal hashes.
    Return obj.Guid.GetHashCode
  End Function
End Class
