' Plain stand-in of the VBA IDE object model (not the maker's code): what the Accessories add-in
' calls and the base lacks: removing components and references, and a project's protection.

Namespace Microsoft.Vbe.Interop

  Public Enum vbext_ProjectProtection
    vbext_pp_none = 0
    vbext_pp_locked = 1
  End Enum

  Partial Public Class VBProject
    ''' <summary>Locked when the project has a password; the stand-in's projects have none.</summary>
    Public Property Protection As vbext_ProjectProtection = vbext_ProjectProtection.vbext_pp_none
  End Class

  Partial Public Class VBComponents
    Public Sub Remove(component As VBComponent)
      Items.Remove(component)
    End Sub
  End Class

  Partial Public Class References
    Public Sub Remove(reference As Reference)
      Items.Remove(reference)
    End Sub
  End Class

End Namespace
