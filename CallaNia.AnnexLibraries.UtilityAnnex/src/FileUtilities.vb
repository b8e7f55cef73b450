' Static helpers for file work in a Windows Forms program: showing open and save dialogs, making
' scratch files in the temp folder, reading text and XML into lists of lines, switching the
' read-only attribute, and copying, moving, deleting or saving files with a plain True/False
' outcome. Open-dialog calls flow from the public GetOpenFileName, GetOpenFileNames and
' GetOpenFromFolderName overloads through GetOpenFileDefaultStrings, which fills in the title,
' filter text and starting path, and then into ShowOpenFileDialog, which configures and shows the
' dialog. Open and save calls share two static dictionaries keyed by extension. These supply the
' starting path when the caller gives none, and they are updated after each accepted dialog. The
' Create*File methods name their target either by forcing an extension onto the caller's name or
' by asking a GetTemp*File helper for a temp-folder name, and then write through CreateFile.
Option Infer Off
Option Strict On

Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

''' <summary>
''' Every method, property and field is Shared, so all state lives in the static fields. The
''' dictionaries, the filter text and the regex are each built lazily on first use.
''' </summary>
Public Class FileUtilities

    ''' <summary>
    ''' Chooses when the three-argument TryOverwriteFile deletes its source. That method compares
    ''' the values by name, so the numbers -1, 0 and 1 carry no meaning of their own in this class.
    ''' </summary>
    Public Enum DeleteSourceAfterCopy
        OnlyIfSuccessful = -1
        Never = 0
        Always = 1
    End Enum

    ''' <summary>
    ''' Signature of the caller-supplied writer that TrySaveFile invokes with the target path.
    ''' TrySaveFile judges success from the file afterwards, not from anything the delegate reports.
    ''' </summary>
    Public Delegate Sub SaveFileDelegate(fileName As String)

#Region " Fields "

    ''' <summary>
    ''' Cached all-files filter entry, built once by the AllFilesFilter property from a resource
    ''' string.
    ''' </summary>
    Private Shared _AllFilesFilter As String

    ''' <summary>
    ''' Backing store for LastOpenFileNames. While it is Nothing, the getter creates a
    ''' case-insensitive dictionary. SetLastFileNames can make it the very same instance as
    ''' _LastSaveFileNames.
    ''' </summary>
    Private Shared _LastOpenFileNames As Dictionary(Of String, String)
    ''' <summary>
    ''' This starts as Nothing, so the getter builds the case-insensitive dictionary on first use.
    ''' </summary>
    Private Shared _LastSaveFileNames As Dictionary(Of String, String)

    ''' <summary>
    ''' Kept so that IsBackupFile constructs its Regex object once and reuses it.
    ''' </summary>
    Private Shared _IsBackupFileRegex As Regex

    ''' <summary>
    ''' ReadXmlFile splits at each occurrence of this pair: the '&gt;' ends the current piece and
    ''' the '&lt;' begins the next one.
    ''' </summary>
    Private Const xmlNodeSeparator As String = "><"
    ''' <summary>
    ''' A piece starting with this lowers the indent level in the reformatting ReadXmlFile. A piece
    ''' containing it anywhere never raises the level.
    ''' </summary>
    Private Const xmlEndNode As String = "</"
    ''' <summary>
    ''' Pieces ending with this are self-closing elements and leave the indent level unchanged.
    ''' </summary>
    Private Const xmlEmptyNodeEndsWith As String = "/>"

#End Region

#Region " Private Properties "

    Private Shared ReadOnly Property AllFilesFilter As String
        Get
            ' The resource is read only on the first call. The result is the resource description
            ' followed by ' (*.*)|*.*'.
            If _AllFilesFilter Is Nothing Then
                _AllFilesFilter = My.Resources.DefaultAllFilesFilterDescription & " (*.*)|*.*"
            End If

            Return _AllFilesFilter
        End Get
    End Property

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Appends the all-files entry after a '|', so it becomes the last choice in the dialog. For
    ''' example, 'Csv Files (*.csv)|*.csv' gains a second entry.
    ''' </summary>
    Private Shared Sub AddAllFilesFilter(ByRef filterText As String)
        filterText &= "|" & AllFilesFilter
    End Sub

    ''' <summary>
    ''' Passes the extension text, for example 'Csv', to StringUtilities.SafeFormat together with
    ''' the resource description pattern and a literal pattern.
    ''' </summary>
    Private Shared Function GetDefaultFilterDescription(extension As String) As String
        Return StringUtilities.SafeFormat(My.Resources.DefaultExtensionFilterDescription, "{0} Files", extension)
    End Function

    ''' <summary>
    ''' Builds one dialog filter entry of the form 'description (pattern)|pattern'. For 'Csv Files'
    ''' and '*.csv' the result is 'Csv Files (*.csv)|*.csv'.
    ''' </summary>
    Private Shared Function GetFilterText(filterDescription As String, extensionFilter As String) As String
        Return $"{filterDescription} ({extensionFilter})|{extensionFilter}"
    End Function

#End Region

#Region " Methods "

    ''' <summary>
    ''' Removes only the ReadOnly bit and keeps every other attribute. A missing file is left alone,
    ''' and a failed attribute change is swallowed, so the bit may still be set afterwards.
    ''' </summary>
    Public Shared Sub ClearReadOnly(path As String)

        If File.Exists(path) Then

            Try

                File.SetAttributes(path, (File.GetAttributes(path) And Not FileAttributes.ReadOnly))

            Catch ex As Exception

                ' do nothing

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Common writer for all the Create*File overloads. WriteAllLines creates or overwrites the
    ''' file, and any exception (missing folder, denied access, Nothing for output) gives False
    ''' instead of reaching the caller.
    ''' </summary>
    Friend Shared Function CreateFile(fileName As String, output As IEnumerable(Of String)) As Boolean

        Try

            File.WriteAllLines(fileName, output.ToArray)

        Catch ex As Exception
            Return False
        End Try

        ' After a write that did not throw, success is judged by existence.
        Return File.Exists(fileName)

    End Function

#Region " Create Csv "

    ''' <summary>
    ''' The extension test is case-sensitive, and the caller's variable is updated through ByRef. So
    ''' 'data' becomes 'data.csv' and 'data.CSV' becomes 'data.CSV.csv'. An existing file with that
    ''' name is overwritten.
    ''' </summary>
    Public Shared Function CreateCsvFile(ByRef fileName As String, output As List(Of String)) As Boolean

        If Not fileName.EndsWith(".csv") Then fileName &= ".csv"

        Return CreateFile(fileName, output)

    End Function

    ''' <summary>
    ''' Writes to a temp-folder name from GetTempCsvFile(baseName, True), which picks a name not
    ''' present at the time of the check. Returns that path, or String.Empty when the write fails.
    ''' </summary>
    Public Shared Function CreateCsvFile(output As List(Of String), baseName As String) As String

        Dim fileName As String = GetTempCsvFile(baseName, True)

        If CreateFile(fileName, output) Then
            Return fileName
        Else
            Return String.Empty
        End If

    End Function

#End Region

