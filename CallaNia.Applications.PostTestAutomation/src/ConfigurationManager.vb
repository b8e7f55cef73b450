' Manages post-test configurations: the active configuration, loaded lazily from a last-user XML
' file or created fresh, and a per-user folder of saved named configurations whose names are
' listed on first access. TrySaveConfiguration writes the active configuration to that folder
' under a name, and UpdateLastUserConfiguration writes it to the last-user file that the next lazy
' load reads. The VerifyItems helpers prune sorted element dictionaries to entries whose path
' passes an existence check.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Module ConfigurationManager
	''' <summary>
	''' The \..\ steps out of the per-version common application data folder, so every version of
	''' the application shares this file.
	''' </summary>
	Private ReadOnly lastUserTestConfiguration As String = Application.CommonAppDataPath & "\..\LastUserConfiguration.xml"
	''' <summary>
	''' Computed once from PostTestAutomationParent when the module initializes, so setting a new
	''' parent later does not move this folder.
	''' </summary>
	Friend ReadOnly SavedConfigurationsFolder As String = PostTestAutomationParent & "\.pta\SavedConfigurations\" & Environment.UserName

	Private _activeTestConfiguration As PostTestConfiguration

	Friend Property ActiveTestConfiguration As PostTestConfiguration
		Get
			' Loaded on first read: a last-user file that exists but cannot be read throws, and a
			' missing file yields a fresh configuration named LastUser.
			If _activeTestConfiguration Is Nothing Then
				If File.Exists(lastUserTestConfiguration) Then
					If Not SerializationUtilities.TryReadXml(lastUserTestConfiguration, _activeTestConfiguration) Then
						Throw New Exception("Cannot read default last user configuration!")
					End If
				Else
					_activeTestConfiguration = New PostTestConfiguration("LastUser")
				End If
			End If
			Return _activeTestConfiguration
		End Get
		Set(value As PostTestConfiguration)
			_activeTestConfiguration = value
		End Set
	End Property

	Friend Property IncrementalBaseline As Boolean

	Friend ReadOnly Property PostTestConfigurationsBindable As BindingList(Of String)
		Get
			' Builds a new snapshot of the names on each call, so a list that is already bound
			' does not show later edits to the dictionary.
			Return New BindingList(Of String)(PostTestConfigurations.Keys.ToList)
		End Get
	End Property

	Private _postTestConfigurations As Dictionary(Of String, PostTestConfiguration)

	Friend Property PostTestConfigurations As Dictionary(Of String, PostTestConfiguration)
		Get
			If _postTestConfigurations Is Nothing Then
				_postTestConfigurations = New Dictionary(Of String, PostTestConfiguration)

				If Directory.Exists(SavedConfigurationsFolder) Then
					AddPostTestConfigurationNames()
				End If
			End If
			Return _postTestConfigurations
		End Get
		Set(value As Dictionary(Of String, PostTestConfiguration))
			_postTestConfigurations = value
		End Set
	End Property

	Private Sub AddPostTestConfigurationNames()
		If Not Directory.Exists(SavedConfigurationsFolder) Then Exit Sub
		Dim configurationPaths As String() = Directory.GetFiles(SavedConfigurationsFolder, "*.xml")
		For Each configurationFile As String In configurationPaths
			' Only names are registered here; each value stays Nothing until
			' SaveActiveTestConfiguration stores a configuration under that name.
			_postTestConfigurations.Add(Path.GetFileNameWithoutExtension(configurationFile), Nothing)
		Next
	End Sub

	Private Function GetSavedConfigurationFileName(configurationName As String) As String
		Return Path.Combine(SavedConfigurationsFolder, configurationName & ".xml")
	End Function

	Friend Sub SaveActiveTestConfiguration()
		Dim name As String = ActiveTestConfiguration.Name
		' Uses the backing field directly, so the PostTestConfigurations getter must have run
		' first to create the dictionary.
		With _postTestConfigurations
			If .ContainsKey(name) Then
				.Item(name) = ActiveTestConfiguration
			Else
				.Add(name, ActiveTestConfiguration)
			End If
		End With
	End Sub

	Friend Function TakeDistinctKeys(Of TValue As IPostTestElement, T As SortedDictionary(Of String, TValue))(items As T) As SortedDictionary(Of String, TValue)
		'						this will remove any duplicate keys
		Dim distinctKeys As IEnumerable(Of String) = items.Keys.Distinct(StringComparer.InvariantCultureIgnoreCase)
		' Distinct keeps the first key of each case-insensitive group, but Contains compares
		' ordinally, so of Part.esp and PART.esp only the one enumerated first survives.
		Dim distinctItems As IEnumerable(Of KeyValuePair(Of String, TValue)) = items.Where(Function(item) distinctKeys.Contains(item.Key))
		Dim dictionary As Dictionary(Of String, TValue) = distinctItems.ToDictionary(Function(item) item.Key, Function(item) item.Value)
		Dim sortedDictionary As New SortedDictionary(Of String, TValue)(dictionary, StringComparer.InvariantCultureIgnoreCase)
		Return sortedDictionary
	End Function

	Friend Function TryOpenConfiguration(configurationName As String, ByRef returnTestConfiguration As PostTestConfiguration) As Boolean

		Dim configurationFile As String = GetSavedConfigurationFileName(configurationName)
		'						if the file exists...
		If File.Exists(configurationFile) Then
			returnTestConfiguration = New PostTestConfiguration(configurationName)
			'								try to parse the xml containing to that process
			Return SerializationUtilities.TryReadXml(configurationFile, returnTestConfiguration)
		Else
			returnTestConfiguration = Nothing
			' A name with no saved file raises ArgumentException instead of returning False, so
			' callers must pass a name whose file exists.
			Throw New ArgumentException()
		End If
	End Function

	Friend Function TrySaveConfiguration(configurationName As String) As Boolean
		' The active configuration is renamed before any check, so it keeps the new name even when
		' the save then fails.
		ActiveTestConfiguration.Name = configurationName
		If Not DirectoryUtilities.TryGetDirectory(SavedConfigurationsFolder) Then Return False
		Dim configurationFile As String = GetSavedConfigurationFileName(configurationName)
		' An existing file is deleted first. If that fails, nothing is written and the method
		' returns False.
		If File.Exists(configurationFile) Then If Not FileUtilities.TryDeleteFile(configurationFile) Then Return False
		SerializationUtilities.SerializeDataContract(ActiveTestConfiguration, configurationFile)
		' Success is judged only by whether the file exists after serialization.
		Return File.Exists(configurationFile)
	End Function

	Friend Sub UpdateLastUserConfiguration()
		SerializationUtilities.SerializeDataContract(ActiveTestConfiguration, lastUserTestConfiguration)
	End Sub

	Friend Sub VerifyItems(Of TValue As IPostTestElement, T As SortedDictionary(Of String, TValue))(items As T, folder As String, pathChecker As FileOrDirectoryExists)
		Dim fileOrFolderPath As String = String.Empty
		Dim discardedKeys As New List(Of String)
		For Each kvp As KeyValuePair(Of String, TValue) In items
			Dim element As IPostTestElement = kvp.Value
			' The path is built by plain concatenation, so folder must end with a separator:
			' C:\PTA\Parts\ and a.esp give C:\PTA\Parts\a.esp.
			fileOrFolderPath = folder & element.Name
			If pathChecker(fileOrFolderPath) Then
				element.Path = fileOrFolderPath
			Else
				discardedKeys.Add(element.Name)
			End If
		Next kvp
		' Removal waits until the loop ends because changing a SortedDictionary during enumeration
		' throws. Entries are removed by element.Name, so they are expected to be keyed by that
		' name.
		For Each item As String In discardedKeys
			items.Remove(item)
		Next item
	End Sub

	''' <summary>
	''' File.Exists or Directory.Exists fits this signature, which decides whether items are checked
	''' as files or as folders.
	''' </summary>
	Public Delegate Function FileOrDirectoryExists(path As String) As Boolean

	Friend Sub VerifyItems(Of TValue As IPostTestElement, T As SortedDictionary(Of String, TValue))(items As T, folder As String, pathChecker As FileOrDirectoryExists, endsWithExactExtension As String)
		Dim fileOrFolderPath As String = String.Empty
		Dim discardedKeys As New List(Of String)
		For Each kvp As KeyValuePair(Of String, TValue) In items
			Dim element As IPostTestElement = kvp.Value
			fileOrFolderPath = folder & element.Name
			' The extension test ignores case: with .esp, Part.ESP goes on to the path check,
			' while Part.esp.bak is discarded without one.
			If element.Name.EndsWith(endsWithExactExtension, StringComparison.OrdinalIgnoreCase) AndAlso
			   pathChecker(fileOrFolderPath) Then
				element.Path = fileOrFolderPath
			Else
				discardedKeys.Add(element.Name)
			End If
		Next kvp
		For Each item As String In discardedKeys
			items.Remove(item)
		Next item
	End Sub
End Module
