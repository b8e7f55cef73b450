' Loads a picked location into one of two measurement slots, indexed 0 and 1, and keeps that
' slot's snap list, face UV menu items, highlight graphics, coordinate grid and menu states in
' step with it. SetMeasurementElement does the per-type element work, records the location in
' element0Location or element1Location, and then hands off to SetMeasurementLocation. When the
' distance measurement reports both locations set, SetMeasurementLocation also refreshes the angle
' and delta grids and draws a segment between the two points. SetMeasureMode decides which slot is
' active and which is the datum, and recolors labels and graphics to match. The per-slot arrays
' (visualElement, visualLocation, locationOnFace, previousSelectionWasFace and the previous snap
' arrays) persist between calls and carry state from one pick to the next.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.AttributesUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.GraphicsSelectors
Imports CallaNia.AnnexLibraries.EspritAnnex.SelectionSetUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.VisualAttributeUtilities
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritConstants
Imports EspritGeometry

Partial Public Class MeasureControl
	Inherits System.Windows.Forms.UserControl

	''' <summary>
	''' Select Case True tests the cases in order and the first match wins, so an object that
	''' implements several of these types takes the earliest branch. A location that matches no case
	''' leaves element, length, index and snap unset, so only the menu, visual and coordinate
	''' updates below apply to it.
	''' </summary>
	Private Sub SetMeasurementElement(ByVal location As ILocation, controlIndex As Integer)
		' Clears any previous angle reference; only the line and bounded-element branches call
		' SetMeasurementAngleBetween to set it again.
		activeAngleMeasurements.AngleBetween = Nothing
		ClearSnapDataSource(controlIndex)
		Dim element As Object = Nothing
		Dim visualElementItemIndex As Integer?
		Dim visualElementLength As Double? = Nothing
		Dim visualElementItemCount As Integer?
		Dim locationOnElementText As String = Nothing
		Dim setSnapLocationForFace As Boolean = False
		' Starts the slot with no face, so a non-face pick leaves Nothing here; the checks against
		' locationOnFace(0) and locationOnFace(1) depend on this.
		locationOnFace(controlIndex) = Nothing
		Dim snapLocation As Integer?
		Select Case True
			Case TypeOf location Is ILocationOnElementBoundedArc
				Dim locationOnCircularArc As ILocationOnElementBoundedArc = CType(location, ILocationOnElementBoundedArc)
				With locationOnCircularArc
					' A SnapLocation of zero or less means no snap has been chosen yet, so it is
					' filled from the arc/circle default or this slot's previous arc/circle
					' choice.
					If .SnapLocation <= 0 Then
						SetSnapLocation(locationOnCircularArc, controlIndex, DefaultMeasureOptionsProvider.DefaultMeasureOptions.DefaultSnapLocationArcCircle, previousSnapLocationArcCircle)
					End If

					element = .Element
					visualElementItemIndex = .ElementIndex
					visualElementLength = .Length
					locationOnElementText = .LocationOnElement
					visualElementItemCount = .MaximumElementIndex
					snapLocation = .SnapLocation
					' The offered snap list depends on whether the point was digitized, and it is
					' selected at the location's own snap value.
					SetSnapDataSource(controlIndex, GetSnapLocationsArcCircle(controlIndex, .WasDigitized), .SnapLocation)
				End With
			Case TypeOf location Is LocationOnCurve
				Dim locationOnCurve As LocationOnCurve = CType(location, LocationOnCurve)
				With locationOnCurve
					element = .Element
					visualElementLength = .Length
					locationOnElementText = .LocationOnElement
					If .SnapLocation <= 0 Then
						SetSnapLocation(locationOnCurve, controlIndex, DefaultMeasureOptionsProvider.DefaultMeasureOptions.DefaultSnapLocation, previousSnapLocation)
					End If

					snapLocation = .SnapLocation
					' Curves always use the digitized snap list, whatever WasDigitized says.
					SetSnapDataSource(controlIndex, SnapLocationsDigitized(controlIndex), .SnapLocation)
				End With
			Case TypeOf location Is LocationOnFace
				locationOnFace(controlIndex) = CType(location, LocationOnFace)
				element = locationOnFace(controlIndex).SolidFace
				' element0Location and element1Location still hold the previous pick at this
				' point, because they are only replaced near the end of this method, so the old
				' face location's UV can be cleared here.
				If previousSelectionWasFace(controlIndex) Then
					DirectCast(If(controlIndex = 0, element0Location, element1Location), LocationOnFace).ClearUV()
				End If

				GoToUVContextMenuItem(controlIndex).Available = True
				GoToUVMenuItem(controlIndex).Available = True
				' A face in slot 0 enables slot 0's Go To UV items. A face in slot 1, while slot 0
				' has no face, hides slot 0's items.
				If controlIndex = 0 Then
					GoToUVContextMenuItem(0).Enabled = True
					GoToUVMenuItem(0).Enabled = True
				ElseIf locationOnFace(0) Is Nothing Then
					GoToUVContextMenuItem(0).Available = False
					GoToUVMenuItem(0).Available = False
				End If

				' Marks this pick as a face. The exit-from-face block below uses the mark, and it
				' is then stored as previousSelectionWasFace.
				setSnapLocationForFace = True
				SetLocationOnFaceUV(CType(location, LocationOnFace), controlIndex)
			' Indexable locations supply only an item index and count. With element left Nothing,
			' no element highlight is drawn and the Group items are disabled.
			Case TypeOf location Is LocationIndexable
				Dim locationIndexable As LocationIndexable = CType(location, LocationIndexable)
				With locationIndexable
					visualElementItemIndex = .ElementIndex
					visualElementItemCount = .MaximumElementIndex
				End With
			Case TypeOf location Is LocationOnLine
				' For a line, the snap box text is bound to DistanceAlong instead of being given a
				' snap list.
				SetDataBindings(SnapBox(controlIndex), location, "DistanceAlong")
				Dim locationOnLine As LocationOnLine = CType(location, LocationOnLine)
				element = locationOnLine.Element
				SetMeasurementAngleBetween(location, controlIndex)
			Case TypeOf location Is ILocationOnElementBounded
				Dim locationOnElementBounded As ILocationOnElementBounded = CType(location, ILocationOnElementBounded)
				With locationOnElementBounded
					If .SnapLocation <= 0 Then
						SetSnapLocation(locationOnElementBounded, controlIndex, DefaultMeasureOptionsProvider.DefaultMeasureOptions.DefaultSnapLocation, previousSnapLocation)
					End If

					element = .Element
					visualElementItemIndex = .ElementIndex
					visualElementLength = .Length
					locationOnElementText = .LocationOnElement
					visualElementItemCount = .MaximumElementIndex
					snapLocation = .SnapLocation
					SetSnapDataSource(controlIndex, GetSnapLocations(controlIndex, .WasDigitized), .SnapLocation)
					SetMeasurementAngleBetween(location, controlIndex)
				End With
		End Select

		' Runs only when the previous pick in this slot was a face and this one is not. It
		' restores the Length and Location group boxes and column layout that face mode changed to
		' U/V.
		If previousSelectionWasFace(controlIndex) AndAlso Not setSnapLocationForFace Then
			' If slot 0 leaves face mode while slot 1 has no face, slot 0's UV items stay visible
			' but disabled; in every other case this slot's UV items are hidden.
			If controlIndex = 0 AndAlso locationOnFace(1) Is Nothing Then
				GoToUVContextMenuItem(0).Enabled = False
				GoToUVMenuItem(0).Enabled = False
			Else
				GoToUVContextMenuItem(controlIndex).Available = False
				GoToUVMenuItem(controlIndex).Available = False
			End If

			SuspendLayout(controlIndex)
			ResetGroupBox(LengthOrFaceUGroup(controlIndex), LengthBox(controlIndex), My.Resources.Resources.Length, GetElementColor(controlIndex))
			ResetGroupBox(LocationOrFaceVGroup(controlIndex), SnapBox(controlIndex), My.Resources.Resources.Location, GetElementColor(controlIndex))
			ResetColumnStyles(ElementLayoutPanel(controlIndex))
			ResumeLayout(controlIndex)
		End If

		previousSelectionWasFace(controlIndex) = setSnapLocationForFace
		GroupElementContextMenuItem(controlIndex).Enabled = element IsNot Nothing
		GroupElementMenuItem(controlIndex).Enabled = element IsNot Nothing
		SetElementItemIndex(controlIndex, visualElementItemIndex, visualElementItemCount)
		SmashElementContextMenuItem(controlIndex).Enabled = True
		SmashElementMenuItem(controlIndex).Enabled = True
		' The element's location text replaces the snap box text only when the snap value is 4.
		' For face, line and indexable picks snapLocation has no value, so Equals(4) is False and
		' the text is left alone.
		If Not String.IsNullOrWhiteSpace(locationOnElementText) AndAlso snapLocation.Equals(4) Then
			SnapBox(controlIndex).Text = locationOnElementText
		End If

		' The old highlight is removed before a new one is made, so each slot keeps at most one
		' element visual in the document.
		If visualElement(controlIndex) IsNot Nothing Then
			document?.VisualAttributes?.Remove(visualElement(controlIndex))
		End If
		If element IsNot Nothing Then
			visualElement(controlIndex) = Visualize(element, GetElementColor(controlIndex), GetElementWeight(controlIndex), espLineType.espLINESOLID, False)
		Else
			visualElement(controlIndex) = Nothing
		End If

		With LengthBox(controlIndex)
			.DataBindings.Clear()
			' Length is bound only when the branch found a length (arc, curve or bounded element);
			' otherwise the box is emptied.
			If visualElementLength.HasValue Then
				.DataBindings.Add("Text", location, "Length")
			Else
				.Text = Nothing
			End If
		End With

		' The slot is stored only after the face UV clearing above has used the previous value.
		If controlIndex = 0 Then
			element0Location = location
		Else
			element1Location = location
		End If

		SetMeasurementLocation(location, controlIndex)
	End Sub

	''' <summary>
	''' Builds the slot's coordinate object. A full arc, meaning a sweep within tolerance of 360,
	''' also gets a diameter. For example, radius 5 with sweep 360 gives (point, 5, 10), while sweep
	''' 90 gives (point, 5).
	''' </summary>
	Private Sub SetMeasurementLocation(ByVal location As ILocation, controlIndex As Integer)
		Dim locationCoordinate As EspritGeometryBase.IComPoint = location.Location
		Dim visualLocationItem As ILocationOnElementBoundedArc = TryCast(location, ILocationOnElementBoundedArc)
		If visualLocationItem IsNot Nothing Then
			With visualLocationItem
				If SystemToleranceProvider.EqualWithinTolerance(.Sweep, 360) Then
					activeCoordinates(controlIndex) = New LocationCoordinates(locationCoordinate, .Radius, 2 * .Radius)
				Else
					activeCoordinates(controlIndex) = New LocationCoordinates(locationCoordinate, .Radius)
				End If
			End With
		Else
			activeCoordinates(controlIndex) = New LocationCoordinates(locationCoordinate)
		End If

		CoordinateGrid(controlIndex).SelectedObject = activeCoordinates(controlIndex)
		' A location with no coordinate disables Create Point for this slot.
		CreatePointContextMenuItem(controlIndex).Enabled = locationCoordinate IsNot Nothing
		CreatePointMenuItem(controlIndex).Enabled = locationCoordinate IsNot Nothing

		refreshDataEnabled = True

		' Each measurement object takes this slot's point as the end with the same index.
		activeAngleMeasurements(controlIndex) = locationCoordinate
		activeDistanceMeasurements(controlIndex) = locationCoordinate
		activeDistanceMeasurements2D(controlIndex) = locationCoordinate

		If visualLocation(controlIndex) IsNot Nothing Then
			document?.VisualAttributes?.Remove(visualLocation(controlIndex))
		End If

		visualLocation(controlIndex) = Visualize(locationCoordinate, GetLocationColor(controlIndex), GetLocationWeight(controlIndex), espLineType.espLINESOLID, False)

		' The grids, segment, log line and shortest-distance button are updated only when the
		' distance measurement reports its locations as set.
		If activeDistanceMeasurements.LocationsSet Then
			AnglesGrid.SelectedObject = activeAngleMeasurements
			ResetDeltaGridItemToRoot(Delta1Grid)
			Delta1Grid.SelectedObject = activeDistanceMeasurements
			ResetDeltaGridItemToRoot(Delta2Grid)
			Delta2Grid.SelectedObject = activeDistanceMeasurements2D

			If visualMeasurement IsNot Nothing Then
				document?.VisualAttributes?.Remove(visualMeasurement)
			End If

			' The segment is built once from both stored locations and then reused; later calls
			' move only the end that matches this slot.
			If measurementSegment Is Nothing Then
				measurementSegment = ComGeometryUtilities.GetComSegment(element0Location.Location, element1Location.Location)
			Else
				Select Case controlIndex
					Case 0
						measurementSegment.StartPoint = locationCoordinate
					Case 1
						measurementSegment.EndPoint = locationCoordinate
				End Select
			End If

			visualMeasurement = Visualize(measurementSegment, My.Settings.MeasuredDistanceColor, My.Settings.MeasuredDistanceWeight, My.Settings.MeasuredDistanceLineType, False)
			ContextCreateSegmentOnMeasurement.Enabled = True
			CreateSegmentOnMeasurement.Enabled = True
			SetDataBindings(TotalDistanceTextBox, activeDistanceMeasurements2D, "TotalDistance")

			' When logging is on, one CSV-style line of both selections and the total distance is
			' written, except for slot 1 picks in Queue mode.
			If ContextLogTotalDistance.Checked AndAlso Not (activeMeasureMode.Equals(MeasureMode.Queue) AndAlso controlIndex = 1) Then
				OutputWindowUtilities.WriteLine($"{Element0.Text}, {Element0Item.Value}, {Snap0.Text}, {Element1.Text}, {Element1Item.Value}, {Snap1.Text}, {TotalDistanceTextBox.Text}")
			End If

			GetShorty.Enabled = True
		End If

		' Every new location makes the visualization visible again, so the toggle is reset to
		' offer Hide.
		ContextVisualizationVisibility.Enabled = True
		ContextVisualizationVisibility.Text = My.Resources.Resources.HideVisualization
		VisualizationVisibility.Enabled = True
		VisualizationVisibility.Text = My.Resources.Resources.HideVisualization
		visualizationVisible = True
		document.Refresh()
	End Sub

	''' <summary>
	''' The selector is disabled while slots, labels and prompts change, and it is enabled again at
	''' the end.
	''' </summary>
	Private Sub SetMeasureMode(ByVal mode As MeasureMode)
		ActiveGraphicsSelector.Enabled = False
		activeMeasureMode = mode
		SetModeButton()
		If activeMeasureMode = MeasureMode.Datum2 OrElse activeMeasureMode = MeasureMode.Datum1 Then
			' In the datum modes, the mode's numeric value is the datum slot and the other slot is
			' active; a mode value of 1 gives a datum slot of 1 and an active slot of (1 + 1) Mod
			' 2 = 0.
			activeElementIndex = (CInt(mode) + 1) Mod 2
			inactiveElementIndex = CInt(mode)
			Dim changeColor As Boolean = False
			If DefaultMeasureOptionsProvider.DefaultMeasureOptions.ColorLabels Then
				SetControlAttributesDatumColor(inactiveElementIndex)
				SetControlAttributesNonDatumColor(activeElementIndex)
			Else
				SetControlAttributesDatum(inactiveElementIndex)
				SetControlAttributesNonDatum(activeElementIndex)
			End If

			SetGroupTextDatum()
			' Or is used instead of OrElse so that both slots are recolored; the view is refreshed
			' only if either call changed something.
			changeColor = SetVisualAttributesDatum(inactiveElementIndex) Or SetVisualAttributesNonDatum(activeElementIndex)
			If changeColor Then
				document.Refresh()
			End If

			' The datum prompt is shown until the datum slot has a selected element.
			ActiveGraphicsSelector.Prompt = If(ElementSelection(inactiveElementIndex).SelectedItem Is Nothing, My.Resources.Resources.SelectDatumElementPrompt, My.Resources.Resources.SelectElementPrompt)
		Else
			' Outside the datum modes, slot 1 becomes active once the second element is chosen,
			' and slot 0 is active otherwise.
			If Element1.SelectedItem IsNot Nothing Then
				activeElementIndex = 1
				inactiveElementIndex = 0
			Else
				activeElementIndex = 0
				inactiveElementIndex = 1
			End If

			If ElementSelection(0).SelectedItem Is Nothing Then
				ActiveGraphicsSelector.Prompt = My.Resources.Resources.SelectFirstElementPrompt
			ElseIf ElementSelection(1).SelectedItem Is Nothing Then
				ActiveGraphicsSelector.Prompt = My.Resources.Resources.SelectSecondElementPrompt
			Else
				ActiveGraphicsSelector.Prompt = My.Resources.Resources.SelectElementPrompt
			End If

			FirstElementGroup.Text = If(Element0Item.Visible, My.Resources.Resources.FirstElementAndItem, My.Resources.Resources.FirstElement)
			SecondElementGroup.Text = If(Element1Item.Visible, My.Resources.Resources.SecondElementAndItem, My.Resources.Resources.SecondElement)
			If DefaultMeasureOptionsProvider.DefaultMeasureOptions.ColorLabels Then
				SetControlAttributesDatumColor(0)
				SetControlAttributesNonDatumColor(1)
			Else
				SetControlAttributesDatum(0)
				SetControlAttributesNonDatum(1)
			End If
		End If

		ActiveGraphicsSelector.Enabled = True
	End Sub

	''' <summary>
	''' Uses the same prompt rules as SetMeasureMode, without changing slots or colors.
	''' </summary>
	Private Sub SetSelectorPrompt()
		If activeMeasureMode = MeasureMode.Datum2 OrElse activeMeasureMode = MeasureMode.Datum1 Then
			ActiveGraphicsSelector.Prompt = If(ElementSelection(inactiveElementIndex).SelectedItem Is Nothing, My.Resources.Resources.SelectDatumElementPrompt, My.Resources.Resources.SelectElementPrompt)
		Else
			If ElementSelection(0).SelectedItem Is Nothing Then
				ActiveGraphicsSelector.Prompt = My.Resources.Resources.SelectFirstElementPrompt
			ElseIf ElementSelection(1).SelectedItem Is Nothing Then
				ActiveGraphicsSelector.Prompt = My.Resources.Resources.SelectSecondElementPrompt
			Else
				ActiveGraphicsSelector.Prompt = My.Resources.Resources.SelectElementPrompt
			End If
		End If
	End Sub

	Private Sub SetModeButton()
		' An unset mode falls back to Queue. SetMeasureMode calls back here with the mode now set,
		' so this branch does not repeat.
		If activeMeasureMode Is Nothing Then
			SetMeasureMode(MeasureMode.Queue)
		Else
			' The current mode's item is hidden and the other mode items are shown. The
			' QueueSelections setting is saved as True exactly when Queue is the current mode.
			If DefaultMeasureOptionsProvider.DefaultMeasureOptions.EnableDatumModes Then
				Datum1Mode.Available = Not activeMeasureMode.Equals(MeasureMode.Datum1)
				Datum2Mode.Available = Not activeMeasureMode.Equals(MeasureMode.Datum2)
				QueueSelectionsMode.Available = Not activeMeasureMode.Equals(MeasureMode.Queue)
				With My.Settings
					.QueueSelections = Not QueueSelectionsMode.Available
					.Save()
				End With
			Else
				Datum1Mode.Available = False
				Datum2Mode.Available = False
				QueueSelectionsMode.Available = False
			End If

			ModeButton.Text = StringUtilities.SafeFormat(My.Resources.Resources.ModeDisplay, "Mode: {0}", MeasureModes(activeMeasureMode.Value))
		End If
	End Sub

	''' <summary>
	''' The combo box shows each item's Key and stores its Value, and the chosen value is also
	''' recorded as this slot's previous snap.
	''' </summary>
	Private Sub SetSnapDataSource(ByVal index As Integer, ByVal dataSource As IList, ByVal selectedValue As Integer)
		With SnapBox(index)
			.DisplayMember = "Key"
			.ValueMember = "Value"
			.DataSource = dataSource
			.SelectedValue = selectedValue
			.Enabled = True
			SetPreviousSnapLocations(index, selectedValue)
		End With
	End Sub

	''' <summary>
	''' Values up to 4 are remembered for general elements, while every value is remembered for arcs
	''' and circles. For example, 3 updates both arrays and 6 updates only the arc/circle array.
	''' </summary>
	Private Sub SetPreviousSnapLocations(index As Integer, value As Integer)
		If value <= 4 Then
			previousSnapLocation(index) = value
		End If

		previousSnapLocationArcCircle(index) = value
	End Sub

	''' <summary>
	''' Snap choice by priority. A negative default with a positive previous value reuses the
	''' previous value. A positive default is used as is. Anything else gives 1. For example,
	''' default -1 with previous 3 gives 3, default -1 with previous 0 gives 1, and default 0 gives
	''' 1.
	''' </summary>
	Private Sub SetSnapLocation(ByVal locationSnappable As ILocationSnappable, controlIndex As Integer, ByVal defaultValue As Integer, ByVal previousValue As Integer())
		If defaultValue < 0 AndAlso previousValue(controlIndex) > 0 Then
			With locationSnappable
				.SnapLocation = previousValue(controlIndex)
				Return
			End With
		End If

		If defaultValue > 0 Then
			With locationSnappable
				.SnapLocation = defaultValue
				Return
			End With
		End If

		With locationSnappable
			.SnapLocation = 1
			Return
		End With
	End Sub

	''' <summary>
	''' Applies the datum colors and weights to the slot's element and location visuals, and returns
	''' True if either update reports a change.
	''' </summary>
	Private Function SetVisualAttributesDatum(controlIndex As Integer) As Boolean
		Dim result As Boolean = False
		If visualElement(controlIndex) IsNot Nothing AndAlso UpdateVisualization(visualElement(controlIndex), My.Settings.DatumElementColor, My.Settings.DatumElementWeight) Then
			result = True
		End If

		If visualLocation(controlIndex) IsNot Nothing AndAlso UpdateVisualization(visualLocation(controlIndex), My.Settings.DatumLocationColor, My.Settings.DatumLocationWeight) Then
			result = True
		End If

		Return result
	End Function

	''' <summary>
	''' Applies the most-recent colors and weights to the slot's visuals, and returns True if either
	''' update reports a change.
	''' </summary>
	Private Function SetVisualAttributesNonDatum(controlIndex As Integer) As Boolean
		Dim result As Boolean = False
		If visualElement(controlIndex) IsNot Nothing AndAlso UpdateVisualization(visualElement(controlIndex), My.Settings.MostRecentElementColor, My.Settings.MostRecentElementWeight) Then
			result = True
		End If

		If visualLocation(controlIndex) IsNot Nothing AndAlso UpdateVisualization(visualLocation(controlIndex), My.Settings.MostRecentLocationColor, My.Settings.MostRecentLocationWeight) Then
			result = True
		End If

		Return result
	End Function

	Private Function ShowDelta1Visualization() As Boolean
		Dim result As Boolean

		' Delta 1 graphics are re-added only when its tab (index 2) is selected and there is
		' something to show.
		If DetailsTabControl.SelectedIndex = 2 AndAlso delta1Visualization.Any() Then
			AddVisualizations(delta1Visualization)
			result = True
		End If

		Return result
	End Function

	Private Function ShowDelta2Visualization() As Boolean
		Dim result As Boolean

		' Delta 2 graphics are re-added only when its tab (index 3) is selected and there is
		' something to show.
		If DetailsTabControl.SelectedIndex = 3 AndAlso delta2Visualization.Any() Then
			AddVisualizations(delta2Visualization)
			result = True
		End If

		Return result
	End Function

	''' <summary>
	''' Adds every stored visual back to the document and refreshes only if something was added. The
	''' toggle text and flag switch to visible even when there is no document.
	''' </summary>
	Private Sub ShowVisualizations()
		If document?.VisualAttributes IsNot Nothing Then
			Dim updateVisualizations As Boolean = False
			With document.VisualAttributes
				If visualElement(0) IsNot Nothing Then
					.Add(visualElement(0))
					updateVisualizations = True
				End If

				If visualElement(1) IsNot Nothing Then
					.Add(visualElement(1))
					updateVisualizations = True
				End If

				If visualMeasurement IsNot Nothing Then
					.Add(visualMeasurement)
					updateVisualizations = True
				End If

				If visualLocation(0) IsNot Nothing Then
					.Add(visualLocation(0))
					updateVisualizations = True
				End If

				If visualLocation(1) IsNot Nothing Then
					.Add(visualLocation(1))
					updateVisualizations = True
				End If
			End With

			If ShowDelta1Visualization() Then
				updateVisualizations = True
			End If

			If ShowDelta2Visualization() Then
				updateVisualizations = True
			End If

			If updateVisualizations Then
				document.Refresh()
			End If
		End If

		ContextVisualizationVisibility.Text = My.Resources.Resources.HideVisualization
		VisualizationVisibility.Text = My.Resources.Resources.HideVisualization
		visualizationVisible = True
	End Sub

	''' <summary>
	''' Prefers creating geometry from the picked element and falls back to the bare point. If
	''' neither exists, nothing is created.
	''' </summary>
	Private Sub SmashElement(ByVal location As ILocation)
		Dim locationOnElement As ILocationOnElement = TryCast(location, ILocationOnElement)
		If locationOnElement IsNot Nothing AndAlso locationOnElement.Element IsNot Nothing Then
			CreateGeometry(locationOnElement.Element)
		ElseIf location.Location IsNot Nothing Then
			CreateGeometry(location.Location)
		End If
	End Sub

	''' <summary>
	''' Smashes a copy of the face into wireframe, since AddCopiesToSelectionSet is set, inside a
	''' single undo transaction. The temporary selection set is then removed from the document by
	''' name.
	''' </summary>
	Private Sub SmashFace(ByVal face As EspritSolids.SolidFace)
		Dim faceSelectionSet As Esprit.SelectionSet = GetSelectionSet()
		Dim selectionSet As Esprit.SelectionSet = faceSelectionSet
		selectionSet.Add(face)
		selectionSet.AddCopiesToSelectionSet = True
		document.OpenUndoTransaction()
		If CType(document.Application, Esprit.IDualApplication).Configuration.UseDefaultAttributes Then
			' The existing graphic objects are taken before the smash so that only the new ones get
			' CheckAttributes.
			Dim existingToolpaths As List(Of Esprit.IGraphicObject) = document.GraphicsCollection.Cast(Of Esprit.IGraphicObject)().ToList()
			selectionSet.Smash(False, True, False, espWireFrameElementType.espWireFrameElementAll, SystemToleranceProvider.DefaultSystemTolerance.Value, 0)
			' Any graphic object not in the earlier snapshot came from the smash, so only those
			' objects are passed to CheckAttributes.
			Dim newToolpaths As List(Of Esprit.IGraphicObject) = document.GraphicsCollection.Cast(Of Esprit.IGraphicObject)().Except(existingToolpaths).ToList()
			newToolpaths.ForEach(Sub(item) CheckAttributes(item))
		Else
			selectionSet.Smash(False, True, False, espWireFrameElementType.espWireFrameElementAll, SystemToleranceProvider.DefaultSystemTolerance.Value, 0)
		End If

		' Closing the transaction makes the smash a single undo step.
		document.CloseUndoTransaction(True)
		document.Refresh()
		selectionSet = Nothing
		document.SelectionSets.Remove(faceSelectionSet.Name)
	End Sub
End Class
