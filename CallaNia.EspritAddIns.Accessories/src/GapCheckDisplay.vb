' Lists candidate gaps between unmatched geometry end points in a grid, shortest first, and lets
' the user try to close them by intersection or undo those changes, either one at a time or all
' together. FindGaps pairs the unmatched points, keeps each point in at most one gap and binds the
' result. The grid selection then decides which gap the buttons act on and which pair of visual
' attributes is drawn heavy in the Esprit document. Tolerance and ignore-under values are read at
' load and written back when their text boxes validate; the ignore-under change also rebuilds the
' gap list. Adding an object to the group whose key was not among the checked ones closes the
' form.
Imports System.ComponentModel
Imports System.Configuration
Imports System.Linq
Imports Esprit
Imports EspritConstants
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class GapCheckDisplay

#Region " Fields "

	Private espritDocument As Document

	''' <summary>
	''' Every end point under check; it is replaced only when FindGaps is given a list, and
	''' ignore-under changes read it again.
	''' </summary>
	Private endPoints As List(Of GapCheckPointData)
	''' <summary>
	''' Current gaps in ascending distance order; a grid row index is used directly as an index into
	''' this list.
	''' </summary>
	Private gaps As BindingList(Of GapCheckGapData)
	Private espritGroup As Group
	''' <summary>
	''' Encoded keys of the objects that were checked; group_OnAdd compares each added object
	''' against these.
	''' </summary>
	Private originalGroupKeys As List(Of String)

	Private dataGridManager As DataGridViewManager
	Private formManager As FormManager

	''' <summary>
	''' Holds two entries per gap row, so row r owns entries 2r and 2r+1.
	''' </summary>
	Private ReadOnly visualAttributes As New List(Of VisualAttribute)
	''' <summary>
	''' Index of the first entry of the highlighted row, or Nothing until a row has been selected.
	''' </summary>
	Private visualizationIndex As Integer?

	''' <summary>
	''' Releases the unmanaged icon handle made by GetHicon, which Icon.FromHandle does not take
	''' ownership of.
	''' </summary>
	Private Declare Function DestroyIcon Lib "user32.dll" (hIcon As IntPtr) As Boolean

#End Region

