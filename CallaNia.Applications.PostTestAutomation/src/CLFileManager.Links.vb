Partial Friend Class CLFileManager

	''' <summary>
	''' Lets the host finish the links calculation of the open document before it is saved or its
	''' NC output is made. True when the run was cancelled meanwhile (Esc in the log viewer).
	''' </summary>
	Private Function LinksCalculationCancelled() As Boolean
		Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Warning, {_machineToolName, partName, My.Resources.WaitingForLinks})
		activeDocument.FlushEvents()
		_LinksReady = Not Main.BackgroundWorker.CancellationPending
		If _LinksReady Then
			Main.BackgroundWorker.ReportProgress(5, My.Resources.LinksReady)
			Return False
		End If
		Main.BackgroundWorker.ReportProgress(5, My.Resources.LinksCalculationAborted)
		Return True
	End Function

End Class