#Region " Create Text "

    ''' <summary>
    ''' Same as the CSV form with '.txt': the name is extended in place, and an existing file is
    ''' overwritten.
    ''' </summary>
    Public Shared Function CreateTextFile(ByRef fileName As String, output As List(Of String)) As Boolean

        If Not fileName.EndsWith(".txt") Then fileName &= ".txt"

        Return CreateFile(fileName, output)

    End Function

    ''' <summary>
    ''' Same as the CSV temp-file form, using GetTempTxtFile for the name.
    ''' </summary>
    Public Shared Function CreateTextFile(output As List(Of String), baseName As String) As String

        Dim fileName As String = GetTempTxtFile(baseName, True)

        If CreateFile(fileName, output) Then
            Return fileName
        Else
            Return String.Empty
        End If

    End Function

#End Region

#Region " Create VisualBasic "

    ''' <summary>
    ''' Same as the CSV form with '.vb'.
    ''' </summary>
    Public Shared Function CreateVisualBasicFile(ByRef fileName As String, output As List(Of String)) As Boolean

        If Not fileName.EndsWith(".vb") Then fileName &= ".vb"

        Return CreateFile(fileName, output)

    End Function

    ''' <summary>
    ''' Same as the CSV temp-file form, using GetTempVbFile for the name.
    ''' </summary>
    Public Shared Function CreateVisualBasicFile(output As List(Of String), baseName As String) As String

        Dim fileName As String = GetTempVbFile(baseName, True)

        If CreateFile(fileName, output) Then
            Return fileName
        Else
            Return String.Empty
        End If

    End Function

#End Region

#Region " Create Xml "

    ''' <summary>
    ''' Same as the CSV form with '.xml'. The lines are written as given, with no XML checks.
    ''' </summary>
    Public Shared Function CreateXmlFile(ByRef fileName As String, output As List(Of String)) As Boolean

        If Not fileName.EndsWith(".xml") Then fileName &= ".xml"

        Return CreateFile(fileName, output)

    End Function

    ''' <summary>
    ''' Same as the CSV temp-file form, using GetTempXmlFile for the name.
    ''' </summary>
    Public Shared Function CreateXmlFile(output As List(Of String), baseName As String) As String

        Dim fileName As String = GetTempXmlFile(baseName, True)

        If CreateFile(fileName, output) Then
            Return fileName
        Else
            Return String.Empty
        End If

    End Function

#End Region

    ''' <summary>
    ''' Returns False both for a missing path and for a zero-length file.
    ''' </summary>
    Public Shared Function FileIsNotEmpty(path As String) As Boolean

        Return File.Exists(path) AndAlso
               New FileInfo(path).Length > 0L

    End Function

    ''' <summary>
    ''' The FileInfo is handed back whenever the file exists, even when it is empty, and is Nothing
    ''' otherwise. Callers can use it to tell a missing file from an empty one.
    ''' </summary>
    Public Shared Function FileIsNotEmpty(path As String, ByRef returnFileInfo As FileInfo) As Boolean

        returnFileInfo = If(File.Exists(path), New FileInfo(path), Nothing)

        Return returnFileInfo IsNot Nothing AndAlso returnFileInfo.Length > 0L

    End Function

