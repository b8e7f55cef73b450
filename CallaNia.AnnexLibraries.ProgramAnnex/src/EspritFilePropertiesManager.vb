' Builds a bindable, sorted list of property objects for the .esprit files under one folder,
' optionally recursing into subfolders and optionally reporting progress to a BackgroundWorker.
' Refresh drives everything: it gathers paths through TryGetFiles, which falls back to a
' folder-by-folder walk when a whole-tree search is refused, filters the paths by extension, turns
' each path into an EspritFileProperties, and re-applies the last sort. On later refreshes it
' reuses properties cached by path. The constructor runs Refresh, and each setter runs it when its
' value actually changes. Sort replaces the Items instance, so callers must re-read Items after
' Refresh or Sort.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.CompilerServices

Public Class EspritFilePropertiesManager
    ''' <summary>
    ''' Optional. When Nothing, searches run with no cancellation checks or progress reports. When
    ''' set, it must have WorkerReportsProgress enabled, since ReportProgress throws otherwise.
    ''' </summary>
    Private ReadOnly _BackgroundWorker As BackgroundWorker = Nothing
    Private _IncludeBakBackupFiles As Boolean
    Private _IncludeEspEspritFiles As Boolean
    Private _IncludeEstTemplateFiles As Boolean
    Private _Path As String
    Private _RecurseSubFolders As Boolean

    ''' <summary>
    ''' Runs a full Refresh before returning, so the scan happens at construction. A missing path
    ''' surfaces here as an exception from Directory.GetFiles, because only
    ''' UnauthorizedAccessException is caught.
    ''' </summary>
    Public Sub New(path As String,
                   Optional recurseSubFolders As Boolean = True,
                   Optional includeEspEspritFiles As Boolean = True,
                   Optional includeEstTemplateFiles As Boolean = False,
                   Optional includeBakBackupFiles As Boolean = False,
                   Optional backgroundWorker As BackgroundWorker = Nothing)
        _BackgroundWorker = backgroundWorker
        _Path = path
        _RecurseSubFolders = recurseSubFolders
        _IncludeEspEspritFiles = includeEspEspritFiles
        _IncludeEstTemplateFiles = includeEstTemplateFiles
        _IncludeBakBackupFiles = includeBakBackupFiles
        Refresh()
    End Sub
    Public Property IncludeBakBackupFiles As Boolean
        Get
            Return _IncludeBakBackupFiles
        End Get
        Set
            If Value <> _IncludeBakBackupFiles Then
                _IncludeBakBackupFiles = Value
                Refresh()
            End If
        End Set
    End Property
    Public Property IncludeEspEspritFiles As Boolean
        Get
            Return _IncludeEspEspritFiles
        End Get
        Set
            ' Refuses to turn this off while template files are also off, so at least one of the
            ' two stays selected. For example, with IncludeEstTemplateFiles False, setting this to
            ' False is ignored and no refresh happens.
            If Value <> _IncludeEspEspritFiles AndAlso (Value OrElse _IncludeEstTemplateFiles) Then
                _IncludeEspEspritFiles = Value
                Refresh()
            End If
        End Set
    End Property
    Public Property IncludeEstTemplateFiles As Boolean
        Get
            Return _IncludeEstTemplateFiles
        End Get
        Set
            If Value <> _IncludeEstTemplateFiles Then
                _IncludeEstTemplateFiles = Value
                ' Turning templates off while ESP files are off would leave nothing selected, so
                ' ESP is forced on through its own setter, which refreshes. Exit Property then
                ' skips a second Refresh. Example: Esp False and Est True, then set Est False: Esp
                ' becomes True and one Refresh runs.
                If Not _IncludeEstTemplateFiles AndAlso
                   Not _IncludeEspEspritFiles Then
                    IncludeEspEspritFiles = True
                    Exit Property
                End If
                Refresh()
            End If
        End Set
    End Property
    Public ReadOnly Property Path As String
        Get
            Return _Path
        End Get
    End Property
    Public Property RecurseSubFolders As Boolean
        Get
            Return _RecurseSubFolders
        End Get
        Set
            If Value <> _RecurseSubFolders Then
                _RecurseSubFolders = Value
                Refresh()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Walks one level after a recursive search was refused. It collects this folder's own files,
    ''' then tries a full recursive search of each subfolder, which comes back here for any
    ''' subfolder that is itself refused. Progress state 0 carries the running file count, and
    ''' cancellation is checked before the walk and after each subfolder. Any exception while
    ''' listing or scanning subfolders ends this level's walk quietly, and the files already
    ''' gathered are kept.
    ''' </summary>
    Private Sub GetFiles(path As String, searchPattern As String, ByRef returnFileList As List(Of String))
        TryGetFilesTopOnly(path, searchPattern, returnFileList)
        With _BackgroundWorker
            .ReportProgress(0, returnFileList.Count)
            If Not .CancellationPending Then
                Try
                    Dim folders = Directory.GetDirectories(path)
                    For Each folder In folders
                        TryGetFiles(folder, searchPattern, returnFileList)
                        .ReportProgress(0, returnFileList.Count)
                        If .CancellationPending Then
                            Exit For
                        End If
                    Next
                Catch ex As Exception

                End Try
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same walk as GetFiles, used when no worker exists, so it neither reports progress nor checks
    ''' for cancellation.
    ''' </summary>
    Private Sub GetFilesNoCancel(path As String, searchPattern As String, ByRef returnFileList As List(Of String))
        TryGetFilesTopOnly(path, searchPattern, returnFileList)
        Try
            Dim folders = Directory.GetDirectories(path)
            For Each folder In folders
                TryGetFilesNoCancel(folder, searchPattern, returnFileList)
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Whole-subtree search of one folder. AddRange runs only after GetFiles returns, so a refused
    ''' search adds nothing and the per-folder fallback cannot add the same files twice.
    ''' </summary>
    Private Sub TryGetFiles(path As String, searchPattern As String, ByRef returnFileList As List(Of String))
        Try
            returnFileList.AddRange(Directory.GetFiles(path, searchPattern, IO.SearchOption.AllDirectories))
        Catch ex As UnauthorizedAccessException
            GetFiles(path, searchPattern, returnFileList)
        End Try
    End Sub
    Private Sub TryGetFilesNoCancel(path As String, searchPattern As String, ByRef returnFileList As List(Of String))
        Try
            returnFileList.AddRange(Directory.GetFiles(path, searchPattern, IO.SearchOption.AllDirectories))
        Catch ex As UnauthorizedAccessException
            GetFilesNoCancel(path, searchPattern, returnFileList)
        End Try
    End Sub
    ''' <summary>
    ''' Only this folder's own files are added. A refused folder contributes nothing, and other
    ''' exceptions reach the caller.
    ''' </summary>
    Public Sub TryGetFilesTopOnly(path As String, searchPattern As String, ByRef returnFileList As List(Of String))
        Try
            returnFileList.AddRange(Directory.GetFiles(path, searchPattern, IO.SearchOption.TopDirectoryOnly))
        Catch ex As UnauthorizedAccessException
            ' do nothing
        End Try
    End Sub
    ''' <summary>
    ''' Used by Refresh. It tries the requested search in one call. If access is refused, a
    ''' recursive request falls back to the per-folder walk, which is cancellable when a worker
    ''' exists, while a top-only request yields no files.
    ''' </summary>
    Public Sub TryGetFiles(path As String, searchPattern As String, ByRef returnFileList As List(Of String), searchOption As SearchOption)
        Try
            returnFileList.AddRange(Directory.GetFiles(path, searchPattern, searchOption))
        Catch ex As UnauthorizedAccessException
            If searchOption = IO.SearchOption.AllDirectories Then
                If Not _BackgroundWorker Is Nothing Then
                    TryGetFiles(path, searchPattern, returnFileList)
                Else
                    TryGetFilesNoCancel(path, searchPattern, returnFileList)
                End If
            End If
        End Try
    End Sub
    Private Delegate Sub AddItemDelegate(espritFile As String)
    ''' <summary>
    ''' Reuses the object cached for this exact path string, otherwise parses the file. Cached
    ''' entries are never replaced here, so a file read once keeps its first properties on later
    ''' refreshes.
    ''' </summary>
    Private Sub AddItem(espritFile As String)
        Dim fileProperties As EspritFileProperties = Nothing
        If itemsDictionary.TryGetValue(espritFile, fileProperties) Then
            _Items.Add(fileProperties)
        Else
            AddItemNew(espritFile)
        End If
    End Sub
    ''' <summary>
    ''' Keeps only valid results. Invalid files are neither listed nor cached, so they are parsed
    ''' again on every refresh.
    ''' </summary>
    Private Sub AddItemNew(espritFile As String)
        Dim fileProperties As New EspritFileProperties(espritFile)
        If Not fileProperties.Invalid Then
            _Items.Add(fileProperties)
            itemsDictionary.Add(espritFile, fileProperties)
        End If
    End Sub
    ''' <summary>
    ''' Clears the current list in place and adds items as they pass the filter, so bound views see
    ''' partial results during the scan. The final sort then assigns a new list instance.
    ''' </summary>
    Public Sub Refresh()
        _Items.Clear()
        Dim fileSearchOption As SearchOption = If(RecurseSubFolders, IO.SearchOption.AllDirectories, IO.SearchOption.TopDirectoryOnly)
        Dim extensions As New List(Of String)
        Dim espritExtensionLength As Integer = 7 ' leading dot too: .esprit
        extensions.Add("*.esprit")
        Dim files As New List(Of String)
        For Each extension In extensions
            TryGetFiles(Path, extension, files, fileSearchOption)
            ' Reports the file count after each pattern. A pending cancellation stops the search,
            ' and the worker-aware filtering loops below then stop at their first check.
            If Not _BackgroundWorker Is Nothing Then
                _BackgroundWorker.ReportProgress(0, files.Count)
                If _BackgroundWorker.CancellationPending Then
                    Exit For
                End If
            End If
        Next
        Dim addItemMethod As AddItemDelegate
        ' On the first refresh nothing is cached yet, so the lookup is skipped. Later refreshes go
        ' through AddItem and reuse cached properties.
        If itemsDictionary Is Nothing Then
            addItemMethod = AddressOf AddItemNew
            itemsDictionary = New Dictionary(Of String, EspritFileProperties)
        Else
            addItemMethod = AddressOf AddItem
        End If
        ' With backups included, a path passes when its extension is exactly seven characters
        ' including the dot, or contains _bak in any case. Example: a.esprit gives .esprit (7) and
        ' passes; a.esprit_bak passes on the _bak test; a.espritx (8, no _bak) is skipped.
        If IncludeBakBackupFiles Then
            If Not _BackgroundWorker Is Nothing Then
                For Each fileName In files
                    If _BackgroundWorker.CancellationPending Then
                        Exit For
                    Else
                        Dim extension = System.IO.Path.GetExtension(fileName)
                        If extension.Length = espritExtensionLength OrElse
                            extension.IndexOf("_bak", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            addItemMethod(fileName)
                            ' Progress state 1 marks a path offered for adding, which may still be
                            ' dropped as invalid. State -1 marks a path the filter rejected.
                            _BackgroundWorker.ReportProgress(1, fileName)
                        Else
                            _BackgroundWorker.ReportProgress(-1, fileName)
                        End If
                    End If
                Next
            Else
                For Each fileName In files
                    Dim extension = System.IO.Path.GetExtension(fileName)
                    If extension.Length = espritExtensionLength OrElse
                        extension.IndexOf("_bak", StringComparison.OrdinalIgnoreCase) >= 0 Then
                        addItemMethod(fileName)
                    End If
                Next
            End If
        ElseIf Not _BackgroundWorker Is Nothing Then
            ' Without backups, only the exact seven-character extension passes. The total count is
            ' reported again first as state 0.
            _BackgroundWorker.ReportProgress(0, files.Count)
            For Each fileName In files
                If _BackgroundWorker.CancellationPending Then
                    Exit For
                Else
                    If System.IO.Path.GetExtension(fileName).Length = espritExtensionLength Then
                        addItemMethod(fileName)
                        _BackgroundWorker.ReportProgress(1, fileName)
                    Else
                        _BackgroundWorker.ReportProgress(-1, fileName)
                    End If
                End If
            Next
        Else
            For Each fileName In files
                If System.IO.Path.GetExtension(fileName).Length = espritExtensionLength Then
                    addItemMethod(fileName)
                End If
            Next
        End If

        ' Re-applies the last sort with its direction passed explicitly, so the order does not
        ' toggle. An empty result keeps the cleared list instance.
        If _Items.Any Then
            Sort(LastSortProperty, LastSortAscending)
        End If
    End Sub
    ''' <summary>
    ''' Sort assigns a new instance here, so bindings must re-read Items. Clear and Add act on
    ''' whatever instance is current.
    ''' </summary>
    Private _Items As New BindingList(Of EspritFileProperties)
    ''' <summary>
    ''' Path-to-properties cache. It is Nothing until the first Refresh, then persists across
    ''' refreshes, and its keys compare case-sensitively.
    ''' </summary>
    Private itemsDictionary As Dictionary(Of String, EspritFileProperties)

    Public ReadOnly Property Items As BindingList(Of EspritFileProperties)
        Get
            Return _Items
        End Get
    End Property
    Private _LastSortAscending As Boolean = True
    Public ReadOnly Property LastSortAscending As Boolean
        Get
            Return _LastSortAscending
        End Get
    End Property
    Private _LastSortProperty As String = Nothing
    Public ReadOnly Property LastSortProperty As String
        Get
            ' FileName is the default before any sort has run.
            Return If(_LastSortProperty, "FileName")
        End Get
    End Property
    ''' <summary>
    ''' Maps sort names to key functions. The two date entries sort by DateCreated and DateLastSaved
    ''' rather than by their string forms. An unknown name makes Sort throw KeyNotFoundException.
    ''' </summary>
    Private Shared ReadOnly keySelector As New Dictionary(Of String, Func(Of EspritFileProperties, Object)) From
        {
            {"FileName", Function(listitem) listitem.FileName},
            {"Author", Function(listitem) listitem.Author},
            {"BuildCreated", Function(listitem) listitem.BuildCreated},
            {"BuildLastSaved", Function(listitem) listitem.BuildLastSaved},
            {"Company", Function(listitem) listitem.Company},
            {"FolderName", Function(listitem) listitem.FolderName},
            {"DateCreatedString", Function(listitem) listitem.DateCreated},
            {"DateLastSavedString", Function(listitem) listitem.DateLastSaved},
            {"LicenseTypeDescription", Function(listitem) listitem.LicenseTypeDescription},
            {"NotesLine1", Function(listitem) listitem.NotesLine1},
            {"Size", Function(listitem) listitem.Size},
            {"Title", Function(listitem) listitem.Title}
        }
    ''' <summary>
    ''' When ascending is omitted, the direction toggles: ascending for a new property or after a
    ''' descending sort, descending when repeating an ascending one. Example: after an ascending
    ''' Sort("Size"), Sort("Size") goes descending and returns 2, then Sort("Title") returns 1.
    ''' OrderBy is stable, so ties keep their previous order.
    ''' </summary>
    Public Function Sort(sortPropertyName As String, Optional ascending? As Boolean = Nothing) As Integer
        Dim isAscending = If(ascending, sortPropertyName <> _LastSortProperty OrElse Not _LastSortAscending)
        _LastSortAscending = isAscending
        _LastSortProperty = sortPropertyName
        If isAscending Then
            ' A new BindingList is built rather than reordering in place, so handlers attached to
            ' the old list see no change.
            _Items = New BindingList(Of EspritFileProperties)(_Items.OrderBy(keySelector(sortPropertyName)).ToList)
            Return 1
        Else
            _Items = New BindingList(Of EspritFileProperties)(_Items.OrderByDescending(keySelector(sortPropertyName)).ToList)
            Return 2
        End If
    End Function
End Class
