' Holds the application-wide state: the EspritManager and main form, a background worker with
' progress helpers, the parent folder kept in unslashed and slashed forms and saved to settings,
' and three lazily created Excel workbook managers. It also copies relative folder paths and
' option flags from settings at initialization. Small helpers bind lists to list controls, restore
' check states, and handle Ctrl+A and Ctrl+D in checked lists.
Imports System.ComponentModel
Imports System.IO
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

Friend Module Main

	Friend EspritManager As EspritManager
	Friend mainForm As StartUpForm

	''' <summary>
	''' Four resource descriptions, in this order: generate output, compare output, copy to baseline
	''' and update reports.
	''' </summary>
	Friend ReadOnly logDescriptions() As String = {My.Resources.GenerateOutputLog,
											 My.Resources.CompareOutputLog,
											 My.Resources.CopyToBaselineLog,
											 My.Resources.UpdateReportsLog}

	Dim _BackgroundWorker As BackgroundWorker

	Public Property BackgroundWorker As BackgroundWorker
		Get
			Return _BackgroundWorker
		End Get
		Set(value As BackgroundWorker)
			' Both flags are set on every worker that is assigned, because CheckProgress calls
			' ReportProgress, which throws unless WorkerReportsProgress is True, and reads
			' CancellationPending.
			_BackgroundWorker = value
			_BackgroundWorker.WorkerReportsProgress = True
			_BackgroundWorker.WorkerSupportsCancellation = True
		End Set
	End Property

	''' <summary>
	''' Field initializers run in declaration order, so the length below is taken from this
	''' unslashed value.
	''' </summary>
	Dim _postTestAutomationParent As String = PathNameUtilities.UnSlashEnd(My.Settings.PostTestAutomationParentFolder)
	Dim _postTestAutomationParentLength As Integer = _postTestAutomationParent.Length

	Dim _postTestAutomationParentSlashed As String = PathNameUtilities.SlashEnd(My.Settings.PostTestAutomationParentFolder)

	Public Property PostTestAutomationParent As String
		Get
			Return _postTestAutomationParent
		End Get
		Set(value As String)
			' Normalizes the value into both forms: C:\PTA\ gives parent C:\PTA, slashed C:\PTA\
			' and length 6. Only one trailing separator is removed.
			If value.EndsWith(IO.Path.DirectorySeparatorChar) Then
				_postTestAutomationParentSlashed = value
				_postTestAutomationParent = value.Remove(value.Length - 1)
			Else
				_postTestAutomationParent = value
				_postTestAutomationParentSlashed = value & IO.Path.DirectorySeparatorChar
			End If

			_postTestAutomationParentLength = _postTestAutomationParent.Length
			' The unslashed form is saved to settings at once, so the next run starts with this
			' value.
			With My.Settings
				.PostTestAutomationParentFolder = _postTestAutomationParent
				.Save()
			End With
		End Set
	End Property

	Public ReadOnly Property PostTestAutomationParentSlashed As String
		Get
			Return _postTestAutomationParentSlashed
		End Get
	End Property

	Dim _LogWorkbooksManager As ExcelWorkbooksManager

	Public ReadOnly Property LogWorkbooksManager As ExcelWorkbooksManager
		Get
			' Each of the three managers is created on first use and then reused. They are
			' separate instances.
			If _LogWorkbooksManager Is Nothing Then
				_LogWorkbooksManager = New ExcelWorkbooksManager
			End If
			Return _LogWorkbooksManager
		End Get
	End Property

	Dim _MachineToolWorkbooksManager As ExcelWorkbooksManager

	Public ReadOnly Property MachineToolWorkbooksManager As ExcelWorkbooksManager
		Get
			If _MachineToolWorkbooksManager Is Nothing Then
				_MachineToolWorkbooksManager = New ExcelWorkbooksManager
			End If
			Return _MachineToolWorkbooksManager
		End Get
	End Property

	Dim _VerificationReportsManager As ExcelWorkbooksManager

	Public ReadOnly Property VerificationReportsManager As ExcelWorkbooksManager
		Get
			If _VerificationReportsManager Is Nothing Then
				_VerificationReportsManager = New ExcelWorkbooksManager
			End If
			Return _VerificationReportsManager
		End Get
	End Property


