Imports System.IO
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Friend Class CLFileManager

	''' <summary>
	''' Keeps the lookup table that the host wrote with the CL file beside the cached CL file, as
	''' P.lookup, and hands it on with it; with no lookup table the cached one is removed and none is
	''' used. When the cached one cannot be overwritten a temporary copy is used and False is
	''' returned, so the cache is left looking stale.
	''' </summary>
	Private Function TryCacheLookupFile(hostLookupFile As String, ByRef returnLookupFile As String) As Boolean

		returnLookupFile = clBasePath & ".lookup"

		If String.IsNullOrEmpty(hostLookupFile) OrElse Not File.Exists(path:=hostLookupFile) Then
			FileUtilities.TryDeleteFile(filePath:=returnLookupFile)
			returnLookupFile = Nothing
			Return True
		End If

		If FileUtilities.TryOverwriteFile(source:=hostLookupFile, destination:=returnLookupFile) Then Return True

		Main.BackgroundWorker.ReportProgress(percentProgress:=PostTestUtilities.ProgressReportingLevel.Warning, userState:={_machineToolName, partName, My.Resources.WarningUnableToOverwriteLookupTable})
		returnLookupFile = Path.GetTempFileName()
		FileUtilities.TryOverwriteFile(source:=hostLookupFile, destination:=returnLookupFile)
		Return False

	End Function

End Class
