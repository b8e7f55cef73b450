' Shared helpers for the file system: they check whether a folder is empty or writable, create
' folders and parents on demand, climb to ancestor folders, list subfolders or files recursively,
' let a user pick a folder through a dialog, and make a fresh temp folder. Most methods follow a
' Try pattern: they swallow failures, write results into a ByRef argument and return a Boolean.
' Recursive listing has two layers. A public entry point asks for a whole tree at once. Only when
' access is denied does it fall back to private overloads that list one level and recurse into
' each subfolder, so an unreadable folder prunes only its own branch.
Imports System.ComponentModel
Imports System.IO
Namespace Global.CallaNia.AnnexLibraries.UtilityAnnex
''' <summary>
''' All members are Shared and the class keeps no state, so calls need no particular order.
''' </summary>
Public Class DirectoryUtilities

#Region "Public Directory Functions"

    ''' <summary>
    ''' Returns False both when the folder has entries and when it does not exist, so False alone
    ''' cannot tell a missing path from a full one; an existing folder is empty only with no files
    ''' and no subfolders.
    ''' </summary>
    Public Shared Function DirectoryIsEmpty(ByVal path As String) As Boolean

        If (IO.Directory.Exists(path) = False) Then Return False

        Dim subDirs As String() = IO.Directory.GetDirectories(path)
        Dim files As String() = IO.Directory.GetFiles(path)
        Return Not (subDirs.Any() OrElse files.Any())

    End Function

    ''' <summary>
    ''' Tests the folder that would contain path: for 'C:\out\report.txt' it tests 'C:\out'. A
    ''' missing parent is created first, so this call can leave a new folder behind even when it
    ''' then returns False.
    ''' </summary>
    Public Shared Function ParentDirectoryIsWritable(ByVal path As String,
                                                     Optional ByVal fileExtension As String = Nothing) As Boolean

        Dim parentDir As String = IO.Path.GetDirectoryName(path)
        If (IO.Directory.Exists(parentDir) = False) Then
            If Not TryGetDirectory(parentDir) Then
                Return False
            End If
        End If

        Return DirectoryIsWritable(parentDir, fileExtension)

    End Function

    ''' <summary>
    ''' Proves write access by actually creating a randomly named file rather than reading
    ''' permissions. DeleteOnClose removes the file when the Using block disposes the stream, which
    ''' still happens when Return runs inside it. Any exception, from access denial to a bad
    ''' extension, yields False.
    ''' </summary>
    Public Shared Function DirectoryIsWritable(ByVal existingDirectory As String,
                                               Optional ByVal fileExtension As String = Nothing) As Boolean

        If (IO.Directory.Exists(existingDirectory) = False) Then Return False

        Try
            Using IO.File.Create(GetRandomFileName(existingDirectory, fileExtension), 1,
                                 IO.FileOptions.DeleteOnClose)
                Return True
            End Using
        Catch ex As Exception
            'Not writeable if exception was thrown.
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Builds a full path from a random name in the given folder. The extension is normalized, so
    ''' 'txt' and '.txt' both give '.txt'. It is appended after the random name, which already has
    ''' its own dot-separated part, so the result ends in two extensions.
    ''' </summary>
    Private Shared Function GetRandomFileName(ByVal existingDirectory As String,
                                              Optional ByVal fileExtension As String = Nothing) As String

        If (String.IsNullOrWhiteSpace(fileExtension)) _
            Then Return IO.Path.Combine(existingDirectory, IO.Path.GetRandomFileName)

        If (fileExtension.StartsWith(".") = False) _
            Then fileExtension = ("." & fileExtension)

        Return IO.Path.Combine(existingDirectory,
                               (IO.Path.GetRandomFileName & fileExtension))

    End Function

#End Region 'Public Directory Functions

