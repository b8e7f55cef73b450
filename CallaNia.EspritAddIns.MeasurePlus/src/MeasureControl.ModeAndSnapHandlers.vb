Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.GraphicsSelectors
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class MeasureControl
    Inherits System.Windows.Forms.UserControl

    'adding options to the control for increased usability

    'keeps track of the distance measurements to each of the two elements

    'Active and inactive logic is for tracking which element index is in which mode
    '  While this UI set up uses the active element index of 0 to be in the first
    '  control and the index of 1 to be in the second control, the active element's
    '  index is what logic should be added upon, except in "Queue" mode.
    'Active element index tracks which control can be added to

    'Creating active measure mode because the mode will dictate which element is active
    '  (so to add selections to) and to which the snap will be applied

    'Idea to use this bool for when we don't want to refresh the measurement data 
    '  during loading

    'boolean used to identify if the visualization is showing or not

    'This will be used to temp store the created measurement so that it doesn't get recreated for every little change.

    'This will be used to store the selected parent objects separately from the selection history 
    '  because the selection history is expected to be updated for the location for the snaps 
    '  in modes like "Distance to Face" in point-to-point mode. 

    Private Sub ModeButton_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles ModeButton.ButtonClick
        ' A single click only resumes selecting. The mode changes only on a double-click.
        If Not ActiveGraphicsSelector.Enabled Then ActiveGraphicsSelector.Enabled = True 'returning to selecting mode
    End Sub

    Private Sub ModeButton_ButtonDoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ModeButton.ButtonDoubleClick

        'Check options to see if Datum Modes are enabled;
        '  if disabled, then offer to enable
        '  if enabled, go to the next measure mode
        If Not My.Settings.EnableDatumModes Then
            Using offscreen As Form = FormUtilities.GetHiddenForm(FormStartPosition.CenterScreen)
                ' Any answer other than Yes leaves the settings unchanged and the mode as it is.
                If (Connect.HelpManager.ShowMessage(offscreen, My.Resources.EnableDatumModesPrompt, My.Resources.AddInFriendlyName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, "MeasureModes") <> System.Windows.Forms.DialogResult.Yes) Then Return
            End Using
            'update settings and options
            DefaultMeasureOptionsProvider.DefaultMeasureOptions.EnableDatumModes = True
            With My.Settings
                .EnableDatumModes = True
                .Save()
            End With
        End If

        If Datum2Mode.Enabled Then
            ' Cycles through the first three enum values, so Mod 3 keeps the result in 0 to 2.
            ' activeMeasureMode must have a value here, or .Value throws.
            SetMeasureMode(CType((activeMeasureMode.Value + 1) Mod 3, MeasureMode))
        Else
            ' Without Datum2 this toggles between Queue and Datum1. A mode with no value is not
            ' equal to Queue, so it goes to Datum1.
            SetMeasureMode(If(activeMeasureMode.Equals(MeasureMode.Queue), MeasureMode.Datum1, MeasureMode.Queue))
        End If
    End Sub

    Private Sub NumericUpDown_EnterOrMouseUp(ByVal sender As Object, ByVal e As EventArgs) Handles Element1Item.Enter, Element1Item.MouseUp, Element0Item.Enter, Element0Item.MouseUp
        FormControlUtilities.SelectAllText(DirectCast(sender, NumericUpDown))
    End Sub

    Private Sub NumericUpDown_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Element1Item.KeyUp, Element0Item.KeyUp
        ' The arrow keys change the value, so the text is reselected and the next digits replace
        ' it.
        If e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up Then
            FormControlUtilities.SelectAllText(DirectCast(sender, NumericUpDown))
        Else
            CheckForTabKey(e, sender, True)
        End If
    End Sub

    Private Sub OptionsMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextOptions.Click, OptionsMenuItem.Click
        Enabled = False  'it doesn't work reliably when there are errors to keep this.Enabled = True, 
        '  strange repaint issue because the options window is shown modally
        Dim colorLabels As Boolean = DefaultMeasureOptionsProvider.DefaultMeasureOptions.ColorLabels
        Dim enableDatumModes As Boolean = DefaultMeasureOptionsProvider.DefaultMeasureOptions.EnableDatumModes
        'create an instance of the options dialog
        If optionsDialog Is Nothing Then optionsDialog = New OptionsDialog
        'bring the options dialog to the front
        optionsDialog.BringToFront()

        'show the options dialog
        optionsDialog.ShowDialog(Me)

        If Not DefaultMeasureOptionsProvider.DefaultMeasureOptions.ColorLabels = colorLabels Then
            If DefaultMeasureOptionsProvider.DefaultMeasureOptions.ColorLabels Then 'will be enabled, so set the inactive element index to datum, non-datum for active
                SetControlAttributesDatumColor(inactiveElementIndex)
                SetControlAttributesNonDatumColor(activeElementIndex)
            Else 'will be disabled, so set the inactive element index to datum, and non-datum to active
                ' Reset first so the colour attributes are cleared before the plain datum and
                ' non-datum attributes are applied.
                ResetControlAttributes()
                SetControlAttributesDatum(inactiveElementIndex)
                SetControlAttributesNonDatum(activeElementIndex)
            End If
        End If

        If Not DefaultMeasureOptionsProvider.DefaultMeasureOptions.EnableDatumModes = enableDatumModes Then
            If DefaultMeasureOptionsProvider.DefaultMeasureOptions.EnableDatumModes Then
                ' Contains guards against adding the same button twice.
                With TableLayoutPanelFirstElement.Controls
                    If Not .Contains(SelectElementButton(0)) Then .Add(SelectElementButton(0))
                End With
                With TableLayoutPanelSecondElement.Controls
                    If Not .Contains(SelectElementButton(1)) Then
                        .Add(SelectElementButton(1))
                    End If
                End With
                ' An existing mode is kept, and only a control with no mode yet starts in Queue.
                If Not activeMeasureMode.HasValue Then SetMeasureMode(MeasureMode.Queue)
            Else
                TableLayoutPanelFirstElement.Controls.Remove(SelectElementButton(0))
                TableLayoutPanelSecondElement.Controls.Remove(SelectElementButton(1))
                ' Datum modes can no longer be chosen, so Queue is forced.
                SetMeasureMode(MeasureMode.Queue)
            End If
            SetModeButton()
        End If
        HideShowDelta2Tab()

        ' Data is refreshed only when loading has not disabled it, but the overlay is always
        ' redrawn.
        If refreshDataEnabled Then RefreshData()
        RefreshVisualization()
        Enabled = True  'determined that when there were no errors, it doesn't work reliably to keep this.Enabled = True, 
        '  so strange repaint issue because the options window is shown modally
    End Sub

    Private Sub QueueSelectionsMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles QueueSelectionsMode.Click
        SetMeasureMode(MeasureMode.Queue)
    End Sub

    Private Sub SelectElement0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectElement0.Click
        ' With no second element selected yet, the pick must be the datum, so the mode is Datum1.
        SetMeasureMode(If(Element1.SelectedItem Is Nothing, MeasureMode.Datum1, MeasureMode.Datum2))
    End Sub

    Private Sub SelectElement1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectElement1.Click
        SetMeasureMode(MeasureMode.Datum1)
    End Sub

    Private Sub SmashFirstElement_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextSmashFirstElement.Click, SmashFirstElementItem.Click
        ' A location on a solid face smashes that face rather than the element.
        If locationOnFace(0) Is Nothing Then
            SmashElement(element0Location)
        Else
            SmashFace(locationOnFace(0).SolidFace)
        End If
    End Sub

    Private Sub SmashSecondElement_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextSmashSecondElement.Click, SmashSecondElementItem.Click
        If locationOnFace(1) Is Nothing Then
            SmashElement(element1Location)
        Else
            SmashFace(locationOnFace(1).SolidFace)
        End If
    End Sub

    Private Sub Snap0_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles Snap0.DropDown
        TrySetDigitizedKey(Snap0, My.Resources.SnapLocationDigitized)
    End Sub

    Private Sub Snap0_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Snap0.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Enter runs validation directly. The throwaway CancelEventArgs means focus is not
            ' held, but an invalid entry still clears the location.
            Snap0_Validating(Snap0, New CancelEventArgs)
        Else
            CheckForTabKey(e, sender, False)
        End If
    End Sub

    Private Sub Snap0_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles Snap0.SelectionChangeCommitted
        ' Picking a list item makes any earlier typed-text error stale.
        If Not String.IsNullOrWhiteSpace(ErrorProvider1.GetError(Snap0)) Then ErrorProvider1.SetError(Snap0, Nothing)
        Dim location0 = DirectCast(element0Location, ILocationSnappable)
        location0.SnapLocation = CInt(Snap0.SelectedValue)
        ' Value 4 is the list's LocationOn entry, whose text shows the typed position along the
        ' element.
        If location0.SnapLocation = 4 Then TrySetSnapText(element0Location, Snap0)
        SetPreviousSnapLocations(0, location0.SnapLocation)
    End Sub

    Private Sub Snap0_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Snap0.Validating
        ' Only free text that matches no list item leaves SelectedValue empty and needs
        ' validating. Picked list items skip this.
        If Snap0.SelectedValue Is Nothing Then
            e.Cancel = Not ValidateLocationOn(Snap0, element0Location)
            ' An invalid typed position also clears that element's measurement location.
            If e.Cancel Then ClearMeasurementLocation(0)
        End If
    End Sub

    Private Sub Snap1_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles Snap1.DropDown
        TrySetDigitizedKey(Snap1, My.Resources.SnapLocationDigitized)
    End Sub

    Private Sub Snap1_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Snap1.KeyUp
        If e.KeyCode = Keys.Enter Then
            Snap1_Validating(Snap1, New CancelEventArgs)
        Else
            CheckForTabKey(e, sender, False)
        End If
    End Sub

    Private Sub Snap1_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles Snap1.SelectionChangeCommitted
        If Not String.IsNullOrWhiteSpace(ErrorProvider1.GetError(Snap1)) Then ErrorProvider1.SetError(Snap1, Nothing)
        Dim location1 = DirectCast(element1Location, ILocationSnappable)
        location1.SnapLocation = CInt(Snap1.SelectedValue)
        If location1.SnapLocation = 4 Then TrySetSnapText(element1Location, Snap1)
        SetPreviousSnapLocations(1, location1.SnapLocation)
    End Sub

    Private Sub Snap1_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Snap1.Validating
        If Snap1.SelectedValue Is Nothing Then
            e.Cancel = Not ValidateLocationOn(Snap1, element1Location)
            If e.Cancel Then ClearMeasurementLocation(1)
        End If
    End Sub

    Private Sub TextBox_ClickOrEnter(ByVal sender As Object, ByVal e As EventArgs) Handles TotalDistanceTextBox.Click, TotalDistanceTextBox.Enter, Length1.Click, Length1.Enter, Length0.Click, Length0.Enter
        With DirectCast(sender, TextBox)
            ' Selects all only when focus arrives, after pending mouse input is handled, so clicking
            ' inside a box that already has focus places the caret.
            If Not TypeOf e Is MouseEventArgs Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))
        End With
    End Sub

    Private Sub ToolStrip1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStrip1.Click

    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Function TrySetDigitizedKey(ByVal snapBox As ComboBox, ByVal newKey As String) As Boolean
        ' DataSource must be Nothing or exactly this list type, otherwise DirectCast throws.
        Dim snapItems As List(Of KeyValuePair(Of String, Integer)) = DirectCast(snapBox.DataSource, List(Of KeyValuePair(Of String, Integer)))
        If snapItems Is Nothing Then Return False
        ' If no item has value 4, FindLast returns an empty pair, LastIndexOf gives -1, and the
        ' guard below returns False.
        Dim locationOnItem As KeyValuePair(Of String, Integer) = snapItems.FindLast(Function(item) item.Value = 4) 'There can only be one LocationOn item in list
        ' Returning False when the key is unchanged lets callers skip reselecting the item.
        If locationOnItem.Key = newKey Then Return False
        Dim index As Integer = snapItems.LastIndexOf(locationOnItem)
        If index < 0 Then Return False
        ' KeyValuePair is immutable, so the entry is replaced rather than edited.
        snapItems(index) = New KeyValuePair(Of String, Integer)(newKey, 4)
        'Updating this way because it updates the combo box without the ErrorProvider1 problem
        snapBox.DisplayMember = "Value"
        snapBox.DisplayMember = "Key"
        Return True
    End Function

    Private Sub TrySetSnapText(ByVal location As ILocation, ByVal snapBox As ComboBox)
        Dim locationOnElement As ILocationOnElementBounded = TryCast(location, ILocationOnElementBounded)
        If Not locationOnElement Is Nothing Then
            If Not String.IsNullOrWhiteSpace(locationOnElement.LocationOnElement) Then
                If TrySetDigitizedKey(snapBox, locationOnElement.LocationOnElement) Then snapBox.SelectedValue = 4
            End If
        End If
    End Sub

    Private Sub VisualizationVisibilityMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextVisualizationVisibility.Click, VisualizationVisibility.Click

        If visualizationVisible Then

            'hide the visualization overlay
            HideVisualizations()

            'update the text and enabled state for the visualization visibility menu items
            ContextVisualizationVisibility.Text = My.Resources.ShowVisualization
            VisualizationVisibility.Text = My.Resources.ShowVisualization

            visualizationVisible = False

        Else

            'show the visualization overlay
            ShowVisualizations()

        End If

    End Sub

    Private Sub DisplayError(ByVal control As Control, ByVal invalidText As String, Optional ByVal errorMessage As String = Nothing)
        ' A caller-supplied message wins. Otherwise a trailing % picks the percent message.
        If String.IsNullOrWhiteSpace(errorMessage) Then
            errorMessage =
                If(invalidText.EndsWith("%"),
                   My.Resources.InvalidPercentValueEntered,
                   My.Resources.InvalidLengthEntered
                )
        End If
        With ErrorProvider1
            .SetError(control, errorMessage)
            .SetIconAlignment(control, ErrorIconAlignment.MiddleRight)
            ' The negative padding pulls the icon 30 pixels back inside the control's right edge.
            .SetIconPadding(control, -30)
        End With
    End Sub

    ''' <summary>
    ''' Turns a picked point into a distance along the element and writes it into that snap box.
    ''' Returns False when no distance could be found, including when the function falls off the
    ''' end.
    ''' </summary>
    Private Function TrySetLocationOn(ByVal controlIndex As Integer, ByVal locationOnElement As ILocation, ByVal newLocation As EspritGeometryBase.IComPoint, ByVal parentObject As Object) As Boolean
        Dim lengthAlong As Double
        Dim elementIndex As Integer
        Dim distanceAlong As Double
        Dim newDistance As Double? = Nothing

        If TypeOf locationOnElement Is LocationOnCurve Then
            With DirectCast(locationOnElement, LocationOnCurve)
                If (Not .Element Is Nothing) AndAlso MeasurementUtilities.TryGetLengthAlong(.Element, newLocation, lengthAlong) Then newDistance = lengthAlong
            End With
        End If

        'Could not calculate the distance along, so let's try it with the parent element or digitize the curve, if possible
        If newDistance Is Nothing Then
            If TypeOf locationOnElement Is ILocationOnElementBounded Then
                With DirectCast(locationOnElement, ILocationOnElementBounded)
                    If .ElementIndex.HasValue Then
                        Dim feature As EspritFeatures.ComFeature = TryCast(parentObject, EspritFeatures.ComFeature)
                        If Not feature Is Nothing AndAlso FeatureUtilities.TryGetElementIndexAlong(feature, newLocation, elementIndex, distanceAlong) Then
                            newDistance = distanceAlong
                            ' Keeps the element index control pointing at the same element the
                            ' distance was measured on.
                            ElementItemIndex(controlIndex).Value = elementIndex
                        End If
                    Else  'Use the element that it is on
                        If MeasurementUtilities.TryGetLengthAlong(CType(.Element, EspritGeometryBase.ComGeoBounded), newLocation, lengthAlong) Then
                            newDistance = lengthAlong
                        ElseIf TypeOf .Element Is EspritGeometryBase.IComCurve Then
                            Dim newCurve As Esprit.IGraphicObject = Nothing
                            Try
                                ' The raw element could not be measured, so a temporary graphic
                                ' copy is added, measured, and removed again below.
                                newCurve = document.GraphicsCollection.Add(.Element)
                            Catch ex As Exception
                                ' In the rare event an on-curve digitization model is being created and it
                                ' causes the document to regenerate, putting Esprit into a mode where
                                ' graphics cannot be selected or added. If we get here, it is extremely
                                ' rare and just to ignore the failure to add.
                            End Try
                            ' If the add failed, newDistance stays Nothing and the function
                            ' returns False.
                            If Not newCurve Is Nothing Then
                                If MeasurementUtilities.TryGetLengthAlong(CType(newCurve, Esprit.ICurve), newLocation, lengthAlong) Then newDistance = lengthAlong
                                document.GraphicsCollection.Remove(newCurve.GraphicsCollectionIndex)
                            End If
                        End If
                    End If
                End With
            ElseIf TypeOf locationOnElement Is LocationOnLine Then
                ' For a line, the position is the straight distance from the line's point to the
                ' picked point, negative before the line's point.
                With DirectCast(locationOnElement, LocationOnLine).Element
                    newDistance = ComGeometryUtilities.Distance2Points(.Point, newLocation)
                    If (newLocation.X - .Point.X) * .Vector.X + (newLocation.Y - .Point.Y) * .Vector.Y + (newLocation.Z - .Point.Z) * .Vector.Z < 0 Then newDistance = -newDistance
                End With
            Else
                Return False
            End If
        End If

        If Not newDistance Is Nothing Then
            ' Rounded to the configured decimal places before display, for example 12.34567 with 3
            ' places becomes 12.346.
            newDistance = Math.Round(newDistance.Value, DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlaces)
            SnapBox(controlIndex).Text = newDistance.ToString
            Return True
        End If

    End Function

    Private Function ValidateLocationOn(ByVal locationOnComboBox As ComboBox, ByRef locationOnElement As ILocation) As Boolean
        Dim locationOn As String = locationOnComboBox.Text.TrimEnd()
        If TypeOf locationOnElement Is ILocationOnElementBounded Then
            Dim locationSnapBase As ILocationOnElementBounded = DirectCast(locationOnElement, ILocationOnElementBounded)
            ' The setter is trusted to accept or reject the text; the value is read back, and any
            ' mismatch with the typed text counts as invalid input.
            locationSnapBase.LocationOnElement = locationOn
            If locationSnapBase.LocationOnElement = locationOn Then
                If Not String.IsNullOrWhiteSpace(ErrorProvider1.GetError(locationOnComboBox)) Then ErrorProvider1.SetError(locationOnComboBox, Nothing)
            Else
                DisplayError(locationOnComboBox, locationOn)
                Return False
            End If
        ElseIf TypeOf locationOnElement Is LocationOnLine Then
            ' TryParse leaves 0 on failure, so DistanceAlong is set only when parsing succeeds.
            Dim distanceAlong As Double
            If Double.TryParse(locationOn, distanceAlong) Then
                DirectCast(locationOnElement, LocationOnLine).DistanceAlong = distanceAlong
                If Not String.IsNullOrWhiteSpace(ErrorProvider1.GetError(locationOnComboBox)) Then ErrorProvider1.SetError(locationOnComboBox, Nothing)
            Else
                DisplayError(locationOnComboBox, locationOn, My.Resources.InvalidValueEntered)
                Return False
            End If
        Else
            Return False
        End If
        Return True
    End Function

    Private Sub AddSelection(ByVal selectedObjectDescription As String, ByVal selectedLocation As ILocation, ByVal selectedObject As Object)
        'Update selected parent objects
        With selectedParentObjects
            ' Remove first because Dictionary.Add throws on a duplicate key. Remove on a missing
            ' key just returns False.
            .Remove(selectedObjectDescription)
            .Add(selectedObjectDescription, selectedObject)
        End With
        ' isNewDatum must be computed before the history and combo lists change, because removing
        ' the description from Element0/Element1 Items clears their SelectedItem and the
        ' comparison would then always fail.
        Dim isNewDatum As Boolean = If(activeMeasureMode.Equals(MeasureMode.Queue) AndAlso Not Element1.SelectedItem Is Nothing,
                                    selectedObjectDescription.Equals(Element1.SelectedItem),
                                    selectedObjectDescription.Equals(ElementSelection(inactiveElementIndex).SelectedItem))
        Dim location As ILocation = Nothing
        With selectionHistory
            'Update selection history
            If .TryGetValue(selectedObjectDescription, location) Then
                .Remove(selectedObjectDescription)
                Element0.Items.Remove(selectedObjectDescription)
                Element1.Items.Remove(selectedObjectDescription)
            End If
            .Add(selectedObjectDescription, selectedLocation)
            'Update combo boxes
            Element0.Items.Add(selectedObjectDescription)
            Element1.Items.Add(selectedObjectDescription)
        End With
        ' In Queue mode the new pick becomes element 1 and the previous element 1 shifts down to
        ' element 0.
        If activeMeasureMode.Equals(MeasureMode.Queue) Then
            If isNewDatum Then Element1.SelectedItem = selectedObjectDescription
            If Not Element1.SelectedItem Is Nothing Then
                Dim originalElement1SelectedItem As Object = Element1.SelectedItem
                ' Cleared so that SetSelection rebuilds the measurement for index 1 rather than
                ' reusing the old one.
                activeDistanceMeasurements(1) = Nothing
                Element1.SelectedItem = selectedObjectDescription
                SetSelection(Element1, 1)
                Element0.SelectedItem = originalElement1SelectedItem
                If Not isNewDatum Then
                    SetSelection(Element0, 0)
                Else
                    ' When the datum itself is picked again, both combos show the same
                    ' description, and element 0 takes the location stored before this pick rather
                    ' than the new one.
                    SetMeasurementElement(location, 0)
                End If
            Else
                ' Before element 1 exists, picks fill the active index. The first pick moves
                ' activity to index 1, and the second enables the remaining controls.
                ElementSelection(activeElementIndex).SelectedItem = selectedObjectDescription
                SetSelection(ElementSelection(activeElementIndex), activeElementIndex)
                If activeElementIndex = 0 Then
                    activeElementIndex = 1
                    inactiveElementIndex = 0
                Else
                    EnableControlsAfterInitialSelection()
                End If
            End If
            If SetVisualAttributesDatum(0) Then document.Refresh()
        Else
            ' Removing the item from the combo lists cleared this selection, so a re-picked datum
            ' is selected again here.
            If isNewDatum Then ElementSelection(inactiveElementIndex).SelectedItem = selectedObjectDescription
            If Not Element0.SelectedItem Is Nothing Then
                ElementSelection(activeElementIndex).SelectedItem = selectedObjectDescription
                SetSelection(ElementSelection(activeElementIndex), activeElementIndex)
                If Not Element1.SelectedItem Is Nothing Then
                    EnableControlsAfterInitialSelection()
                End If
            Else
                ' The first pick in a datum mode always goes to element 0, and the prompt then
                ' asks for the next element.
                ActiveGraphicsSelector.Prompt = My.Resources.SelectElementPrompt
                Element0.SelectedItem = selectedObjectDescription
                SetSelection(Element0, 0)
                If SetVisualAttributesDatum(0) Then document.Refresh()
            End If
        End If
    End Sub

End Class
