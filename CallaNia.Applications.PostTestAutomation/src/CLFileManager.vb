' Decides whether a part file's cached CL output is still current and, when it is not or when
' extra outputs are requested, opens the part in Esprit to regenerate it. TryGetCLFile drives the
' work: it fills fileProperties, partFilesFolder and partName, then CLFileNeedsUpdate derives the
' cache paths under a ".CL" folder and sets needsRebuild and previousLastSavedVersionsMatched,
' which CreateBackup and the rebuild decision read later. Once the part is open, activeDocument is
' shared by the operation-state helpers, the rebuild loop, the process/tools/machine-setup outputs
' and the NC output call. The generated CL file is then copied into the cache and the document
' properties are serialized beside it for the next comparison.
Option Strict On

Imports System.IO
Imports System.Runtime.InteropServices
Imports Esprit
Imports EspritConstants
Imports EspritTechnology
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Friend Class CLFileManager

	''' <summary>
	''' Suffixes appended to clBasePath to form the cached data files; CreateBackup copies them in
	''' this order.
	''' </summary>
	Private Shared ReadOnly clDataFileExtensions As String() = {".clfile", ".lookup", ".xml"}
	''' <summary>
	''' Current build string split at dots into integers, compared element by element with each
	''' file's BuildLastSaved; a non-numeric piece makes Convert.ToInt32 throw inside this shared
	''' initializer, so the type cannot be initialized.
	''' </summary>
	Private Shared ReadOnly CurrentEspritVersion As Integer() = GetVersionInfo(EspritRegistryUtilities.GetCurrentEspritVersion())

	''' <summary>
	''' Nothing until TryGetCLFile opens the part; the operation-state helpers and
	''' CheckStockAutomationStatus read it, so they may only run after that point.
	''' </summary>
	Private activeDocument As Esprit.Document
	''' <summary>
	''' When False, TryGetCLFile marks the document Esprit currently holds as saved before opening
	''' this part.
	''' </summary>
	Private ReadOnly _firstPart As Boolean
	Private ReadOnly _machineToolName As String
	Private ReadOnly _partFile As PartFile

	Private fileProperties As EspritFileProperties
	''' <summary>
	''' Both start False and are only ever set to True or recomputed by CLFileNeedsUpdate; nothing
	''' resets them, so a single instance is meant for one TryGetCLFile call.
	''' </summary>
	Private needsRebuild, previousLastSavedVersionsMatched As Boolean
	''' <summary>
	''' Filled in order: partFilesFolder and partName by TryGetCLFile, clBasePath and
	''' filePropertiesPath by CLFileNeedsUpdate, backupFileName by CreateBackup.
	''' </summary>
	Private clBasePath, backupFileName, filePropertiesPath, partFilesFolder, partName As String
	Private _LinksReady As Boolean

	''' <summary>
	''' Copies the part file into a versioned backup folder and, when the cached CL data was
	''' produced from the same build, also copies that data into a ".CL" subfolder there. Returns
	''' False only if the part file copy fails; a CL data copy failure is reported as a warning and
	''' still returns True.
	''' </summary>
	Private Function CreateBackup() As Boolean

		Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Warning, {_machineToolName, partName, My.Resources.CreatingBackupFileEspritEdge})

		' The backup folder is named after fileProperties.BuildLastSaved, so fileProperties must
		' already be loaded.
		Dim backupFolderPath As String = GetBackupFolderPath, backupCLPath As String = Path.Combine(path1:=backupFolderPath, path2:=".CL")
		backupFileName = Path.Combine(path1:=backupFolderPath, path2:=_partFile.Name)

		' Clearing read-only first lets the copy replace a backup left by an earlier run.
		FileUtilities.ClearReadOnly(path:=backupFileName)
		If Not FileUtilities.TryOverwriteFile(source:=_partFile.Path, destination:=backupFileName) Then Return False

		'	Overwriting a hidden or read only file fails silently at Post Test Automation site.
		FileUtilities.ClearReadOnly(path:=backupFileName)

		Main.BackgroundWorker.ReportProgress(percentProgress:=5,
			userState:=StringUtilities.SafeFormat(customFormat:=My.Resources.SuccessfullyCreatedBackupFile, defaultFormat:="Backup file created: {0}", arg0:=Main.GetRelativePath(path:=backupFileName)))

		' previousLastSavedVersionsMatched is True only when the cached XML was readable and
		' recorded the same build string as the part, so mismatched or missing cache data is never
		' backed up.
		If previousLastSavedVersionsMatched Then

			Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Warning, {_machineToolName, partName, My.Resources.BackingUpPreviousCLFileData})

			' Back up previous CL file data
			For Each clDataFileExtension As String In clDataFileExtensions
				' Sources are the cache paths such as base ".CL\partName.clfile"; destinations are
				' flattened to partName plus extension inside the backup ".CL" folder, created on
				' demand. At the first failed copy the remaining extensions are not attempted and
				' the method still returns True.
				If Not FileUtilities.TryOverwriteFile(source:=clBasePath & clDataFileExtension,
				destination:=Path.Combine(backupCLPath, partName & clDataFileExtension), getDirectoryIfNecessary:=True) Then
					Main.BackgroundWorker.ReportProgress(percentProgress:=5,
						userState:=StringUtilities.SafeFormat(customFormat:=My.Resources.WarningUnableToBackUpPreviousCLFileData, defaultFormat:="Warning: unable to backup previous CL File data to: {0}", arg0:=Main.GetRelativePath(path:=backupCLPath)))
					Return True
				End If
			Next
			' Reached only when all three extensions copied.
			Main.BackgroundWorker.ReportProgress(percentProgress:=5, userState:=My.Resources.PreviousCLFileDataSuccessfullyBackedUp)

		End If

		Return True

	End Function

	''' <summary>
	''' Writes each string as one line, replacing any existing file; any exception during the write
	''' yields False.
	''' </summary>
	Private Function CreateFile(fileName As String, output As IEnumerable(Of String)) As Boolean
		Try
			File.WriteAllLines(path:=fileName, contents:=output.ToArray())
		Catch ex As Exception
			Return False
		End Try
		' The result reports whether a file exists at the path after a successful write.
		Return File.Exists(path:=fileName)
	End Function


	''' <summary>
	''' Places the backup beside the part folder: for partFilesFolder "X\Part Files" and build B the
	''' result is "X\Part Files (Version B Backup)". The TryGetDirectory result is ignored, so a
	''' problem surfaces only when CreateBackup's copy fails.
	''' </summary>
	Private Function GetBackupFolderPath() As String
		Dim parentFolder As String = Path.GetDirectoryName(path:=partFilesFolder), backupFolderPath As String = Path.Combine(path1:=parentFolder, path2:="Part Files (Version " & fileProperties.BuildLastSaved & " Backup)")
		DirectoryUtilities.TryGetDirectory(path:=backupFolderPath)
		Return backupFolderPath
	End Function

	''' <summary>
	''' Builds the extensionless cache base: folder "P" and part "A" give "P\.CL\A", to which
	''' ".clfile", ".lookup" and ".xml" are appended. Requires partFilesFolder and partName to be
	''' set first.
	''' </summary>
	Private Function GetCLBasePath() As String

		Dim clFolderPath As String = partFilesFolder & "\.CL\"
		DirectoryUtilities.TryGetDirectory(path:=clFolderPath)

		Return clFolderPath & partName

	End Function

	''' <summary>
	''' "1.2.3" becomes {1, 2, 3}; an empty piece or a non-numeric piece makes Convert.ToInt32
	''' throw.
	''' </summary>
	Private Shared Function GetVersionInfo(version As String) As Integer()
		Return Array.ConvertAll(array:=Split(Expression:=version, Delimiter:="."), converter:=AddressOf Convert.ToInt32)
	End Function

	''' <summary>
	''' Returns True when the cached CL file is missing, the cached XML is missing or unreadable,
	''' the part was saved by a different build, or its save date differs from the cached one; False
	''' only when all of these match. returnLookupFile is assigned only when a ".lookup" file
	''' exists, otherwise the caller's value is left as it was.
	''' </summary>
	Private Function CLFileNeedsUpdate(ByRef returnClFile As String, ByRef returnLookupFile As String) As Boolean

		clBasePath = GetCLBasePath()
		returnClFile = clBasePath & ".clfile"
		If File.Exists(path:=clBasePath & ".lookup") Then returnLookupFile = clBasePath & ".lookup"
		filePropertiesPath = clBasePath & ".xml"

		With fileProperties

			' SequenceEqual also compares lengths, so "1.2" against "1.2.0" counts as different;
			' any difference, newer or older, takes the older-version branch.
			If Enumerable.SequenceEqual(GetVersionInfo(.BuildLastSaved), CurrentEspritVersion) Then

				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.FileVersionIsCurrent,
					defaultFormat:="Build last saved = {0}; file version is current.", arg0:=.BuildLastSaved)})

			Else

				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.OlderFileVersionDetected,
					defaultFormat:="Build last saved = {0}; older file version detected.", arg0:=.BuildLastSaved)})

				' Set before the cache-existence checks so the rebuild decision in TryGetCLFile is
				' correct even when an early return follows.
				needsRebuild = True

			End If

			' Each missing or unreadable cache piece forces an update without comparing dates.
			If Not File.Exists(path:=returnClFile) Then Return True

			If Not File.Exists(path:=filePropertiesPath) Then Return True

			Dim cachedFileProperties As PartFileProperties = Nothing

			If Not SerializationUtilities.TryReadXml(Of PartFileProperties)(xmlFileName:=filePropertiesPath, returnObject:=cachedFileProperties) Then Return True

			' Exact string comparison of the build strings, unlike the numeric comparison above;
			' it is left False whenever an earlier check returned.
			previousLastSavedVersionsMatched = (.BuildLastSaved = cachedFileProperties.BuildLastSaved)

			' A build mismatch forces an update regardless of the save date.
			If needsRebuild Then Return True

			' Any difference in the save date, earlier or later, counts as a change.
			If .DateLastSaved <> cachedFileProperties.DateLastSaved Then

				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
						userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.FileChanged,
						defaultFormat:="Date last saved = {0}; file has changed since last tested.", arg0:= .DateLastSaved)})

				Return True

			End If

			Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
				userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.FileNotChanged,
				defaultFormat:="Date last saved = {0}; file has not changed since last tested.", arg0:= .DateLastSaved)})

		End With

		Return False

	End Function

	''' <summary>
	''' Only stores the inputs; all file and Esprit access is deferred to TryGetCLFile.
	''' </summary>
	Public Sub New(machineToolName As String, partFile As PartFile, firstPart As Boolean)
		_machineToolName = machineToolName
		_partFile = partFile
		_firstPart = firstPart
	End Sub

	''' <summary>
	''' Collects every unsuppressed operation whose stock automation state or operation state is not
	''' normal, mapping each to a text such as "StockAutomation.GetState = X; PartOperation.State =
	''' Y". Because both getters turn exceptions into non-normal values, an operation that throws is
	''' listed too.
	''' </summary>
	Private Function GetProblemOperations() As Dictionary(Of PartOperation, String)

		Dim problemOperations As New Dictionary(Of PartOperation, String)

		For Each operation As PartOperation In activeDocument.PartOperations

			With operation

				If .Suppress Then Continue For

				Dim problemStockAutomationState As espStockAutomationState = GetStockAutomationState(operation)
				If problemStockAutomationState <> espStockAutomationState.espStockAutomationStateNormal Then problemOperations.Add(operation, "StockAutomation.GetState = " & problemStockAutomationState.ToString())

				Dim problemOperationState As espOperationState = GetState(operation)
				If problemOperationState <> espOperationState.espOperationStateNormal Then
					' An operation already added for its stock automation state gets the second
					' problem appended, since Add would throw on a duplicate key.
					If problemOperations.ContainsKey(operation) Then
						problemOperations(operation) &= "; PartOperation.State = " & problemOperationState.ToString()
					Else
						problemOperations.Add(operation, "PartOperation.State = " & problemOperationState.ToString())
					End If
				End If

			End With

		Next
		Return problemOperations
	End Function

	''' <summary>
	''' Returns OutOfDate when reading State throws, so the operation counts as a problem instead of
	''' aborting the scan.
	''' </summary>
	Private Function GetState(operation As PartOperation) As espOperationState
		Try
			Return operation.State
		Catch ex As Exception
			If Main.DebugMode Then ReportException("PartOperation.State", operation, ex)
			Return espOperationState.espOperationStateOutOfDate
		End Try
	End Function

	''' <summary>
	''' Returns Unavailable when the query throws, which CheckStockAutomationStatus counts as a
	''' problem and GetProblemOperations reports as not normal.
	''' </summary>
	Private Function GetStockAutomationState(operation As PartOperation) As espStockAutomationState
		Try
			Return activeDocument.StockAutomation.GetState(opr:=operation)
		Catch ex As Exception
			If Main.DebugMode Then ReportException("StockAutomation.GetState()", operation, ex)
			Return espStockAutomationState.espStockAutomationStateUnavailable
		End Try
	End Function

	''' <summary>
	''' Key 12 with name "Rough" gives "Op12 (Rough): ", used as a prefix in progress messages.
	''' </summary>
	Private Shared Function GetKeyAndName(operation As PartOperation) As String
		Return "Op" & operation.Key & " (" & operation.Name & "): "
	End Function

	Private Sub ReportException(areaPrefix As String, operation As PartOperation, ex As Exception)
		Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
		userState:={_machineToolName, partName, areaPrefix & " threw exception on " & GetKeyAndName(operation) & ex.Message})
	End Sub

	''' <summary>
	''' Visits each unsuppressed operation and keeps querying its stock automation state while it is
	''' waiting, calling FlushEvents between queries; the loop ends only when the state leaves the
	''' waiting states. NoSolution and Unavailable are counted as problems; True means none were
	''' found.
	''' </summary>
	Private Function CheckStockAutomationStatus() As Boolean

		Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
			userState:={_machineToolName, partName, My.Resources.CheckingStockAutomationStatus})

		Dim problemCount As Integer = 0
		Dim problemOperations As String = Nothing

		For Each operation As PartOperation In activeDocument.PartOperations

			With operation
				If .Suppress Then Continue For

				Do

					Dim stockAutomationState As espStockAutomationState = GetStockAutomationState(operation)

					Select Case stockAutomationState

						Case espStockAutomationState.espStockAutomationStateWaiting, espStockAutomationState.espStockAutomationStateWaitingForMillTurn
							Main.BackgroundWorker.ReportProgress(percentProgress:=5,
								userState:=My.Resources.StockAutomationWaitingOn & vbCrLf & GetKeyAndName(operation))
							activeDocument.FlushEvents()

						Case espStockAutomationState.espStockAutomationStateNoSolution, espStockAutomationState.espStockAutomationStateUnavailable
							problemCount += 1
							problemOperations &= vbCrLf & GetKeyAndName(operation) & stockAutomationState.ToString()
							Exit Do

						Case Else
							Exit Do

					End Select

				Loop

			End With

		Next

		If problemCount = 0 Then
			Main.BackgroundWorker.ReportProgress(percentProgress:=5, userState:=My.Resources.StockAutomationComplete)
			Return True
		End If

		' The problem list is appended to the default format, so two problem operations produce "2
		' operations report stock automation issues" followed by one line per operation.
		Main.BackgroundWorker.ReportProgress(percentProgress:=5, userState:=StringUtilities.SafeFormat(customFormat:=My.Resources.StockAutomationIssuesReported, defaultFormat:="{0} operations report stock automation issues" & problemOperations, arg0:=problemCount))

		Return False

	End Function

	''' <summary>
	''' Returns UseDefault when the cached CL file is current and nothing requires opening the part,
	''' False when opening, backup, rebuild, NC output or the final file check fails, and True after
	''' a CL file was produced. On success returnClFile names either the cache file or a temporary
	''' file.
	''' </summary>
	Friend Function TryGetCLFile(ByRef returnClFile As String, ByRef returnLookupFile As String, machineSetupBaseName As String, machineSetupRequested As Boolean, processFile As String, processRequested As Boolean, toolsFile As String, toolsRequested As Boolean) As TriState

		' The machine setup needs the file opened only when it was requested and either its ".ems"
		' or ".xml" file is missing.
		Dim machineSetupFiles As String() = {machineSetupBaseName & ".ems", machineSetupBaseName & ".xml"}, machineSetupCheckRequired As Boolean = machineSetupRequested AndAlso (Not File.Exists(path:=machineSetupFiles(0)) OrElse Not File.Exists(path:=machineSetupFiles(1)))
		' As with tools below, a requested output whose file is missing forces the part to be
		' opened even if the CL cache is current.
		Dim processCleanupRequired As Boolean = processRequested AndAlso Not File.Exists(path:=processFile)
		Dim operationOutputTechnologies As New List(Of EspritTechnology.Technology), processList As New List(Of String)
		Dim toolsCleanupRequired As Boolean = toolsRequested AndAlso Not File.Exists(path:=toolsFile)
		' Cleared when the CL file or lookup file could not be placed in the cache, which then
		' blocks the XML update.
		Dim clFileUpdateNeeded As Boolean, returnClFileDestinationFileExists As Boolean = True

		' These fields must be set before CLFileNeedsUpdate, which builds the cache paths and
		' compares against fileProperties.
		With _partFile

			fileProperties = New EspritFileProperties(espritFilePath:=.Path)
			partFilesFolder = Path.GetDirectoryName(path:= .Path)
			partName = .FriendlyName

		End With

		clFileUpdateNeeded = CLFileNeedsUpdate(returnClFile, returnLookupFile)

		' A current cache still leads to opening the part under RebuildAlways, ForceCLFileUpdate,
		' or a missing requested output; only the final branch returns early.
		If Not clFileUpdateNeeded Then
			If Main.RebuildAlways Then
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, My.Resources.CLFileWillBeUpdatedForAlwaysRebuildEspritEdge})
			ElseIf Main.ForceCLFileUpdate Then
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, My.Resources.CLFileWillBeUpdatedByForceEspritEdge})
			ElseIf machineSetupCheckRequired OrElse processCleanupRequired OrElse toolsCleanupRequired Then
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, My.Resources.FileOpenRequiredForSelectedOutputEspritEdge})
			Else
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, My.Resources.FilesAreUpToDateUsingExistingCL})
				Return TriState.UseDefault
			End If
		Else
			Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
				userState:={_machineToolName, partName, My.Resources.CLFileNeedsUpdatingEspritEdge})
		End If

		' For every part after the first, the previously opened document is flagged saved before
		' the next open; failure only produces a warning.
		If Not _firstPart Then
			If Not EspritApplicationManager.TrySetSaved(saved:=True) Then
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, My.Resources.WarningUnableToSetSavedFlag})
			End If
		End If

		activeDocument = Nothing
		' The Esprit manager is created once and reused for later parts.
		If Main.EspritManager Is Nothing Then Main.EspritManager = EspritManager.GetEspritManager(EspritApplication:=EspritApplicationManager.EspritApplication)
		If Not EspritApplicationManager.TryOpenDocument(path:=_partFile.Path, returnDocument:=activeDocument) Then

			Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
				userState:={_machineToolName, partName, My.Resources.ErrorUnableToOpenEspritEdge})
			Return TriState.False

		End If

		With activeDocument

			.Application.CommandProcessingState = True
			.Application.Processing = True

			Dim rebuildCLRequired As Boolean
			' Rebuild happens for every file under RebuildAlways, otherwise only when
			' RebuildOlderFileVersions is on and CLFileNeedsUpdate found a build mismatch.
			If Main.RebuildAlways Then
				rebuildCLRequired = True
			ElseIf Main.RebuildOlderFileVersions AndAlso needsRebuild Then
				rebuildCLRequired = True
			Else
				rebuildCLRequired = False
			End If

			If rebuildCLRequired Then

				' A backup is taken only when the rebuilt file will be resaved; if it fails the
				' document is flagged saved and the part is abandoned before any rebuild.
				If Main.ResaveRebuiltFiles AndAlso Main.BackupBeforeOverwrite Then
					If Not CreateBackup() Then
						Main.BackgroundWorker.ReportProgress(percentProgress:=5,
							userState:=StringUtilities.SafeFormat(customFormat:=My.Resources.ErrorUnableToBackup, defaultFormat:="Error: skipping; unable to backup file to: {0}", arg0:=Main.GetRelativePath(path:=backupFileName)))
						.Saved = True
						Return TriState.False
					End If
				End If

				Dim rebuildFailureCount As Integer = 0

				If Main.RebuildAlways Then
					Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.PartFile,
						userState:={_machineToolName, partName, My.Resources.RebuildingOperations})
				Else
					Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.PartFile,
						userState:={_machineToolName, partName, My.Resources.RebuildingOperationsOlderFile})
				End If

				.SuspendRedraw()

				' Only the first part is visited because of Exit For, and operations come from the
				' document rather than the part, so each operation is handled once; with no parts
				' nothing is collected.
				For Each espritPart As Part In .Parts

					For Each operation As PartOperation In .PartOperations

						' TryRebuild returns False only when a rebuild threw and
						' SkipFilesWithRebuildErrors is on, which abandons the whole part.
						If Not TryRebuild(operation:=operation, outputOperationTechnology:=operationOutputTechnologies,
							processList:=processList, rebuildFailureCount:=rebuildFailureCount) Then Return TriState.False

					Next

					Exit For

				Next

				If rebuildFailureCount = 0 Then

					If Main.RebuildAlways Then
						Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.PartFileCompleted,
							userState:={_machineToolName, partName, My.Resources.RebuiltAll})
					Else
						Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.PartFileCompleted,
							userState:={_machineToolName, partName, My.Resources.RebuiltAllOlderFile})
					End If

				ElseIf Main.RebuildAlways Then
					Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.PartFileCompleted,
						userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.RebuildFinishedWithFailures,
						defaultFormat:="Rebuild finished ('Always Rebuild' option is turned on); {0} operations failed to rebuild.", arg0:=rebuildFailureCount)})
				Else
					Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.PartFileCompleted,
						userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.RebuildOlderFileFinishedWithFailures,
						defaultFormat:="Rebuild finished ('Rebuild Older File Versions Only' option is turned on); {0} operations failed to rebuild.", arg0:=rebuildFailureCount)})
				End If

				' The stock automation check runs before saving; its result is only reported,
				' while a cancelled links calculation stops the part.
				If Main.ResaveRebuiltFiles Then

					CheckStockAutomationStatus()

					If LinksCalculationCancelled() Then Return TriState.False

					Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
						userState:={_machineToolName, partName, My.Resources.ResavingAfterRebuildEspritEdge})

					' The save date is captured so success can be judged afterwards, since save
					' exceptions are only logged.
					Dim lastSavedDate As Date = Convert.ToDateTime(.DocumentProperties.DateLastSaved)

					While .ResumeRedraw() > 0
					End While

					Try
						FileUtilities.ClearReadOnly(path:= .DocumentProperties.Path)
						.Save()
					Catch ex As Exception
						ExceptionLog.AddItem(_machineToolName, partName, My.Resources.WarningUnableToSaveAfterRebuild, ex)
					End Try

					' The resave is reported as successful only if the document's save date moved
					' past the captured value.
					If Convert.ToDateTime(.DocumentProperties.DateLastSaved) > lastSavedDate Then
						Main.BackgroundWorker.ReportProgress(percentProgress:=5, userState:=My.Resources.SuccessfullyResavedAfterRebuildEspritEdge)
					Else
						Main.BackgroundWorker.ReportProgress(percentProgress:=5, userState:=My.Resources.WarningUnableToSaveAfterRebuild)
					End If

				End If

			Else

				' Without a rebuild, technologies are still collected from unsuppressed operations
				' so the process file can be written.
				If needsRebuild Then Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, My.Resources.WarningFileVersionOlderMayNeedRebuildEspritEdge})

				For Each espritPart As Part In .Parts

					For Each operation As PartOperation In .PartOperations

						With operation

							If .Suppress Then Continue For

							Dim operationTechnology As EspritTechnology.Technology = CType(.Technology, EspritTechnology.Technology)

							operationOutputTechnologies.Add(operationTechnology)
							processList.Add(operationTechnology.SaveToString().Replace(vbLf, vbCrLf))

						End With
					Next

					Exit For

				Next

			End If

			' The process file is written when the CL file is updated, forced, requested, or under
			' RebuildAlways; a Result row is reported only when it was requested.
			If clFileUpdateNeeded OrElse Main.ForceCLFileUpdate OrElse processRequested OrElse Main.RebuildAlways Then

				Dim outputName As String = PostOutputType.OutputTypeNames(5), techUtility As EspritTechnology.TechnologyUtility = New EspritTechnology.TechnologyUtilityClass

				' Empty when every operation is suppressed or the document has no parts.
				If operationOutputTechnologies.Any Then
					Try
						' A False result is turned into an exception so both write failures share
						' the warning path below.
						If Not CreateFile(processFile, processList) Then Throw New IOException(processFile)
						Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
							userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.ProcessFileSuccessfullySaved, defaultFormat:="Processes saved to: {0}", arg0:=processFile)})
						If processRequested Then Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Result, userState:={_machineToolName, partName, My.Resources.NotApplicableAbbreviation, outputName, My.Resources.TestOutputSuccessfullyCreated})
					Catch ex As Exception
						Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
							userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.WarningUnableToSaveProcessFile, defaultFormat:="Warning: unable to save process file: {0}", arg0:=processFile)})
						If processRequested Then Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Result, userState:={_machineToolName, partName, My.Resources.NotApplicableAbbreviation, outputName, My.Resources.TestOutputNotCreated})
					End Try
				Else
					Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
						userState:={_machineToolName, partName, My.Resources.WarningNoUnsuppressedOperations})
					If processRequested Then Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Result, userState:={_machineToolName, partName, My.Resources.NotApplicableAbbreviation, outputName, My.Resources.TestOutputNotCreated})
				End If

				techUtility = Nothing

			End If

			' Tools are saved only when the tool list is non-empty; with zero tools no Result row
			' is reported even when tools were requested.
			If clFileUpdateNeeded OrElse Main.ForceCLFileUpdate OrElse toolsRequested Then

				Dim outputName As String = PostOutputType.OutputTypeNames(6)

				With CType(.Tools, EspritTools.Tools)
					If .Count > 0 Then
						Try
							.Save(toolsFile)
							Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
								userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.ToolsSuccessfullySaved, defaultFormat:="Tools saved to: {0}", arg0:= toolsFile)})
							If toolsRequested Then Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Result, userState:={_machineToolName, partName, My.Resources.NotApplicableAbbreviation, outputName, My.Resources.TestOutputSuccessfullyCreated})
						Catch ex As Exception
							Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
								userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.WarningUnableToSaveToolsFile, defaultFormat:="Warning: unable to save tools file: {0}", arg0:=toolsFile)})
							If toolsRequested Then Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Result, userState:={_machineToolName, partName, My.Resources.NotApplicableAbbreviation, outputName, My.Resources.TestOutputNotCreated})
						End Try
					End If
				End With

			End If

			If clFileUpdateNeeded OrElse Main.ForceCLFileUpdate OrElse machineSetupRequested Then SaveMachineSetup(machineSetupFiles, machineSetupRequested)

			Dim programNCCode As NCCode = .NCCode

			' Stock automation must settle before NC output is generated; its result is not used
			' here, only a cancelled links calculation stops the part.
			CheckStockAutomationStatus()

			If LinksCalculationCancelled() Then
				Return TriState.False
			End If

			If Main.DebugMode Then Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
				userState:={_machineToolName, partName, "Trying to create CL File via CreateProgramNCOutput API call..."})

			Try
				' Only COMException is caught; on failure the operation states are scanned to
				' report likely causes and the part returns False.
				programNCCode.CreateProgramNCOutput(Output:=Nothing, OutputType:=espNCCodeType.espNCCodeTypeActivePostFile, ShowPostMessages:=False)
			Catch ex As COMException
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.ErrorUnableToCreateNCOutput, defaultFormat:="Error: Unable to create NC Output: {0}", arg0:=ex.Message)})
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, My.Resources.CheckingPartOperationStates})
				Dim problemOperations As Dictionary(Of PartOperation, String) = GetProblemOperations()
				If problemOperations.Any Then
					Dim operationsReportedProblems As String = My.Resources.OperationsReportedProblems
					For Each kvp As KeyValuePair(Of PartOperation, String) In problemOperations
						operationsReportedProblems &= vbCrLf & String.Format("{0}: ({1}): {2}", kvp.Key.Key, kvp.Key.Name, kvp.Value)
					Next
					Main.BackgroundWorker.ReportProgress(percentProgress:=5,
					userState:=operationsReportedProblems)
				Else
					Main.BackgroundWorker.ReportProgress(percentProgress:=5, userState:=My.Resources.NoOperationsReportedProblems)
				End If
				Return TriState.False
			End Try

			If Main.DebugMode Then Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
				userState:={_machineToolName, partName, "CreateProgramNCOutput exited without throwing exception."})


			If Main.DebugMode Then
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, "CL File .Path = " & programNCCode.Path})
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, "CF File exists = " & CStr(File.Exists(path:=programNCCode.Path))})
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, "Trying to copy CL File to destination @ " & returnClFile})
			End If

			' If the cache file cannot be overwritten, the generated CL file is copied to a fresh
			' temporary file instead and the cache XML is left untouched, so the next run still
			' sees the old properties.
			If Not FileUtilities.TryOverwriteFile(source:=programNCCode.Path, destination:=returnClFile) Then
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
						userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.WarningUnableToOverwriteCLFile, defaultFormat:="Warning: using temporary CL File; unable to overwrite: {0}", arg0:=returnClFile)})
				returnClFile = Path.GetTempFileName()
				' The copy result is not checked here; the File.Exists test near the end decides
				' success.
				FileUtilities.TryOverwriteFile(source:=programNCCode.Path, destination:=returnClFile)
				returnClFileDestinationFileExists = False
			End If

			' A False result also blocks the XML update, keeping the cached properties from
			' describing an incomplete cache.
			If Not TryCacheLookupFile(programNCCode.LookupFile, returnLookupFile) Then returnClFileDestinationFileExists = False

			programNCCode = Nothing

			If returnClFileDestinationFileExists Then

				If Main.DebugMode Then Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, "Trying to update XML data @ " & filePropertiesPath})

				Try
					' These properties are what the next CLFileNeedsUpdate compares build and save
					' date against.
					SerializationUtilities.SerializeDataContract(obj:=New PartFileProperties(documentProperties:= .DocumentProperties), filePath:=filePropertiesPath)
				Catch ex As Exception
					Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
						userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.WarningUnableToUpdateFileProperties, defaultFormat:="Warning: unable to update file properties: {0}", arg0:=filePropertiesPath)})
				End Try

			End If

			If Main.DebugMode Then Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
				userState:={_machineToolName, partName, "Setting .Saved flag..."})

			' Flagging the document saved lets the next part open without this document counting
			' as modified.
			.Saved = True

			If Main.DebugMode Then
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, ".Saved = " & CStr(.Saved)})
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, "returnClFile = " & returnClFile})
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, "returnClFile exists = " & CStr(File.Exists(returnClFile))})
			End If

			' Success requires the returned CL file to exist, whether in the cache or in the
			' temporary fallback.
			If File.Exists(returnClFile) Then
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
						userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.CLFileSuccessfullyUpdated, defaultFormat:="CL File successfully updated to {0}", arg0:=.DocumentProperties.BuildLastSaved)})
			Else
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
						userState:={_machineToolName, partName, My.Resources.ErrorCLFileNotUpdated})
				Return TriState.False
			End If

		End With
		Return TriState.True

	End Function

	''' <summary>
	''' Rebuilds one unsuppressed, rebuildable operation and records its technology and process
	''' text. Suppressed operations return True without recording anything; a non-rebuildable
	''' operation only warns and is still recorded. A rebuild exception increments
	''' rebuildFailureCount and, unless SkipFilesWithRebuildErrors is on, processing continues and
	''' the technology is still recorded.
	''' </summary>
	Private Function TryRebuild(operation As PartOperation, ByRef outputOperationTechnology As List(Of EspritTechnology.Technology), ByRef processList As List(Of String), ByRef rebuildFailureCount As Integer) As Boolean

		With operation
			If .Suppress Then Return True
			If .Rebuildable Then
				Try
					.Rebuild()
				Catch ex As Exception
					rebuildFailureCount += 1
					Dim extendedMessage As String = StringUtilities.SafeFormat(customFormat:=My.Resources.ErrorRebuildingOperation, defaultFormat:="Error rebuilding operation, operation.key = {0}; operation.name = {1}", arg0:=.Key, arg1:=.Name)
					ExceptionLog.AddItem(_machineToolName, partName, extendedMessage, ex)
					Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
						userState:={_machineToolName, partName, extendedMessage & "; " & ex.Message})
					If Main.SkipFilesWithRebuildErrors Then
						Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.PartFileCompleted, userState:={_machineToolName, partName, My.Resources.SkippingFileDueToRebuildErrors})
						' The document is flagged saved before skipping so the partly rebuilt file
						' is not treated as modified when the next part opens.
						If Not EspritApplicationManager.TrySetSaved(saved:=True) Then Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
								userState:={_machineToolName, partName, My.Resources.WarningUnableToSetSavedFlag})
						Return False
					End If
				End Try
			Else
				Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
					userState:={_machineToolName, partName, StringUtilities.SafeFormat(customFormat:=My.Resources.WarningOperationNotRebuildable, defaultFormat:="Warning: operation flagged as not rebuildable: operation.key = {0}; operation.name = {1}", arg0:=.Key, arg1:=.Name)})
			End If
			Dim operationTechnology As EspritTechnology.Technology = CType(.Technology, EspritTechnology.Technology)
			outputOperationTechnology.Add(operationTechnology)
			' Line feeds are widened to CR LF so each technology's text keeps its line structure
			' when written by CreateFile.
			processList.Add(operationTechnology.SaveToString().Replace(vbLf, vbCrLf))
		End With
		Return True

	End Function

End Class