#Region "Choose Folder Path Dialogs"

    'Foundation Method for Choosing Folder Path; Assigns [fileName] in Save Dialog Form to [folderPath]
    Private Shared Function GetSaveFileName(ByVal title As String,
                                            Optional ByVal defaultFileOrFolderPath As String = Nothing) As String

        Dim filter As String = Nothing
        Using savedlg As New SaveFileDialog
            With savedlg
                ' The name box is prefilled with prompt text from resources: the user only
                ' navigates to a folder and confirms, and the caller keeps just the folder part of
                ' the returned path.
                .FileName = My.Resources.DefaultSaveFileDialogPromptToSelectFolder
                filter = My.Resources.DefaultAllFilesFilterDescription & " (*.*)|*.*"
                If (String.IsNullOrWhiteSpace(defaultFileOrFolderPath) = False) Then .InitialDirectory = defaultFileOrFolderPath
                .Filter = filter
                ' Without this, confirming a name that matches an existing file would ask to
                ' replace it, which is pointless when only the folder is wanted.
                .OverwritePrompt = False
                .Title = title
                ' Any other result, such as Cancel, falls through to return Nothing.
                If (.ShowDialog = Windows.Forms.DialogResult.OK) Then Return .FileName
            End With
        End Using
        Return Nothing

    End Function

#End Region 'Choose Folder Path Dialogs

