' Handles the user-interface events of the measuring control and passes each one to shared helpers
' of the partial class: key presses, menu and context-menu commands, combo-box and spinner
' changes, property-grid selections and tab changes. A main-menu item and its context-menu twin
' either share one handler or copy each other's checked state. Element choices go through
' SetSelection into SetMeasurementElement, using selectionHistory keyed by the combo text, and the
' item spinners feed ElementItemIndexChanged unless their ignore flag is set. The
' shortest-distance command tries pairs of items between the two selected parent objects and keeps
' the closest pair. It then updates the item spinners and moves both measure locations. Delta grid
' selections record which matrix drives the visualization, so a later tab change can show or hide
' it and refresh the document once.
#Region "Imports"

Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit
Imports EspritConstants
Imports EspritGeometry
Imports EspritSolids
Imports System.Runtime.InteropServices
#End Region ' Imports

Partial Public Class MeasureControl
   Inherits UserControl

#Region "Methods"

#Region "Methods - Utilities"

   ''' <summary>
   ''' Returns True on the first loop of the first face whose adjacent-face list contains the second
   ''' face. It returns False when the first face has no loops or when no loop lists that face.
   ''' GetShorty_Click uses it to turn down a measurement between adjacent faces.
   ''' </summary>
   Private Function AreAdjacent(firstSolidFace As SolidFace, secondSolidFace As SolidFace) As Boolean

      For Each solidLoop As SolidLoop In SolidEntityUtilities.ToList(firstSolidFace.SolidLoops)

         If SolidEntityUtilities.ToList(solidLoop.AdjacentSolidFaces).Contains(secondSolidFace) Then

            Return True

         End If

      Next solidLoop

      Return False

   End Function ' AreAdjacent

#End Region ' Methods - Utilities

#Region "Methods - Event Handlers"

   ''' <summary>
   ''' Every control in the Handles list sends its key releases to CheckForTabKey along with itself
   ''' as sender, so focus can move on from that control; a control added to the tab cycle must be
   ''' added here.
   ''' </summary>
   Private Sub Common_KeyUp(sender As Object, e As KeyEventArgs) _
      Handles GetShorty.KeyUp, SelectElement1.KeyUp, Element1.KeyUp, Length1.KeyUp, SelectElement0.KeyUp, Element0.KeyUp, Length0.KeyUp, TotalDistanceTextBox.KeyUp
      ' Tab forward or back.
      CheckForTabKey(e, sender, False)

   End Sub ' Common_KeyUp

   ''' <summary>
   ''' Copies the context item's check state to the main menu item so both show the same setting;
   ''' LogTotalDistance_Click copies it the other way.
   ''' </summary>
   Private Sub ContextLogTotalDistance_Click(sender As Object, e As EventArgs) Handles ContextLogTotalDistance.Click

      LogTotalDistance.Checked = ContextLogTotalDistance.Checked

   End Sub ' ContextLogTotalDistance_Click

   ''' <summary>
   ''' The main and context menu items share this handler; nothing is created until a first location
   ''' has been set.
   ''' </summary>
   Private Sub CreatePointAtFirstLocation_Click(sender As Object, e As EventArgs) _
      Handles CreatePointAtFirstLocation.Click, ContextCreatePointAtFirstLocation.Click

      If element0Location.Location IsNot Nothing Then
         CreateGeometry(element0Location.Location)
      End If

   End Sub ' CreatePointAtFirstLocation_Click

   ''' <summary>
   ''' Same as the first-location handler, but for the second measure location.
   ''' </summary>
   Private Sub CreatePointAtSecondLocation_Click(sender As Object, e As EventArgs) _
      Handles CreatePointAtSecondLocation.Click, ContextCreatePointAtSecondLocation.Click

      If element1Location.Location IsNot Nothing Then
         CreateGeometry(element1Location.Location)
      End If

   End Sub ' CreatePointAtSecondLocation_Click

   ''' <summary>
   ''' The segment exists only after a measurement has been made, so before then the command does
   ''' nothing.
   ''' </summary>
   Private Sub CreateSegmentOnMeasurement_Click(sender As Object, e As EventArgs) _
      Handles ContextCreateSegmentOnMeasurement.Click, CreateSegmentOnMeasurement.Click

      If measurementSegment IsNot Nothing Then
         CreateGeometry(measurementSegment)
      End If

   End Sub ' CreateSegmentOnMeasurement_Click

   ''' <summary>
   ''' Switches to Datum1 mode; Datum2Mode_Click does the same for Datum2.
   ''' </summary>
   Private Sub Datum1Mode_Click(sender As Object, e As EventArgs) Handles Datum1Mode.Click

      SetMeasureMode(MeasureMode.Datum1)

   End Sub ' Datum1Mode_Click

   Private Sub Datum2Mode_Click(sender As Object, e As EventArgs) Handles Datum2Mode.Click

      SetMeasureMode(MeasureMode.Datum2)

   End Sub ' Datum2Mode_Click

   ''' <summary>
   ''' Maps the selected Delta1 grid row to a matrix and a single axis and shows the matching box.
   ''' activeDelta1MatrixType records which matrix is in use, so
   ''' DetailsTabControl_SelectedIndexChanged can later hide or show this visualization.
   ''' </summary>
   Private Sub Delta1Grid_SelectedGridItemChanged(sender As Object, e As SelectedGridItemChangedEventArgs) _
      Handles Delta1Grid.SelectedGridItemChanged
      ' An empty previous selection means the grid is being filled for the first time, so any old
      ' box is cleared and nothing new is shown.
      If e.OldSelection Is Nothing Then
         ' We are initializing, so no selected item.
         ClearDelta1Visualization()
         Exit Sub
      End If
      Dim selectedGridItem As GridItem = e.NewSelection
      ' Expandable rows hold no single delta value, so choosing one clears the box.
      If selectedGridItem.Expandable Then
         ClearDelta1Visualization()
         Exit Sub
      End If
      ' Names ending in ActivePlane or ActiveWorkCoordinate use the matrices held by
      ' activeDistanceMeasurements; the others use ComXYZMatrix. A name not listed here leaves the
      ' box and activeDelta1MatrixType unchanged. For example, DeltaYActivePlane records
      ' ActivePlane and shows the box along Y of the active plane matrix.
      Select Case selectedGridItem.PropertyDescriptor.Name
         Case "DeltaX"
            activeDelta1MatrixType = DeltaMatrixType.GlobalXYZ
            VisualizeDelta1Box(ComXYZMatrix, Delta1Direction.X)
         Case "DeltaY"
            activeDelta1MatrixType = DeltaMatrixType.GlobalXYZ
            VisualizeDelta1Box(ComXYZMatrix, Delta1Direction.Y)
         Case "DeltaZ"
            activeDelta1MatrixType = DeltaMatrixType.GlobalXYZ
            VisualizeDelta1Box(ComXYZMatrix, Delta1Direction.Z)
         Case "DeltaXActivePlane"
            activeDelta1MatrixType = DeltaMatrixType.ActivePlane
            VisualizeDelta1Box(activeDistanceMeasurements.ActivePlaneMatrix, Delta1Direction.X)
         Case "DeltaYActivePlane"
            activeDelta1MatrixType = DeltaMatrixType.ActivePlane
            VisualizeDelta1Box(activeDistanceMeasurements.ActivePlaneMatrix, Delta1Direction.Y)
         Case "DeltaZActivePlane"
            activeDelta1MatrixType = DeltaMatrixType.ActivePlane
            VisualizeDelta1Box(activeDistanceMeasurements.ActivePlaneMatrix, Delta1Direction.Z)
         Case "DeltaXActiveWorkCoordinate"
            activeDelta1MatrixType = DeltaMatrixType.ActiveWorkCoordinate
            VisualizeDelta1Box(activeDistanceMeasurements.ActiveWorkCoordinateMatrix, Delta1Direction.X)
         Case "DeltaYActiveWorkCoordinate"
            activeDelta1MatrixType = DeltaMatrixType.ActiveWorkCoordinate
            VisualizeDelta1Box(activeDistanceMeasurements.ActiveWorkCoordinateMatrix, Delta1Direction.Y)
         Case "DeltaZActiveWorkCoordinate"
            activeDelta1MatrixType = DeltaMatrixType.ActiveWorkCoordinate
            VisualizeDelta1Box(activeDistanceMeasurements.ActiveWorkCoordinateMatrix, Delta1Direction.Z)
      End Select

   End Sub ' Delta1Grid_SelectedGridItemChanged

   ''' <summary>
   ''' Delta2 counterpart that works on plane pairs (XY, YZ, ZX) instead of single axes, with the
   ''' same rules for first filling and for expandable rows.
   ''' </summary>
   Private Sub Delta2Grid_SelectedGridItemChanged(sender As Object, e As SelectedGridItemChangedEventArgs) _
      Handles Delta2Grid.SelectedGridItemChanged
      If e.OldSelection Is Nothing Then
         ' We are initializing, so no selected item.
         ClearDelta2Visualization()
         Exit Sub
      End If
      Dim selectedGridItem As GridItem = e.NewSelection
      If selectedGridItem.Expandable Then
         ClearDelta2Visualization()
         Exit Sub
      End If
      ' As in the Delta1 grid, the name suffix picks the matrix and the prefix picks the plane
      ' pair; names not listed change nothing.
      Select Case selectedGridItem.PropertyDescriptor.Name
         Case "DeltaXY"
            activeDelta2MatrixType = DeltaMatrixType.GlobalXYZ
            VisualizeDelta2Box(ComXYZMatrix, Delta2Direction.XY)
         Case "DeltaYZ"
            activeDelta2MatrixType = DeltaMatrixType.GlobalXYZ
            VisualizeDelta2Box(ComXYZMatrix, Delta2Direction.YZ)
         Case "DeltaZX"
            activeDelta2MatrixType = DeltaMatrixType.GlobalXYZ
            VisualizeDelta2Box(ComXYZMatrix, Delta2Direction.ZX)
         Case "DeltaXYActivePlane"
            activeDelta2MatrixType = DeltaMatrixType.ActivePlane
            VisualizeDelta2Box(activeDistanceMeasurements.ActivePlaneMatrix, Delta2Direction.XY)
         Case "DeltaYZActivePlane"
            activeDelta2MatrixType = DeltaMatrixType.ActivePlane
            VisualizeDelta2Box(activeDistanceMeasurements.ActivePlaneMatrix, Delta2Direction.YZ)
         Case "DeltaZXActivePlane"
            activeDelta2MatrixType = DeltaMatrixType.ActivePlane
            VisualizeDelta2Box(activeDistanceMeasurements.ActivePlaneMatrix, Delta2Direction.ZX)
         Case "DeltaXYActiveWorkCoordinate"
            activeDelta2MatrixType = DeltaMatrixType.ActiveWorkCoordinate
            VisualizeDelta2Box(activeDistanceMeasurements.ActiveWorkCoordinateMatrix, Delta2Direction.XY)
         Case "DeltaYZActiveWorkCoordinate"
            activeDelta2MatrixType = DeltaMatrixType.ActiveWorkCoordinate
            VisualizeDelta2Box(activeDistanceMeasurements.ActiveWorkCoordinateMatrix, Delta2Direction.YZ)
         Case "DeltaZXActiveWorkCoordinate"
            activeDelta2MatrixType = DeltaMatrixType.ActiveWorkCoordinate
            VisualizeDelta2Box(activeDistanceMeasurements.ActiveWorkCoordinateMatrix, Delta2Direction.ZX)
      End Select

   End Sub ' Delta2Grid_SelectedGridItemChanged

   ''' <summary>
   ''' Shows the visualization of the Delta tab being opened and hides the other one. A hide is
   ''' tried only when a grid selection has recorded a matrix type for that tab.
   ''' </summary>
   Private Sub DetailsTabControl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DetailsTabControl.SelectedIndexChanged

      ' The show and hide helpers report whether they changed anything. This lets several changes
      ' lead to a single document refresh, and no change lead to no refresh.
      Dim isVisualizationChanged As Boolean = False
      ' Tab index 2 is Delta1 and 3 is Delta2; an index outside 0 to 4 does nothing.
      Select Case DetailsTabControl.SelectedIndex
         Case 2 ' Delta1 has been selected.
            If activeDelta2MatrixType IsNot Nothing AndAlso HideDelta2Visualization() Then isVisualizationChanged = True
            If ShowDelta1Visualization() Then isVisualizationChanged = True
         Case 3 ' Delta2 has been selected.
            If activeDelta1MatrixType IsNot Nothing AndAlso HideDelta1Visualization() Then isVisualizationChanged = True
            If ShowDelta2Visualization() Then isVisualizationChanged = True
         Case 0, 1, 4 ' None of the Delta tabs has been selected.
            If activeDelta1MatrixType IsNot Nothing AndAlso HideDelta1Visualization() Then isVisualizationChanged = True
            If activeDelta2MatrixType IsNot Nothing AndAlso HideDelta2Visualization() Then isVisualizationChanged = True
      End Select

      If isVisualizationChanged Then document.Refresh()

   End Sub ' DetailsTabControl_SelectedIndexChanged

   ''' <summary>
   ''' Both element combo boxes use SetSelection; the index says which measure element is replaced.
   ''' </summary>
   Private Sub Element0_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles Element0.SelectionChangeCommitted

      SetSelection(Element0, 0)

   End Sub ' Element0_SelectionChangeCommitted

   ''' <summary>
   ''' Resets the active plane or active work coordinate when that entry is chosen, then sets
   ''' measure element controlIndex from selectionHistory, looked up by the combo text.
   ''' </summary>
   Private Sub SetSelection(element As ComboBox, controlIndex As Int32)

      ' If the selected text is "Active plane", then the active plane was selected from the
      ' dropdown in any case. It could have been selected when no solid was present; in that
      ' case it is disabled, and the previously calculated zone plane won't work. So the
      ' active plane should be reset.
      ' Note that if no element was selected from the solids, then the active plane has either
      ' been selected, or will be set as a fall-back position, and so the active plane will be
      ' re-evaluated.
      If element.Text = My.Resources.ActivePlane Then
         ResetActivePlane()
      ElseIf element.Text = My.Resources.ActiveWorkCoordinate Then
         ResetActiveWorkCoordinate()
      End If

      ' If both combo boxes have the same element, then reset it to the most recent history.
      If Element0.Text <> Element1.Text Then
         ' Element0.Text and Element1.Text are compared no matter which combo raised the event;
         ' when the texts differ, the stored history object is used as it stands rather than
         ' cloned.
         SetMeasurementElement(selectionHistory(element.Text), controlIndex)
      Else
         ' The elements are an exact match. If they were created from the same solid face location 
         ' and point, the distance will be zero. The measurement returns a weighted COG value which
         ' may not be exactly zero. An exact match may be the result of the first element that was
         ' selected from a complex solid that loops back on its own geometry. Hence the element
         ' is cloned. Note that the SelectElementN_Click event, either with the history menu selection
         ' or with the cancellation of the face selection, will be fired immediately after this, 
         ' and update selectionHistory so the correct value can be found.
         SetMeasurementElement(selectionHistory(element.Text).Clone, controlIndex)
      End If

   End Sub ' SetSelection

   Private Sub Element1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles Element1.SelectionChangeCommitted

      SetSelection(Element1, 1)

   End Sub ' Element1_SelectionChangeCommitted

   ''' <summary>
   ''' Passes a new item number for the first element to ElementItemIndexChanged, unless
   ''' ignoreElementItemIndexChanged(0) is set so that code can change the value without a
   ''' recalculation. The spinner is disabled while the change is handled and enabled again
   ''' afterwards.
   ''' </summary>
   Private Sub Element0Item_ValueChanged(sender As System.Object, e As System.EventArgs) Handles Element0Item.ValueChanged

      Dim control As NumericUpDown = Element0Item
      control.Enabled = False
      If Not ignoreElementItemIndexChanged(0) Then
         ' Decimal.ToInt32 truncates any fraction, and the result is used as the item number.
         ElementItemIndexChanged(0, Decimal.ToInt32(control.Value))
      End If
      control.Enabled = True

   End Sub ' Element0Item_ValueChanged

   ''' <summary>
   ''' Same as the first element's handler, using flag index 1 and ElementItemIndexChanged for
   ''' element 1.
   ''' </summary>
   Private Sub Element1Item_ValueChanged(sender As System.Object, e As System.EventArgs) Handles Element1Item.ValueChanged

      Dim control As NumericUpDown = Element1Item
      control.Enabled = False
      If Not ignoreElementItemIndexChanged(1) Then
         ElementItemIndexChanged(1, Decimal.ToInt32(control.Value))
      End If
      control.Enabled = True

   End Sub ' Element1Item_ValueChanged

   ''' <summary>
   ''' The grids are switched to the opposite of the current check mark. SetPropertyGridsEnabled
   ''' then sets both menu items' marks, so the main and context menus stay in step whichever one is
   ''' clicked.
   ''' </summary>
   Private Sub mnuContextEnablePropertyGridInteraction_Click(sender As Object, e As EventArgs) _
      Handles mnuContextEnablePropertyGridInteraction.Click

      ' Set the property grids to the opposite state.
      SetPropertyGridsEnabled(Not mnuContextEnablePropertyGridInteraction.Checked)

   End Sub ' mnuContextEnablePropertyGridInteraction_Click

   ''' <summary>
   ''' Main-menu twin of the context-menu handler above.
   ''' </summary>
   Private Sub mnuEnablePropertyGridInteraction_Click(sender As Object, e As EventArgs) _
      Handles mnuEnablePropertyGridInteraction.Click
      SetPropertyGridsEnabled(Not mnuEnablePropertyGridInteraction.Checked)
   End Sub ' mnuEnablePropertyGridInteraction_Click

   ''' <summary>
   ''' Finds the closest pair of points between the two selected elements and moves both measure
   ''' locations there. Two locations on adjacent faces are turned down with a message. For
   ''' features, each item is tried against the other side, and the item numbers of the winning pair
   ''' go into the item spinners before the locations move.
   ''' </summary>
   Private Sub GetShorty_Click(sender As Object, e As EventArgs) Handles GetShorty.Click

      ' The adjacency test runs only when both locations lie on faces; a hidden form centred on
      ' screen is the owner of the message and is disposed by Using.
      If locationOnFace(0) IsNot Nothing AndAlso
         locationOnFace(1) IsNot Nothing AndAlso
         AreAdjacent(locationOnFace(0).SolidFace, locationOnFace(1).SolidFace) Then

         Using form As Form = GetHiddenForm(FormStartPosition.CenterScreen)
            Connect.HelpManager.ShowMessage(form, My.Resources.FacesAreAdjacent, My.Resources.AddInFriendlyName, "GetShortest")
         End Using

         Exit Sub

      ElseIf selectedParentObjects.ContainsKey(Element0.Text) AndAlso selectedParentObjects.ContainsKey(Element1.Text) Then

         ' The head of the selection text for each element must match the key of the selected objects.
         Dim measureObjects(1) As Object
         ' Both texts were just found to be keys, so TryGetValue fills both array slots; if either
         ' combo text is not a key, the command does nothing.
         selectedParentObjects.TryGetValue(Element0.Text, measureObjects(0))
         selectedParentObjects.TryGetValue(Element1.Text, measureObjects(1))

         ' Parse the selected objects into features and face locations, if they are features.
         Dim minimumDistanceData As MinimumDistanceData = Nothing
         ' traversal maps each computed MinimumDistanceData to the item pair that produced it. The
         ' pair is {featureIndex0, featureIndex1}, with 0 on a side that is not a feature; feature
         ' items are numbered from 1, so 0 never names an item.
         Dim traversal As New Dictionary(Of MinimumDistanceData, Int32())
         Dim parsedFeatures(1) As FeaturePtop
         Dim tryGetFeature(1) As Boolean
         For controlIndex As Int32 = 0 To 1
            ' IsFeaturePtop reports whether the object is a feature and, when it is, returns it
            ' through parsedFeatures.
            tryGetFeature(controlIndex) = IsFeaturePtop(measureObjects(controlIndex), parsedFeatures(controlIndex))
         Next controlIndex

         ' At least one element needs to be a feature. The top level is the integer array, but if a
         ' feature, the down level is the minimum distance array.
         If Not tryGetFeature(0) AndAlso Not tryGetFeature(1) Then

            ' Neither element is a feature, so the relationship is simply between the measure
            ' objects themselves.
            If TryGetMinimumDistanceData(measureObjects(0), measureObjects(1), minimumDistanceData) Then

               ' With no features, the single result gets {0, 0}, so later neither item spinner is
               ' touched.
               traversal.Add(minimumDistanceData, New Int32(1) {})

            End If

         ElseIf tryGetFeature(0) AndAlso tryGetFeature(1) Then

            ' Both elements are features. The traversal is between every permutation of elements.
            ' Are the features the same?
            If CType(parsedFeatures(0), IFeaturePtop).Key = CType(parsedFeatures(1), IFeaturePtop).Key Then

               ' If the features are identical, they are a perfect match.
               Exit Sub

            Else

               ' Reached only when the two feature keys differ; equal keys end the command without
               ' moving anything.
               With parsedFeatures(0)

                  ' Every item pair is tried, so features of 2 and 3 items give up to 6 entries,
                  ' from {1,1} to {2,3}. Pairs for which no distance data is returned are left
                  ' out.
                  For featureIndex0 As Int32 = 1 To CType(parsedFeatures(0), IFeaturePtop).Count

                     For featureIndex1 As Int32 = 1 To CType(parsedFeatures(1), IFeaturePtop).Count

                        If TryGetMinimumDistanceData(parsedFeatures(0)(featureIndex0), parsedFeatures(1)(featureIndex1), minimumDistanceData) Then
                           traversal.Add(minimumDistanceData, New Int32() {featureIndex0, featureIndex1})
                        End If

                     Next featureIndex1

                  Next featureIndex0

               End With ' parsedFeatures(0)

            End If

         ElseIf tryGetFeature(0) Then

            With parsedFeatures(0)

               ' Only the first element is a feature: each of its items is paired with the whole
               ' second object, and 0 is recorded for the second side.
               For featureIndex As Int32 = 1 To CType(parsedFeatures(0), IFeaturePtop).Count


                  If TryGetMinimumDistanceData(parsedFeatures(0)(featureIndex), measureObjects(1), minimumDistanceData) Then

                     traversal.Add(minimumDistanceData, New Int32() {featureIndex, 0})

                  End If

               Next featureIndex

            End With ' parsedFeatures(0)

         ElseIf tryGetFeature(1) Then

            With parsedFeatures(1)

               ' Mirror case, where the second element is the feature and 0 is recorded for the
               ' first side.
               For featureIndex As Int32 = 1 To CType(parsedFeatures(1), IFeaturePtop).Count

                  If TryGetMinimumDistanceData(measureObjects(0), parsedFeatures(1)(featureIndex), minimumDistanceData) Then

                     traversal.Add(minimumDistanceData, New Int32() {0, featureIndex})

                  End If

               Next featureIndex

            End With ' parsedFeatures(1)

         End If

         ' An empty traversal means no pair produced distance data, so the user gets the failure
         ' message.
         If Not traversal.Any Then
            Connect.HelpManager.ShowError(Me, My.Resources.GetShortestFailed, My.Resources.AddInFriendlyName, "GetShortest")
            Exit Sub
         End If

         Dim traverseMinimumDistance As KeyValuePair(Of MinimumDistanceData, Int32())?
         If traversal.Count = 1 Then
            traverseMinimumDistance = traversal.SingleOrDefault
         Else
            ' With several entries, the smallest distance is found first and then the first entry
            ' equal to it is taken, so on a tie the earlier entry in enumeration order wins. For
            ' example, distances 4.2, 1.5 and 1.5 select the first 1.5 entry.
            Dim minimumDistance As Double = traversal.Select(Function(entry As KeyValuePair(Of MinimumDistanceData, Int32())) entry.Key.Distance).Min
            traverseMinimumDistance = traversal.FirstOrDefault(Function(entry As KeyValuePair(Of MinimumDistanceData, Int32())) entry.Key.Distance = minimumDistance)
         End If

         If Not traverseMinimumDistance.HasValue Then
            Connect.HelpManager.ShowError(Me, My.Resources.GetShortestFailed, My.Resources.AddInFriendlyName, "GetShortest")
            Exit Sub
         End If

         With CType(traverseMinimumDistance, KeyValuePair(Of MinimumDistanceData, Int32()))
            ' Only positive item numbers are written. A changed spinner value raises its
            ' ValueChanged handler, which switches the element item before the locations are moved
            ' below, unless the ignore flag is set.
            If .Value(0) > 0 Then Element0Item.Value = .Value(0)
            If .Value(1) > 0 Then Element1Item.Value = .Value(1)
         End With ' CType(traverseMinimumDistance, KeyValuePair(Of MinimumDistanceData, Int32()))

         ' Item1 belongs to the first element and Item2 to the second; each is placed using its
         ' own location, parent object and snap combo.
         With traverseMinimumDistance.Value.Key
            ParseMinimumDistanceItem(.Item1, 0, element0Location, measureObjects(0), Snap0)
            ParseMinimumDistanceItem(.Item2, 1, element1Location, measureObjects(1), Snap1)
         End With ' traverseMinimumDistance.Value.Key

      End If

   End Sub ' GetShorty_Click

   ''' <summary>
   ''' Places one measure location at a minimum-distance result and tries three ways in order. First
   ''' it uses the face location in U and V. Then it tries a location on the parent object through
   ''' TrySetLocationOn, followed by a snap check. Last, it sets the bare point.
   ''' </summary>
   Private Sub ParseMinimumDistanceItem(minimumDistanceItem As MinimumDistanceItem,
                                        controlIndex As Int32,
                                        elementLocation As ILocation,
                                        parentObject As Object,
                                        snapBox As ComboBox)

      With minimumDistanceItem

         If locationOnFace(controlIndex) IsNot Nothing Then
            ' When a face location exists, only U and V are used, together with the True argument;
            ' the point and the parent object are ignored.
            locationOnFace(controlIndex).SetLocation(.U, .V, True)

         ElseIf TrySetLocationOn(controlIndex, elementLocation, .Point, parentObject) Then

            ' ValidateLocationOn runs only after TrySetLocationOn succeeds, and it receives this
            ' element's snap combo.
            ValidateLocationOn(snapBox, elementLocation)

         Else

            elementLocation.SetLocation(.Point)

         End If

      End With ' minimumDistanceItem

   End Sub ' ParseMinimumDistanceItem

   ''' <summary>
   ''' Gives the two go-to-UV context items first-face and second-face labels only when both are
   ''' available; a single available item gets the plain label. The handler runs when either item's
   ''' visibility changes.
   ''' </summary>
   Private Sub ContextGoToUVFirstFace_VisibleChanged(sender As Object, e As EventArgs) _
      Handles ContextGoToUVFirstFace.VisibleChanged, ContextGoToUVSecondFace.VisibleChanged
      If ContextGoToUVFirstFace.Available AndAlso ContextGoToUVSecondFace.Available Then
         ContextGoToUVFirstFace.Text = My.Resources.FirstFaceGoToUV
         ContextGoToUVSecondFace.Text = My.Resources.SecondFaceGoToUV
      Else
         ContextGoToUVFirstFace.Text = My.Resources.GoToUV
         ContextGoToUVSecondFace.Text = My.Resources.GoToUV
      End If
   End Sub ' ContextGoToUVFirstFace_VisibleChanged

   ''' <summary>
   ''' Same labelling for the main-menu items.
   ''' </summary>
   Private Sub GoToUVFirstFace_VisibleChanged(sender As Object, e As EventArgs) _
      Handles GoToUVFirstFace.VisibleChanged, GoToUVSecondFace.VisibleChanged
      If GoToUVFirstFace.Available AndAlso GoToUVSecondFace.Available Then
         GoToUVFirstFace.Text = My.Resources.FirstFaceGoToUV
         GoToUVSecondFace.Text = My.Resources.SecondFaceGoToUV
      Else
         GoToUVFirstFace.Text = My.Resources.GoToUV
         GoToUVSecondFace.Text = My.Resources.GoToUV
      End If

   End Sub ' GoToUVFirstFace_VisibleChanged

   ''' <summary>
   ''' The ten handlers cover face index 0 and 1 with the u, v pairs (0,0), (0,100), (50,50),
   ''' (100,0) and (100,100); a main-menu item and a context-menu item share each one.
   ''' </summary>
   Private Sub GoToUV0_0_0_Click(sender As Object, e As EventArgs) Handles ContextGoToUV0_0_0.Click, GoToUV0_0_0.Click
      GoToUV(0, 0D, 0D)
   End Sub 'GoToUV0_0_0_Click

   Private Sub GoToUV0_0_100_Click(sender As Object, e As EventArgs) Handles ContextGoToUV0_0_100.Click, GoToUV0_0_100.Click
      GoToUV(0, 0D, 100D)
   End Sub 'GoToUV0_0_100_Click

   Private Sub GoToUV0_50_50_Click(sender As Object, e As EventArgs) Handles ContextGoToUV0_50_50.Click, GoToUV0_50_50.Click
      GoToUV(0, 50D, 50D)
   End Sub 'GoToUV0_50_50_Click

   Private Sub GoToUV0_100_0_Click(sender As Object, e As EventArgs) Handles ContextGoToUV0_100_0.Click, GoToUV0_100_0.Click
      GoToUV(0, 100D, 0D)
   End Sub 'GoToUV0_100_0_Click

   Private Sub GoToUV0_100_100_Click(sender As Object, e As EventArgs) Handles ContextGoToUV0_100_100.Click, GoToUV0_100_100.Click
      GoToUV(0, 100D, 100D)
   End Sub 'GoToUV0_100_100_Click

   Private Sub GoToUV1_0_0_Click(sender As Object, e As EventArgs) Handles ContextGoToUV1_0_0.Click, GoToUV1_0_0.Click
      GoToUV(1, 0D, 0D)
   End Sub 'GoToUV1_0_0_Click

   Private Sub GoToUV1_0_100_Click(sender As Object, e As EventArgs) Handles ContextGoToUV1_0_100.Click, GoToUV1_0_100.Click
      GoToUV(1, 0D, 100D)
   End Sub 'GoToUV1_0_100_Click

   Private Sub GoToUV1_50_50_Click(sender As Object, e As EventArgs) Handles ContextGoToUV1_50_50.Click, GoToUV1_50_50.Click
      GoToUV(1, 50D, 50D)
   End Sub 'GoToUV1_50_50_Click

   Private Sub GoToUV1_100_0_Click(sender As Object, e As EventArgs) Handles ContextGoToUV1_100_0.Click, GoToUV1_100_0.Click
      GoToUV(1, 100D, 0D)
   End Sub 'GoToUV1_100_0_Click

   Private Sub GoToUV1_100_100_Click(sender As Object, e As EventArgs) Handles ContextGoToUV1_100_100.Click, GoToUV1_100_100.Click
      GoToUV(1, 100D, 100D)
   End Sub 'GoToUV1_100_100_Click

   ''' <summary>
   ''' Forwards the values to the face location of the given element; locationOnFace(controlIndex)
   ''' is expected to hold a location, since it is used without a check.
   ''' </summary>
   Private Sub GoToUV(controlIndex As Integer, uValue As Decimal, vValue As Decimal)
      locationOnFace(controlIndex).SetUV(uValue, vValue)
   End Sub 'GoToUV

   ''' <summary>
   ''' Groups whatever entry the first element combo shows at the moment; the second-element handler
   ''' does the same with Element1.
   ''' </summary>
   Private Sub GroupFirstElement_Click(sender As Object, e As EventArgs) _
      Handles ContextGroupFirstElement.Click, GroupFirstElement.Click

      GroupElement(Element0.Text)

   End Sub ' GroupFirstElement_Click

   Private Sub GroupSecondElement_Click(sender As Object, e As EventArgs) _
      Handles ContextGroupSecondElement.Click, GroupSecondElement.Click

      GroupElement(Element1.Text)

   End Sub ' GroupSecondElement_Click

   ''' <summary>
   ''' Opens help at the Measuretab topic, for both the menu item and the context-menu item.
   ''' </summary>
   Private Sub HelpMenuItem_Click(sender As Object, e As EventArgs) Handles HelpMenuItem.Click, ContextHelp.Click

      Connect.HelpManager.ShowHelpAt(Me, "Measuretab", Nothing)

   End Sub ' HelpMenuItem_Click

   ''' <summary>
   ''' Mirror of ContextLogTotalDistance_Click, so both items show the same check state.
   ''' </summary>
   Private Sub LogTotalDistance_Click(sender As Object, e As EventArgs) Handles LogTotalDistance.Click

      ContextLogTotalDistance.Checked = LogTotalDistance.Checked

   End Sub ' LogTotalDistance_Click

   ' Enable or disable various property grids.
   Private Sub SetPropertyGridsEnabled(enabled As Boolean)

      ' The five grids share one enabled state, and both menu check marks are set to the same
      ' value so they match the grids.
      AnglesGrid.Enabled = enabled
      Coordinates0.Enabled = enabled
      Coordinates1.Enabled = enabled
      Delta1Grid.Enabled = enabled
      Delta2Grid.Enabled = enabled
      mnuContextEnablePropertyGridInteraction.Checked = enabled
      mnuEnablePropertyGridInteraction.Checked = enabled

   End Sub

#End Region ' Methods - Event Handlers

#End Region ' Methods

End Class ' MeasureControl