#Region " Previous Filenames "

    ''' <summary>
    ''' Gets or sets the last file name used for each extension in the various Open-Save methods in this library.
    ''' </summary>
    ''' <returns>A dictionary with file name extension as the Key and the associated file name path as Value strings.</returns>
    Public Shared Property LastOpenFileNames As Dictionary(Of String, String)
        Get
            ' Created lazily with an invariant-culture, case-insensitive comparer, so '.CSV' and
            ' '.csv' share one entry. A dictionary assigned through the setter keeps whatever
            ' comparer it was built with.
            If _LastOpenFileNames Is Nothing Then
                _LastOpenFileNames = New Dictionary(Of String, String)(StringComparer.InvariantCultureIgnoreCase)
            End If
            Return _LastOpenFileNames
        End Get
        Set(value As Dictionary(Of String, String))
            _LastOpenFileNames = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the last file name used for each extension in the various Save methods in this library.
    ''' </summary>
    ''' <returns>A dictionary with file name extension as the Key and the associated file name path as Value strings.</returns>
    Public Shared Property LastSaveFileNames As Dictionary(Of String, String)
        Get
            ' Same lazy creation as LastOpenFileNames. Assigning Nothing brings back a fresh empty
            ' dictionary on the next read.
            If _LastSaveFileNames Is Nothing Then
                _LastSaveFileNames = New Dictionary(Of String, String)(StringComparer.InvariantCultureIgnoreCase)
            End If
            Return _LastSaveFileNames
        End Get
        Set(value As Dictionary(Of String, String))
            _LastSaveFileNames = value
        End Set
    End Property

    ''' <summary>
    ''' Points both stores at the one dictionary passed in. After this, an accepted open also
    ''' changes the starting path of the next save for that extension, and the reverse. Passing
    ''' Nothing resets both, after which each getter creates its own separate dictionary.
    ''' </summary>
    Public Shared Sub SetLastFileNames(lastFileNames As Dictionary(Of String, String))
        _LastOpenFileNames = lastFileNames
        _LastSaveFileNames = lastFileNames
    End Sub

    Private Shared Function GetLastOpenFileName(extension As String) As String

        Dim lastOpenFileName As String = String.Empty

        ' A failed TryGetValue sets the out value to Nothing, so it is reset here and an unknown
        ' extension yields String.Empty.
        If Not LastOpenFileNames.TryGetValue(extension, lastOpenFileName) Then
            lastOpenFileName = String.Empty
        End If

        Return lastOpenFileName

    End Function

    Private Shared Function GetLastSaveFileName(extension As String) As String

        Dim lastSaveFileName As String = String.Empty

        ' Same lookup as GetLastOpenFileName, against the save store.
        If Not LastSaveFileNames.TryGetValue(extension, lastSaveFileName) Then
            lastSaveFileName = String.Empty
        End If

        Return lastSaveFileName

    End Function

    Private Shared Sub SetLastOpenFileName(extension As String, fileName As String)

        ' A blank extension is ignored. So a chosen file without an extension, for which
        ' Path.GetExtension returns an empty string, is never recorded. Otherwise the entry is
        ' added or replaced.
        If Not String.IsNullOrWhiteSpace(extension) Then
            With LastOpenFileNames
                If .ContainsKey(extension) Then
                    .Item(extension) = fileName
                Else
                    .Add(extension, fileName)
                End If
            End With
        End If

    End Sub

    Private Shared Sub SetLastSaveFileName(extension As String, fileName As String)

        ' Same add-or-replace as SetLastOpenFileName, against the save store.
        If Not String.IsNullOrWhiteSpace(extension) Then
            With LastSaveFileNames
                If .ContainsKey(extension) Then
                    .Item(extension) = fileName
                Else
                    .Add(extension, fileName)
                End If
            End With
        End If

    End Sub

#End Region

#Region " GetOpenFileName "

    ''' <summary>
    ''' Applies the shared dialog settings and shows the dialog modally. The caller's filter index
    ''' is applied first and written back afterwards through ByRef, whether the user accepted or
    ''' cancelled.
    ''' </summary>
    Private Shared Function ShowOpenFileDialog(openDialog As OpenFileDialog,
                                               defaultExtension As String,
                                               title As String,
                                               defaultFileOrFolderPath As String,
                                               filterText As String,
                                               ByRef filterIndex As Integer,
                                               Optional multiSelect As Boolean = False,
                                               Optional isFolderPicker As Boolean = False) As DialogResult

        With openDialog

            .AddExtension = True
            .DefaultExt = defaultExtension
            .Filter = filterText
            ' A negative index leaves the dialog's own default. Callers pass -1 for this.
            If filterIndex >= 0 Then .FilterIndex = filterIndex

            ' A path naming an existing folder only sets the start folder. Any other path is
            ' split; for example, 'C:\Work\run.csv' gives FileName 'run.csv' and InitialDirectory
            ' 'C:\Work'.
            If Not String.IsNullOrWhiteSpace(defaultFileOrFolderPath) Then
                If Directory.Exists(defaultFileOrFolderPath) Then
                    .InitialDirectory = defaultFileOrFolderPath
                Else
                    .FileName = Path.GetFileName(defaultFileOrFolderPath)
                    .InitialDirectory = Path.GetDirectoryName(defaultFileOrFolderPath)
                End If
            End If

            ' This runs after the default path is applied, so the placeholder text replaces any
            ' proposed file name. With the existence check and name validation off, the user can
            ' accept the placeholder in any folder, and callers take the folder from the returned
            ' path.
            If isFolderPicker Then
                .CheckFileExists = False
                .FileName = My.Resources.DefaultOpenFileDialogPromptToSelectFolder
                .ValidateNames = False
            End If

            .Multiselect = multiSelect

            .Title = title

            Dim result As DialogResult = .ShowDialog

            ' Read back after the dialog closes, so the caller learns which filter the user last
            ' chose.
            filterIndex = .FilterIndex

            Return result

        End With
    End Function

    ''' <summary>
    ''' Chooses between the single-file and multiple-file title resources, formatting the extension
    ''' text into either one.
    ''' </summary>
    Private Shared Function GetOpenFileDefaultTitle(extensionText As String, multiSelect As Boolean) As String

        If multiSelect Then
            Return StringUtilities.SafeFormat(My.Resources.DefaultOpenFileDialogTitleMultipleFilesSameExtension, "{0} Files to Open", extensionText)
        Else
            Return StringUtilities.SafeFormat(My.Resources.DefaultOpenFileDialogTitleSingleFile, "{0} File to Open", extensionText)
        End If

    End Function

    ''' <summary>
    ''' Normalizes the extension and fills in every value the caller left blank: the title from the
    ''' extension text, the start path from the last file opened with that extension, and the filter
    ''' text from the description or its default. The all-files entry is appended when asked. The
    ''' ByRef extension comes back with its leading dot.
    ''' </summary>
    Private Shared Sub GetOpenFileDefaultStrings(ByRef extension As String,
                                                 ByRef title As String,
                                                 ByRef defaultFileOrFolderPath As String,
                                                 filterDescription As String,
                                                 includeAllFilesFilter As Boolean,
                                                 ByRef filterText As String,
                                                 Optional multiSelect As Boolean = False)

        ' Example: 'csv' becomes '.csv', which gives extensionText 'Csv' and extensionFilter
        ' '*.csv'. '*' becomes '.*', which gives '*' and '*.*'. The extension needs at least one
        ' character after the dot for extension(1) to exist.
        If Not extension.StartsWith(".") Then extension = $".{extension}"

        Dim extensionText As String = $"{Char.ToUpper(extension(1))}{extension.Substring(2)}"

        If String.IsNullOrWhiteSpace(title) Then title = GetOpenFileDefaultTitle(extensionText, multiSelect)

        If String.IsNullOrWhiteSpace(defaultFileOrFolderPath) Then defaultFileOrFolderPath = GetLastOpenFileName(extension)

        Dim extensionFilter As String = $"*{extension}"

        If String.IsNullOrWhiteSpace(filterDescription) Then filterDescription = GetDefaultFilterDescription(extensionText)
        filterText = GetFilterText(filterDescription, extensionFilter)

        If includeAllFilesFilter Then AddAllFilesFilter(filterText)

    End Sub

    ''' <summary>
    ''' Multi-extension form. It builds one filter entry per extension, in input order, so dialog
    ''' filter index 1 is the first extension. Descriptions are matched by position, and a missing
    ''' or blank description gets the default.
    ''' </summary>
    Private Shared Sub GetOpenFileDefaultStrings(ByRef extensions As IEnumerable(Of String),
                                                 ByRef title As String,
                                                 ByRef defaultFileOrFolderPath As String,
                                                 filterDescriptions As IEnumerable(Of String),
                                                 includeAllFilesFilter As Boolean,
                                                 ByRef filterText As String)

        Dim extensionText As String = String.Empty
        Dim indx As Integer = 0
        For Each extension As String In extensions
            If Not extension.StartsWith(".") Then extension = $".{extension}"

            extensionText = $"{Char.ToUpper(extension(1))}{extension.Substring(2)}"

            Dim extensionFilter As String = $"*{extension}"

            Dim filterDescription As String = String.Empty
            ' Descriptions beyond the end of filterDescriptions, or a Nothing list, leave this
            ' entry's description blank so that the default is used.
            If filterDescriptions IsNot Nothing AndAlso filterDescriptions.Count > indx Then filterDescription = filterDescriptions(indx)

            If String.IsNullOrWhiteSpace(filterDescription) Then filterDescription = GetDefaultFilterDescription(extensionText)
            ' filterText starts as Nothing, which VB concatenation treats as empty. Each entry is
            ' followed by '|', and the last '|' is removed after the loop. With descriptions 'Csv
            ' Files' and 'Txt Files', 'csv' and 'txt' give 'Csv Files (*.csv)|*.csv|Txt Files
            ' (*.txt)|*.txt'.
            filterText &= $"{GetFilterText(filterDescription, extensionFilter)}|"

            indx += 1
        Next
        extensionText = extensionText.Remove(extensionText.Count - 1)
        filterText = filterText.Remove(filterText.Count - 1)

        ' The default title is a single resource string and does not name the extensions.
        If String.IsNullOrWhiteSpace(title) Then title = My.Resources.DefaultOpenFileDialogTitleMultipleFilesDifferentExtensionsAllowed

        ' The start path is looked up under the first extension only, with its dot added in the
        ' same way as in the loop.
        If String.IsNullOrWhiteSpace(defaultFileOrFolderPath) Then defaultFileOrFolderPath = GetLastOpenFileName(If(extensions(0).StartsWith("."), extensions(0), $".{extensions(0)}"))

        If includeAllFilesFilter Then AddAllFilesFilter(filterText)

    End Sub

    ''' <summary>
    ''' Core single-file open. On OK it records the chosen file under that file's own extension,
    ''' which can differ from the requested one when the user picked another filter. Cancelling
    ''' returns Nothing and records nothing.
    ''' </summary>
    Private Shared Function GetOpenFileName(extension As String,
                                             title As String,
                                             defaultFileOrFolderPath As String,
                                             filterText As String,
                                             ByRef filterIndex As Integer,
                                             Optional isFolderPicker As Boolean = False) As String

        Using openDialog As New OpenFileDialog

            If ShowOpenFileDialog(openDialog, extension, title, defaultFileOrFolderPath,
                                  filterText, filterIndex, isFolderPicker:=isFolderPicker) = DialogResult.OK Then

                With openDialog
                    ' The key comes from the selected file, so a file picked through the all-files
                    ' filter is remembered under its real extension.
                    SetLastOpenFileName(Path.GetExtension(.FileName), .FileName)
                    Return .FileName
                End With

            Else

                Return Nothing

            End If

        End Using

    End Function

    ''' <summary>
    ''' Form taking a filter built by the caller. filterIndex goes in and out of the dialog, so the
    ''' caller can reopen the dialog on the same filter.
    ''' </summary>
    Public Shared Function GetOpenFileName(filterText As String,
                                           ByRef filterIndex As Integer,
                                           title As String,
                                           Optional defaultFileOrFolderPath As String = Nothing,
                                           Optional defaultExtension As String = Nothing) As String

        ' A blank filter falls back to the single all-files entry.
        If String.IsNullOrWhiteSpace(filterText) Then filterText = AllFilesFilter

        Using openDialog As New OpenFileDialog

            If ShowOpenFileDialog(openDialog, defaultExtension, title, defaultFileOrFolderPath,
                                  filterText, filterIndex, multiSelect:=False, isFolderPicker:=False) = DialogResult.OK Then

                With openDialog
                    SetLastOpenFileName(Path.GetExtension(.FileName), .FileName)
                    Return .FileName
                End With

            Else

                Return Nothing

            End If
        End Using

    End Function

    ''' <summary>
    ''' All blanks are filled in by GetOpenFileDefaultStrings before the dialog is shown.
    ''' </summary>
    Public Shared Function GetOpenFileName(extension As String,
                                           Optional title As String = Nothing,
                                           Optional defaultFileOrFolderPath As String = Nothing,
                                           Optional filterDescription As String = Nothing,
                                           Optional includeAllFilesFilter As Boolean = False) As String

        Dim filterText As String = Nothing
        GetOpenFileDefaultStrings(extension, title, defaultFileOrFolderPath, filterDescription, includeAllFilesFilter, filterText, multiSelect:=False)

        ' The literal -1 keeps the dialog's default filter index. The index written back goes to a
        ' temporary value and is dropped.
        Return GetOpenFileName(extension, title, defaultFileOrFolderPath, filterText, -1, isFolderPicker:=False)

    End Function

    ''' <summary>
    ''' Folder-picking version of the form above. The defaults are the same, but the dialog runs in
    ''' folder-picker mode, so the returned path may end in the placeholder name.
    ''' </summary>
    Private Shared Function GetOpenFromFolderName(extension As String,
                                                   Optional title As String = Nothing,
                                                   Optional defaultFileOrFolderPath As String = Nothing,
                                                   Optional filterDescription As String = Nothing,
                                                   Optional includeAllFilesFilter As Boolean = False) As String

        Dim filterText As String = Nothing
        GetOpenFileDefaultStrings(extension, title, defaultFileOrFolderPath, filterDescription, includeAllFilesFilter, filterText, multiSelect:=False)

        Return GetOpenFileName(extension, title, defaultFileOrFolderPath, filterText, -1, isFolderPicker:=True)

    End Function

    ''' <summary>
    ''' The first extension becomes the dialog's default extension, and the caller's filterIndex is
    ''' applied and then written back.
    ''' </summary>
    Public Shared Function GetOpenFileName(extensions As IEnumerable(Of String),
                                           Optional title As String = Nothing,
                                           Optional defaultFileOrFolderPath As String = Nothing,
                                           Optional filterDescriptions As IEnumerable(Of String) = Nothing,
                                           Optional includeAllFilesFilter As Boolean = False,
                                           Optional ByRef filterIndex As Integer = 0) As String

        Dim filterText As String = Nothing
        GetOpenFileDefaultStrings(extensions, title, defaultFileOrFolderPath, filterDescriptions, includeAllFilesFilter, filterText)

        ' extensions(0) is the first element; the same extension keys the default start path.
        Return GetOpenFileName(extensions(0), title, defaultFileOrFolderPath, filterText, filterIndex, isFolderPicker:=False)

    End Function

    ''' <summary>
    ''' Folder-picker version of the multi-extension form, used by the public GetOpenFromFolderName
    ''' overloads.
    ''' </summary>
    Private Shared Function GetOpenFromFolderName(extensions As IEnumerable(Of String),
                                           Optional title As String = Nothing,
                                           Optional defaultFileOrFolderPath As String = Nothing,
                                           Optional filterDescriptions As IEnumerable(Of String) = Nothing,
                                           Optional includeAllFilesFilter As Boolean = False,
                                           Optional ByRef filterIndex As Integer = 0) As String

        Dim filterText As String = Nothing
        GetOpenFileDefaultStrings(extensions, title, defaultFileOrFolderPath, filterDescriptions, includeAllFilesFilter, filterText)

        Return GetOpenFileName(extensions(0), title, defaultFileOrFolderPath, filterText, filterIndex, isFolderPicker:=True)

    End Function

#End Region

#Region " GetOpenFileNames "

    ''' <summary>
    ''' Core for multi-select. The positional True sets multiSelect.
    ''' </summary>
    Private Shared Function GetOpenFileNames(extension As String,
                                             title As String,
                                             defaultFileOrFolderPath As String,
                                             filterText As String,
                                             ByRef filterIndex As Integer) As String()

        Using openDialog As New OpenFileDialog

            If ShowOpenFileDialog(openDialog, extension, title,
                                  defaultFileOrFolderPath, filterText, filterIndex, True) = DialogResult.OK Then

                With openDialog
                    ' Only the primary selection, FileName, is recorded as the last open name,
                    ' while every selected path is returned.
                    SetLastOpenFileName(Path.GetExtension(.FileName), .FileName)
                    Return .FileNames
                End With

            Else
                ' Cancelling returns an empty array, not Nothing, so callers can loop over the
                ' result without a check.
                Return New String() {}
            End If

        End Using

    End Function

    ''' <summary>
    ''' Single-extension multi-select. The index passed in is -1, so the dialog's default filter is
    ''' kept.
    ''' </summary>
    Public Shared Function GetOpenFileNames(extension As String,
                                            Optional title As String = Nothing,
                                            Optional defaultFileOrFolderPath As String = Nothing,
                                            Optional filterDescription As String = Nothing,
                                            Optional includeAllFilesFilter As Boolean = False) As String()

        Dim filterText As String = Nothing
        GetOpenFileDefaultStrings(extension, title, defaultFileOrFolderPath,
                                  filterDescription, includeAllFilesFilter, filterText)

        Return GetOpenFileNames(extension, title, defaultFileOrFolderPath, filterText, -1)

    End Function

    ''' <summary>
    ''' Multi-extension multi-select. The caller's filterIndex is applied and written back.
    ''' </summary>
    Public Shared Function GetOpenFileNames(extensions As IEnumerable(Of String),
                                            Optional title As String = Nothing,
                                            Optional defaultFileOrFolderPath As String = Nothing,
                                            Optional filterDescriptions As IEnumerable(Of String) = Nothing,
                                            Optional includeAllFilesFilter As Boolean = False,
                                            Optional ByRef filterIndex As Integer = 0) As String()

        Dim filterText As String = Nothing
        GetOpenFileDefaultStrings(extensions, title, defaultFileOrFolderPath,
                                  filterDescriptions, includeAllFilesFilter, filterText)

        Return GetOpenFileNames(extensions(0), title, defaultFileOrFolderPath, filterText, filterIndex)

    End Function

#End Region

#Region " GetFromFolderName "

    ''' <summary>
    ''' Folder picker with a filter built by the caller and no default extension. Unlike the file
    ''' pickers, it does not update LastOpenFileNames. The returned path is whatever the dialog
    ''' holds, placeholder name included.
    ''' </summary>
    Public Shared Function GetOpenFromFolderName(title As String,
                                                 defaultFileOrFolderPath As String,
                                                 filterText As String,
                                                 ByRef filterIndex As Integer) As String

        Using openDialog As New OpenFileDialog

            If ShowOpenFileDialog(openDialog, Nothing, title, defaultFileOrFolderPath,
                                  filterText, filterIndex, isFolderPicker:=True) = DialogResult.OK Then

                Return openDialog.FileName
            Else
                Return Nothing
            End If

        End Using

    End Function

