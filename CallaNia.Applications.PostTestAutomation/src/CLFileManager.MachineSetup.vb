Imports System.IO
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Friend Class CLFileManager

	''' <summary>
	''' Saves the open document's machine setup as machineSetupFiles(0) (.ems) and exports it as
	''' machineSetupFiles(1) (.xml); the export is written to a temporary file, then copied there.
	''' The machine setup output's result is reported when it was requested.
	''' </summary>
	Private Sub SaveMachineSetup(machineSetupFiles As String(), machineSetupRequested As Boolean)

		' The export goes first to a temporary file from GetTempFileName, and reaches
		' machineSetupFiles(1) only through the copy below, which deletes the temporary file.
		Dim emsSaved, xmlExported As Boolean, exportFile As String = Path.GetTempFileName()

		With activeDocument.InitialMachineSetup
			Try
				' A failed save is swallowed and leaves emsSaved False.
				.Save(FileName:=machineSetupFiles(0))
				emsSaved = True
			Catch ex As Exception
			End Try
			' The .ems outcome is reported at warning level whether it succeeded or not.
			Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning,
				userState:={_machineToolName, partName, If(emsSaved, My.Resources.MachineSetupEmsSuccessfullySaved, My.Resources.WarningUnableToSaveMachineSetup)})
			Try
				' The export is tried even when the save failed, because each step keeps its own
				' flag.
				.Export(FileName:=exportFile)
				xmlExported = True
			Catch ex As Exception
			End Try
		End With

		If Not xmlExported Then
			Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning, userState:={_machineToolName, partName, My.Resources.WarningUnableToExportMachineSetup})
		ElseIf FileUtilities.TryOverwriteFile(source:=exportFile, deleteSource:=FileUtilities.DeleteSourceAfterCopy.Always, destination:=machineSetupFiles(1)) Then
			Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning, userState:={_machineToolName, partName, My.Resources.MachineSetupXmlSuccessfullyExported})
		Else
			Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning, userState:={_machineToolName, partName, My.Resources.WarningMachineSetupExportedButUnableToCopy})
			' Cleared so that a failed copy counts the same as a failed export in the result
			' below.
			xmlExported = False
		End If

		' The output counts as created only when both files reached their places; for example, a
		' saved .ems with a failed copy gives TestOutputNotCreated.
		If machineSetupRequested Then Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Result,
			userState:={_machineToolName, partName, My.Resources.NotApplicableAbbreviation, PostOutputType.OutputTypeNames(OutputFileType.MachineSetup),
			If(emsSaved AndAlso xmlExported, My.Resources.TestOutputSuccessfullyCreated, My.Resources.TestOutputNotCreated)})

	End Sub

End Class
