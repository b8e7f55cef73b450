' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace ESPRIT.OptionsConfiguration

  Partial Public Class Factory
    ''' <summary>The host's options as they are stored, with its autosave options: a new copy at each call.</summary>
    Public Shared Function CreateConfiguration(readOnlyCopy As Boolean, forUser As Boolean) As Model.IConfiguration
      Return New Model.Options() With {.AutoSave = New Model.AutoSaveOptions()}
    End Function
  End Class

End Namespace

Namespace ESPRIT.OptionsConfiguration.Model

  ''' <summary>The host's autosave options; autosave is off until the user turns it on.</summary>
  Public Class AutoSaveOptions
    Public Property AutoSaveEnabled As Boolean
    Public Property BackUpToFileFolder As Boolean
    Public Property BackUpFolder As String = ""
  End Class

End Namespace
