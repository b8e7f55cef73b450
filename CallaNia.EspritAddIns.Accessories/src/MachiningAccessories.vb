' Shared command handlers that act on the part operations of the active Esprit document. The
' handlers read the current group or prompt for an operation, then change technology values,
' toolpaths, grouping or visual attributes, and report through message boxes or the output window.
' Toolpath edits are wrapped in document undo transactions. The visualization fields keep state
' between calls, so VisualizeRapids works as an on/off toggle. The insert technology field keeps
' one modeless form instance across calls.
Option Explicit On
Option Strict On
Imports System.IO
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class MachiningAccessories
    ''' <summary>
    ''' Document visual attributes saved when the rapid view is switched on, so they can be re-added
    ''' when it is switched off.
    ''' </summary>
    Friend Shared previousVisualization As List(Of Esprit.VisualAttribute)
    ''' <summary>
    ''' Only tested for Nothing: a non-Nothing value marks the rapid view as currently on.
    ''' </summary>
    Friend Shared rapidVisualization As List(Of Esprit.VisualAttribute)
    ''' <summary>
    ''' Form instance handed to ModelessFormAssistant each time the manager is requested.
    ''' </summary>
    Friend Shared insertTechnologyManager As InsertTechnologyManager

    ''' <summary>
    ''' Lowers each operation's CL198 maximum RPM to the workpiece spindle's maximum when it exceeds
    ''' it; equal or lower values are left alone. For example, a spindle limit of 3000 with CL198 at
    ''' 4500 sets 3000 and records "op: 4500 -&gt; 3000". Automatic runs stay silent when nothing
    ''' changed.
    ''' </summary>
    Public Shared Sub CheckTurningMaximumRPMValues(Optional ByVal automatic As Boolean = False)
        Dim updatedOperations As New List(Of String)
        For Each o As Esprit.PartOperation In EspritManager.Document.PartOperations
            Dim tech As EspritTechnology.Technology = CType(o.Technology, EspritTechnology.Technology)
            If tech.HasClCode(CLCodes.CL.CL198_SPINDLE_MAX_RPM) Then
                Dim p = tech("198")
                ' Index 0 is the spindle limit and index 1 the operation's current value; CInt
                ' rounds a fractional parameter value.
                Dim rpms = {OperationUtilities.GetWorkpieceSpindleMaxRPM(o), CInt(p.Value)}
                If rpms(1) > rpms(0) Then
                    p.Value = rpms(0)
                    Dim opInfo = OperationUtilities.GetOperationInformation(o)
                    Dim s = String.Format("{0}: {1} -> {2}", opInfo, rpms(1), rpms(0))
                    updatedOperations.Add(s)
                End If
            End If
        Next

        Dim msg As String = Nothing
        If updatedOperations.Any() Then
            ' The header goes first so the joined message opens with it, followed by one line per
            ' changed operation.
            updatedOperations.Insert(0, My.Resources.CheckTurningMaximumRpmOperationsUpdated)
            msg = String.Join(vbNewLine, updatedOperations)
        ElseIf Not automatic Then
            msg = My.Resources.CheckTurningMaximumRpmNoUpdates
        End If

        If msg IsNot Nothing Then
            EventWindowUtilities.ShowMessage(msg, My.Resources.CheckTurningMaximumRPM)
        End If
    End Sub


	Public Shared Sub GroupDirtyOperations()
		' Replaces the current group with every operation that needs a rebuild.
		Dim dirtyOps = From item In EspritAnnex.OperationUtilities.GetPartOperations
					   Where item.NeedsRebuild
		If dirtyOps.Any Then
			' Cleared first so that only the dirty operations end up grouped.
			EspritManager.Group.Clear()
			dirtyOps.ToList.ForEach(Sub(item) item.Grouped = True)
			EspritManager.Document.Refresh()
		Else
			Connect.HelpManager.ShowMessage(My.Resources.GroupDirtyOperationsNoneExist, My.Resources.GroupDirtyOperationsToolTip, NameOf(GroupDirtyOperations))
		End If
	End Sub


	''' <summary>
	''' Uses the single grouped operation, or prompts for one, and adds a plunge mill only when its
	''' first tool is a mill carrying CL103 machine settings. A manager is created locally when the
	''' caller passes Nothing.
	''' </summary>
	Public Shared Sub PlungeMill(ByVal plungeMillManager As PlungeMillManager)
		Dim op As Esprit.PartOperation = Nothing
		' OrElse short-circuits, so the prompt appears only when the group is not exactly one
		' operation; Group is indexed from 1.
		If (EspritManager.Group.Count = 1 AndAlso GraphicObjectUtilities.IsPartOperation(EspritManager.Group(1), op)) OrElse
		 GraphicSelectionUtilities.TryGetOperation(My.Resources.SelectFinishOperationToPlungeMill, op) Then
			Dim tech As EspritTechnology.Technology = Nothing
			Dim tool1 As EspritTechnology.Tool = Nothing
			' The order matters: the mill and CL103 checks run only after tool1 has been obtained.
			If Not ToolUtilities.TryGetTool1(op, tool1) OrElse
			 Not ToolUtilities.IsMillTool(tool1) OrElse
			 Not tool1.HasClCode(CLCodes.CL.CL103_MACHINE_SETTINGS) Then
				MessageBox.Show(EspritAddIn.ApplicationWindow, My.Resources.PlungeMillInvalidOperationSelected, My.Resources.AddInFriendlyName)
			Else : If plungeMillManager Is Nothing Then
					plungeMillManager = New PlungeMillManager
				End If
				plungeMillManager.AddPlungeMill(op)
			End If
		End If
	End Sub


	Public Shared Sub ProjectToolpath()
		Dim projectZLevel As Double
		Dim oneOrMoreOpsSmashed As Boolean = False
		' The prompt defaults to 0 in the display format; on cancel or non-numeric input TryParse
		' fails and nothing happens.
		If Double.TryParse(InputBox("Enter project Z level", "Project Toolpath", projectZLevel.ToString(DisplayOptionsFormatter.FloatFormat)),
		 projectZLevel) Then
			ApplicationUtilities.StartProcessing()
			EspritManager.Document.OpenUndoTransaction()
			For Each op As Esprit.PartOperation In EspritManager.PartOperations
				If op.Grouped Then
					oneOrMoreOpsSmashed = True
					ToolPathUtilities.ProjectToolpath(op, projectZLevel, Nothing, False)
				End If
			Next
			' The flag tells the transaction whether any grouped operation was projected, and the
			' refresh runs only in that case.
			EspritManager.Document.CloseUndoTransaction(oneOrMoreOpsSmashed)
			If oneOrMoreOpsSmashed Then
				EspritManager.Document.Refresh()
			End If
			ApplicationUtilities.StopProcessing()
		End If
	End Sub


	Public Shared Sub RampToolpath()

	End Sub


	Public Shared Sub RampToolpathSection()

	End Sub

	Public Shared Sub SaveAllProcesses()
		' Stops with a warning when the document has no operations.
		If OperationUtilities.GetPartOperations.ToList.Count = 0 Then
			Connect.HelpManager.ShowWarning(My.Resources.SaveAllProcessesNoOperations, My.Resources.SaveAllProcessesToolTip,
			 NameOf(SaveAllProcesses))
			Return
		End If
		' A document that has never been saved has no path, so there is no folder to save the
		' processes beside it.
		If String.IsNullOrWhiteSpace(EspritManager.Document.DocumentProperties.Path) Then
			Connect.HelpManager.ShowWarning(My.Resources.SaveAllProcessesFileNotSavedEspritEdge, My.Resources.SaveAllProcessesToolTip,
			 NameOf(SaveAllProcesses))
			Return
		End If
		' Using disposes the dialog once it closes.
		Using saveProcessesDialog As New SaveProcessesDialog
			saveProcessesDialog.ShowDialog(EspritManager.ApplicationWindow)
		End Using
	End Sub


	''' <summary>
	''' Converts each chosen .prc file's technologies to their convertible types and saves the
	''' results beside the original under a suffixed, unique name. Files are tallied as not,
	''' partially or fully converted, and the totals are shown.
	''' </summary>
	Public Shared Sub ConvertProcessFileMachiningType()
		Dim openFileNames = FileUtilities.GetOpenFileNames(".prc", My.Resources.ConvertProcessSelectPrcFile, Nothing, Nothing, False)
		If openFileNames.Any Then
			' 0 is count of files not converted, 1 number partially converted, 2 number successfully converted
			Dim summary = New Integer() {0, 0, 0}
			' conversionTypeValue is 0 if any technologies cannot be converted, hence it is a partial conversion
			Dim convertedSuffixes = {
			 PathNameUtilities.RemoveInvalidPathCharacters(My.Resources.ConvertProcessSavePartiallyConvertedFileSuffix),
			 PathNameUtilities.RemoveInvalidPathCharacters(My.Resources.ConvertProcessSaveConvertedFileSuffix)}
			For Each processFileName In openFileNames
				Dim technologies As IEnumerable(Of EspritTechnology.ITechnology) = Nothing
				If TechnologyUtilities.TryOpenProcess(processFileName, technologies) Then
					Dim convertedTechnologies As New List(Of EspritTechnology.ITechnology)
					For Each itechnology In technologies
						Dim technologyType = itechnology.TechnologyType
						Dim newTechnologyType As EspritConstants.espTechnologyType = Nothing
						If TechnologyConversionUtilities.IsConvertibleType(technologyType, newTechnologyType) Then
							Dim newTechnology As EspritTechnology.Technology = Nothing
							If TechnologyConversionUtilities.TryConvertTechnologyType(itechnology, newTechnology) Then
								convertedTechnologies.Add(newTechnology)
							Else
								OutputWindowUtilities.WriteLine(My.Resources.ConvertProcessErrorConverting & " " &
								 itechnology.TechnologyType.ToString)
							End If
						Else
							OutputWindowUtilities.WriteLine(My.Resources.ConvertProcessNotConvertibleType & " " &
							 itechnology.TechnologyType.ToString)
						End If
					Next
					If convertedTechnologies.Any Then
						' CInt(True) is -1 in VB, so Abs gives 1 for a full conversion and 0 for a
						' partial one; for example, 5 of 5 converted picks the full suffix, while
						' 3 of 5 picks the partial one.
						Dim conversionTypeValue = Math.Abs(CInt(convertedTechnologies.Count = technologies.Count))
						Dim newProcessFileName = Path.Combine(Path.GetDirectoryName(processFileName),
						 Path.GetFileNameWithoutExtension(processFileName) & " - " &
						 convertedSuffixes(conversionTypeValue) & ".prc")
						' A unique name keeps an earlier converted file from being overwritten.
						newProcessFileName = PathNameUtilities.GetUniqueFileName(newProcessFileName)
						If TechnologyUtilities.TrySaveProcess(newProcessFileName, convertedTechnologies) Then
							' Offset by one because index 0 counts failures: partial conversions
							' land in 1 and full conversions in 2.
							summary(conversionTypeValue + 1) += 1
							OutputWindowUtilities.WriteLine(My.Resources.ConvertProcessCreatedNewProcessFile & vbNewLine &
							 newProcessFileName)
						Else
							summary(0) += 1
							OutputWindowUtilities.WriteLine(My.Resources.ConvertProcessUnableToSaveConvertedProcess & vbNewLine &
							 newProcessFileName)
						End If
					Else
						summary(0) += 1
						OutputWindowUtilities.WriteLine(My.Resources.ConvertProcessErrorNoConvertedTechnologiesToSave & vbNewLine &
						 processFileName)
					End If
				Else
					summary(0) += 1
					OutputWindowUtilities.WriteLine(My.Resources.ConvertProcessErrorUnableToOpenFile & vbNewLine &
					 processFileName)
				End If
			Next
			' The message starts as Nothing, which &= treats as empty, and only non-zero counts
			' add a line.
			Dim message As String = Nothing
			If summary(2) > 0 Then
				message &= StringUtilities.SafeFormat(My.Resources.ConvertProcessFilesCompletelyConverted,
				 "{0} file(s) completely converted.", summary(2)) & vbNewLine
			End If
			If summary(1) > 0 Then
				message &= StringUtilities.SafeFormat(My.Resources.ConvertProcessFilesPartiallyConverted,
				 "{0} file(s) partially converted.", summary(1)) & vbNewLine
			End If
			If summary(0) > 0 Then
				message &= StringUtilities.SafeFormat(My.Resources.ConvertProcessFilesNotConverted,
				 "{0} file(s) not converted.", summary(0)) & vbNewLine
			End If
			' The summary is written to the output window before the pointer to that window is
			' appended, so the pointer appears only in the dialog.
			OutputWindowUtilities.WriteLine(message)
			message &= vbNewLine & My.Resources.SeeOutputWindowForDetails
			Connect.HelpManager.ShowMessage(message, My.Resources.ConvertProcessFileMachiningTypeToolTip,
			 NameOf(ConvertProcessFileMachiningType))
		End If
	End Sub


	''' <summary>
	''' Grouped operations are smashed together as one undo step; with nothing grouped, the user is
	''' prompted repeatedly and each pick becomes its own undo step until the prompt is cancelled.
	''' </summary>
	Public Shared Sub SmashToolpath()
		Dim selected = (From item In OperationUtilities.GetPartOperations
						Where item.Grouped)
		If selected.Any Then
			EspritManager.Document.OpenUndoTransaction()
			selected.ToList.ForEach(Sub(operation) ToolPathUtilities.SmashToolPath(operation))
			EspritManager.Document.CloseUndoTransaction(True)
		Else
			Dim op As Esprit.PartOperation = Nothing
			Do While GraphicSelectionUtilities.TryGetOperation(My.Resources.SmashToolpathSelectOperation, op)
				EspritManager.Document.OpenUndoTransaction()
				ToolPathUtilities.SmashToolPath(op)
				EspritManager.Document.CloseUndoTransaction(True)
			Loop
		End If
	End Sub

	Public Shared Sub TryShowInsertTechnologyManager()
		' check if there are any operations in the file
		If OperationUtilities.GetPartOperations.Any Then
			ModelessFormAssistant.ShowModelessDialog(Of InsertTechnologyManager)(insertTechnologyManager, Nothing)
		Else
			Connect.HelpManager.ShowError(My.Resources.NoOperationsInCurrentDocument, My.Resources.InsertTechnologyManagerToolTip,
			 "InsertTechnologyManager")
		End If
	End Sub

	''' <summary>
	''' Toggles the rapid view. Switching it on requires a grouped operation and saves and removes
	''' the existing attributes. Switching it off removes all attributes, re-adds the saved ones and
	''' refreshes.
	''' </summary>
	Public Shared Sub VisualizeRapids()
		Dim doc = EspritManager.Document
		If rapidVisualization Is Nothing Then
			' show only rapid moves, ignore exsiting visualization attributes
			If GroupUtilities.OperationIsGrouped() Then
				If doc.VisualAttributes.Count > 0 Then
					' Copied into a list before RemoveAll, so the attributes can be restored
					' later.
					previousVisualization = (From item As Esprit.VisualAttribute In doc.VisualAttributes).ToList
				End If
				If previousVisualization IsNot Nothing AndAlso previousVisualization.Any Then
					doc.VisualAttributes.RemoveAll()
				End If
				rapidVisualization = New List(Of Esprit.VisualAttribute)
			End If
		Else
			' Cleared first so the next call switches the rapid view back on.
			rapidVisualization = Nothing
			doc.VisualAttributes.RemoveAll()
			If previousVisualization IsNot Nothing AndAlso previousVisualization.Any Then
				VisualAttributeUtilities.AddVisualizations(previousVisualization)
				previousVisualization = Nothing
			End If
			doc.Refresh
		End If
	End Sub

End Class
