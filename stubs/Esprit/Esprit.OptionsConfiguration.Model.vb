' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace ESPRIT.OptionsConfiguration.Model

  Partial Public Interface IConfiguration
    Property AutoSave As Object
  End Interface

End Namespace
