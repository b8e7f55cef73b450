#Region " Imports "

Imports System.IO
Imports System.Text.RegularExpressions
Imports CallaNia.AnnexLibraries.UtilityAnnex.StringUtilities
Imports CallaNia.AnnexLibraries.UtilityAnnex.DirectoryUtilities

#End Region

Namespace AnnexLibraries.UtilityAnnex

	Public Class FileUtilities

#Region " Private Properties "

		Private Shared ReadOnly Property AllFilesFilter() As String
			Get
				' Built once from resources on first use and reused. The format is "description
				' (*.*)|*.*".
				If _AllFilesFilter Is Nothing Then
					_AllFilesFilter = My.Resources.Resources.DefaultAllFilesFilterDescription & " (*.*)|*.*"
				End If

				Return _AllFilesFilter
			End Get
		End Property
		Private Shared _AllFilesFilter As String

#End Region

#Region " Private Methods "

		Private Shared Sub AddAllFilesFilter(ByRef filterText As String)
			' Appended as one more description and pattern pair, so All Files is always the last
			' entry.
			filterText &= "|" & AllFilesFilter
		End Sub

		Private Shared Function GetDefaultFilterDescription(ByVal [extension] As String) As String
			Return SafeFormat(My.Resources.Resources.DefaultExtensionFilterDescription, "{0} Files", [extension])
		End Function

		Private Shared Function GetFilterText(ByVal filterDescription As String, ByVal extensionFilter As String) As String
			' The pattern is "description (pattern)|pattern". For example "Csv Files" and "*.csv"
			' give "Csv Files (*.csv)|*.csv".
			Return filterDescription & " (" & extensionFilter & ")|" & extensionFilter
		End Function

#End Region

#Region " Constructors "

		Public Sub New()
		End Sub

#End Region