#Region "Public Class Methods to Get Directories"

    ''' <summary>
    ''' Climbs 1 + generationsBack levels. For 'C:\a\b\c.txt' with the default 1, the first step
    ''' gives 'C:\a\b' and the loop adds one more, giving 'C:\a'; with 0 the plain parent is
    ''' returned. At a root, GetParent returns Nothing and FullName throws, so the loop stops and
    ''' asking for too many generations returns the root.
    ''' </summary>
    Public Shared Function GetGrandParent(ByVal path As String,
                                          Optional ByVal generationsBack As Integer = 1) As String

        ' path must have a parent: this first step is outside the Try, so a root, null or empty
        ' path raises an exception to the caller.
        Dim parent As String = IO.Directory.GetParent(path).FullName
        For i As Integer = 1 To generationsBack
            Try
                parent = IO.Directory.GetParent(parent).FullName
            Catch ex As Exception
                Exit For
            End Try
        Next
        Return parent

    End Function

    ''' <summary>
    ''' Gets the first level parent in file path that exists.
    ''' </summary>
    Public Shared Function GetSurvivingParent(ByVal path As String) As String

        ' The search starts at the parent, so an existing path itself is returned only when it has
        ' no parent. It climbs until a folder exists, no separator remains or a root is reached.
        Dim parentInfo As DirectoryInfo = IO.Directory.GetParent(path)
        ' A root such as 'C:\' has no parent and is returned as given.
        If (parentInfo Is Nothing) Then Return path
        Dim parent As String = parentInfo.FullName
        ' For 'C:\x\y\z' where only 'C:\x' exists: the start is 'C:\x\y', which is missing and has
        ' a separator, so one step yields 'C:\x', which exists and ends the loop.
        While (IO.Directory.Exists(parent) = False AndAlso
               parent.Contains(IO.Path.DirectorySeparatorChar))
            parentInfo = IO.Directory.GetParent(parent)
            If (parentInfo Is Nothing) Then Exit While
            parent = parentInfo.FullName
        End While
        Return parent

    End Function

#End Region 'Public Class Methods to Get Directories

#Region "Try Get Directories"

    ''' <summary>
    ''' Creates the whole chain of missing folders in one call. Failures are swallowed and the final
    ''' existence check is the answer, so a folder created meanwhile by another process still counts
    ''' as success.
    ''' </summary>
    Public Shared Function TryGetDirectory(ByVal path As String) As Boolean

        If (IO.Directory.Exists(path)) Then Return True
        Try
            IO.Directory.CreateDirectory(path)
        Catch ex As Exception
        End Try
        Return IO.Directory.Exists(path)

    End Function

    ''' <summary>
    ''' Like the overload above but hands back a DirectoryInfo; returnDirectoryInfo is Nothing
    ''' exactly when the result is False.
    ''' </summary>
    Public Shared Function TryGetDirectory(ByVal path As String,
                                           ByRef returnDirectoryInfo As DirectoryInfo) As Boolean

        If (IO.Directory.Exists(path)) Then
            returnDirectoryInfo = New DirectoryInfo(path)
        Else
            returnDirectoryInfo = Nothing
            Try
                returnDirectoryInfo = IO.Directory.CreateDirectory(path)
            Catch ex As Exception
            End Try
        End If
        Return returnDirectoryInfo IsNot Nothing

    End Function

    ''' <summary>
    ''' Fallback for a folder whose full-tree query was denied. It adds the matching folders
    ''' directly inside path, then runs a fresh full-tree query for each child, so only branches
    ''' that are themselves denied get split further. Progress is reported as 0 percent with the
    ''' running list count as user state.
    ''' </summary>
    Private Shared Sub GetDirectories(ByVal path As String,
                                      ByVal searchPattern As String,
                                      ByRef returnDirectoryList As List(Of String),
                                      ByVal backgroundWorker As BackgroundWorker)

        'Get First level
        TryGetDirectoriesTopDirectoryOnly(path, searchPattern, returnDirectoryList)
        With backgroundWorker
            .ReportProgress(0, returnDirectoryList.Count)
            ' Exit Sub leaves only this level, but each caller checks CancellationPending right
            ' after its child returns, so a cancel unwinds through every level.
            If (.CancellationPending) Then Exit Sub
            'Get 2+ levels
            Try
                ' Children are listed without searchPattern, so the walk descends into every
                ' folder, even ones whose names do not match, because matches may lie deeper. If
                ' this listing fails, the first-level results already added stay.
                Dim dirs As String() = IO.Directory.GetDirectories(path)
                For Each dir As String In dirs
                    Try
                        TryGetDirectories(dir, searchPattern, returnDirectoryList, backgroundWorker)
                    Catch ex As Exception
                    End Try
                    .ReportProgress(0, returnDirectoryList.Count)
                    If (.CancellationPending) Then Exit Sub
                Next
            Catch ex As Exception
            End Try
        End With

    End Sub

    ''' <summary>
    ''' The same split walk without progress or cancellation. Errors on a single child are swallowed
    ''' so one bad branch does not stop its siblings.
    ''' </summary>
    Private Shared Sub GetDirectories(ByVal path As String,
                                      ByVal searchPattern As String,
                                      ByRef returnDirectoryList As List(Of String))

        'Get First level
        TryGetDirectoriesTopDirectoryOnly(path, searchPattern, returnDirectoryList)
        'Get 2+ levels
        Try
            Dim dirs As String() = IO.Directory.GetDirectories(path)
            For Each dir As String In dirs
                Try
                    TryGetDirectories(dir, searchPattern, returnDirectoryList)
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Tries the whole subtree in one call. AddRange runs only after GetDirectories returns, so a
    ''' denied call adds nothing and switching to the level-by-level walk lists no entry twice.
    ''' </summary>
    Private Shared Sub TryGetDirectories(ByVal path As String,
                                         ByVal searchPattern As String,
                                         ByRef returnDirectoryList As List(Of String),
                                         ByVal backgroundWorker As BackgroundWorker)

        Try

            returnDirectoryList.AddRange(IO.Directory.GetDirectories(path, searchPattern, SearchOption.AllDirectories))

        Catch ex As UnauthorizedAccessException
            GetDirectories(path, searchPattern, returnDirectoryList, backgroundWorker)
        End Try

    End Sub

    ''' <summary>
    ''' Recursion partner of the progress-free GetDirectories. Exception types other than access
    ''' denial propagate to that caller's per-child Try.
    ''' </summary>
    Private Shared Sub TryGetDirectories(ByVal path As String,
                                         ByVal searchPattern As String,
                                         ByRef returnDirectoryList As List(Of String))

        Try

            returnDirectoryList.AddRange(IO.Directory.GetDirectories(path, searchPattern, SearchOption.AllDirectories))

        Catch ex As UnauthorizedAccessException
            GetDirectories(path, searchPattern, returnDirectoryList)

        End Try

    End Sub

    ''' <summary>
    ''' Public entry point. Results are appended, so entries already in the list stay, and the
    ''' return value reflects the whole list: a caller passing a non-empty list gets True.
    ''' Exceptions other than access denial, such as a missing path, reach the caller, and with
    ''' TopDirectoryOnly a denial adds nothing.
    ''' </summary>
    Public Shared Function TryGetDirectories(ByVal path As String,
                                             ByVal searchPattern As String,
                                             ByRef returnDirectoryList As List(Of String),
                                             ByVal searchOption As IO.SearchOption,
                                             Optional ByVal backgroundWorker As BackgroundWorker = Nothing) As Boolean

        If (returnDirectoryList Is Nothing) Then returnDirectoryList = New List(Of String)

        Try

            returnDirectoryList.AddRange(IO.Directory.GetDirectories(path, searchPattern, searchOption))

        Catch ex As UnauthorizedAccessException
            If (searchOption = SearchOption.AllDirectories) Then
                ' ReportProgress throws InvalidOperationException when WorkerReportsProgress is
                ' False, so such a worker is ignored and the walk runs without progress or
                ' cancellation.
                If (backgroundWorker IsNot Nothing AndAlso
                    backgroundWorker.WorkerReportsProgress) Then
                    TryGetDirectories(path, searchPattern, returnDirectoryList, backgroundWorker)
                Else
                    TryGetDirectories(path, searchPattern, returnDirectoryList)
                End If
            End If
        End Try
        Return returnDirectoryList.Any

    End Function

    ''' <summary>
    ''' Single-level listing, used as the first step of each split walk; a denied folder contributes
    ''' nothing. The list must already exist, because AddRange runs before the Nothing test.
    ''' </summary>
    Public Shared Function TryGetDirectoriesTopDirectoryOnly(ByVal path As String,
                                                             ByVal searchPattern As String,
                                                             ByRef returnDirectoryList As List(Of String)) As Boolean

        Try
            returnDirectoryList.AddRange(IO.Directory.GetDirectories(path, searchPattern, SearchOption.TopDirectoryOnly))
        Catch ex As UnauthorizedAccessException
        End Try

        Return (returnDirectoryList IsNot Nothing AndAlso returnDirectoryList.Any)

    End Function