#End Region

#Region " GetSaveFileName "

    ''' <summary>
    ''' Save dialog built without ShowOpenFileDialog. With an extension, it gets the same title,
    ''' filter and last-path defaults as the open dialogs, and the proposed name takes the requested
    ''' extension. With a blank extension, it becomes a folder chooser showing a placeholder name
    ''' and an all-files filter.
    ''' </summary>
    Public Shared Function GetSaveFileName(extension As String,
                                           Optional title As String = Nothing,
                                           Optional defaultFileOrFolderPath As String = Nothing,
                                           Optional filterDescription As String = Nothing,
                                           Optional includeAllFilesFilter As Boolean = False,
                                           Optional overwritePrompt As Boolean = True) As String

        Dim filterText As String = Nothing

        Using saveDialog As New SaveFileDialog

            With saveDialog

                ' AddExtension also acts as the switch between the file-save branch and the folder
                ' branch below.
                .AddExtension = Not String.IsNullOrWhiteSpace(extension)

                If .AddExtension Then

                    If Not extension.StartsWith(".") Then extension = $".{extension}"
                    Dim extensionText As String = $"{Char.ToUpper(extension(1))}{extension.Substring(2)}"

                    If String.IsNullOrWhiteSpace(title) Then title = StringUtilities.SafeFormat(My.Resources.DefaultSaveFileDialogTitle, "{0} File to Save", extensionText)

                    If String.IsNullOrWhiteSpace(defaultFileOrFolderPath) Then defaultFileOrFolderPath = GetLastSaveFileName(extension)

                    Dim extensionFilter As String = $"*{extension}"

                    If String.IsNullOrWhiteSpace(filterDescription) Then filterDescription = GetDefaultFilterDescription(extensionText)
                    filterText = GetFilterText(filterDescription, extensionFilter)

                    If includeAllFilesFilter Then AddAllFilesFilter(filterText)

                    .DefaultExt = extension

                    If Not String.IsNullOrWhiteSpace(defaultFileOrFolderPath) Then
                        If Directory.Exists(defaultFileOrFolderPath) Then
                            .InitialDirectory = defaultFileOrFolderPath
                        Else
                            ' Example: a remembered 'C:\Work\run.txt' with '.csv' proposes
                            ' 'run.csv' in 'C:\Work'.
                            .FileName = $"{Path.GetFileNameWithoutExtension(defaultFileOrFolderPath)}{extension}"
                            .InitialDirectory = Path.GetDirectoryName(defaultFileOrFolderPath)
                        End If
                    End If
                    .OverwritePrompt = overwritePrompt

                Else
                    ' Folder branch: a non-blank default path is used as the start folder with no
                    ' existence check. The title stays as given, which may be Nothing, and
                    ' OverwritePrompt is left at the dialog's default.
                    .FileName = My.Resources.DefaultSaveFileDialogPromptToSelectFolder
                    filterText = $"{My.Resources.DefaultAllFilesFilterDescription} (*.*)|*.*"
                    If Not String.IsNullOrWhiteSpace(defaultFileOrFolderPath) Then
                        .InitialDirectory = defaultFileOrFolderPath
                    End If
                End If

                .Filter = filterText

                .Title = title

                If .ShowDialog = DialogResult.OK Then
                    ' Recorded under the requested extension, not the chosen file's. With a blank
                    ' extension, SetLastSaveFileName ignores the entry.
                    SetLastSaveFileName(extension, .FileName)
                    Return .FileName
                Else
                    Return Nothing
                End If

            End With

        End Using

    End Function

