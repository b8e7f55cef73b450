Partial Public Class EspritDocumentLockerManager

    ''' <summary>Locks the open document's file when it has one.</summary>
    Friend Sub TryLock()
        If document Is Nothing OrElse String.IsNullOrWhiteSpace(document.FileName) Then Return
        If espritDocumentLocker Is Nothing Then espritDocumentLocker = New EspritDocumentLocker(document, True)
        If Not espritDocumentLocker.Locked Then espritDocumentLocker.LockDocument()
    End Sub

    Private Sub RemoveBeforeCommandRunHandler()
        If beforeCommandRunHandlerAdded Then RemoveHandler application.BeforeCommandRun, AddressOf application_BeforeCommandRun
        beforeCommandRunHandlerAdded = False
    End Sub

    Private Sub RemoveBeforePromptDisplayedHandler()
        If beforePromptDisplayedHandlerAdded Then RemoveHandler application.BeforePromptDisplayed, AddressOf Application_BeforePromptDisplayed
        beforePromptDisplayedHandlerAdded = False
    End Sub

    Private Sub RemoveBeforeHelpDisplayedHandler()
        beforeHelpDisplayedHandlerAdded = False
    End Sub

End Class
