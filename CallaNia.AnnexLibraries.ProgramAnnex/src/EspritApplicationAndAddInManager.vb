' Extends the application manager with an add-in command whose UI-update event shows when the
' application has finished processing commands. EnableAddIn registers the command and subscribes
' the handler, and WaitUntilDocumentReady pumps events until that handler clears the listen flag.
' DisableAddIn reverses the registration, and Dispose also releases the add-in COM object before
' the base dispose runs.
Imports ESPRIT

Public Class EspritApplicationAndAddInManager
    Inherits EspritApplicationManager

#Region " Private Fields "
    Private Shared _AddIn As EspritCommands.AddIn
#End Region

#Region " Shared Methods "
    Public Overloads Shared Sub Dispose()
        ' Captured before DisableAddIn clears the shared field, so the COM object can still be
        ' released afterwards.
        Dim addInToRelease As EspritCommands.AddIn = _AddIn
        DisableAddIn()
        If addInToRelease IsNot Nothing Then
            Runtime.InteropServices.Marshal.FinalReleaseComObject(addInToRelease)
        End If
        EspritApplicationManager.Dispose()
    End Sub

    Private Shared Sub DisableAddIn()
        If _AddIn IsNot Nothing Then
            ' Cleared first so any loop in WaitUntilDocumentReady stops instead of waiting on
            ' events that will no longer arrive.
            ListenForOnCommandUI = False
            RemoveHandler _AddIn.OnCommandUI, AddressOf _AddIn_OnCommandUI
            Try
                _AddIn.DeleteCommand(myCommand)
            Catch ex As Exception
            End Try
            _AddIn = Nothing
        End If
    End Sub
#End Region

#Region " Internal Methods "
    Private Shared myCookie As Integer
    Private Shared myCommand As Integer
    Friend Shared Sub EnableAddIn()
        ' Must run before WaitUntilDocumentReady; without the handler nothing clears the listen
        ' flag and the loop keeps spinning.
        _AddIn = _EspritApplication.AddIn
        With _AddIn
            myCookie = .GetCookie()
            myCommand = .AddCommand(myCookie, 1, "EspritApplicationManager")
            AddHandler .OnCommandUI, AddressOf _AddIn_OnCommandUI
        End With
    End Sub
#End Region

#Region " ListenForOnCommandUI and Event Handlers "
    Private Shared _ListenForOnCommandUI As Boolean
    Friend Shared Property ListenForOnCommandUI As Boolean
        Get
            Return _ListenForOnCommandUI
        End Get
        Set(value As Boolean)
            _ListenForOnCommandUI = value
        End Set
    End Property
    Public Shared Function TryGetAddIn(ByRef returnAddIn As EspritCommands.AddIn) As Boolean
        returnAddIn = Nothing
        Try
            returnAddIn = _EspritApplication.AddIn
        Catch ex As Exception

        End Try
        Return returnAddIn IsNot Nothing
    End Function

    ''' <summary>
    ''' Spins on FlushEvents while the flag is set, then returns True only if the open document's
    ''' path matches lastDocumentTriedOpen, ignoring case; any exception gives False.
    ''' </summary>
    Friend Shared Function WaitUntilDocumentReady() As Boolean
        Try
            With _EspritApplication.Document
                While _ListenForOnCommandUI
                    .FlushEvents()
                End While
                Return .DocumentProperties.Path.Equals(lastDocumentTriedOpen, StringComparison.OrdinalIgnoreCase)
            End With
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Shared Sub _AddIn_OnCommandUI(ByVal Cookie As Integer, ByVal UserId As Integer,
                                        ByRef Enabled As Boolean, ByRef Checked As Boolean)
        ' Stops the wait loop once GetCommandProcessingState reports False.
        If Not GetCommandProcessingState() Then
            ListenForOnCommandUI = False
        End If
    End Sub
#End Region

End Class