#Region " Public Methods "

		''' <summary>
		''' Clears a file read-only flag if the read-only flag has been set.
		''' </summary>
		Public Shared Sub ClearReadOnly(ByVal path As String)
			If (File.Exists(path)) Then
				Try
					File.SetAttributes(path, (File.GetAttributes(path) And (Not FileAttributes.ReadOnly)))
				Catch e As Exception
					'' Do nothing
				End Try
			End If
		End Sub

		''' <summary>
		''' Creates a File.
		''' </summary>
		Friend Shared Function CreateFile(ByVal fileName As String, ByVal output As IEnumerable(Of String)) As Boolean
			Try
				' After a write that did not throw, True means a file exists at the path.
				File.WriteAllLines(fileName, output.ToArray())
			Catch e As Exception
				Return False
			End Try

			Return File.Exists(fileName)
		End Function

		''' <summary>
		''' Creates a Csv File.
		''' </summary>
		Public Shared Function CreateCsvFile(ByRef fileName As String, ByVal output As List(Of String)) As Boolean
			' The check is case-sensitive, so "out.CSV" becomes "out.CSV.csv". The name is passed
			' ByRef so the caller sees the final path.
			If Not fileName.EndsWith(".csv") Then fileName &= ".csv"
			Return CreateFile(fileName, output)
		End Function

		''' <summary>
		''' Creates a Csv File with a randomized name based on the given Base Name.
		''' </summary>
		Public Shared Function CreateCsvFile(ByVal output As List(Of String), ByVal baseName As String) As String
			' The unique-name overload never reuses an existing temp file. An empty string means
			' the write did not leave a file behind.
			Dim newFileName As String = GetTempCsvFile(baseName, True)

			If CreateFile(newFileName, output) Then
				Return newFileName
			Else
				Return String.Empty
			End If
		End Function

		''' <summary>
		''' Creates a Text File.
		''' </summary>
		Public Shared Function CreateTextFile(ByRef fileName As String, ByVal output As List(Of String)) As Boolean
			If Not fileName.EndsWith(".txt") Then fileName &= ".txt"
			Return CreateFile(fileName, output)
		End Function

		''' <summary>
		''' Creates a Text File with a randomized name based on the given Base Name.
		''' </summary>
		Public Shared Function CreateTextFile(ByVal output As List(Of String), ByVal baseName As String) As String
			Dim newFileName As String = GetTempTxtFile(baseName, True)

			If CreateFile(newFileName, output) Then
				Return newFileName
			Else
				Return String.Empty
			End If
		End Function

		''' <summary>
		''' Creates a Visual Basic File.
		''' </summary>
		Public Shared Function CreateVisualBasicFile(ByRef fileName As String, ByVal output As List(Of String)) As Boolean
			If Not fileName.EndsWith(".vb") Then fileName &= ".vb"
			Return CreateFile(fileName, output)
		End Function

		''' <summary>
		''' Creates a Visual Basic File with a randomized name based on the given Base Name.
		''' </summary>
		Public Shared Function CreateVisualBasicFile(ByVal output As List(Of String), ByVal baseName As String) As String
			Dim newFileName As String = GetTempVbFile(baseName, True)

			If CreateFile(newFileName, output) Then
				Return newFileName
			Else
				Return String.Empty
			End If
		End Function

		''' <summary>
		''' Creates a Xml File.
		''' </summary>
		Public Shared Function CreateXmlFile(ByRef fileName As String, ByVal output As List(Of String)) As Boolean
			If Not fileName.EndsWith(".xml") Then fileName &= ".xml"
			Return CreateFile(fileName, output)
		End Function

		''' <summary>
		''' Creates a Xml File with a randomized name based on the given Base Name.
		''' </summary>
		Public Shared Function CreateXmlFile(ByVal output As List(Of String), ByVal baseName As String) As String
			Dim newFileName As String = GetTempXmlFile(baseName, True)

			If CreateFile(newFileName, output) Then
				Return newFileName
			Else
				Return String.Empty
			End If
		End Function

		''' <summary>
		''' Determines whether the File at the given Path exists and has content.
		''' </summary>
		Public Shared Function FileIsNotEmpty(ByVal path As String) As Boolean
			Return File.Exists(path) AndAlso New FileInfo(path).Length > 0
		End Function

		''' <summary>
		''' Determines whether the File at the given Path exists and has content.
		''' </summary>
		Public Shared Function FileIsNotEmpty(ByVal path As String, ByRef returnFileInfo As FileInfo) As Boolean
			' returnFileInfo is Nothing when the file does not exist.
			returnFileInfo = If(File.Exists(path), New FileInfo(path), Nothing)
			Return returnFileInfo IsNot Nothing AndAlso returnFileInfo.Length > 0
		End Function

		''' <summary>
		''' The Last File Names used in Open File operations.
		''' </summary>
		Public Shared Property LastOpenFileNames() As Dictionary(Of String, String)
			Get
				If _LastOpenFileNames Is Nothing Then
					' Keys are extensions with a leading dot and match regardless of case, so
					' ".CSV" and ".csv" share one entry.
					_LastOpenFileNames = New Dictionary(Of String, String)(StringComparer.InvariantCultureIgnoreCase)
				End If

				Return _LastOpenFileNames
			End Get
			Set(ByVal value As Dictionary(Of String, String))
				_LastOpenFileNames = value
			End Set
		End Property
		Private Shared _LastOpenFileNames As Dictionary(Of String, String)

		''' <summary>
		''' The Last File Names used in Save File operations.
		''' </summary>
		Public Shared Property LastSaveFileNames() As Dictionary(Of String, String)
			Get
				If _LastSaveFileNames Is Nothing Then
					_LastSaveFileNames = New Dictionary(Of String, String)(StringComparer.InvariantCultureIgnoreCase)
				End If

				Return _LastSaveFileNames
			End Get
			Set(ByVal value As Dictionary(Of String, String))
				_LastSaveFileNames = value
			End Set
		End Property
		Private Shared _LastSaveFileNames As Dictionary(Of String, String)

		''' <summary>
		''' Sets both the Open and Save File operation initial directory reference to the Last Folder used.
		''' </summary>
		Public Shared Sub SetLastFileNames(ByVal lastFileNames As Dictionary(Of String, String))
			' Both lookups then share one dictionary instance, so open and save choices overwrite
			' each other's entries. The comparer of the passed dictionary decides whether keys
			' match case-insensitively.
			_LastOpenFileNames = lastFileNames
			_LastSaveFileNames = lastFileNames
		End Sub

		''' <summary>
		''' Get the Last File used in Open File operations with the given Extension.
		''' </summary>
		Private Shared Function GetLastOpenFileName(ByVal [extension] As String) As String
			Dim lastFileName As String = String.Empty

			' On a miss TryGetValue sets the out value to Nothing, so it is reset to give callers
			' an empty string.
			If Not LastOpenFileNames.TryGetValue([extension], lastFileName) Then
				lastFileName = String.Empty
			End If

			Return lastFileName
		End Function

		''' <summary>
		''' Get the Last File used in Save File operations with the given Extension.
		''' </summary>
		Private Shared Function GetLastSaveFileName(ByVal [extension] As String) As String
			Dim lastFileName As String = String.Empty

			If Not LastSaveFileNames.TryGetValue([extension], lastFileName) Then
				lastFileName = String.Empty
			End If

			Return lastFileName
		End Function

		''' <summary>
		''' Sets the Last File name used in Open File operations for the given Extension.
		''' </summary>
		Private Shared Sub SetLastOpenFileName(ByVal [extension] As String, ByVal fileName As String)
			' Path.GetExtension returns an empty string for names with no extension, so such files
			' are never recorded.
			If String.IsNullOrWhiteSpace([extension]) Then Exit Sub

			With LastOpenFileNames
				If .ContainsKey([extension]) Then
					.Item([extension]) = fileName
				Else
					.Add([extension], fileName)
				End If
			End With
		End Sub

		''' <summary>
		''' Sets the Last File name used in Save File operations for the given Extension.
		''' </summary>
		Private Shared Sub SetLastSaveFileName(ByVal [extension] As String, ByVal fileName As String)
			If String.IsNullOrWhiteSpace([extension]) Then Exit Sub

			With LastSaveFileNames
				If .ContainsKey([extension]) Then
					.Item([extension]) = fileName
				Else
					.Add([extension], fileName)
				End If
			End With
		End Sub

		''' <summary>
		''' Shows an Open File Dialog.
		''' </summary>
		Private Shared Function ShowOpenFileDialog(ByVal openDialog As OpenFileDialog, ByVal defaultExtension As String, ByVal title As String, ByVal defaultFileOrFolderPath As String, ByVal filterText As String, ByRef filterIndex As Integer, Optional ByVal multiSelect As Boolean = False, Optional ByVal isFolderPicker As Boolean = False) As DialogResult
			With openDialog
				.AddExtension = True
				.DefaultExt = defaultExtension
				.Filter = filterText

				' A negative index leaves the dialog's own default filter selection.
				If filterIndex >= 0 Then .FilterIndex = filterIndex

				If Not String.IsNullOrWhiteSpace(defaultFileOrFolderPath) Then
					' A path that is not an existing folder is treated as a file path. Its name
					' pre-fills the box and its folder becomes the start location.
					If Directory.Exists(defaultFileOrFolderPath) Then
						.InitialDirectory = defaultFileOrFolderPath
					Else
						.FileName = Path.GetFileName(defaultFileOrFolderPath)
						.InitialDirectory = Path.GetDirectoryName(defaultFileOrFolderPath)
					End If
				End If

				' Folder-picker mode: placeholder text is put in the file name box, and existence
				' and name checks are turned off so it can be accepted. Callers take the folder of
				' the returned path.
				If isFolderPicker Then
					.CheckFileExists = False
					.FileName = My.Resources.Resources.DefaultOpenFileDialogPromptToSelectFolder
					.ValidateNames = False
				End If

				.Multiselect = multiSelect
				.Title = title
			End With

			Dim result As DialogResult = openDialog.ShowDialog()
			' The selected filter index is written back even when the dialog is cancelled.
			filterIndex = openDialog.FilterIndex

			Return result
		End Function

		Private Shared Function GetOpenFileDefaultTitle(ByVal extensionText As String, ByVal multiSelect As Boolean) As String
			If multiSelect Then
				Return SafeFormat(My.Resources.Resources.DefaultOpenFileDialogTitleMultipleFilesSameExtension, "{0} Files to Open", extensionText)
			Else
				Return SafeFormat(My.Resources.Resources.DefaultOpenFileDialogTitleSingleFile, "{0} File to Open", extensionText)
			End If
		End Function

		Private Shared Sub GetOpenFileDefaultStrings(ByRef [extension] As String, ByRef title As String, ByRef defaultFileOrFolderPath As String, ByVal filterDescription As String, ByVal includeAllFilesFilter As Boolean, ByRef filterText As String, Optional ByVal multiSelect As Boolean = False)
			If Not [extension].StartsWith(".") Then [extension] = "." & [extension]

			' The extension must have at least one character after the dot. For example "csv"
			' becomes ".csv", then extensionText "Csv" and filter "*.csv". "*" becomes ".*",
			' giving "*" and "*.*".
			Dim extensionText As String = Char.ToUpper([extension](1)) & [extension].Substring(2)

			If String.IsNullOrWhiteSpace(title) Then title = GetOpenFileDefaultTitle(extensionText, multiSelect)
			If String.IsNullOrWhiteSpace(defaultFileOrFolderPath) Then defaultFileOrFolderPath = GetLastOpenFileName([extension])

			Dim filter As String = "*" & [extension]

			If String.IsNullOrWhiteSpace(filterDescription) Then filterDescription = GetDefaultFilterDescription(extensionText)

			filterText = GetFilterText(filterDescription, filter)
			If includeAllFilesFilter Then AddAllFilesFilter(filterText)
		End Sub

		Private Shared Sub GetOpenFileDefaultStrings(ByRef extensions As IEnumerable(Of String), ByRef title As String, ByRef defaultFileOrFolderPath As String, ByVal filterDescriptions As IEnumerable(Of String), ByVal includeAllFilesFilter As Boolean, ByRef filterText As String)
			Dim extensionText As String = String.Empty
			Dim i As Integer = 0
			Dim filterDescription As String

			For Each [extension] In extensions
				If Not [extension].StartsWith(".") Then [extension] = "." & [extension]

				extensionText = Char.ToUpper([extension](1)) & [extension].Substring(2)

				Dim filter As String = "*" & [extension]

				filterDescription = String.Empty

				If filterDescriptions IsNot Nothing Then
					' Descriptions are matched to extensions by position. A missing or blank one
					' falls back to the default text.
					If filterDescriptions.Count > i Then filterDescription = filterDescriptions(i)
				End If

				If String.IsNullOrWhiteSpace(filterDescription) Then filterDescription = GetDefaultFilterDescription(extensionText)

				filterText &= GetFilterText(filterDescription, filter) & "|"

				i += 1
			Next

			'Strip the trailing filter separator.
			extensionText = extensionText.Remove(extensionText.Count - 1)
			' The separator added after the last pair is removed, so at least one extension is
			' required.
			filterText = filterText.Remove(filterText.Count - 1)

			If String.IsNullOrWhiteSpace(title) Then title = My.Resources.Resources.DefaultOpenFileDialogTitleMultipleFilesDifferentExtensionsAllowed
			If String.IsNullOrWhiteSpace(defaultFileOrFolderPath) Then defaultFileOrFolderPath = GetLastOpenFileName(If(extensions(0).StartsWith("."), extensions(0), "." & extensions(0)))

			If includeAllFilesFilter Then AddAllFilesFilter(filterText)
		End Sub

		''' <summary>
		''' Shows an Open File Dialog.
		''' </summary>
		Private Shared Function GetOpenFileName(ByVal [extension] As String, ByVal title As String, ByVal defaultFileOrFolderPath As String, ByVal filterText As String, ByRef filterIndex As Integer, Optional ByVal isFolderPicker As Boolean = False) As String
			Using openDialog As New OpenFileDialog
				If ShowOpenFileDialog(openDialog, [extension], title, defaultFileOrFolderPath, filterText, filterIndex, False, isFolderPicker) = DialogResult.OK Then
					With openDialog
						' The key is the extension of the file actually chosen, not the one
						' requested. A file picked through All Files is recorded under its own
						' extension.
						SetLastOpenFileName(Path.GetExtension(.FileName), .FileName)
						Return .FileName
					End With
				End If
			End Using

			Return Nothing
		End Function

		''' <summary>
		''' Shows an Open File Dialog and returns the path to the selected file if OK.
		''' </summary>
		''' <remarks>
		''' If no filter was specified, all files filter will be applied.
		''' </remarks>
		Public Shared Function GetOpenFileName(ByVal filterText As String, ByRef filterIndex As Integer, ByVal title As String, Optional ByVal defaultFileOrFolderPath As String = Nothing, Optional ByVal defaultExtension As String = Nothing) As String
			If String.IsNullOrWhiteSpace(filterText) Then filterText = AllFilesFilter

			Using openDialog As New OpenFileDialog
				If ShowOpenFileDialog(openDialog, defaultExtension, title, defaultFileOrFolderPath, filterText, filterIndex) = DialogResult.OK Then
					With openDialog
						SetLastOpenFileName(Path.GetExtension(.FileName), .FileName)
						Return .FileName
					End With
				End If
			End Using

			Return Nothing
		End Function

		''' <summary>
		''' Gets the Name of a File with the given Extension.
		''' </summary>
		Public Shared Function GetOpenFileName([extension] As String, Optional ByVal title As String = Nothing, Optional ByVal defaultFileOrFolderPath As String = Nothing, Optional ByVal filterDescription As String = Nothing, Optional ByVal includeAllFilesFilter As Boolean = False) As String
			Dim filterText As String = Nothing

			GetOpenFileDefaultStrings([extension], title, defaultFileOrFolderPath, filterDescription, includeAllFilesFilter, filterText)

			Return GetOpenFileName([extension], title, defaultFileOrFolderPath, filterText, -1)
		End Function

		''' <summary>
		''' Gets the Folder Name of a File with the given Extension.
		''' </summary>
		Private Shared Function GetOpenFromFolderName([extension] As String, Optional ByVal title As String = Nothing, Optional ByVal defaultFileOrFolderPath As String = Nothing, Optional ByVal filterDescription As String = Nothing, Optional ByVal includeAllFilesFilter As Boolean = False) As String
			Dim filterText As String = Nothing

			GetOpenFileDefaultStrings([extension], title, defaultFileOrFolderPath, filterDescription, includeAllFilesFilter, filterText)

			Return GetOpenFileName([extension], title, defaultFileOrFolderPath, filterText, -1, True)
		End Function

		''' <summary>
		''' Gets the Name of a File with any of the given Extensions.
		''' </summary>
		Public Shared Function GetOpenFileName(ByVal extensions As IEnumerable(Of String), Optional ByVal title As String = Nothing, Optional ByVal defaultFileOrFolderPath As String = Nothing, Optional ByVal filterDescriptions As IEnumerable(Of String) = Nothing, Optional ByVal includeAllFilesFilter As Boolean = False, Optional ByRef filterIndex As Integer = 0) As String
			Dim filterText As String = Nothing

			GetOpenFileDefaultStrings(extensions, title, defaultFileOrFolderPath, filterDescriptions, includeAllFilesFilter, filterText)

			Return GetOpenFileName(extensions(0), title, defaultFileOrFolderPath, filterText, filterIndex)
		End Function

		''' <summary>
		''' Gets the Folder Name of a File with any of the given Extensions.
		''' </summary>
		Private Shared Function GetOpenFromFolderName(ByVal extensions As IEnumerable(Of String), Optional ByVal title As String = Nothing, Optional ByVal defaultFileOrFolderPath As String = Nothing, Optional ByVal filterDescriptions As IEnumerable(Of String) = Nothing, Optional ByVal includeAllFilesFilter As Boolean = False, Optional ByRef filterIndex As Integer = 0) As String
			Dim filterText As String = Nothing

			GetOpenFileDefaultStrings(extensions, title, defaultFileOrFolderPath, filterDescriptions, includeAllFilesFilter, filterText)

			Return GetOpenFileName(extensions(0), title, defaultFileOrFolderPath, filterText, filterIndex, True)
		End Function

		''' <summary>
		''' Shows an Open File Dialog allowing for Multiple Selections.
		''' </summary>
		Private Shared Function GetOpenFileNames(ByVal [extension] As String, ByVal title As String, ByVal defaultFileOrFolderPath As String, ByVal filterText As String, ByRef filterIndex As Integer) As String()
			Using openDialog As New OpenFileDialog
				If ShowOpenFileDialog(openDialog, [extension], title, defaultFileOrFolderPath, filterText, filterIndex, True) = DialogResult.OK Then
					With openDialog
						SetLastOpenFileName(Path.GetExtension(.FileName), .FileName)
						Return .FileNames
					End With
				End If
			End Using

			Return New String() {}
		End Function

		''' <summary>
		''' Gets the Name of one or more Files with the given Extension.
		''' </summary>
		Public Shared Function GetOpenFileNames([extension] As String, Optional ByVal title As String = Nothing, Optional ByVal defaultFileOrFolderPath As String = Nothing, Optional ByVal filterDescription As String = Nothing, Optional ByVal includeAllFilesFilter As Boolean = False) As String()
			Dim filterText As String = Nothing

			GetOpenFileDefaultStrings([extension], title, defaultFileOrFolderPath, filterDescription, includeAllFilesFilter, filterText)

			Return GetOpenFileNames([extension], title, defaultFileOrFolderPath, filterText, -1)
		End Function

		''' <summary>
		''' Gets the Name of one or more Files with any of the given Extensions.
		''' </summary>
		Public Shared Function GetOpenFileNames(extensions As IEnumerable(Of String), Optional ByVal title As String = Nothing, Optional ByVal defaultFileOrFolderPath As String = Nothing, Optional ByVal filterDescriptions As IEnumerable(Of String) = Nothing, Optional ByVal includeAllFilesFilter As Boolean = False, Optional ByRef filterIndex As Integer = 0) As String()
			Dim filterText As String = Nothing

			GetOpenFileDefaultStrings(extensions, title, defaultFileOrFolderPath, filterDescriptions, includeAllFilesFilter, filterText)

			Return GetOpenFileNames(extensions(0), title, defaultFileOrFolderPath, filterText, filterIndex)
		End Function

		''' <summary>
		''' Shows an Open From Folder Dialog.
		''' </summary>
		''' <remarks>
		''' Use the Open from Folder Dialog to Select a Folder and Open an e.g. A File in the Selected Folder.
		''' </remarks>
		Public Shared Function GetOpenFromFolderName(ByVal title As String, ByVal defaultFileOrFolderPath As String, ByVal filterText As String, ByRef filterIndex As Integer) As String
			Using openDialog As New OpenFileDialog
				' This overload does not record the chosen path in LastOpenFileNames.
				If ShowOpenFileDialog(openDialog, Nothing, title, defaultFileOrFolderPath, filterText, filterIndex, False, True) = DialogResult.OK Then
					Return openDialog.FileName
				End If
			End Using

			Return Nothing
		End Function

		''' <summary>
		''' Gets the Name of a File with the given Extension.
		''' </summary>
		Public Shared Function GetSaveFileName([extension] As String, Optional title As String = Nothing, Optional defaultFileOrFolderPath As String = Nothing, Optional ByVal filterDescription As String = Nothing, Optional ByVal includeAllFilesFilter As Boolean = False, Optional ByVal overwritePrompt As Boolean = True) As String
			Dim filterText As String = Nothing

			Using saveDialog As New SaveFileDialog
				With saveDialog
					' With no extension the save dialog acts as a folder picker. It shows a
					' placeholder name and an All Files filter, and nothing is recorded, because
					' the empty key is skipped when saving the last name.
					.AddExtension = (Not String.IsNullOrWhiteSpace([extension]))

					If .AddExtension Then
						If Not [extension].StartsWith(".") Then [extension] = "." & [extension]

						Dim extensionText As String = Char.ToUpper([extension](1)) & [extension].Substring(2)

						If String.IsNullOrWhiteSpace(title) Then title = SafeFormat(My.Resources.Resources.DefaultSaveFileDialogTitle, "{0} File to Save", extensionText)
						If String.IsNullOrWhiteSpace(defaultFileOrFolderPath) Then defaultFileOrFolderPath = GetLastSaveFileName([extension])

						Dim filter As String = "*" & [extension]

						If String.IsNullOrWhiteSpace(filterDescription) Then filterDescription = GetDefaultFilterDescription(extensionText)

						filterText = GetFilterText(filterDescription, filter)
						If includeAllFilesFilter Then AddAllFilesFilter(filterText)

						.DefaultExt = [extension]

						If Not String.IsNullOrWhiteSpace(defaultFileOrFolderPath) Then
							If Directory.Exists(defaultFileOrFolderPath) Then
								.InitialDirectory = defaultFileOrFolderPath
							Else
								' The previous file's base name is reused with the requested
								' extension.
								.FileName = Path.GetFileNameWithoutExtension(defaultFileOrFolderPath) & [extension]
								.InitialDirectory = Path.GetDirectoryName(defaultFileOrFolderPath)
							End If
						End If

						.OverwritePrompt = overwritePrompt
					Else
						.FileName = My.Resources.Resources.DefaultSaveFileDialogPromptToSelectFolder
						filterText = My.Resources.Resources.DefaultAllFilesFilterDescription & " (*.*)|*.*"

						If Not String.IsNullOrWhiteSpace(defaultFileOrFolderPath) Then .InitialDirectory = defaultFileOrFolderPath
					End If

					.Filter = filterText
					.Title = title

					If .ShowDialog() = DialogResult.OK Then
						SetLastSaveFileName([extension], .FileName)
						Return .FileName
					End If
				End With
			End Using

			Return Nothing
		End Function

		''' <summary>
		''' Shows an Open From Folder Dialog.
		''' </summary>
		''' <remarks>
		''' Use the Open from Folder Dialog to Select a Folder and Open an e.g. A File in the Selected Folder.
		''' </remarks>
		Public Shared Function GetOpenFromFolderName(ByVal title As String, ByVal initialDirectory As String, Optional ByVal extension As String = Nothing, Optional ByVal returnSelectedFilePath As Boolean = False) As String
			' Without an extension the dialog filters on "*.*" and also offers All Files.
			Dim includeAllFilesFilter As Boolean = String.IsNullOrWhiteSpace(extension)

			If includeAllFilesFilter Then extension = "*"

			Dim selectedFilePath As String = GetOpenFromFolderName(extension, title, initialDirectory, Nothing, includeAllFilesFilter)

			If Not String.IsNullOrWhiteSpace(selectedFilePath) Then
				' In folder mode the returned path is the confirmed placeholder inside the browsed
				' folder, so its directory is the chosen folder.
				Return If(returnSelectedFilePath, selectedFilePath, Path.GetDirectoryName(selectedFilePath))
			Else
				Return Nothing
			End If

		End Function

		Public Shared Function GetOpenFromFolderName(ByVal title As String, ByVal initialDirectory As String, ByVal extensions As IEnumerable(Of String), Optional ByVal extensionDescriptions As IEnumerable(Of String) = Nothing, Optional ByVal includeAllFilesFilter As Boolean = False, Optional ByVal returnSelectedFilePath As Boolean = False) As String
			' An empty list goes to the single-extension path with "*", because the
			' multi-extension builder needs at least one entry.
			Dim selectedFilePath As String = If(Not extensions.Any, GetOpenFromFolderName("*", title, initialDirectory, Nothing, True), GetOpenFromFolderName(extensions, title, initialDirectory, extensionDescriptions, includeAllFilesFilter))

			If Not String.IsNullOrWhiteSpace(selectedFilePath) Then
				Return If(returnSelectedFilePath, selectedFilePath, Path.GetDirectoryName(selectedFilePath))
			Else
				Return Nothing
			End If

		End Function

		''' <summary>
		''' Shows a Save to Folder Dialog.
		''' </summary>
		Public Shared Function GetSaveToFolderName(ByVal title As String, ByVal initialDirectory As String) As String
			Dim selectedFolder As String = Nothing
			Return If(TryGetFolder(title, selectedFolder, initialDirectory), selectedFolder, Nothing)
		End Function

		''' <summary>
		''' Generates a Temporary File Name with the specified Extension.
		''' </summary>
		Public Shared Function GetTempFileWithExtension(ByVal [extension] As String) As String
			' Path.GetTempFileName creates an empty file. It is renamed rather than copied, so the
			' returned path already exists with zero bytes.
			Dim defaultName As String = Path.GetTempFileName()

			If String.IsNullOrWhiteSpace([extension]) Then
				Return defaultName
			End If

			Dim returningName As String = Path.ChangeExtension(defaultName, [extension])

			Try
				' File.Move throws if a file with the new extension already exists. The exception
				' reaches the caller.
				File.Move(defaultName, returningName)
			Catch e As Exception
				Throw
			End Try

			If Not File.Exists(returningName) Then
				Throw New IOException("Unable to create a temporary file with that extension.")
			End If

			Return returningName
		End Function

		''' <summary>
		''' Generates a Temporary File Name based on the given Base Name.
		''' </summary>
		Private Shared Function GetTempFileName(ByVal baseName As String, ByVal [extension] As String) As String
			Dim tempPath As String = Path.GetTempPath() & baseName
			Dim returningPath As String

			' Names are only checked, not created. Two calls made before either file is written
			' can return the same path.
			If Not File.Exists(tempPath & [extension]) Then
				returningPath = tempPath & [extension]
			Else
				Dim ndex As Integer = 0

				' Numbers are appended until a free name is found. For example "Report" with
				' Report.csv and Report1.csv present gives Report2.csv.
				Do
					ndex += 1
				Loop While File.Exists(tempPath & ndex & [extension])

				returningPath = tempPath & ndex & [extension]
			End If

			Return returningPath
		End Function

		''' <summary>
		''' Generates a Temporary File Name based on the given Base Name.
		''' </summary>
		Private Shared Function GetTempFileName(ByVal baseName As String, ByVal [extension] As String, ByVal deletePreviousVersions As Boolean) As String

			Dim tempPath As String = Path.GetTempPath()
			' The pattern matches any name that starts with the base name, so "ReportOld.csv" is
			' deleted along with "Report.csv" and "Report3.csv". Files that cannot be deleted are
			' left in place.
			If deletePreviousVersions Then
				' Delete any other temp files with the same base name (regardless of sequential number on the end):
				For Each tempFile As String In Directory.GetFiles(tempPath, baseName & "*" & [extension])
					Try
						' No use saving this temp file
						File.Delete(tempFile)
					Catch ex As Exception
						' Do nothing
					End Try
				Next
			End If
			tempPath &= baseName
			Dim returningPath As String

			If Not File.Exists(tempPath & [extension]) Then
				returningPath = tempPath & [extension]
			Else
				Dim ndex As Integer = 0

				Do
					ndex += 1
				Loop While File.Exists(tempPath & ndex & [extension])

				returningPath = tempPath & ndex & [extension]
			End If

			Return returningPath
		End Function

		''' <summary>
		''' Generates a Temporary .CSV File Name based on the given Base Name.
		''' </summary>
		Public Shared Function GetTempCsvFile(ByVal baseName As String) As String
			Dim tempFileName As String = Path.GetTempPath() & baseName

			' Any extension already on the base name is replaced, so "data.v2" becomes "data.csv".
			' This name is not made unique and may point at an existing file.
			Return Path.ChangeExtension(tempFileName, ".csv")
		End Function

		''' <summary>
		''' Generates a Temporary .CSV File Name based on the given Base Name.
		''' </summary>
		Public Shared Function GetTempCsvFile(ByVal baseName As String, ByVal generateUniqueName As Boolean) As String
			If generateUniqueName Then
				Return GetTempFileName(baseName, ".csv")
			Else
				Return GetTempCsvFile(baseName)
			End If
		End Function

		''' <summary>
		''' Generates a Temporary .CSV File Name based on the given Base Name.
		''' </summary>
		Public Shared Function GetTempCsvFile(ByVal baseName As String, ByVal generateUniqueName As Boolean, ByVal deletePreviousVersions As Boolean) As String
			If generateUniqueName Then
				Return GetTempFileName(baseName, ".csv", deletePreviousVersions)
			Else
				Return GetTempCsvFile(baseName)
			End If
		End Function

		''' <summary>
		''' Generates a Temporary .TXT File Name based on the given Base Name.
		''' </summary>
		Public Shared Function GetTempTxtFile(ByVal baseName As String) As String
			Dim tempFileName As String = Path.GetTempPath() & baseName

			Return Path.ChangeExtension(tempFileName, ".txt")
		End Function

		''' <summary>
		''' Generates a Temporary .TXT File Name based on the given Base Name.
		''' </summary>
		Public Shared Function GetTempTxtFile(ByVal baseName As String, ByVal generateUniqueName As Boolean) As String
			If generateUniqueName Then
				Return GetTempFileName(baseName, ".txt")
			Else
				Return GetTempTxtFile(baseName)
			End If
		End Function

		''' <summary>
		''' Generates a Temporary .VB File Name based on the given Base Name.
		''' </summary>
		Public Shared Function GetTempVbFile(ByVal baseName As String) As String
			Dim tempFileName As String = Path.GetTempPath() & baseName

			Return Path.ChangeExtension(tempFileName, ".vb")
		End Function

		''' <summary>
		''' Generates a Temporary .VB File Name based on the given Base Name.
		''' </summary>
		Public Shared Function GetTempVbFile(ByVal baseName As String, ByVal generateUniqueName As Boolean) As String
			If generateUniqueName Then
				Return GetTempFileName(baseName, ".vb")
			Else
				Return GetTempVbFile(baseName)
			End If
		End Function

		''' <summary>
		''' Generates a Temporary .XML File Name based on the given Base Name.
		''' </summary>
		Public Shared Function GetTempXmlFile(ByVal baseName As String) As String
			Dim tempFileName As String = Path.GetTempPath() & baseName

			Return Path.ChangeExtension(tempFileName, ".xml")
		End Function

		''' <summary>
		''' Generates a Temporary .XML File Name based on the given Base Name.
		''' </summary>
		Public Shared Function GetTempXmlFile(ByVal baseName As String, ByVal generateUniqueName As Boolean) As String
			If generateUniqueName Then
				Return GetTempFileName(baseName, ".xml")
			Else
				Return GetTempXmlFile(baseName)
			End If
		End Function

		''' <summary>
		''' Determines whether the given File has a specified Byte Order Mark.
		''' </summary>
		Public Shared Function HasByteOrderMark(ByVal path As String, ByVal byteOrderMark As Byte()) As Boolean
			If Not File.Exists(path) Then Return False

			Dim byteOrderMarkLength As Integer = byteOrderMark.Length

			Using filestream As New FileStream(path, FileMode.Open, FileAccess.Read)
				Using binaryreader As New BinaryReader(filestream)
					' A file shorter than the mark yields fewer bytes, so the comparison is False.
					Dim filePreamble As Byte() = binaryreader.ReadBytes(byteOrderMarkLength)

					Return filePreamble.SequenceEqual(byteOrderMark)
				End Using
			End Using
		End Function

		Private Shared ReadOnly Property IsBackupFileRegex() As Regex
			Get
				If _IsBackupFileRegex Is Nothing Then
					' (?i) applies from "bak" onward. The pattern needs "_bak" with optional
					' digits at the very end of the path, so "part_BAK3" matches and
					' "part_bak.txt" does not.
					_IsBackupFileRegex = New Regex("_(?i)bak\d*$")
				End If

				Return _IsBackupFileRegex
			End Get
		End Property
		Private Shared _IsBackupFileRegex As Regex

		''' <summary>
		''' Determines whether the given File is a Backup File.
		''' </summary>
		Public Shared Function IsBackupFile(ByVal path As String) As Boolean
			Return IsBackupFileRegex.IsMatch(path)
		End Function

		''' <summary>
		''' Determines whether the File at the given path is an Esprit CL File Listing.
		''' </summary>
		''' <remarks>
		''' Even though it has a '.txt' file extension, a CL File Listing basically is the generated Code Listing for a specific (Configured) Post.  It contains the Code, but also additional information (diagnostic, block data) regarding Cutter Locations, etc.
		''' </remarks>
		Public Shared Function IsEspritCLFileListing(ByVal path As String) As Boolean
			Try
				Using streamreader As New StreamReader(path)
					Dim firstline As String = streamreader.ReadLine()
					Dim secondline As String = streamreader.ReadLine()

					' The first line is read only to reach the second. A file with fewer than two
					' lines returns False, and read errors propagate.
					Return If(secondline IsNot Nothing AndAlso secondline.Contains("--->"), True, False)
				End Using
			Catch e As Exception
				Throw
			End Try
		End Function

		''' <summary>
		''' Determines whether the given file is a Esprit Document file name.
		''' </summary>
		Public Shared Function IsEspritDocument(ByVal fileName As String) As Boolean
			Return PathNameUtilities.HasExtension(fileName, ".esprit")
		End Function

		''' <summary>
		''' Determines whether the given file is a Esprit Template file.
		''' </summary>
		Public Shared Function IsEspritTemplate(ByVal fileName As String) As Boolean
			Return PathNameUtilities.HasExtension(fileName, ".est")
		End Function

		''' <summary>
		''' Determines whether the given File has a Read Only flag set.
		''' </summary>
		Public Shared Function IsReadOnly(ByVal path As String) As Boolean
			' A missing file counts as not read-only.
			Return (File.Exists(path) AndAlso (File.GetAttributes(path) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly)
		End Function

		''' <summary>
		''' Reads the contents of a File.
		''' </summary>
		''' <remarks>
		''' This method makes the assumption that each element of the anticipated List(Of String) shall represent one line of the File.
		''' </remarks>
		Public Shared Function ReadFile(ByVal path As String) As List(Of String)
			Try
				' Any read error gives Nothing, while an empty file gives an empty list.
				Return File.ReadAllLines(path).ToList()
			Catch e As Exception
				'' Do nothing.
			End Try

			Return Nothing
		End Function

		''' <summary>
		''' Reads the contents of a Line-numbered file into two lists (regardless of whether or not the Numbered File contains Line Numbers).  If the File is not correctly formatted, the nth entry contained within each list will be synchronized, comprising the same line of a File.
		''' </summary>
		''' <remarks>
		''' This method makes the assumption that each element of the anticipated List(Of String) shall represent one line of the StreamReader Instance.
		''' </remarks>
		Public Shared Function ReadLineNumberedFile(ByVal path As String, ByRef returnFilteredData As List(Of String)) As List(Of String)
			Dim returnData As New List(Of String)
			returnFilteredData = New List(Of String)

			Using streamreader As New StreamReader(path)
				With streamreader
					Dim temporaryLine As String
					Do While Not .EndOfStream
						' Lines are trimmed before both lists are filled, so entries at the same
						' index come from the same file line.
						temporaryLine = .ReadLine.Trim
						returnData.Add(temporaryLine)
						temporaryLine = temporaryLine.StripExcessWhiteSpace
						returnFilteredData.Add(temporaryLine.StripLineNumber)
					Loop
				End With
			End Using

			Return returnData
		End Function

		Private Const xmlNodeSeparator As String = "><"
		Private Const xmlEndNode As String = "</"
		Private Const xmlEmptyNodeEndsWith As String = "/>"

		''' <summary>
		''' Reads the contents of an Xml File.
		''' </summary>
		Public Shared Function ReadXmlFile(ByVal path As String) As List(Of String)
			Dim returnList As List(Of String) = New List(Of String)
			Using reader = New StreamReader(path)
				Dim entireFile As String = reader.ReadToEnd()
				Dim currentPosition As Integer = 0
				Dim nextPosition As Integer = entireFile.IndexOf(xmlNodeSeparator)
				' If there is no "><" (or it sits at index 0) and the text has line breaks, the
				' file is read line by line instead. A single-line file with no "><" skips the
				' loop and comes back as one element. Nodes are split only where ">" and "<"
				' touch, so whitespace or a line break between tags keeps them in one chunk.
				If (nextPosition <= 0) Then
					' This could be an xml file with the opening and ending node on the same line. 
					If entireFile.Contains(Environment.NewLine) Then
						' There should not be more than one line, we must be reading a text file, not an xml.
						Return ReadFile(path)
					End If
				End If
				Dim nodeLength As Integer
				Dim node As String
				' Each chunk runs up to and including the ">" of a "><" pair, and the next one
				' starts at its "<". For example "<a><b/></a>" gives "<a>", "<b/>" and "</a>".
				While (nextPosition > 0)
					nodeLength = nextPosition - currentPosition + 1
					node = entireFile.Substring(currentPosition, nodeLength)
					returnList.Add(node)
					currentPosition = nextPosition + 1
					nextPosition = entireFile.IndexOf(xmlNodeSeparator, currentPosition)
				End While
				returnList.Add(entireFile.Substring(currentPosition))
				entireFile = Nothing
			End Using
			Return returnList
		End Function

		''' <summary>
		''' Reads the contents of an Xml File.
		''' </summary>
		Public Shared Function ReadXmlFile(ByVal path As String, reformatWithWhiteSpace As Integer) As List(Of String)
			' A width of zero or less means no reformatting.
			If (reformatWithWhiteSpace <= 0) Then
				Return ReadXmlFile(path)
			End If

			Dim returnList As List(Of String) = New List(Of String)
			Using reader = New StreamReader(path)
				Dim entireFile As String = reader.ReadToEnd()
				Dim currentPosition As Integer = 0
				Dim nextPosition As Integer = entireFile.IndexOf(xmlNodeSeparator)
				If (nextPosition <= 0) Then
					' This could be an xml file with the opening and ending node on the same line. 
					If entireFile.Contains(Environment.NewLine) Then
						' There should not be more than one line, we must be reading a text file, not an xml.
						Return ReadFile(path)
					End If
				End If
				Dim indentationLevel As Integer = 0
				Dim indentationLevel0 As String = String.Empty
				Dim indentation1 As String = New String(" "c, reformatWithWhiteSpace)
				Dim indentationCollection As List(Of String) = New List(Of String)({indentationLevel0})
				Dim nodeLength As Integer
				Dim node As String
				Dim nodeExtract As String
				While (nextPosition > 0)
					nodeLength = nextPosition - currentPosition + 1
					node = entireFile.Substring(currentPosition, nodeLength)
					nodeExtract = node
					' A closing node is outdented before it is added, so it lines up with its
					' opening node.
					If nodeExtract.StartsWith(xmlEndNode) Then
						indentationLevel -= 1
					End If
					returnList.Add(indentationCollection(indentationLevel) + node)
					' Only a node that neither contains "</" nor ends in "/>" opens a level. For
					' example "<a>text</a>" and "<b/>" leave the indentation unchanged.
					If Not (nodeExtract.Contains(xmlEndNode) OrElse nodeExtract.EndsWith(xmlEmptyNodeEndsWith)) Then
						indentationLevel += 1
						Dim iCollection As List(Of String) = indentationCollection
						' Indent strings are built once per depth and reused. With a width of 2
						' the levels are "", "  " and "    ".
						If (indentationLevel = iCollection.Count) Then
							iCollection.Add(iCollection(iCollection.Count - 1) + indentation1)
						End If
					End If
					currentPosition = nextPosition + 1
					nextPosition = entireFile.IndexOf(xmlNodeSeparator, currentPosition)
				End While
				returnList.Add(entireFile.Substring(currentPosition))
				entireFile = Nothing
			End Using
			Return returnList
		End Function

		''' <summary>
		''' Sets the Read Only flag of the given File.
		''' </summary>
		Public Shared Sub SetReadOnly(ByVal path As String)
			If (File.Exists(path)) Then
				Try
					File.SetAttributes(path, (File.GetAttributes(path) Or FileAttributes.ReadOnly))
				Catch e As Exception
					'' Do nothing
				End Try
			End If
		End Sub

		''' <summary>
		''' Reads the contents of a File, strips any extended ASCII characters from the read lines, and then writes (or overwrites) the File.
		''' </summary>
		Public Shared Function StripExtendedAscii(ByVal fileName As String, Optional ByRef returnChangedLines As Dictionary(Of Integer, String) = Nothing) As Boolean
			returnChangedLines = New Dictionary(Of Integer, String)

			'linesToWrite will be filled with lines that do not have extended ASCII. If a line did not have extended ASCII, 
			'then it will be the same as the original line.  This array is then used to overwrite the file.
			Dim linesToWrite As New List(Of String)
			Dim lineCount As Integer = 0
			Dim strippedLine As String = String.Empty
			Dim wroteFile As Boolean
			Try
				' The file is read and written with the system ANSI code page, so bytes that are
				' not stripped are written back as they were read.
				Using streamReader As New StreamReader(fileName, System.Text.Encoding.Default)
					With streamReader
						Do Until .EndOfStream
							lineCount += 1
							Dim originalLine As String = .ReadLine
							Dim lineHadExtendedAscii As Boolean = originalLine.StripExtendedAscii(strippedLine)
							If (lineHadExtendedAscii) Then returnChangedLines.Add(lineCount, strippedLine)
							linesToWrite.Add(strippedLine)
						Loop
						.Close()
					End With
				End Using
			Catch ex As Exception
				wroteFile = False
				' Exit Function returns False, the default for Boolean, when the file cannot be
				' read.
				Exit Function
			End Try
			' The file is rewritten only if at least one line changed. False means nothing needed
			' stripping or the write failed.
			If (returnChangedLines.Any) Then
				Try
					File.WriteAllLines(fileName, linesToWrite.ToArray(), System.Text.Encoding.Default)
					wroteFile = True
				Catch e As Exception
					wroteFile = False
				End Try
			Else
				wroteFile = False
			End If

			Return wroteFile
		End Function

		''' <summary>
		''' Deletes the File at the given file path.
		''' </summary>
		Public Shared Function TryDeleteFile(ByVal filePath As String) As Boolean
			Try
				If File.Exists(filePath) Then
					File.Delete(filePath)
				End If
			Catch ex As Exception
				'' Do nothing
			End Try

			' True also when the file never existed. A file whose delete throws, for example a
			' read-only one, gives False.
			Return Not File.Exists(filePath)
		End Function

		''' <summary>
		''' Attempts to move the File to the Destination.
		''' </summary>
		Public Shared Function TryMoveFile(ByVal source As String, ByVal destination As String) As Boolean
			Try
				File.Move(source, destination)
				' File.Move throws if the destination exists, which returns False, so no file is
				' ever overwritten here.
				Return (File.Exists(destination) AndAlso Not File.Exists(source))

			Catch e As Exception
				Return False
			End Try
		End Function

		''' <summary>
		''' Attempts to write the Source File to the Destination path, regardless of whether or not the Destination File already exists.
		''' </summary>
		Public Shared Function TryOverwriteFile(ByVal source As String, ByVal destination As String) As Boolean
			Try
				' This is True when the destination is absent. Otherwise the copy overwrites it in
				' place, and success is then judged by its write time.
				Dim destinationFileDoesNotExist As Boolean = Not File.Exists(destination)

				Dim destinationFileLastModifiedUtc As Nullable(Of Date) = Nothing

				If Not destinationFileDoesNotExist Then
					' The write time is captured only when the old destination is still present,
					' to compare against after the copy.
					destinationFileLastModifiedUtc = File.GetLastWriteTime(destination)
				End If

				File.Copy(source, destination, True)

				If destinationFileDoesNotExist Then
					Return File.Exists(destination)
				Else
					' When the file was present beforehand, the copy counts only if the
					' destination's write time differs from the one captured before it or
					' matches the source's.
					Return (File.Exists(destination) AndAlso
					(Not destinationFileLastModifiedUtc.Equals(File.GetLastWriteTime(destination)) OrElse
					File.GetLastWriteTime(destination).Equals(File.GetLastWriteTime(source))))
				End If
			Catch e As Exception
				Return False
			End Try
		End Function

		''' <summary>
		''' Attempts to write the Source File to the Destination path, regardless of whether or not the Destination File already exists.
		''' </summary>
		Public Shared Function TryOverwriteFile(ByVal source As String, ByVal destination As String, ByVal getDirectoryIfNecessary As Boolean) As Boolean
			If getDirectoryIfNecessary Then
				Dim directoryPath As String = Nothing

				' When the parent directory cannot be obtained, no copy is attempted.
				If Not TryGetParentDirectory(destination, directoryPath) Then Return False
			End If

			Return TryOverwriteFile(source, destination)
		End Function

		''' <summary>
		''' Always deletes the source even when the copy failed, so the file is gone in that case.
		''' OnlyIfSuccessful deletes it only after a confirmed copy. Never leaves it in place.
		''' </summary>
		Public Enum DeleteSourceAfterCopy As Integer
			OnlyIfSuccessful = -1
			[Never] = 0
			Always = 1
		End Enum

		''' <summary>
		''' Attempts to copy the Source file to the Destination folder, regardless of whether or not a File with the same name and extension already exists in the Destination folder, and then attempts to delete the Source file.
		''' </summary>
		''' <remarks>
		''' This method cannot delete the Source file if the Destination file already exists and the file operations cannot overwrite files at the Destination.
		''' </remarks>
		Public Shared Function TryOverwriteFile(ByVal source As String, ByVal deleteSource As DeleteSourceAfterCopy, ByVal destination As String) As Boolean
			' The copy always runs first, so OnlyIfSuccessful can base the delete on its result.
			Dim copySucceeded As Boolean = TryOverwriteFile(source, destination)
			Dim shouldDeleteSource As Boolean = (
				deleteSource = DeleteSourceAfterCopy.Always OrElse (
				deleteSource = DeleteSourceAfterCopy.OnlyIfSuccessful AndAlso copySucceeded))

			If (shouldDeleteSource) Then TryDeleteFile(source)

			Return copySucceeded
		End Function

		''' <summary>
		''' Tries to Preview the File at the Given Path with File Extensions.
		''' </summary>
		Private Shared Function TryPreviewFile(ByVal filePath As String, ByVal [extension] As String, Optional ByRef returnProcessId As Integer = Nothing) As Boolean
			' The check is case-sensitive, so "a.CSV" becomes "a.CSV.csv" and is then looked up
			' under that name.
			If Not filePath.EndsWith([extension]) Then
				filePath &= [extension]
			End If

			'' Ensure the File exists.
			If (File.Exists(filePath)) Then
				' The file opens with the application associated with its extension, and the new
				' process Id is returned when a new process is started.
				Try
					'' Open the File with its associated application.
					Dim startedProcess As Process = Process.Start(filePath)
					If startedProcess IsNot Nothing Then returnProcessId = startedProcess.Id
					Return True
				Catch e As Exception
					'' Do nothing.
				End Try
			End If

			Return False
		End Function

		''' <summary>
		''' Tries to Preview the Csv File at the Given Path.
		''' </summary>
		Public Shared Function TryPreviewCsvFile(ByVal filePath As String, Optional ByRef returnProcessId As Integer = Nothing) As Boolean
			Return TryPreviewFile(filePath, ".csv", returnProcessId)
		End Function

		''' <summary>
		''' Tries to Preview the Text File at the Given Path.
		''' </summary>
		Public Shared Function TryPreviewTextFile(ByVal filePath As String, Optional ByRef returnProcessId As Integer = Nothing) As Boolean
			Return TryPreviewFile(filePath, ".txt", returnProcessId)
		End Function

		''' <summary>
		''' Tries to Preview the Visual Basic File at the Given Path.
		''' </summary>
		Public Shared Function TryPreviewVisualBasicFile(ByVal filePath As String, Optional ByRef returnProcessId As Integer = Nothing) As Boolean
			Return TryPreviewFile(filePath, ".vb", returnProcessId)
		End Function

		''' <summary>
		''' Tries to Preview the Xml File at the Given Path.
		''' </summary>
		Public Shared Function TryPreviewXmlFile(ByVal filePath As String, Optional ByRef returnProcessId As Integer = Nothing) As Boolean
			Return TryPreviewFile(filePath, ".xml", returnProcessId)
		End Function

		''' <summary>
		''' The delegate receives the target path and must write the file itself.
		''' </summary>
		Public Delegate Sub SaveFileDelegate(ByVal fileName As String)

		Public Shared Function TrySaveFile(ByVal fileName As String, ByVal saveFileDelegate As SaveFileDelegate, Optional ByRef returnException As Exception = Nothing) As Boolean
			If File.Exists(fileName) Then
				Dim originalLastModifiedTime As DateTime = File.GetLastWriteTime(fileName)

				Try
					saveFileDelegate.Invoke(fileName)

					' A save onto an existing file counts only if its last write time moved
					' forward. A delegate that leaves the file untouched returns False.
					Return File.GetLastWriteTime(fileName).CompareTo(originalLastModifiedTime) > 0
				Catch e As Exception
					returnException = e

					Return False
				End Try
			Else
				Try
					saveFileDelegate.Invoke(fileName)

					' A new file counts as saved if it exists after the delegate runs.
					' returnException is set only when the delegate throws.
					Return File.Exists(fileName)
				Catch e As Exception
					returnException = e

					Return False
				End Try
			End If
		End Function

		''' <summary>
		''' Determines whether the given File may be written.
		''' </summary>
		Public Shared Function Writable(ByVal path As String) As Boolean
			' The read-only flag is cleared for the test so the open reflects locks and
			' permissions only. The Finally block puts the flag back whichever way the method
			' exits.
			Dim clearedReadOnlyFlag As Boolean = IsReadOnly(path)

			If clearedReadOnlyFlag Then ClearReadOnly(path)

			Try
				' FileMode.Append creates the file when it does not exist, so a missing path is
				' left behind as an empty file.
				Using filestream As FileStream = File.Open(path, FileMode.Append)
					Return filestream.CanWrite
				End Using
			Catch ex As IOException
				Return False
			Catch ex As UnauthorizedAccessException
				Return False
			Catch ex As Exception
				' Errors other than I/O and access errors propagate, after the flag has been
				' restored.
				Throw
			Finally
				If clearedReadOnlyFlag Then SetReadOnly(path)
			End Try
		End Function

#End Region

	End Class

End Namespace
