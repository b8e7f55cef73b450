Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class EspritDocumentLockerManager

    ''' <summary>
    ''' Follows the open document's file. A file that another user holds (its lock data file is
    ''' there and readable) is opened read only, with the read-only caption; else, with the option
    ''' on, this user locks it.
    ''' </summary>
    Friend Sub New(espritApplication As Esprit.Application)
        application = espritApplication
        document = application.Document
        Dim documentPath As String = document.DocumentProperties.Path
        If String.IsNullOrWhiteSpace(documentPath) Then Return
        lockDataPath = EspritDocumentLocker.GetLockDataPath(documentPath)

        Dim lockData As EspritDocumentLockData = Nothing
        If IO.File.Exists(lockDataPath) AndAlso TryGetLockData(lockDataPath, lockData) Then
            Dim message As String = DefaultFileLockedOpenReadOnlyPrompt & vbCrLf & vbCrLf &
                                    String.Join(vbCrLf, lockData.UserName, lockData.MachineName, lockData.LastLockTime)
            Connect.HelpManager.ShowMessage(message, If(EspritManager.IsEspritEdge, My.Resources.FileLockedTitleEspritEdge, My.Resources.FileLockedTitle),
                                            "ESPRITFileLocking", MessageBoxButtons.OK)
            _ReadonlyCaption = application.Caption & " " & My.Resources.ReadOnlyTitleBarSuffix
            application.Caption = _ReadonlyCaption
            _ReadonlyCaptionSet = True
        ElseIf My.Settings.LockOpenEspritFile Then
            TryLock()
            AddHandler application.BeforePromptDisplayed, AddressOf Application_BeforePromptDisplayed
            beforePromptDisplayedHandlerAdded = True
        End If
    End Sub

    ''' <summary>Locks the open document's file when it has one.</summary>
    Friend Sub TryLock()
        If document Is Nothing OrElse String.IsNullOrWhiteSpace(document.FileName) Then Return
        If espritDocumentLocker Is Nothing Then espritDocumentLocker = New EspritDocumentLocker(document, True)
        If Not espritDocumentLocker.Locked Then espritDocumentLocker.LockDocument()
    End Sub

    ''' <summary>The document closes: its file is unlocked and the handlers removed.</summary>
    Friend Sub Disconnect()
        UnlockDocument(True)
        RemoveBeforeCommandRunHandler()
        RemoveBeforePromptDisplayedHandler()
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