#Region "Configuration File Names"

	''' <summary>
	''' These folders and the flags below are copied from settings once, at module initialization.
	''' Changing the settings afterwards does not update them.
	''' </summary>
	Friend ReadOnly RelativeCLFileListingsFolder As String = PathNameUtilities.SlashEnd(My.Settings.RelativeCLFileListingsFolder)

	Friend ReadOnly RelativeLogFilesFolder As String = PathNameUtilities.SlashEnds(My.Settings.RelativeLogFilesFolder)

	Friend ReadOnly RelativeBaselineOutputFilesFolder As String = PathNameUtilities.SlashEnds(My.Settings.RelativeBaselineOutputFilesFolder)
	Friend ReadOnly RelativeBaselineOutputIncrementalFolder As String = PathNameUtilities.SlashEnds(My.Settings.RelativeBaselineOutputIncrementalFolder)
	Friend ReadOnly RelativeESPRITPartFilesFolder As String = PathNameUtilities.SlashEnds(My.Settings.RelativeESPRITPartFilesFolder)
	Friend ReadOnly RelativePostProcessorFilesFolder As String = PathNameUtilities.SlashEnds(My.Settings.RelativePostProcessorFilesFolder)
	Friend ReadOnly RelativeTestOutputFilesFolder As String = PathNameUtilities.SlashEnds(My.Settings.RelativeTestOutputFilesFolder)

	Friend ReadOnly RelativeMachineSetupFolder As String = PathNameUtilities.SlashEnd(My.Settings.RelativeMachineSetupFolder)

	Friend ReadOnly RelativeTechnologyFolder As String = PathNameUtilities.SlashEnd(My.Settings.RelativeTechnologyFolder)

	Friend ReadOnly RelativeUpdatedVerificationSheetsPath As String = PathNameUtilities.SlashEnds(My.Settings.RelativeUpdatedVerificationSheetsPath)

	Friend RebuildAlways As Boolean = My.Settings.RebuildAlways
	Friend RebuildOlderFileVersions As Boolean = My.Settings.RebuildOlderFileVersions
	''' <summary>
	''' Derived once: this is True only when RebuildAlways and RebuildOlderFileVersions are both
	''' False. Assigning either flag later leaves this value unchanged.
	''' </summary>
	Friend RebuildNever As Boolean = Not RebuildAlways AndAlso Not RebuildOlderFileVersions

	Friend ResaveRebuiltFiles As Boolean = My.Settings.ResaveRebuiltFiles
	Friend BackupBeforeOverwrite As Boolean = My.Settings.BackupBeforeOverwrite
	Friend SkipFilesWithRebuildErrors As Boolean = My.Settings.SkipFilesWithRebuildErrors
	Friend ForceCLFileUpdate As Boolean = My.Settings.ForceCLFileUpdate
	Friend DebugMode As Boolean = My.Settings.DebugMode

	Friend LogMachineToolsSkipped As Boolean = My.Settings.LogMachineToolsSkipped
	Friend LogPartFilesSkipped As Boolean = My.Settings.LogPartFilesSkipped
	Friend LogPostProcessorsSkipped As Boolean = My.Settings.LogPostProcessorsSkipped
	Friend OpenLogInExcel As Boolean = My.Settings.OpenLogInExcel
	Friend AutomaticallyCloseLogViewer As Boolean = My.Settings.AutomaticallyCloseLogViewer

	Friend DisplayLineNumbers As Boolean = My.Settings.DisplayLineNumbers
	Friend IgnoreBlankLines As Boolean = My.Settings.IgnoreBlankLines
	Friend IncludeColumnForComments As Boolean = My.Settings.IncludeColumnForComments
	Friend WorksheetPerOutputFile As Boolean = My.Settings.WorksheetPerOutputFile
	Friend SortByPartFile As Boolean = My.Settings.SortByPartFile
	Friend AlignNNumbers As Boolean = My.Settings.AlignNNumbers
	Friend HighlightNNumbers As Boolean = My.Settings.HighlightNNumbers