#End Region

#Region " GetFromFolderName "

    ''' <summary>
    ''' Returns the folder of the chosen path unless returnSelectedFilePath is set. A blank
    ''' extension is replaced by '*' with the all-files entry added, which yields a '*.*' filter
    ''' entry.
    ''' </summary>
    Public Shared Function GetOpenFromFolderName(title As String,
                                                  initialDirectory As String,
                                                  Optional extension As String = Nothing,
                                                  Optional returnSelectedFilePath As Boolean = False) As String

        Dim includeAllFilesFilter As Boolean = String.IsNullOrWhiteSpace(extension)
        '/// If extension is nothing.. make it "*" so that no default filter description
        '/// will be assigned but the initial directory will be found and returned.
        If includeAllFilesFilter Then extension = "*"

        ' Goes to the private single-extension folder picker, which fills in title, filter and
        ' start path defaults.
        Dim selectedFilePathOrHandle As String = GetOpenFromFolderName(extension, title, initialDirectory, Nothing, includeAllFilesFilter)

        If String.IsNullOrWhiteSpace(selectedFilePathOrHandle) Then Return Nothing

        If Not returnSelectedFilePath Then
            Return Path.GetDirectoryName(selectedFilePathOrHandle)
        Else
            Return selectedFilePathOrHandle
        End If

    End Function

    ''' <summary>
    ''' Multi-extension folder picker. It returns the folder of the selection, or the selected path
    ''' itself when returnSelectedFilePath is True.
    ''' </summary>
    Public Shared Function GetOpenFromFolderName(title As String,
                                                 initialDirectory As String,
                                                 extensions As IEnumerable(Of String),
                                                 Optional extensionDescriptions As IEnumerable(Of String) = Nothing,
                                                 Optional includeAllFilesFilter As Boolean = False,
                                                 Optional returnSelectedFilePath As Boolean = False) As String

        Dim selectedPath As String
        ' Empty extensions fall back to the single '*' filter with the all-files entry forced on,
        ' and both includeAllFilesFilter and the descriptions are ignored.
        If Not extensions.Any Then
            '/// If extensions is empty or nothing.. make it "*" so that no default filter description
            '/// will be assigned but the initial directory will be found.
            selectedPath = GetOpenFromFolderName("*", title, initialDirectory, Nothing, True)
        Else
            selectedPath = GetOpenFromFolderName(extensions, title, initialDirectory, extensionDescriptions, includeAllFilesFilter)
        End If

        If String.IsNullOrWhiteSpace(selectedPath) Then Return Nothing

        If Not returnSelectedFilePath Then
            Return Path.GetDirectoryName(selectedPath)
        Else
            Return selectedPath
        End If

    End Function

#End Region

#Region " GetToFolderName "

    ''' <summary>
    ''' Hands the folder choice to DirectoryUtilities.TryGetFolder and turns its False result into
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetSaveToFolderName(title As String,
                                                initialDirectory As String) As String

        Dim folderPath As String = Nothing
        If Not DirectoryUtilities.TryGetFolder(title, folderPath, initialDirectory) Then Return Nothing

        Return folderPath

    End Function

#End Region

#Region " GetTempFile... "

    ''' <summary>
    ''' Path.GetTempFileName creates an empty, uniquely named file, which is then renamed to the
    ''' requested extension, so the returned file already exists. ChangeExtension adds the dot when
    ''' it is missing, so 'csv' and '.csv' behave the same. A blank extension returns the created
    ''' file unchanged.
    ''' </summary>
    Public Shared Function GetTempFileWithExtension(extension As String) As String

        Dim fileName As String = Path.GetTempFileName()

        '/// If the extension is nothing or empty return the filename
        '/// as returned from the GetTempFileName method.
        If String.IsNullOrWhiteSpace(extension) Then Return fileName

        '/// Otherwise, change the extension to the extension passed in.
        Dim aNewTempFile As String = Path.ChangeExtension(fileName, extension)

        '/// Then move the file to the name with the new extension.
        Try
            ' Exceptions from the move, such as a file already existing under the new name, reach
            ' the caller unchanged.
            File.Move(fileName, aNewTempFile)

        Catch ex As Exception
            Throw
        End Try

        '/// If the file is not there after the move.. throw an exception.
        If Not File.Exists(aNewTempFile) Then
            Throw New IOException("Unable to create a temporary file with that extension.")
        End If

        '/// If we made it this far... return the new file with the extension.
        Return aNewTempFile

    End Function

    ''' <summary>
    ''' Picks a temp-folder name not yet in use by putting a counter before the extension. For
    ''' 'report' and '.csv' it tries 'report.csv', then 'report1.csv', 'report2.csv' and so on.
    ''' Nothing is created, so the name is only known to be free at the moment of the check.
    ''' baseName is used as given, so 'data.old' gives 'data.old.csv'.
    ''' </summary>
    Private Shared Function GetTempFileName(baseName As String,
                                            extension As String) As String

        Dim fileName As String = Path.GetTempPath() & baseName
        If Not File.Exists(fileName & extension) Then Return fileName & extension

        Dim count As Integer = 0
        Do : count += 1
        Loop While File.Exists(fileName & count & extension)

        Return fileName & count & extension

    End Function

    ''' <summary>
    ''' Same naming as the two-argument form, optionally after first deleting old temp files.
    ''' Deletion happens before the existence checks, so names just removed can be handed out again.
    ''' </summary>
    Private Shared Function GetTempFileName(baseName As String, extension As String, deletePreviousVersions As Boolean) As String

        Dim fileName As String = Path.GetTempPath
        If deletePreviousVersions Then
            ' The pattern baseName*extension matches 'report.csv' and 'report3.csv', and also any
            ' other name starting with baseName, such as 'reportX.csv'. Files that cannot be
            ' deleted stay, and the counter moves past them.
            For Each existingFileName As String In Directory.GetFiles(fileName, $"{baseName}*{extension}")
                Try
                    File.Delete(existingFileName)
                Catch ex As Exception
                    ' do nothing; just try to delete the next one
                End Try
            Next
        End If
        fileName &= baseName

        If Not File.Exists(fileName & extension) Then Return fileName & extension

        Dim count As Integer = 0
        Do : count += 1
        Loop While File.Exists(fileName & count & extension)

        Return fileName & count & extension

    End Function

#Region " GetTempCsvFile "

    ''' <summary>
    ''' A fixed name, not a unique one. ChangeExtension replaces any extension already in baseName,
    ''' so 'data.old' gives 'data.csv' in the temp folder, and that file may already exist.
    ''' </summary>
    Public Shared Function GetTempCsvFile(baseName As String) As String

        Return Path.ChangeExtension(Path.GetTempPath() & baseName, ".csv")

    End Function

    ''' <summary>
    ''' generateUniqueName chooses between the counter-based name and the fixed name. The two treat
    ''' an extension inside baseName differently: the counter-based name appends to it, while the
    ''' fixed name replaces it.
    ''' </summary>
    Public Shared Function GetTempCsvFile(baseName As String,
                                           generateUniqueName As Boolean) As String

        If generateUniqueName Then
            Return GetTempFileName(baseName, ".csv")
        Else
            Return GetTempCsvFile(baseName)
        End If

    End Function

    ''' <summary>
    ''' deletePreviousVersions only has an effect when generateUniqueName is True. The fixed name
    ''' never deletes anything.
    ''' </summary>
    Public Shared Function GetTempCsvFile(baseName As String,
                                           generateUniqueName As Boolean,
                                           deletePreviousVersions As Boolean) As String

        If generateUniqueName Then
            Return GetTempFileName(baseName, ".csv", deletePreviousVersions)
        Else
            Return GetTempCsvFile(baseName)
        End If

    End Function

