' Holds the Esprit document file open with an exclusive or deny-write share mode so that other
' processes cannot write to it. It also writes a hidden lock XML file beside the document
' recording the holder. After each save the document is locked again. Before a save, both locks
' are released, unless an earlier save-as unlock already did so. UnlockDocument and RemoveLockData
' retry closing handles up to My.Settings.UnlockRetries times. They also restore the document's
' read-only attribute according to whether the user had set it.
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class EspritDocumentLocker

    Private Const OF_SHARE_EXCLUSIVE As Integer = &H10
    Private Const OF_SHARE_DENY_WRITE As Integer = &H20
    Private activeDocument As Esprit.Document
    ''' <summary>
    ''' True when the document file was already read-only when its path was recorded. Unlocking then
    ''' leaves the attribute in place instead of clearing it.
    ''' </summary>
    Private leaveReadOnlySet As Boolean
    Private _AllowOpenReadOnly As Boolean
    Private _DocumentPath As String
    Private _FileHandle As Integer?
    Private _LockDataPath As String
    Private _Locked As Boolean
    Private _UnlockedForSaveAs As Boolean
    ''' <summary>
    ''' Attributes applied to the lock data file while it is held; the ReadOnly attribute must be
    ''' cleared before the file can be rewritten or deleted.
    ''' </summary>
    Private Const dataFileAttributes As IO.FileAttributes = IO.FileAttributes.ReadOnly Or IO.FileAttributes.Hidden Or IO.FileAttributes.Temporary Or IO.FileAttributes.NotContentIndexed
    ''' <summary>
    ''' Open handle on the lock data file, or Nothing when opening it failed or it has been
    ''' released.
    ''' </summary>
    Private dataFileHandle As Integer?

    ''' <summary>
    ''' _lopen returns -1 on failure, which is why callers test for a non-negative handle.
    ''' </summary>
    Private Declare Ansi Function LockFile Lib "kernel32" Alias "_lopen" (ByVal lpPathName As String, ByVal iReadWrite As Integer) As Integer
    ''' <summary>
    ''' _lclose returns 0 on success, so any other result means the handle is still open.
    ''' </summary>
    Private Declare Ansi Function UnlockFile Lib "kernel32" Alias "_lclose" (ByVal hfile As Integer) As Integer

    ''' <summary>
    ''' The path is read again because a save-as may have changed it, and the read-only state is
    ''' captured before LockDocument sets the attribute itself.
    ''' </summary>
    Private Sub ActiveDocument_AfterDocumentSave()
        _DocumentPath = activeDocument.DocumentProperties.Path
        leaveReadOnlySet = FileUtilities.IsReadOnly(_DocumentPath)
        LockDocument()
    End Sub

    Private Sub ActiveDocument_BeforeDocumentSave()
        If Not UnlockedForSaveAs Then
            UnlockDocument(True)
        End If
    End Sub

    Public ReadOnly Property AllowOpenReadOnly As Boolean
        Get
            Return _AllowOpenReadOnly
        End Get
    End Property

    Public ReadOnly Property DocumentPath As String
        Get
            Return _DocumentPath
        End Get
    End Property

    Public ReadOnly Property FileHandle As Integer?
        Get
            Return _FileHandle
        End Get
    End Property

    Public ReadOnly Property LockDataPath As String
        Get
            Return _LockDataPath
        End Get
    End Property

    Public ReadOnly Property Locked As Boolean
        Get
            Return _Locked
        End Get
    End Property

    Public ReadOnly Property UnlockedForSaveAs As Boolean
        Get
            Return _UnlockedForSaveAs
        End Get
    End Property

    Friend Sub ClearUnlockedForSaveAs()
        _UnlockedForSaveAs = False
    End Sub

    ''' <summary>
    ''' Appends a suffix to the full path, for example "part.esp" becomes "part.esp.lock.xml".
    ''' </summary>
    Public Shared Function GetLockDataPath(path As String) As String
        Return New Text.StringBuilder(path).Append(".lock.xml").ToString()
    End Function

    Public Sub LockDocument()
        ' With AllowOpenReadOnly, other processes may still open the document for reading;
        ' otherwise they are denied all access.
        Dim handle As Integer = LockFile(_DocumentPath, If(_AllowOpenReadOnly, OF_SHARE_DENY_WRITE, OF_SHARE_EXCLUSIVE))
        _LockDataPath = GetLockDataPath(_DocumentPath)
        _UnlockedForSaveAs = False
        If handle >= 0 Then
            _FileHandle = handle
            _Locked = True
            FileUtilities.SetReadOnly(_DocumentPath)
            ' A lock file left by an earlier lock carries the ReadOnly attribute, which would make
            ' serializing over it fail.
            FileUtilities.ClearReadOnly(_LockDataPath)
            SerializationUtilities.SerializeDataContract(New EspritDocumentLockData(_FileHandle.Value, leaveReadOnlySet), _LockDataPath)
            handle = LockFile(_LockDataPath, OF_SHARE_DENY_WRITE)
            dataFileHandle = If(handle >= 0, handle, New Integer?())
            IO.File.SetAttributes(_LockDataPath, dataFileAttributes)
        Else
            ' If the document could not be opened, any lock data left from an earlier lock is
            ' deleted.
            RemoveLockData()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the handle could not be closed, including when the call throws.
    ''' </summary>
    Private Function TryUnlock(handle As Integer) As Boolean
        Dim stillLocked As Boolean
        Try
            stillLocked = UnlockFile(handle) <> 0
        Catch ex As Exception
        End Try
        Return stillLocked
    End Function

    Public Function UnlockDocument(Optional beforeDocumentSave As Boolean = False) As Boolean
        If _FileHandle.HasValue Then
            _Locked = TryUnlock(_FileHandle.Value)
            If _Locked Then
                Dim retries As Integer = 0
                Do
                    retries += 1
                    ' With UnlockRetries = 3 there are four attempts in all, one before the loop
                    ' and three inside it, before giving up. Outside a save, the method then
                    ' returns False. Before a save, the user may choose Retry, which starts a new
                    ' round of attempts.
                    If retries > My.Settings.UnlockRetries Then
                        Dim message As String = If(PathNameUtilities.IsNetworkPath(_DocumentPath), My.Resources.UnableToUnlockFileForWritingToNetwork, My.Resources.UnableToUnlockFileForWriting)
                        If Not beforeDocumentSave Then
                            Return False
                        End If
                        If Connect.HelpManager.ShowMessage(message, My.Resources.AddInFriendlyName, "ESPRITFileLocking", System.Windows.Forms.MessageBoxButtons.RetryCancel) <> System.Windows.Forms.DialogResult.Retry Then
                            Return False
                        End If
                        retries = 0
                    End If
                    _Locked = TryUnlock(_FileHandle.Value)
                Loop While _Locked
            End If
            _FileHandle = Nothing
            ' If the user had set the document read-only, the attribute is kept and
            ' leaveReadOnlySet is refreshed from the file; otherwise the read-only attribute added
            ' by LockDocument is cleared.
            If leaveReadOnlySet Then
                leaveReadOnlySet = FileUtilities.IsReadOnly(_DocumentPath)
            Else
                FileUtilities.ClearReadOnly(_DocumentPath)
            End If
        End If
        ' Runs even when no document handle was held, so stale lock data is still removed. The
        ' result reports whether the lock file is gone.
        Return RemoveLockData()
    End Function

    Friend Function UnlockTemporarily(logMessage As String, Optional forSaveAs As Boolean = False) As Boolean
        If forSaveAs Then
            ' The flag makes the next BeforeDocumentSave skip unlocking; LockDocument or
            ' ClearUnlockedForSaveAs resets it.
            _UnlockedForSaveAs = True
        End If
        Return UnlockDocument(False)
    End Function

    Friend Function RemoveLockData() As Boolean
        If IO.File.Exists(_LockDataPath) Then
            Dim stillLocked As Boolean = dataFileHandle.HasValue
            If stillLocked Then
                stillLocked = TryUnlock(dataFileHandle.Value)
                If stillLocked Then
                    Dim retries As Integer = 0
                    Do
                        retries += 1
                        If retries > My.Settings.UnlockRetries Then
                            Exit Do
                        End If
                        stillLocked = TryUnlock(dataFileHandle.Value)
                    Loop While stillLocked
                End If
            End If
            ' The attributes are only reset once the handle is closed. Deletion is still attempted
            ' either way, and a failure is only logged.
            If Not stillLocked Then
                IO.File.SetAttributes(_LockDataPath, IO.FileAttributes.Normal)
            End If
            If Not FileUtilities.TryDeleteFile(_LockDataPath) Then
                My.Application.Log.WriteEntry("Unable to unlock or delete lock data file.")
            End If
        End If
        ' The handle is dropped even if it could not be closed, so later calls will not try it
        ' again.
        dataFileHandle = Nothing
        Return Not IO.File.Exists(_LockDataPath)
    End Function

End Class
