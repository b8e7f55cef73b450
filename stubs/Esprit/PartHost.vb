' Plain stand-in of the host CAM program's API (not the maker's code): the .NET extension
' contract that the host finds its add-ins by (MEF Export(GetType(IExtension))).

Namespace ESPRIT.NetApi.Extensions

  Partial Public Interface IExtension
    ReadOnly Property Publisher As String
    ReadOnly Property Url As String
  End Interface

End Namespace