#End Region

#Region " GetTempTxtFile "

    ''' <summary>
    ''' Fixed '.txt' name in the temp folder, built the same way as GetTempCsvFile(baseName).
    ''' </summary>
    Public Shared Function GetTempTxtFile(baseName As String) As String

        Return Path.ChangeExtension(Path.GetTempPath() & baseName, ".txt")

    End Function

    Public Shared Function GetTempTxtFile(baseName As String,
                                           generateUniqueName As Boolean) As String

        If generateUniqueName Then
            Return GetTempFileName(baseName, ".txt")
        Else
            Return GetTempTxtFile(baseName)
        End If

    End Function

#End Region

#Region " GetTempVbFile "

    ''' <summary>
    ''' Fixed '.vb' name in the temp folder, built the same way as GetTempCsvFile(baseName).
    ''' </summary>
    Public Shared Function GetTempVbFile(baseName As String) As String

        Return Path.ChangeExtension(Path.GetTempPath() & baseName, ".vb")

    End Function

    Public Shared Function GetTempVbFile(baseName As String,
                                          generateUniqueName As Boolean) As String

        If generateUniqueName Then
            Return GetTempFileName(baseName, ".vb")
        Else
            Return GetTempVbFile(baseName)
        End If

    End Function

#End Region

#Region " GetTempXmlFile "

    ''' <summary>
    ''' Fixed '.xml' name in the temp folder, built the same way as GetTempCsvFile(baseName).
    ''' </summary>
    Public Shared Function GetTempXmlFile(baseName As String) As String

        Return Path.ChangeExtension(Path.GetTempPath() & baseName, ".xml")

    End Function

    Public Shared Function GetTempXmlFile(baseName As String,
                                           generateUniqueName As Boolean) As String

        If generateUniqueName Then
            Return GetTempFileName(baseName, ".xml")
        Else
            Return GetTempXmlFile(baseName)
        End If

    End Function

#End Region

#End Region

#Region " HasByteOrderMark "

    ''' <summary>
    ''' Compares the first byteOrderMark.Length bytes of the file with the given mark. A missing
    ''' file gives False without opening anything. An empty mark matches every existing file.
    ''' </summary>
    Public Shared Function HasByteOrderMark(path As String, byteOrderMark As Byte()) As Boolean

        If Not File.Exists(path) Then Return False

        Dim bomCount As Integer = byteOrderMark.Length

        Using stream As New FileStream(path, FileMode.Open, FileAccess.Read)

            Using reader As New BinaryReader(stream)

                ' ReadBytes returns fewer bytes for a file shorter than the mark, so such a file
                ' compares as False instead of throwing.
                Return reader.ReadBytes(bomCount).SequenceEqual(byteOrderMark)

            End Using

        End Using

    End Function

#End Region

#Region " IsBackupFile "

    Private Shared ReadOnly Property IsBackupFileRegex As Regex
        Get
            If _IsBackupFileRegex Is Nothing Then
                ' Matches '_bak' at the very end of the path, optionally followed by digits.
                ' '(?i)' makes 'bak' case-insensitive, so 'run.csv_BAK2' matches while
                ' 'run_bak.csv' does not.
                _IsBackupFileRegex = New Regex("_(?i)bak\d*$")
            End If
            Return _IsBackupFileRegex
        End Get
    End Property

    Public Shared Function IsBackupFile(path As String) As Boolean

        Return IsBackupFileRegex.IsMatch(path)

    End Function

#End Region

#Region " IsEspritCLFileListing "

    ''' <summary>
    ''' Verifies that the csv file is or is not a CL file listing.
    ''' </summary>
    ''' <param name="path">The fully qualified file path to read to determine if this
    ''' is a CL file listing or not.</param>
    ''' <returns>True if the file is a CL file listing; False, otherwise.</returns>
    Public Shared Function IsEspritCLFileListing(path As String) As Boolean

        ' A file with fewer than two lines makes the second ReadLine return Nothing, which counts
        ' as not a listing. Every exception reaches the caller.
        Try
            ' Only the first two lines are read, so the cost does not grow with the size of the
            ' file.
            Using reader As New StreamReader(path)
                ' skip the first line... might be a header.
                Call reader.ReadLine()
                ' On the second line, look for the "--->" prefix.
                Return If(reader.ReadLine(), String.Empty).Contains("--->")
            End Using
        Catch ex As Exception
            Throw
        End Try

    End Function

#End Region

#Region " IsEspritDocument "

    ''' <summary>
    ''' Decided by PathNameUtilities.HasExtension from the name alone. Nothing here opens the file.
    ''' </summary>
    Public Shared Function IsEspritDocument(fileName As String) As Boolean

        Return PathNameUtilities.HasExtension(fileName, ".esprit")

    End Function

#End Region