#End Region 'Try Get Directories

#Region "Try Get Files"

    ''' <summary>
    ''' Mirror of the progress-reporting GetDirectories for files. Files directly in path are added
    ''' first, then each child folder, found without the pattern, gets its own full-tree file query;
    ''' the running file count is the user state.
    ''' </summary>
    Private Shared Sub GetFiles(ByVal path As String,
                                ByVal searchPattern As String,
                                ByRef returnFileList As List(Of String),
                                ByVal backgroundWorker As BackgroundWorker)

        'Get First level
        TryGetFilesTopDirectoryOnly(path, searchPattern, returnFileList)
        With backgroundWorker
            .ReportProgress(0, returnFileList.Count)
            If (.CancellationPending) Then Exit Sub
            'Get 2+ levels
            Try
                Dim dirs As String() = IO.Directory.GetDirectories(path)
                For Each dir As String In dirs
                    Try
                        TryGetFiles(dir, searchPattern, returnFileList, backgroundWorker)
                    Catch ex As Exception
                    End Try
                    .ReportProgress(0, returnFileList.Count)
                    If (.CancellationPending) Then Exit Sub
                Next
            Catch ex As Exception
            End Try
        End With

    End Sub

    Private Shared Sub GetFiles(ByVal path As String,
                                ByVal searchPattern As String,
                                ByRef returnFileList As List(Of String))

        'Get First level
        TryGetFilesTopDirectoryOnly(path, searchPattern, returnFileList)
        'Get 2+ levels
        Try
            Dim dirs As String() = IO.Directory.GetDirectories(path)
            For Each dir As String In dirs
                Try
                    TryGetFiles(dir, searchPattern, returnFileList)
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Splits into the level-by-level walk only on access denial; because the failed call added
    ''' nothing, no file is listed twice.
    ''' </summary>
    Private Shared Sub TryGetFiles(ByVal path As String,
                                   ByVal searchPattern As String,
                                   ByRef returnFileList As List(Of String),
                                   ByVal backgroundWorker As BackgroundWorker)

        Try

            returnFileList.AddRange(IO.Directory.GetFiles(path, searchPattern, SearchOption.AllDirectories))

        Catch ex As UnauthorizedAccessException
            GetFiles(path, searchPattern, returnFileList, backgroundWorker)

        End Try

    End Sub

    ''' <summary>
    ''' Friend rather than Private, so other code in this assembly can start the progress-free
    ''' recursive file search directly; the list must not be Nothing.
    ''' </summary>
    Friend Shared Sub TryGetFiles(ByVal path As String,
                                  ByVal searchPattern As String,
                                  ByRef returnFileList As List(Of String))

        Try

            returnFileList.AddRange(IO.Directory.GetFiles(path, searchPattern, SearchOption.AllDirectories))

        Catch ex As UnauthorizedAccessException
            GetFiles(path, searchPattern, returnFileList)

        End Try

    End Sub

    ''' <summary>
    ''' Same append-and-return rules as TryGetDirectories: pre-existing entries make the result
    ''' True, and only access denial under AllDirectories triggers the split walk.
    ''' </summary>
    Public Shared Function TryGetFiles(ByVal path As String,
                                       ByVal searchPattern As String,
                                       ByRef returnFileList As List(Of String),
                                       ByVal searchOption As SearchOption,
                                       Optional ByVal backgroundWorker As BackgroundWorker =
                                        Nothing) As Boolean

        If (returnFileList Is Nothing) Then returnFileList = New List(Of String)

        Try

            returnFileList.AddRange(IO.Directory.GetFiles(path, searchPattern, searchOption))

        Catch ex As UnauthorizedAccessException
            If (searchOption = SearchOption.AllDirectories) Then
                If (backgroundWorker IsNot Nothing AndAlso
                    backgroundWorker.WorkerReportsProgress) Then
                    TryGetFiles(path, searchPattern, returnFileList, backgroundWorker)
                Else
                    TryGetFiles(path, searchPattern, returnFileList)
                End If
            End If
        End Try
        Return returnFileList.Any

    End Function

    ''' <summary>
    ''' A denied folder adds nothing; other exceptions, such as a missing path, reach the caller.
    ''' </summary>
    Public Shared Function TryGetFilesTopDirectoryOnly(ByVal path As String,
                                                       ByVal searchPattern As String,
                                                       ByRef returnFileList As List(Of String)) As Boolean

        Try
            returnFileList.AddRange(IO.Directory.GetFiles(path, searchPattern, SearchOption.TopDirectoryOnly))
        Catch ex As UnauthorizedAccessException
        End Try

        Return (returnFileList IsNot Nothing AndAlso returnFileList.Any)

    End Function

