' Keeps an Esprit document locked while it is open, and briefly releases the lock around Save As
' and around prompts raised while the document has unsaved changes. The application event handlers
' call TryRelock or UnlockTemporarily on the shared locker instance, and each handler removes
' itself after it runs once. The _TemporaryUnlock flag ties these steps together: it is set when
' the lock is released temporarily and cleared when TryRelock runs. UnlockDocument releases the
' lock and, when disconnecting, deletes leftover lock files in the shared cleanup folders.
Imports CallaNia.AnnexLibraries.EspritExtensionsManager
Imports CallaNia.AnnexLibraries.EspritGeometryRoutines
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex

Imports System.IO

Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex.StringExtensions
Imports System
Imports System.Runtime.CompilerServices

Partial Public Class EspritDocumentLockerManager
  Private application As Esprit.Application
  Private document As Esprit.Document
  Private espritDocumentLocker As EspritDocumentLocker
  Private lockDataPath As String
  ''' <summary>
  ''' Shared by every manager instance, so disconnecting any one of them clears the list for all of
  ''' them.
  ''' </summary>
  Private Shared cleanUpFolders As List(Of String)
  Private Shared _DefaultFileLockedOpenReadOnlyPrompt As String
  Private Shared _FileNotLockedOpenReadOnlyPrompt As String
  Private _ReadonlyCaption As String
  Private _ReadonlyCaptionSet As Boolean
  Private _TemporaryUnlock As Boolean
  Private beforeCommandRunHandlerAdded As Boolean
  Private beforeHelpDisplayedHandlerAdded As Boolean
  Private beforePromptDisplayedHandlerAdded As Boolean
  Private fileCommandRelatedHelpDisplayed As Boolean
  Private saveAsPending As Boolean

  Private Shared ReadOnly Property DefaultFileLockedOpenReadOnlyPrompt As String
    Get
      ' The text is built on first use and cached for the life of the process, so the Edge or
      ' non-Edge wording is fixed by the first call.
      If _DefaultFileLockedOpenReadOnlyPrompt Is Nothing Then
        _DefaultFileLockedOpenReadOnlyPrompt = If(
          EspritManager.IsEspritEdge,
          My.Resources.FileLockedOpenReadOnlyPrompt1EspritEdge & vbCrLf &
          My.Resources.FileLockedOpenReadOnlyPrompt2 & vbCrLf & vbCrLf &
          My.Resources.FileLockedOpenReadOnlyPrompt3EspritEdge,
          My.Resources.FileLockedOpenReadOnlyPrompt1 & vbCrLf &
          My.Resources.FileLockedOpenReadOnlyPrompt2 & vbCrLf & vbCrLf &
          My.Resources.FileLockedOpenReadOnlyPrompt3)
      End If
      Return _DefaultFileLockedOpenReadOnlyPrompt
    End Get
  End Property

  Private Shared ReadOnly Property FileNotLockedOpenReadOnlyPrompt As String
    Get
      If _FileNotLockedOpenReadOnlyPrompt Is Nothing Then
        _FileNotLockedOpenReadOnlyPrompt = My.Resources.FileNotLockedOpenReadOnlyPrompt1 & vbCrLf &
          My.Resources.FileNotLockedOpenReadOnlyPrompt2 & vbCrLf & vbCrLf &
          My.Resources.FileNotLockedOpenReadOnlyPrompt3
      End If
      Return _FileNotLockedOpenReadOnlyPrompt
    End Get
  End Property

  Friend ReadOnly Property ReadonlyCaption As String
    Get
      Return _ReadonlyCaption
    End Get
  End Property

  Friend ReadOnly Property ReadonlyCaptionSet As Boolean
    Get
      Return _ReadonlyCaptionSet
    End Get
  End Property

  Friend ReadOnly Property TemporaryUnlock As Boolean
    Get
      Return _TemporaryUnlock
    End Get
  End Property

  Private Sub application_BeforeCommandRun(nCmdId As Integer, nAuxId As Integer, ByRef bOverride As Boolean)
    ' The save-as relock runs only while the application reference is set, but the handler is
    ' removed in either case, so it fires at most once per registration.
    If application IsNot Nothing Then
      If espritDocumentLocker?.UnlockedForSaveAs Then
        TryRelockAfterSaveAsCancelled("BeforeCommandRun", nCmdId)
      End If
    End If
    RemoveBeforeCommandRunHandler()
  End Sub

  Private Sub Application_BeforePromptDisplayed(nCmdId As Integer, nSubCmdId As Integer, ByRef PromptStr As String)
    ' A pending Save As that reaches another prompt is treated as cancelled, so the lock is
    ' restored and no temporary unlock is attempted.
    If espritDocumentLocker?.UnlockedForSaveAs Then
      TryRelockAfterSaveAsCancelled("BeforePromptDisplayed", nCmdId)
      RemoveBeforePromptDisplayedHandler()
      Return
    End If
    If nCmdId = 1001 Then
      ' The lock is released only for unsaved, currently locked documents that are not already
      ' temporarily unlocked, which keeps repeated prompts from unlocking twice.
      If Not document.Saved AndAlso espritDocumentLocker.Locked AndAlso Not _TemporaryUnlock Then
        _TemporaryUnlock = espritDocumentLocker.UnlockTemporarily("Unlocking Document for pending New, Open, or Exit command...",
                                                                   False)
      End If
      RemoveBeforePromptDisplayedHandler()
    End If
  End Sub

  Private Function TryGetLockData(lockDataPath As String,
                                  ByRef returnLockData As EspritDocumentLockData) As Boolean
    Dim returnValue As Boolean = False
    ' Reading from a copy leaves the lock file itself untouched, and the copy's attributes are
    ' reset so it can be read and later deleted. If the copy fails, the method returns False and
    ' does not read anything.
    Dim temporaryFilePath As String = Path.GetTempFileName()
    If FileUtilities.TryOverwriteFile(lockDataPath, temporaryFilePath) Then
      File.SetAttributes(temporaryFilePath, FileAttributes.Normal)
      returnValue = SerializationUtilities.TryReadXml(Of EspritDocumentLockData)(temporaryFilePath, returnLockData)
    End If
    ' The temporary file is deleted whether or not the read succeeded.
    FileUtilities.TryDeleteFile(temporaryFilePath)
    Return returnValue
  End Function

  Friend Sub TryRelock(eventName As String,
                       id As Integer)
    ' There is nothing to do when no locker exists or it already holds the lock.
    If espritDocumentLocker Is Nothing OrElse espritDocumentLocker.Locked Then
      Return
    End If
    ' A document without a path has no file to lock, yet _TemporaryUnlock is still cleared below.
    If Not String.IsNullOrWhiteSpace(document.DocumentProperties.Path) Then
      espritDocumentLocker.LockDocument()
    End If
    _TemporaryUnlock = False
  End Sub

  Private Sub TryRelockAfterSaveAsCancelled(eventName As String,
                                            id As Integer)
    espritDocumentLocker.ClearUnlockedForSaveAs()
    TryRelock(eventName, id)
  End Sub

  Friend Sub UnlockDocument(Optional disconnect As Boolean = False)
    If beforeHelpDisplayedHandlerAdded Then
      RemoveBeforeHelpDisplayedHandler()
    End If
    ' The locker reference is dropped only when unlocking succeeds, so a failed unlock keeps it
    ' for a later attempt.
    If espritDocumentLocker?.UnlockDocument(False) Then
      espritDocumentLocker = Nothing
    End If
    If disconnect Then
      If cleanUpFolders?.Any() Then
        For Each temporaryFolderPath As String In cleanUpFolders
          ' Only top-level files that match *.lock.xml are removed, and each deletion is attempted
          ' separately.
          Directory.GetFiles(temporaryFolderPath, "*.lock.xml", SearchOption.TopDirectoryOnly).ToList().ForEach(Sub(item) FileUtilities.TryDeleteFile(item))
        Next
      End If
      cleanUpFolders = Nothing
    End If
  End Sub
End Class