#Region " IsEspritTemplate "

    ''' <summary>
    ''' Decided the same way as IsEspritDocument, with '.est'.
    ''' </summary>
    Public Shared Function IsEspritTemplate(fileName As String) As Boolean

        Return PathNameUtilities.HasExtension(fileName, ".est")

    End Function

#End Region

#Region " IsReadOnly "

    Public Shared Function IsReadOnly(path As String) As Boolean

        ' A missing file reports False instead of throwing. Errors reading the attributes of an
        ' existing file reach the caller.
        If Not File.Exists(path) Then Return False

        Return (File.GetAttributes(path) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly

    End Function

#End Region

#Region " ReadFile "

    Public Shared Function ReadFile(path As String) As List(Of String)

        Dim fileData As List(Of String)

        Try
            ' Any read failure leaves Nothing, not an empty list, so callers must test for
            ' Nothing. An empty file gives an empty list.
            fileData = File.ReadAllLines(path).ToList
        Catch ex As Exception
            fileData = Nothing
        End Try

        Return fileData

    End Function

#End Region

#Region " ReadLineNumberedFile "

    ''' <summary>
    ''' Both lists are filled line for line, so index i in the returned raw list and in
    ''' returnFilteredData refers to the same line of the file. Raw lines are only trimmed. Filtered
    ''' lines also go through StringUtilities.StripExcessWhiteSpace and then StripLineNumber. Open
    ''' and read errors reach the caller, with returnFilteredData already replaced by a new list.
    ''' </summary>
    Public Shared Function ReadLineNumberedFile(path As String,
                                                ByRef returnFilteredData As List(Of String)) As List(Of String)

        ' Read the raw data from the file:
        Dim rawData As New List(Of String)

        ' Initialize the output list, here... for easier access to the field rows.
        returnFilteredData = New List(Of String)

        Using reader As New StreamReader(path)

            With reader
                Do Until .EndOfStream

                    ' at a minimum, we'll return the raw data from the file:
                    Dim line As String = .ReadLine.Trim
                    ' Add the line to the raw data collection object:
                    rawData.Add(line)

                    ' but the filtered data is also returned:
                    ' 1. Strip the excess white space from the line.
                    line = StringUtilities.StripExcessWhiteSpace(line)
                    ' 2. Then, remove the line numbers:
                    returnFilteredData.Add(StringUtilities.StripLineNumber(line))

                Loop

            End With

        End Using

        Return rawData

    End Function

#End Region

#Region " ReadXmlFile "

    Public Shared Function ReadXmlFile(path As String) As List(Of String)

        Dim fileData As New List(Of String)
        Using sr As New StreamReader(path)
            Dim entireContent As String = sr.ReadToEnd
            Dim fromIndx As Integer = 0
            Dim toIndx As Integer = entireContent.IndexOf(xmlNodeSeparator)
            ' toIndx <= 0 covers both 'no separator' (-1) and a separator at the very start.
            ' Multi-line content then comes back line by line through ReadFile, which returns
            ' Nothing on failure. Single-line content without a separator skips the loop and
            ' becomes one element.
            If toIndx <= 0 AndAlso entireContent.Contains(Environment.NewLine) Then
                '/// If no nodes can be separated but the file has several lines..
                '/// Return the lines of the file as they are.
                Return ReadFile(path)
            End If

            ' The text is split without any parsing. Example: '<a><b/></a>' splits at indexes 2
            ' and 6 into '<a>' and '<b/>', and then the remainder, '</a>', is added after the
            ' loop.
            Do While toIndx > 0
                Dim length As Integer = toIndx - fromIndx + 1
                Dim xmlNode As String = entireContent.Substring(fromIndx, length)
                fileData.Add(xmlNode)
                fromIndx = toIndx + 1
                toIndx = entireContent.IndexOf(xmlNodeSeparator, fromIndx)
            Loop
            ' The text after the last separator is always added as the final element, even when no
            ' separator was found.
            fileData.Add(entireContent.Substring(fromIndx))

        End Using

        Return fileData

    End Function

    ''' <summary>
    ''' Same split, with each piece prefixed by reformatWithWhiteSpace spaces per nesting level.
    ''' Zero or less means no reformatting.
    ''' </summary>
    Public Shared Function ReadXmlFile(path As String,
                                       reformatWithWhiteSpace As Integer) As List(Of String)

        If reformatWithWhiteSpace <= 0 Then
            Return ReadXmlFile(path)
        End If

        Dim fileData As New List(Of String)

        Using sr As New StreamReader(path)
            Dim entireContent As String = sr.ReadToEnd
            Dim fromIndx As Integer = 0
            Dim toIndx As Integer = entireContent.IndexOf(xmlNodeSeparator)
            If toIndx <= 0 AndAlso entireContent.Contains(Environment.NewLine) Then
                '/// If no nodes can be separated but the file has several lines..
                '/// Return the lines of the file as they are.
                Return ReadFile(path)
            End If

            Dim level As Integer = 0
            ' levels(n) caches the prefix for depth n, which is n * reformatWithWhiteSpace spaces.
            ' It gains one entry the first time a new depth is reached.
            Dim levels As New List(Of String) From {String.Empty}

            Dim ws As New String(" "c, reformatWithWhiteSpace)

            Do While toIndx > 0
                Dim length As Integer = toIndx - fromIndx + 1
                Dim xmlNode As String = entireContent.Substring(fromIndx, length)
                With xmlNode
                    ' A closing tag lowers the level before it is written, so it lines up with its
                    ' opening tag.
                    If .StartsWith(xmlEndNode) Then level -= 1
                    fileData.Add(levels(level) & xmlNode)
                    ' A piece opens a new level only if it contains no '</' and is not
                    ' self-closing, so '<item>x</item>' stays at its own level.
                    If Not .Contains(xmlEndNode) AndAlso
                       Not .EndsWith(xmlEmptyNodeEndsWith) Then
                        ' increment the level and add the next whitespace, if necessary
                        level += 1
                        With levels
                            If level = .Count Then .Add(.Item(.Count - 1) & ws)
                        End With
                    End If
                End With
                fromIndx = toIndx + 1
                toIndx = entireContent.IndexOf(xmlNodeSeparator, fromIndx)
            Loop
            ' The final piece gets no prefix and no level change. Example with 2:
            ' '<root><item>x</item></root>' gives '<root>', '  <item>x</item>' and '</root>'.
            fileData.Add(entireContent.Substring(fromIndx))

        End Using

        Return fileData

    End Function

#End Region

#Region " SetReadOnly "

    Public Shared Sub SetReadOnly(path As String)

        If File.Exists(path) Then

            Try

                ' Adds the ReadOnly bit to the existing attributes. A missing file is ignored, and
                ' failures are swallowed.
                File.SetAttributes(path, (File.GetAttributes(path) Or FileAttributes.ReadOnly))

            Catch ex As Exception

                '// Do nothing.

            End Try
        End If

    End Sub

#End Region

#Region " StripExtendedAscii "

    ''' <summary>
    ''' Reads the file with Encoding.Default, passes every line through
    ''' StringUtilities.StripExtendedAscii, and rewrites the whole file in the same encoding only
    ''' when at least one line changed. returnChangedLines is always replaced by a new dictionary
    ''' keyed by 1-based line number, holding the changed text. False means the read failed, no line
    ''' changed, or the write failed.
    ''' </summary>
    Public Shared Function StripExtendedAscii(fileName As String,
                                              Optional ByRef returnChangedLines As Dictionary(Of Integer, String) = Nothing) As Boolean

        returnChangedLines = New Dictionary(Of Integer, String)

        ' Strip the lines in the file of Extended Ascii characters.
        Dim lines As New List(Of String)
        Dim lineNumber As Integer = 0
        Dim ln As String = String.Empty
        Try

            Using sr As New StreamReader(fileName, Encoding.Default)
                With sr
                    Do Until .EndOfStream
                        lineNumber += 1
                        If StringUtilities.StripExtendedAscii(.ReadLine, ln) Then
                            returnChangedLines.Add(lineNumber, ln)
                        End If
                        ' ln is added for every line, changed or not, so the lines list mirrors
                        ' the file in order when it is written back.
                        lines.Add(ln)
                    Loop
                    .Close()
                End With
            End Using

        Catch ex As Exception
            Return False
        End Try

        ' If no lines returned as changed.. don't write the file.
        If Not returnChangedLines.Any Then Return False

        ' Otherwise, write the new lines to the file.
        Try
            ' All lines are rewritten, not just the changed ones, keeping their original order.
            File.WriteAllLines(fileName, lines.ToArray, Encoding.Default)

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

#End Region

#Region " Try File Movement "

#Region " Delete "

    ''' <summary>
    ''' Success is judged by absence afterwards, so a path that never existed reports True, and a
    ''' delete that failed silently reports False.
    ''' </summary>
    Public Shared Function TryDeleteFile(filePath As String) As Boolean

        Try
            If File.Exists(filePath) Then
                File.Delete(filePath)
            End If

        Catch ex As Exception

            '/// Do nothing here... just check to ensure that the
            '/// file has been deleted.

        End Try

        ' The check happens after the Try, so it also covers a delete that threw.
        Return Not File.Exists(filePath)

    End Function

#End Region

#Region " Move "

    ''' <summary>
    ''' Returns True only when the file now exists at the destination and no longer at the source.
    ''' File.Move throws when the destination already exists, which gives False.
    ''' </summary>
    Public Shared Function TryMoveFile(source As String, destination As String) As Boolean

        Try
            '/// Try Move File
            File.Move(source, destination)

            '/// Return True if file present at destination.
            '/// Return False if not.
            Return File.Exists(destination) AndAlso Not File.Exists(source)

        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

