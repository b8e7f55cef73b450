' Passes the host application's events on to the add-in as IConnectionManager events. OnConnection
' stores the add-in and the host and subscribes four handlers. From then on, a file or template
' opening is raised as DocumentInitialize and a document closing as DocumentClosed. DocumentClosed
' carries a flag that BeforeQuit sets, so listeners can tell a close caused by quitting.
' OnDisconnection removes the same four handlers before raising the shutdown or disconnect event.
' The host reference is Shared, so every instance works on the host object passed to the most
' recent OnConnection.
Imports EspritAddInAssistant
Imports Esprit

#Region " Using list"
#End Region

'''<summary>ConnectionManager enables the v17 AddInAssistant to provide Add-in connectivity until v 17 is available.</summary>
Public NotInheritable Class ConnectionManager
	Implements IConnectionManager
	''' <summary>
	''' Set only by OnConnection and returned unchanged by EspritAddIn.
	''' </summary>
	Private _EspritAddIn As IEspritAddIn
	Private ReadOnly myConnectionsManager As ConnectionsManager = New ConnectionsManager
	''' <summary>
	''' Because this field is Shared, disposing any one instance releases the COM object that all
	''' instances hold.
	''' </summary>
	Private Shared espritApplication As Esprit.Application
	''' <summary>
	''' Set by BeforeQuit and never cleared, so every DocumentClosed raised after a quit has begun
	''' reports True.
	''' </summary>
	Private espritIsShuttingDown As Boolean
	Private disposedValue As Boolean

	''' <summary>
	''' Passes the shutdown flag along so listeners can tell a close during quit from an ordinary
	''' one.
	''' </summary>
	Private Sub espritApplication_AfterDocumentClose()
		RaiseEvent DocumentClosed(espritIsShuttingDown)
	End Sub

	''' <summary>
	''' Opening a file and opening a template (next handler) both raise DocumentInitialize with the
	''' host's current document and the file name.
	''' </summary>
	Private Sub espritApplication_AfterDocumentOpen(fileName As String)
		RaiseEvent DocumentInitialize(espritApplication.Document, fileName)
	End Sub

	Private Sub espritApplication_AfterTemplateOpen(fileName As String)
		RaiseEvent DocumentInitialize(espritApplication.Document, fileName)
	End Sub

	Private Sub espritApplication_BeforeQuit()
		espritIsShuttingDown = True
	End Sub

	''' <summary>
	''' Releases the host only on the first call and only when the reference is a real COM object.
	''' The disposing argument is ignored, so both call paths behave the same. After
	''' FinalReleaseComObject, any further call through the shared field throws.
	''' </summary>
	Protected Sub Dispose(disposing As Boolean)
		If Not disposedValue AndAlso espritApplication IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(espritApplication) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(espritApplication)
		disposedValue = True
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

	#Region " IConnectionManager"
	#Region " Properties"
	Public ReadOnly Property ConnectionCount As Integer Implements IConnectionManager.ConnectionCount
		Get
			' The count comes from the ConnectionsManager registry, not from this instance.
			Return ConnectionsManager.ConnectionCount
		End Get
	End Property

	Public ReadOnly Property EspritAddIn As IEspritAddIn Implements IConnectionManager.EspritAddIn
		Get
			Return _EspritAddIn
		End Get
	End Property

	Public Event AddInConnect As IConnectionManager.AddInConnectEventHandler Implements IConnectionManager.AddInConnect
	Public Event AddInDisconnect As IConnectionManager.AddInDisconnectEventHandler Implements IConnectionManager.AddInDisconnect
	Public Event DocumentClosed As IConnectionManager.DocumentClosedEventHandler Implements IConnectionManager.DocumentClosed
	Public Event DocumentInitialize As IConnectionManager.DocumentInitializeEventHandler Implements IConnectionManager.DocumentInitialize
	Public Event EspritApplicationShutdown As IConnectionManager.EspritApplicationShutdownEventHandler Implements IConnectionManager.EspritApplicationShutdown
	#End Region

	#Region " Methods"
	''' <summary>
	''' Keeps the add-in and the host application, follows the host's document and quit events,
	''' registers the connection and raises AddInConnect; a document that is already open is
	''' announced at once through DocumentInitialize.
	''' </summary>
	Public Sub OnConnection(espritAddIn As IEspritAddIn, callingApplication As Object) Implements IConnectionManager.OnConnection
		_EspritAddIn = espritAddIn
		' DirectCast throws InvalidCastException if the caller passes anything other than the
		' host's Application object.
		espritApplication = DirectCast(callingApplication, Esprit.Application)
		AddHandler espritApplication.AfterDocumentClose, AddressOf espritApplication_AfterDocumentClose
		AddHandler espritApplication.AfterDocumentOpen, AddressOf espritApplication_AfterDocumentOpen
		AddHandler espritApplication.AfterTemplateOpen, AddressOf espritApplication_AfterTemplateOpen
		AddHandler espritApplication.BeforeQuit, AddressOf espritApplication_BeforeQuit
		ConnectionsManager.Add(Me, espritApplication)
		RaiseEvent AddInConnect(espritApplication)
		' No open event supplies a file name here, so the path is read from the document's own
		' properties.
		If espritApplication.Document IsNot Nothing Then
			RaiseEvent DocumentInitialize(espritApplication.Document, espritApplication.Document.DocumentProperties.Path)
		End If
	End Sub

	''' <summary>
	''' Mode 0 is the host shutting down: EspritApplicationShutdown is raised, and once the last
	''' add-in has gone the shared host objects are released. Any other mode is the user's unload:
	''' AddInDisconnect is raised.
	''' </summary>
	Public Sub OnDisconnection(removeMode As Integer) Implements IConnectionManager.OnDisconnection
		' Deregistration happens first, before the handlers are removed and before either event is
		' raised.
		ConnectionsManager.Remove(Me, removeMode)
		' Guards a disconnect that arrives while the shared host field is still Nothing.
		If espritApplication IsNot Nothing Then
			RemoveHandler espritApplication.AfterDocumentClose, AddressOf espritApplication_AfterDocumentClose
			RemoveHandler espritApplication.AfterDocumentOpen, AddressOf espritApplication_AfterDocumentOpen
			RemoveHandler espritApplication.AfterTemplateOpen, AddressOf espritApplication_AfterTemplateOpen
			RemoveHandler espritApplication.BeforeQuit, AddressOf espritApplication_BeforeQuit
		End If
		If removeMode = 0 Then RaiseEvent EspritApplicationShutdown() Else RaiseEvent AddInDisconnect()
		' This disposes the instance's own ConnectionsManager, and only once it reports
		' ShutdownFinished. It is separate from Dispose, which releases the host object.
		If myConnectionsManager.ShutdownFinished Then myConnectionsManager.Dispose()
	End Sub
	#End Region
	#End Region
End Class