#Region " Properties "

	''' <summary>
	''' Bound to txtGapTolerance; gaps at or under this distance get the Info back colour.
	''' </summary>
	Public Property GapCheckTolerance As Double

#End Region

#Region " Construction "

	Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
		Connect.HelpManager.ShowHelp(Me)
		' Marking the event handled keeps help from also being requested from parent controls.
		hevent.Handled = True
		MyBase.OnHelpRequested(hevent)
	End Sub

	Protected Overrides Sub OnLoad(e As EventArgs)
		MyBase.OnLoad(e)

		dataGridManager = New DataGridViewManager(dgvGaps, "F6")
		dataGridManager.Alignment.Add("DisplayDistance", DataGridViewContentAlignment.MiddleRight)

		Dim iconHandle = My.Resources.GapCheck16.GetHicon
		Using handleIcon = Icon.FromHandle(iconHandle)
			' The clone owns its own copy, so the form icon stays valid after the source handle is
			' destroyed.
			Icon = DirectCast(handleIcon.Clone(), Icon)
		End Using
		If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iconHandle)
		formManager = New FormManager(Me, My.Settings, True)

		' Init tolerance.
		GapCheckTolerance = EspritAddIn.Application.Configuration.GapTolerance
		DisplayOptionsFormatter.BindDouble(txtGapTolerance, Me, NameOf(GapCheckTolerance), True, True)

		' Init ignore under.
		txtIgnoreUnder.Text = My.Settings.GapCheckDisplayIgnoreGapsUnder.ToString()
	End Sub

#End Region

#Region " EventHandlers "

	Private Sub btnTryIntersect_Click(sender As Object, e As EventArgs) _
	 Handles btnTryIntersect.Click

		' With no selected row, GetSelectedGap would have no row to read.
		If dgvGaps.SelectedRows.Count = 0 Then Exit Sub

		Dim selectedRowIndex As Integer
		Dim selectedGapData = GetSelectedGap(selectedRowIndex)

		If Not selectedGapData.IsOpen Then Exit Sub

		Dim isDone = selectedGapData.TryIntersect(True)
		If Not isDone Then Exit Sub

		' Runs only after a successful intersection, so the grid, the drawing and the buttons are
		' redrawn only when a gap changed.
		Refresh(selectedGapData)
	End Sub

	Private Sub btnTryIntersectAll_Click(sender As Object, e As EventArgs) _
	 Handles btnTryIntersectAll.Click

		Dim anyDone = False
		For Each gapData In gaps
			If Not gapData.IsOpen Then Continue For

			Dim isDone = gapData.TryIntersect(False)
			If Not isDone Then Continue For

			anyDone = True
		Next

		' Redraws once after the loop rather than once per gap, and not at all when nothing
		' changed.
		If Not anyDone Then Exit Sub

		Dim selectedRowIndex As Integer
		Dim selectedGapData = GetSelectedGap(selectedRowIndex)

		Refresh(selectedGapData)
	End Sub

	Private Sub btnTryModify_Click(sender As Object, e As EventArgs) _
	 Handles btnTryModify.Click

	End Sub

	Private Sub btnTryModifyAll_Click(sender As Object, e As EventArgs) _
	 Handles btnTryModifyAll.Click

	End Sub

	Private Sub btnUndo_Click(sender As Object, e As EventArgs) _
	 Handles btnUndo.Click

		If dgvGaps.SelectedRows.Count = 0 Then Exit Sub

		Dim selectedRowIndex As Integer
		Dim selectedGapData = GetSelectedGap(selectedRowIndex)

		' Only a modified gap has anything to undo.
		If Not selectedGapData.WasModified Then Exit Sub

		Dim isDone = selectedGapData.Undo()
		If Not isDone Then Exit Sub

		Refresh(selectedGapData)
	End Sub

	Private Sub btnUndoAll_Click(sender As Object, e As EventArgs) _
	 Handles btnUndoAll.Click

		Dim anyDone As Boolean = False
		For Each gapData In gaps
			If Not gapData.WasModified Then Continue For

			Dim isDone = gapData.Undo()
			If Not isDone Then Continue For

			anyDone = True
		Next

		If Not anyDone Then Exit Sub

		Dim selectedRowIndex As Integer
		Dim selectedGapData = GetSelectedGap(selectedRowIndex)

		Refresh(selectedGapData)
	End Sub

	Private Sub dgvGaps_SelectionChanged(sender As Object, e As EventArgs) _
	 Handles dgvGaps.SelectionChanged

		If dgvGaps.SelectedRows.Count = 0 Then Exit Sub

		' Reset last selected row line weights.
		If visualizationIndex.HasValue AndAlso visualizationIndex.Value < visualAttributes.Count - 1 Then
			SetLineWeight(visualizationIndex.Value, espLineWeight.espMediumLine)
		End If

		Dim selectedRowIndex As Integer
		Dim gapData = GetSelectedGap(selectedRowIndex)

		' Set button enabled.
		SetButtonsEnabled(gapData)

		' Display selected row.
		visualizationIndex = 2 * selectedRowIndex
		SetLineWeight(visualizationIndex.Value, espLineWeight.espHeavyLine)
		espritDocument.Refresh()
	End Sub

	Private Sub group_OnAdd(ByRef objects As Array, DigitizedInfo As Object)
		Dim objectsCast = objects.Cast(Of Object)

		For Each item In objectsCast
			Dim key = espritDocument.EncodeTechnologyGeometry(New Object() {item})

			' Objects that were already part of the check are ignored.
			If originalGroupKeys.Contains(key) Then Continue For

			' The first added object that was not checked closes the form, since the gap list no
			' longer matches the geometry.
			Close()
			Exit Sub
		Next
	End Sub

	''' <summary>
	'''    When the textbox is clicked or when the text box receives focus from keyboard navigation select all the text.
	''' </summary>
	''' <remarks></remarks>
	Private Sub textBox_ClickOrEnter(sender As Object, e As EventArgs) _
	 Handles txtIgnoreUnder.Click, txtIgnoreUnder.Enter, txtGapTolerance.Click, txtGapTolerance.Enter

		Dim textBox = DirectCast(sender, TextBox)

		' Selects all only when focus arrives, after pending mouse input is handled, so clicking
		' inside a box that already has focus places the caret.
		If Not TypeOf e Is MouseEventArgs Then textBox.BeginInvoke(New MethodInvoker(AddressOf textBox.SelectAll))
	End Sub

	Private Sub txtGapCheckTolerance_Validated(sender As Object, e As EventArgs) _
	 Handles txtGapTolerance.Validated

		EspritAddIn.Application.Configuration.GapTolerance = CDbl(txtGapTolerance.Text)

		' Recolours rows because the count within tolerance may have changed.
		SetDataGridRowsBackColor()
	End Sub

	Private Sub txtIgnoreUnder_Validated(sender As Object, e As EventArgs) _
	 Handles txtIgnoreUnder.Validated

		Dim ignoreUnder As Double
		If Not Double.TryParse(txtIgnoreUnder.Text, ignoreUnder) Then Exit Sub

		Dim settings = My.Settings
		settings.GapCheckDisplayIgnoreGapsUnder = ignoreUnder
		settings.Save()

		' Points are collected again from the stored end points, so the new threshold is applied
		' to the full set.
		Dim unmatchedPoints = FeatureAccessories.GetUnmatchedPoints(endPoints)

		' If there are unmatched points suggest new gaps.
		If unmatchedPoints.Any AndAlso FindGaps(unmatchedPoints) Then Exit Sub

		' A No answer hides and closes the form, while any other answer clears the grid.
		If FeatureAccessories.LowerGapThreshold() = DialogResult.No Then
			Hide()
			Close()
		Else
			dgvGaps.DataSource = Nothing
		End If
	End Sub

#End Region

#Region " Methods "

	''' <summary>
	''' Returns True and rebinds the grid only when at least one gap is left; otherwise the grid and
	''' the gaps field are left unchanged.
	''' </summary>
	Friend Function FindGaps(unmatchedPoints As List(Of GapCheckPointData),
	  Optional endPoints As List(Of GapCheckPointData) = Nothing, Optional checkedObjects As List(Of String) = Nothing) As Boolean


		Dim gapsList = New List(Of GapCheckGapData)
		' The optional arguments replace the stored state only when passed, so a later call with
		' just the points keeps the earlier end points and keys.
		If endPoints IsNot Nothing Then Me.endPoints = endPoints
		If checkedObjects IsNot Nothing Then originalGroupKeys = checkedObjects

		' Generate the raw List.
		For index = 0 To unmatchedPoints.Count - 2
			Dim start As Integer = index + 1
			For offset = start To unmatchedPoints.Count - 1
				Dim gapData = GapCheckGapData.GetGapCheckGapData(unmatchedPoints, index, offset)
				If gapData IsNot Nothing Then gapsList.Add(gapData)
			Next
		Next

		' Order list by gap length.
		gapsList = gapsList.OrderBy(Function(item) item.Distance).ToList()

		' Remove cross-referenced points and try to get enough gaps.
		Dim gapIndex = 1
		Do While gapIndex < gapsList.Count
			Dim indices = gapsList(gapIndex).Indices
			' A gap is dropped when a shorter gap already uses either of its end points, so each
			' point ends up in one gap at most. For example, with AB = 0.1, BC = 0.2 and AC = 0.5,
			' only AB remains. Walking up from the shortest gap means only shorter gaps that were
			' kept are compared, and the index advances only when its gap is kept.
			Dim anyShadowed As Boolean = gapsList.Take(gapIndex).Any(Function(item) item.Indices.Contains(indices(0)) OrElse item.Indices.Contains(indices(1)))
			If anyShadowed Then gapsList.RemoveAt(gapIndex) Else gapIndex += 1
		Loop

		' If gaps exist add them to the form.
		If gapsList.Any Then
			gaps = New BindingList(Of GapCheckGapData)(gapsList)
			SetDataSource()

			Return True
		End If

		Return False
	End Function

	Private Function GetSelectedGap(Optional ByRef returnSelectedRowIndex As Integer = 0) As GapCheckGapData
		' Expects at least one selected row; the row index is also handed back through the ByRef
		' argument.
		returnSelectedRowIndex = dgvGaps.SelectedRows(0).Index

		Return gaps(returnSelectedRowIndex)
	End Function

	Private Sub Refresh(selectedGapData As GapCheckGapData)
		dataGridManager.UpdateGrid(False)
		espritDocument.Refresh()
		SetButtonsEnabled(selectedGapData)
	End Sub

	Private Sub SetButtonsEnabled(selectedGapData As GapCheckGapData)
		btnUndo.Enabled = selectedGapData.WasModified
		' A modified gap can only be undone, while an unmodified one can be intersected or
		' modified.
		btnTryIntersect.Enabled = Not selectedGapData.WasModified
		btnTryModify.Enabled = Not selectedGapData.WasModified
	End Sub

	Private Sub SetDataGridRowsBackColor()
		Dim countGapsWithinTolerance As Integer =
		   gaps.Where(Function(item) item.Distance <= GapCheckTolerance).Count

		For i As Integer = 0 To countGapsWithinTolerance - 1
			dgvGaps.Rows(i).DefaultCellStyle.BackColor = SystemColors.Info
		Next
		For i As Integer = countGapsWithinTolerance To dgvGaps.Rows.Count - 1
			dgvGaps.Rows(i).DefaultCellStyle.BackColor = Color.Yellow
		Next
		dgvGaps.Refresh()
	End Sub

	Private Sub ResetLineWeight()
		' Sets every visual attribute back to medium weight.
		visualAttributes.ForEach(Function(item) item.LineWeight = espLineWeight.espMediumLine)
	End Sub

	Private Sub SetLineWeight(index As Integer, lineWeight As espLineWeight)
		With visualAttributes
			.Item(index).LineWeight = lineWeight
			.Item(index + 1).LineWeight = lineWeight
		End With
	End Sub

#End Region

End Class