#End Region 'Configuration File Names

	Friend Sub CheckedListBoxKeyUp(sender As Object, e As KeyEventArgs)
		With e
			' Only Ctrl+A (check all) and Ctrl+D (uncheck all) are handled. The sender must be a
			' CheckedListBox, or DirectCast throws.
			If .Control Then
				Select Case .KeyCode
					Case Keys.A
						FormControlUtilities.CheckAllListItems(DirectCast(sender, CheckedListBox), True)

					Case Keys.D
						FormControlUtilities.UncheckAllListItems(DirectCast(sender, CheckedListBox))
				End Select
			End If
		End With
	End Sub

	Public Function TryGetPostTestAutomationParentFolder() As Boolean
		If Directory.Exists(PostTestAutomationParent) Then Return True
		' When the setting is blank, the folder picker starts in the Data folder under the install
		' path. Otherwise it starts from the stored, nonexistent folder.
		Dim initialDirectory As String = If(String.IsNullOrWhiteSpace(PostTestAutomationParent), Path.Combine(EspritRegistryUtilities.GetInstallPath, "Data"), PostTestAutomationParent)
		If DirectoryUtilities.TryGetFolder(My.Resources.SelectParentFolder, initialDirectory, False) Then
			' Whatever initialDirectory holds after a successful pick goes through the setter,
			' which also saves it to settings.
			PostTestAutomationParent = initialDirectory
			Return True
		Else
			Return False
		End If
	End Function

	Public Function GetRelativePath(path As String) As String
		' The prefix is not checked: parent C:\PTA and path C:\PTA\Parts\a.esp give \Parts\a.esp,
		' keeping the leading separator. A path shorter than the parent throws
		' ArgumentOutOfRangeException.
		Return path.Substring(_postTestAutomationParentLength)
	End Function

	Friend Sub RefreshList(Of TValue As IEnabled, T As BindingList(Of TValue))(bindingList As T, checkedListBox As CheckedListBox)
		With bindingList
			'			Since we set the binding later, this value will persist
			checkedListBox.DisplayMember = "Name"
			' Check states are applied by index, so the list box must already show bindingList's
			' items in the same order.
			For i As Integer = 0 To .Count - 1
				checkedListBox.SetItemChecked(i, .Item(i).Enabled)
			Next
		End With
	End Sub

	Friend Sub SetDataSource(bindingList As IBindingList, listBox As ListBox, Optional displayMember As String = "Name")
		With listBox
			' DisplayMember is set before DataSource so items are shown by that member as soon as
			' they bind.
			.DisplayMember = displayMember
			.DataSource = bindingList
		End With
	End Sub

	Friend Sub SetDataSource(bindingList As IBindingList, checkedListBox As CheckedListBox, Optional displayMember As String = "Name")
		With checkedListBox
			.DisplayMember = displayMember
			.DataSource = bindingList
		End With
	End Sub

	Friend Sub SetDataSource(bindingList As IBindingList, comboBox As ComboBox, Optional displayMember As String = "Name")
		With comboBox
			.DisplayMember = displayMember
			.DataSource = bindingList
		End With
	End Sub

	''' <summary>
	''' Returns True when cancellation has been requested, which tells the caller to stop.
	''' BackgroundWorker must be assigned first.
	''' </summary>
	Friend Function CheckProgress(progress As Integer) As Boolean
		With BackgroundWorker
			.ReportProgress(progress)
			Return .CancellationPending
		End With
	End Function

	Friend Function CheckProgress(progress As Integer, userState As Object) As Boolean
		With BackgroundWorker
			.ReportProgress(progress, userState)
			Return .CancellationPending
		End With
	End Function

End Module
