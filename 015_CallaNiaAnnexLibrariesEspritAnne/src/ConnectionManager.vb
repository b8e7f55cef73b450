Imports EspritAddInAssistant
Imports Esprit

#Region " Using list"
#End Region

'''<summary>ConnectionManager enables the v17 AddInAssistant to provide Add-in connectivity until v 17 is available.</summary>
Public NotInheritable Class ConnectionManager
	Implements IConnectionManager
	Private _EspritAddIn As IEspritAddIn
	Private ReadOnly myConnectionsManager As ConnectionsManager = New ConnectionsManager
	Private Shared espritApplication As Esprit.Application
	Private espritIsShuttingDown As Boolean
	Private disposedValue As Boolean

	Private Sub espritApplication_AfterDocumentClose()
		' The flag tells handlers whether this close is part of the application quitting.
		RaiseEvent DocumentClosed(espritIsShuttingDown)
	End Sub

	Private Sub espritApplication_AfterDocumentOpen(fileName As String)
		RaiseEvent DocumentInitialize(espritApplication.Document, fileName)
	End Sub

	Private Sub espritApplication_AfterTemplateOpen(fileName As String)
		' Opening a template raises the same event as opening a document.
		RaiseEvent DocumentInitialize(espritApplication.Document, fileName)
	End Sub

	Private Sub espritApplication_BeforeQuit()
		' Nothing in this class resets the flag, so every close after BeforeQuit reports shutdown.
		espritIsShuttingDown = True
	End Sub

	Protected Sub Dispose(disposing As Boolean)
		' FinalReleaseComObject drops all runtime references to the COM object. The field is
		' Shared, so this release affects every instance in the process.
		If Not disposedValue AndAlso espritApplication IsNot Nothing Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(espritApplication)
		' Later calls do not release the object again.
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
	#End Region
End Class
