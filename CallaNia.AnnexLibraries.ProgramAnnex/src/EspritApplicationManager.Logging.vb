Partial Public Class EspritApplicationManager

    ''' <summary>
    ''' Connects the host's OnError and OnMessageBox events to the logger handlers, once. False when
    ''' the host does not answer.
    ''' </summary>
    Private Shared Function EnableLoggingEvents() As Boolean
        DisableLoggingEvents()
        Try
            AddHandler _EspritApplication.OnError, AddressOf _EspritApplication_OnError
            AddHandler _EspritApplication.OnMessageBox, AddressOf _EspritApplication_OnMessageBox
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Sub DisableLoggingEvents()
        Try
            RemoveHandler _EspritApplication.OnError, AddressOf _EspritApplication_OnError
            RemoveHandler _EspritApplication.OnMessageBox, AddressOf _EspritApplication_OnMessageBox
        Catch ex As Exception
            ' The host may already be gone.
        End Try
    End Sub

End Class