#End Region 'Try Get Files

#Region "Try Get Folder"

    ''' <summary>
    ''' Shows a FolderBrowserDialog rooted at rootFolder. An incoming path becomes its nearest
    ''' existing ancestor through GetSurvivingParent, so the dialog opens near it even if that
    ''' folder is gone. Cancel returns False and leaves returnSelectedPath unchanged.
    ''' </summary>
    Public Shared Function TryGetFolder(ByVal description As String,
                                        ByRef returnSelectedPath As String,
                                        ByVal rootFolder As Environment.SpecialFolder,
                                        ByVal showNewFolderButton As Boolean) As Boolean

        Using fbd As New FolderBrowserDialog
            With fbd
                .Description = description
                .RootFolder = rootFolder
                If (String.IsNullOrWhiteSpace(returnSelectedPath) = False) Then _
                    .SelectedPath = GetSurvivingParent(returnSelectedPath)
                .ShowNewFolderButton = showNewFolderButton
                If (.ShowDialog = Windows.Forms.DialogResult.Cancel) Then Return False
                returnSelectedPath = .SelectedPath
            End With
        End Using
        Return IO.Directory.Exists(returnSelectedPath)

    End Function

    Public Shared Function TryGetFolder(ByVal description As String,
                                        ByRef returnSelectedPath As String,
                                        ByVal showNewFolderButton As Boolean) As Boolean

        ' Mono has no shared documents folder: its dialog then starts at the desktop, as Windows' does.
        Return TryGetFolder(description, returnSelectedPath, If(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments) = "", Environment.SpecialFolder.Desktop, Environment.SpecialFolder.CommonDocuments), showNewFolderButton)

    End Function

    ''' <summary>
    ''' Resolves the special folder to a path and uses the save-dialog picker, not
    ''' FolderBrowserDialog; the Boolean showNewFolderButton is what separates the overload above
    ''' from this one.
    ''' </summary>
    Public Shared Function TryGetFolder(ByVal title As String,
                                        ByRef returnFolderPath As String,
                                        ByVal rootFolder As Environment.SpecialFolder) As Boolean

        Dim initialDirectory As String = Environment.GetFolderPath(rootFolder)
        Return TryGetFolder(title, returnFolderPath, initialDirectory)

    End Function

    ''' <summary>
    ''' Save-dialog picker: the user confirms a file name and only its folder is kept, so confirming
    ''' a name in 'D:\Jobs' yields 'D:\Jobs'. Without an initial directory it opens in the shared
    ''' documents folder. Cancel returns False and leaves returnFolderPath unchanged.
    ''' </summary>
    Public Shared Function TryGetFolder(ByVal title As String,
                                        ByRef returnFolderPath As String,
                               Optional ByVal initialDirectory As String = Nothing) As Boolean

        If (String.IsNullOrWhiteSpace(initialDirectory)) Then _
           initialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)

        Dim fileName As String = GetSaveFileName(title, initialDirectory)

        If (String.IsNullOrWhiteSpace(fileName)) Then Return False

        returnFolderPath = IO.Path.GetDirectoryName(fileName)
        Return IO.Directory.Exists(returnFolderPath)

    End Function

#End Region 'Try Get Folder

#Region "Try Get Parent Directory"

    ''' <summary>
    ''' Takes the folder holding fileName and creates it if missing. For a root, GetParent returns
    ''' Nothing, so FullName throws and the catch returns False before returnParentPath is assigned.
    ''' </summary>
    Public Shared Function TryGetParentDirectory(fileName As String,
                                        Optional ByRef returnParentPath As String = Nothing) As Boolean

        Try

            returnParentPath = IO.Directory.GetParent(fileName).FullName
            Return TryGetDirectory(returnParentPath)

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Tests for a root explicitly instead of relying on an exception; returnDirectoryInfo is
    ''' Nothing whenever the result is False.
    ''' </summary>
    Public Shared Function TryGetParentDirectory(fileName As String,
                                        ByRef returnDirectoryInfo As DirectoryInfo) As Boolean

        Dim parentInfo As DirectoryInfo = IO.Directory.GetParent(fileName)
        If (parentInfo Is Nothing) Then
            returnDirectoryInfo = Nothing
            Return False
        End If
        Dim returnParentPath As String = parentInfo.FullName
        Return TryGetDirectory(returnParentPath, returnDirectoryInfo)

    End Function

#End Region 'Try Get Parent Directory

#Region "New Temp Folder and Random File Function"

    ''' <summary>
    ''' Creates an empty temp folder. This can be used when either building up a set of files
    ''' to be zipped up, or when extracting a zip file or whatever to explore it.
    ''' </summary>
    Public Shared Function TryGetTempFolder(ByRef returnTempFolder As String) As Boolean

        'Find a file path without using a random filename.
        returnTempFolder = System.IO.Path.GetTempFileName
        ' GetTempFileName creates an empty file with a unique name in the temp folder. Deleting it
        ' and creating a directory at the same path reuses that unique name for the folder. The
        ' existence check decides the result; returnTempFolder holds the path even on failure.
        Try
            'Remove the file.
            System.IO.File.Delete(returnTempFolder)
            'Replace it with a directory.
            System.IO.Directory.CreateDirectory(returnTempFolder)
        Catch ex As Exception
            'Ignore all errors
        End Try
        Return System.IO.Directory.Exists(returnTempFolder)

    End Function

#End Region 'New Temp Folder and Random File Function

End Class
End Namespace
