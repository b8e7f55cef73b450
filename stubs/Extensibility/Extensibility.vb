' Stand-in of the COM add-in interface (IDTExtensibility2 and its two enumerations) that a host
' calls on its add-ins; only the members the suite and the stand-in host use.

Namespace Extensibility

  ''' <summary>How the host started the add-in.</summary>
  Public Enum ext_ConnectMode
    ext_cm_Startup = 1
  End Enum

  ''' <summary>Why the host unloads the add-in.</summary>
  Public Enum ext_DisconnectMode
    ext_dm_HostShutdown = 0
    ext_dm_UserClosed = 1
  End Enum

  ''' <summary>The calls a host makes on an add-in over its lifetime.</summary>
  Public Interface IDTExtensibility2
    Sub OnConnection(Application As Object, ConnectMode As ext_ConnectMode, AddInInst As Object, ByRef custom As System.Array)
    Sub OnDisconnection(RemoveMode As ext_DisconnectMode, ByRef custom As System.Array)
    Sub OnAddInsUpdate(ByRef custom As System.Array)
    Sub OnStartupComplete(ByRef custom As System.Array)
    Sub OnBeginShutdown(ByRef custom As System.Array)
  End Interface

End Namespace
