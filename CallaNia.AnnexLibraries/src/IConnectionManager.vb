''' <summary>
''' Tracks the host connections of an ESPRIT add-in: it receives connect and disconnect calls and
''' raises events for connection, document and shutdown changes.
''' </summary>
Public Interface IConnectionManager
    Inherits IDisposable

    Sub OnConnection(ByVal espritAddIn As IEspritAddIn, callingApplication As Object)
    Sub OnDisconnection(RemoveMode As Integer)
    ''' <summary>
    ''' EspritAddIn releases its shared host state when this reaches zero.
    ''' </summary>
    ReadOnly Property ConnectionCount As Integer
    ReadOnly Property EspritAddIn As IEspritAddIn
#Region "Events"

    Event AddInConnect(ByVal espritApplication As Esprit.Application)
    Event AddInDisconnect()
    Event DocumentClosed(ByVal espritIsShuttingDown As Boolean)
    Event DocumentInitialize(ByVal espritDocument As Esprit.Document, ByVal fileName As String)
    Event EspritApplicationShutdown()

#End Region

End Interface