#Region " Overwrite "

    ''' <summary>
    ''' Copies source over destination, creating or replacing it. Any exception, including a missing
    ''' source, gives False.
    ''' </summary>
    Public Shared Function TryOverwriteFile(source As String, destination As String) As Boolean

        Try
            '/// Return True if destination has been successfully created (returns True here
            '/// if the destination file existed before and there is still a valid file).
            '/// Return False if not.
            Dim destinationDidNotExist As Boolean = Not File.Exists(destination)
            ' An existing destination is kept until the copy replaces it, and its write time is
            ' kept to compare with.
            Dim lastWriteTime As DateTime? = Nothing
            If Not destinationDidNotExist Then
                lastWriteTime = File.GetLastWriteTime(destination)
            End If
            ' This overwrites in place.
            File.Copy(source, destination, True)

            ' For a destination that did not exist before, existence after the copy is the whole
            ' test.
            If destinationDidNotExist Then Return File.Exists(destination)

            ' File.Copy gives the destination the source's write time, so an unchanged time is
            ' read as a failed copy unless the source has that time too.
            Return File.Exists(destination) AndAlso (Not lastWriteTime.Equals(File.GetLastWriteTime(destination)) OrElse
                File.GetLastWriteTime(destination).Equals(File.GetLastWriteTime(source)))

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' When asked, DirectoryUtilities.TryGetParentDirectory must succeed for the destination before
    ''' any copy is tried. Otherwise this is the two-argument overload.
    ''' </summary>
    Public Shared Function TryOverwriteFile(source As String,
                                            destination As String,
                                            getDirectoryIfNecessary As Boolean) As Boolean

        If getDirectoryIfNecessary Then
            '/// Get the parent directory of the destination and
            '/// if that cannot be found, don't try to create the file.
            Dim parentDirectory As String = Nothing
            If Not DirectoryUtilities.TryGetParentDirectory(destination, parentDirectory) Then
                Return False
            End If
        End If

        Return TryOverwriteFile(source, destination)

    End Function

    ''' <summary>
    ''' Returns the result of the copy only. With Always, the source is deleted even when the copy
    ''' failed.
    ''' </summary>
    Public Shared Function TryOverwriteFile(source As String,
                                      deleteSource As DeleteSourceAfterCopy,
                                      destination As String) As Boolean

        Dim success As Boolean = TryOverwriteFile(source, destination)

        '/// DeleteSourceAfterCopy.Never = 0,
        '/// DeleteSourceAfterCopy.OnlyIfSuccessful = -1,
        '/// DeleteSourceAfterCopy.Always = 1
        If deleteSource = DeleteSourceAfterCopy.Always OrElse
           deleteSource = DeleteSourceAfterCopy.OnlyIfSuccessful AndAlso
           success Then
            ' Reached for Always, or for OnlyIfSuccessful after a successful copy, because AndAlso
            ' binds tighter than OrElse. The result of the delete is ignored.
            TryDeleteFile(source)
        End If

        Return success

    End Function

#End Region

#End Region

#Region " TryPreviewFile "

    ''' <summary>
    ''' Appends the extension when filePath does not already end with it (a case-sensitive test),
    ''' then opens the file with Process.Start. True only means the start call did not throw, and a
    ''' missing file gives False without any attempt.
    ''' </summary>
    Private Shared Function TryPreviewFile(filePath As String, extension As String, Optional ByRef returnProcessId As Integer = 0) As Boolean

        '/// Add the designated extension (if not already part of the FilePath).
        '/// Then... if the file exists, try to launch the file associated to the
        '/// filter extension type. 
        If Not filePath.EndsWith(extension) Then filePath &= extension

        If File.Exists(filePath) Then
            Try
                Dim previewProcess As Process = Process.Start(filePath)
                ' Process.Start can return Nothing, for example when an already running process
                ' handles the file. In that case returnProcessId keeps the value passed in, while
                ' the method still returns True.
                If previewProcess IsNot Nothing Then returnProcessId = previewProcess.Id
                Return True
            Catch ex As Exception
                '/// No application to open this file type exists on this machine.
                Return False
            End Try
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' The wrappers differ only in the fixed extension. For example, 'report' previews
    ''' 'report.csv'.
    ''' </summary>
    Public Shared Function TryPreviewCsvFile(filePath As String, Optional ByRef returnProcessId As Integer = 0) As Boolean

        Return TryPreviewFile(filePath, ".csv", returnProcessId)

    End Function

    Public Shared Function TryPreviewTextFile(filePath As String, Optional ByRef returnProcessId As Integer = 0) As Boolean

        Return TryPreviewFile(filePath, ".txt", returnProcessId)

    End Function

    Public Shared Function TryPreviewVisualBasicFile(filePath As String, Optional ByRef returnProcessId As Integer = 0) As Boolean

        Return TryPreviewFile(filePath, ".vb", returnProcessId)

    End Function

    Public Shared Function TryPreviewXmlFile(filePath As String, Optional ByRef returnProcessId As Integer = 0) As Boolean

        Return TryPreviewFile(filePath, ".xml", returnProcessId)

    End Function

#End Region

#Region " TrySave "

    ''' <summary>
    ''' Lets the delegate write fileName, then judges the result from the file system: an existing
    ''' file must get a later last-write time, and a new file must exist afterwards. A delegate that
    ''' returns without writing therefore reports False. Exceptions from the delegate are caught and
    ''' handed back through returnException.
    ''' </summary>
    Public Shared Function TrySaveFile(fileName As String,
                                       saveFileDelegate As SaveFileDelegate,
                                       Optional ByRef returnException As Exception = Nothing) As Boolean

        If File.Exists(fileName) Then
            Dim lastWriteTime As DateTime = File.GetLastWriteTime(fileName)
            Try
                saveFileDelegate.Invoke(fileName)
                ' The time must be strictly later. A write that leaves the timestamp unchanged
                ' counts as a failure.
                Return File.GetLastWriteTime(fileName) > lastWriteTime
            Catch ex As Exception
                returnException = ex
                Return False
            End Try
        Else
            Try
                saveFileDelegate.Invoke(fileName)
                Return File.Exists(fileName)
            Catch ex As Exception
                returnException = ex
                Return False
            End Try
        End If

    End Function

#End Region

#Region " Writable "

    ''' <summary>
    ''' Checks if the file is able to be written.
    ''' </summary>
    ''' <param name="path">The path of the file to check. If it does not exist
    ''' already, you better have **RIGHTS** to make that file.</param>
    ''' <returns>True if the file can be written to; False, otherwise.</returns>
    Public Shared Function Writable(path As String) As Boolean

        '/// In order to write, the file can't be read-only.
        Dim isReadOnly As Boolean = FileUtilities.IsReadOnly(path)

        '/// If the read-only attribute is set...clear it.
        If isReadOnly Then ClearReadOnly(path)

        ' The read-only bit is cleared first, so the open tests locks and permissions rather than
        ' the attribute. FileMode.Append opens an existing file or creates a missing one, so
        ' checking a path that does not exist can leave an empty file behind. IOException and
        ' UnauthorizedAccessException mean not writable. Other exceptions reach the caller, and
        ' the Finally restores the read-only bit in every case.
        Try

            '/// Return True if this file can be written to; returns false... otherwise.
            Using fs As FileStream = File.Open(path, FileMode.Append)
                Return fs.CanWrite
            End Using

        Catch ioex As IOException

            '/// Error:  The file is already opened exclusively.
            Return False

        Catch uaex As UnauthorizedAccessException

            '/// Error:  Does not have access permission granted.
            Return False

        Catch

            '/// Error: Anything else!
            Throw

        Finally

            '/// Regardless of the exception and return variable...
            '/// If the file was read-only before this function was called,
            '/// set the read-only attribute back to true.
            If isReadOnly Then SetReadOnly(path)

        End Try

    End Function

#End Region

#End Region

End Class
