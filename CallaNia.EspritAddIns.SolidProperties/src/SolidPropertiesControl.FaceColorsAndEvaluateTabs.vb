' Keeps three tabs of the solid properties panel in step with the 3D view: face types (tab index
' 5), face colors (tab index 4) and face evaluation (tab index 3). Face-type list and face-color
' grid selections turn into highlight visual attributes, property-grid details and group
' membership. The Group Selected menu item moves the highlighted faces into the group and, when
' one exists, the active selection set. On the evaluate tab, U/V percentages give a point and a
' U/V/W frame on the active face, which can become a work plane or a target for aligning the
' solid. Flags such as the Ignore* fields and the *NeedsRefresh fields, together with
' ActiveMainTabIndex, decide when handlers skip work or leave it for later.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports My.Resources

Namespace CallaNia.EspritAddIns.SolidProperties
Partial Public Class SolidPropertiesControl
    Inherits UserControl

    ''' <summary>
    ''' Works only while tab index 5 is active. With exactly one face selected, it drops every
    ''' per-face highlight and shows that face on its own. Otherwise it compares the list selection
    ''' with the current highlights, toggling only the items that differ, and shows merged details
    ''' when several faces are selected.
    ''' </summary>
    Private Sub RefreshFaceTypesDetailsAndVisualization()
        If ActiveMainTabIndex = 5 Then
            ' This call does the deferred refresh, so the flag is cleared up front.
            FaceTypesVisualizationNeedsRefresh = False
            IgnoreFaceTypeMatchingFacesSelectedIndexChanged = False
            If FaceTypeMatchingFaces.SelectedItems.Count = 1 Then
                ' Resets every flag to False so it matches the emptied
                ' ActiveFaceTypesVisualization; stale True flags would make the diff loop below
                ' skip re-adding those highlights later.
                Array.Clear(FaceTypeVisualizationEnabled, 0, FaceTypeVisualizationEnabled.Length)
                ' The view is redrawn only when RemoveVisualizations returns True.
                If RemoveVisualizations(ActiveFaceTypesVisualization, True) Then
                    Document.Refresh()
                End If
                GroupSelectedMenuItem.Enabled = False
                ' List items are face tags stored as integers.
                Dim newLastSelectedFaceTag As Integer = CInt(FaceTypeMatchingFaces.SelectedItem)
                ' If LastSelectedFaceTag has no value yet, Equals returns False, so the first pick
                ' always goes through SetGroup.
                If Not LastSelectedFaceTag.Equals(newLastSelectedFaceTag) Then
                    ' A tag that no longer resolves gives Nothing, and the group is then left as
                    ' it is.
                    Dim solidFace As EspritSolids.SolidFace = Me.SolidEntitiesData.SolidFacesData.TryGetEntity(newLastSelectedFaceTag)
                    If solidFace IsNot Nothing Then
                        SetGroup(solidFace)
                    End If
                Else
                    ' The same face was picked again, so only its details are refreshed.
                    SetFaceTypeDetails()
                End If
                SetViewModeWireframe()
            Else
                With FaceTypeMatchingFaces
                    ' Holds the list index of the active face's tag, not a tag; it stays -1 when
                    ' there is no active face or IndexOf finds no match.
                    Dim activeFaceTag As Integer = -1
                    If ActiveFaceSelection IsNot Nothing Then
                        activeFaceTag = .Items.IndexOf(ActiveFaceSelection.Tag)
                        ' The active face is kept selected in the list; the flag stops the
                        ' SelectedIndexChanged handler from reacting to this change made in code.
                        If .SelectedItems.IndexOf(ActiveFaceSelection.Tag) < 0 Then
                            IgnoreFaceTypeMatchingFacesSelectedIndexChanged = True
                            .SelectedItems.Add(ActiveFaceSelection.Tag)
                            IgnoreFaceTypeMatchingFacesSelectedIndexChanged = False
                        End If
                    End If
                    ' FaceTypeVisualizationEnabled and AllFaceTypeVisualAttributes are indexed in
                    ' step with Items. For example, if item 3 is selected and its flag is False,
                    ' its attribute is added and the flag becomes True, so the next call leaves
                    ' item 3 alone. The active face's index is skipped, so it never gets a type
                    ' highlight.
                    For i As Integer = 0 To .Items.Count - 1
                        If i <> activeFaceTag AndAlso .GetSelected(i) <> FaceTypeVisualizationEnabled(i) Then
                            Dim item As Esprit.VisualAttribute = AllFaceTypeVisualAttributes(i)
                            If .GetSelected(i) Then
                                VisualAttributes.Add(item)
                                ActiveFaceTypesVisualization.Add(item)
                            Else
                                VisualAttributes.Remove(item)
                                ActiveFaceTypesVisualization.Remove(item)
                            End If
                            FaceTypeVisualizationEnabled(i) = Not FaceTypeVisualizationEnabled(i)
                        End If
                    Next
                End With
                ' Read after the active face may have been added. If the list was empty and the
                ' active face was added, the count is 1 and neither branch below runs, so the
                ' details grid keeps what it shows.
                Dim selectedCount As Integer = FaceTypeMatchingFaces.SelectedItems.Count
                ' In this branch grouping is offered only for two or more faces; a single
                ' selection takes the first branch instead.
                GroupSelectedMenuItem.Enabled = (selectedCount > 1)
                If GroupSelectedMenuItem.Enabled Then
                    Dim expandableProperties As New List(Of TypeConverters.IExpandableProperty)
                    For Each index As Integer In FaceTypeMatchingFaces.SelectedItems
                        Dim solidFaceData As SolidFaceData = Nothing
                        ' Tags without data make TryGetEntityData return False and are skipped.
                        If Me.SolidEntitiesData.SolidFacesData.TryGetEntityData(index, Nothing, solidFaceData) Then
                            expandableProperties.Add(solidFaceData.FaceTypeDetails)
                        End If
                    Next
                    ' Handing the property grid several objects makes it show their merged values.
                    If expandableProperties.Any Then
                        With FaceTypesFaceProperties
                            .SelectedObjects = expandableProperties.ToArray
                            .ExpandAllGridItems()
                        End With
                        ' SafeFormat uses the resource format with a built-in fallback text; the
                        ' face type selector's text fills {0}.
                        FaceTypesFaceDetailsGroup.Text = StringUtilities.SafeFormat(Resources.SelectedFacesTypeDetails, "Selected {0} Faces Type Details", FaceTypeSelector.Text)
                        ' Center axis and wall feature work on a single face, so they are hidden
                        ' while several faces are shown.
                        mnuCenterAxis.Available = False
                        mnuCreateWallFeature.Available = False
                    Else
                        ClearFaceTypesFaceProperties()
                    End If
                ElseIf selectedCount = 0 Then
                    ClearFaceTypesFaceProperties()
                End If
                If selectedCount > 0 Then
                    SetViewModeWireframe()
                End If
                ' Redraws on every call in this branch, even when no highlight changed.
                Document.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any exception from the selection-set add is caught and ignored, so the group add below still
    ''' runs.
    ''' </summary>
    Private Sub GroupAndAddToActiveSelectionSet(ByVal obj As Object)
        ' in 4.0 SP3 ActiveSelectionSet.Add started throwing errors for solid faces (for some reason), so until we figure it out, ignore it
        Try
            Document.ActiveSelectionSet.Add(obj)
        Catch ex As Exception
        End Try

        ' add the solid face object to the group
        Group.Add(obj)
    End Sub

    Private Sub GroupSelectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupSelectedMenuItem.Click

        ' Held True while objects are added, so code that checks IgnoreGroupEvents ignores these
        ' group changes; it is cleared after the Select Case.
        IgnoreGroupEvents = True
        ' Only tab indexes 4 and 5 add anything; on any other tab the handler just sets and clears
        ' the flag.
        Select Case ActiveMainTabIndex
            Case 4 'colors
                If Document.ActiveSelectionSet Is Nothing Then
                    'this handler works on both faces and volumes on a body, so to add a volume to the active group without a selection set --
                    'is a two step process:
                    'Add the item -- then MUST go to surface node to pick something (to illicit a treeview change, so that the group will be modified
                    'and SolidPropertiesPanelInside's treeview's set group will not undo the change in the 3d view by re-setting the group to be whatever it already contains
                    ActiveFaceColorsVisualization.ForEach(Sub(item)
                                                              ' Visual attributes without an object are skipped.
                                                              If item.Object IsNot Nothing Then
                                                                  Group.Add(item.Object)
                                                              End If
                                                          End Sub)
                Else

                    ActiveFaceColorsVisualization.ForEach(Sub(item)

                                                              If item.Object IsNot Nothing Then
                                                                  GroupAndAddToActiveSelectionSet(item.Object)
                                                              End If

                                                          End Sub)
                End If
            ' Face types tab: the selected list items are face tags resolved back to solid faces.
            Case 5
                If Document.ActiveSelectionSet Is Nothing Then
                    For Each index As Integer In FaceTypeMatchingFaces.SelectedItems
                        Dim solidface As EspritSolids.SolidFace = Me.SolidEntitiesData.SolidFacesData.TryGetEntity(index)
                        If solidface IsNot Nothing Then
                            ' add the solid face object to the group
                            Group.Add(solidface)
                        End If
                    Next
                Else

                    ' Same loop as above, but each face also goes into the active selection set.
                    For Each index As Integer In FaceTypeMatchingFaces.SelectedItems
                        Dim solidface As EspritSolids.SolidFace = Me.SolidEntitiesData.SolidFacesData.TryGetEntity(index)
                        If solidface IsNot Nothing Then
                            GroupAndAddToActiveSelectionSet(solidface)
                        End If
                    Next

                End If
        End Select

        IgnoreGroupEvents = False
    End Sub

    Private Sub SelectAllMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllMenuItem.Click
        ' Raised before selecting everything, so the SelectedIndexChanged event for each item is
        ' ignored. One explicit refresh then handles the whole selection, and
        ' RefreshFaceTypesDetailsAndVisualization clears the flag again when it runs.
        IgnoreFaceTypeMatchingFacesSelectedIndexChanged = True
        FormControlUtilities.SelectAll(FaceTypeMatchingFaces)
        FaceTypesVisualizationNeedsRefresh = True
        RefreshFaceTypesDetailsAndVisualization()
    End Sub

    Private Sub FaceColorsBodySelector_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles FaceColorsBodySelector.SelectionChangeCommitted
        ' Picking a body other than the active face's body clears the group and moves the face
        ' types tab's body selector to the same body. The grid is rebuilt either way.
        If ActiveFaceSelection IsNot Nothing AndAlso ActiveFaceSelection.SolidBody.Tag <> CInt(FaceColorsBodySelector.SelectedItem) Then
            ClearGroup()
            FaceTypesBodySelector.SelectedItem = FaceColorsBodySelector.SelectedItem
        End If
        RefreshFaceColorsGrid()
    End Sub

    ''' <summary>
    ''' Both option buttons share this handler, so it runs for the button being unchecked as well as
    ''' the one being checked.
    ''' </summary>
    Private Sub OptionFaceColors_CheckedChanged(sender As Object, e As EventArgs) Handles OptionFaceColorsOnBody.CheckedChanged, OptionFaceColorsAllVisibleBodies.CheckedChanged
        If Not IgnoreCheckedChanged Then
            ' set the selector
            FaceColorsBodySelector.Enabled = OptionFaceColorsOnBody.Checked

            ' set on body or all visible bodies on the face types tab
            IgnoreCheckedChanged = True
            OptionAllVisibleBodies.Checked = OptionFaceColorsAllVisibleBodies.Checked
            OptionOnBody.Checked = OptionFaceColorsOnBody.Checked
            IgnoreCheckedChanged = False

            'refresh the grid
            RefreshFaceColorsGrid()
        End If
    End Sub

    Private Sub FaceColorsGrid_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FaceColorsGrid.CellMouseDown
        ' Only a left press on a data cell counts; header cells have negative indexes.
        If e.Button = MouseButtons.Left AndAlso e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            LastCellMouseDownRow = e.RowIndex
            ' Removing before adding leaves exactly one subscription, because RemoveHandler does
            ' nothing when the handler is not attached. SelectionChanged is therefore heard only
            ' between a press and a release, so selection changes made in code (rebinding,
            ' ClearSelection, ReselectRow) do not rebuild the highlights.
            RemoveHandler FaceColorsGrid.SelectionChanged, AddressOf FaceColorsGrid_SelectionChanged
            AddHandler FaceColorsGrid.SelectionChanged, AddressOf FaceColorsGrid_SelectionChanged
        End If
    End Sub

    Private Sub FaceColorsGrid_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FaceColorsGrid.CellMouseUp
        ' Detached first, so a selection change after release cannot cause a second rebuild.
        RemoveHandler FaceColorsGrid.SelectionChanged, AddressOf FaceColorsGrid_SelectionChanged
        ' The release rebuilds the visualization from the final selection, after a drag and after
        ' a plain click alike: Mono changes the selection before CellMouseDown or in several steps.
        If e.Button = MouseButtons.Left AndAlso e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            RefreshFaceColorsVisualization()
        End If
    End Sub

    Private Sub FaceColorsGrid_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles FaceColorsGrid.CellPainting
        ' Grid rows match FaceColorPaletteData.Items one to one, because that list is the grid's
        ' DataSource.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = FaceColorsColorBoxColumnIndex Then
            Dim cellColor As Color = FaceColorPaletteData.Items(e.RowIndex).Color
            FaceColorsGrid(e.ColumnIndex, e.RowIndex).Style.BackColor = cellColor
        End If
    End Sub

    Private Sub FaceColorsGrid_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles FaceColorsGrid.RowsAdded
        ' New rows would otherwise arrive with a default selection that does not match the
        ' highlights.
        FaceColorsGrid.ClearSelection()
    End Sub

    Private Sub FaceColorsGrid_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles FaceColorsGrid.RowsRemoved
        FaceColorsGrid.ClearSelection()
    End Sub

    ''' <summary>
    ''' Detaches itself before rebuilding, so at most one rebuild happens per press; the mouse-up
    ''' handler then rebuilds from the final selection.
    ''' </summary>
    Private Sub FaceColorsGrid_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler FaceColorsGrid.SelectionChanged, AddressOf FaceColorsGrid_SelectionChanged
        RefreshFaceColorsVisualization()
    End Sub

    ''' <summary>
    ''' Rebuilds the palette grid from either every body on a visible layer or the single chosen
    ''' body. It then sets up the swatch column and restores highlighting for
    ''' ActiveFaceSelectionColor, if one is set. Does nothing unless tab index 4 is active.
    ''' </summary>
    Private Sub RefreshFaceColorsGrid()
        If ActiveMainTabIndex = 4 Then

            FaceColorsNeedsRefresh = False
            Dim solid As Esprit.Solid = Nothing
            Dim body As EspritSolids.SolidBody = Nothing
            Dim bodyList As New List(Of SolidBodyData)
            If OptionFaceColorsAllVisibleBodies.Checked Then
                For Each bodyData As SolidBodyDataGeneral In Me.SolidEntitiesData.SolidBodiesData.Items
                    ' SolidExists fills solid and body by reference; AndAlso ensures the layer is
                    ' read only after the solid has been found.
                    If GraphicsCollectionUtilities.SolidExists(bodyData.Tag, solid, body) AndAlso solid.Layer.Visible Then
                        bodyList.Add(bodyData.Parent)
                    End If
                Next
            Else
                ' If the chosen body does not exist, bodyList stays empty and the grid has no
                ' rows.
                If GraphicsCollectionUtilities.SolidExists(CInt(FaceColorsBodySelector.SelectedItem), body) Then
                    bodyList.Add(Me.SolidEntitiesData.SolidBodiesData.GetData(body))
                End If
            End If

            FaceColorPaletteData = New FaceColorPaletteData(bodyList)
            FaceColorsGrid.DataSource = FaceColorPaletteData.Items

            ' The swatch column is found by name. Its index is cached for CellPainting and
            ' ReselectRow, and the minimum width is set after UpdateColumnWidths has run.
            Dim newCol As DataGridViewColumn = FaceColorsGrid.Columns("ColorBox")
            newCol.HeaderText = Nothing
            FaceColorsColorBoxColumnIndex = newCol.Index
            UpdateColumnWidths(FaceColorsGrid)
            newCol.MinimumWidth = 22
            newCol = Nothing

            FaceColorsGrid.ClearSelection()
            If ActiveFaceSelectionColor IsNot Nothing Then
                ' FindIndex gives -1 when no row has the active face's color. For example, a match
                ' in row 2 highlights only row 2 through the forced-row path, and a miss removes
                ' the old highlights instead.
                Dim i As Integer = FaceColorPaletteData.Items.FindIndex(Function(item As FaceColorPaletteItem) item.Color = ActiveFaceSelectionColor.Value)
                If i >= 0 Then
                    RefreshFaceColorsVisualization(i)
                ElseIf RemoveVisualizations(ActiveFaceColorsVisualization, True) Then
                    Document.Refresh()
                End If
            ElseIf RemoveVisualizations(ActiveFaceColorsVisualization, True) Then
                Document.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' With no argument, the rows come from the grid's selected cells and the group is cleared
    ''' first. With a row index, only that row is highlighted and the group is kept. The old
    ''' highlights are removed and replaced in either case.
    ''' </summary>
    Private Sub RefreshFaceColorsVisualization(Optional ByVal forceSelectionRowIndex As Integer? = Nothing)
        If ActiveMainTabIndex = 4 Then
            Dim refreshingFromSelectionChanged As Boolean = Not forceSelectionRowIndex.HasValue
            Dim colorRowIndexes As IEnumerable(Of Integer)
            If refreshingFromSelectionChanged Then
                ' Several cells of one row can be selected, so Distinct makes each row count once.
                colorRowIndexes = (From item As DataGridViewCell In FaceColorsGrid.SelectedCells
                                   Select item.RowIndex).Distinct
                ClearGroup()
            Else
                colorRowIndexes = {forceSelectionRowIndex.Value}
            End If

            RemoveVisualizations(ActiveFaceColorsVisualization, False)
            ActiveFaceColorsVisualization.Clear()
            For Each rowIndex As Integer In colorRowIndexes
                ' Negative indexes are skipped.
                If rowIndex >= 0 Then
                    ' Re-marks the row as selected, so a row given as forceSelectionRowIndex also
                    ' shows as selected in the grid.
                    ReselectRow(rowIndex)
                    With FaceColorPaletteData.Items(rowIndex)
                        For Each tag As Integer In .FaceTags
                            Dim solidface As EspritSolids.SolidFace = SolidEntitiesData.SolidFacesData.TryGetEntity(tag)
                            ' Each face tag in the row gets one visual attribute in the row's
                            ' color, so a row listing five faces adds five attributes.
                            ActiveFaceColorsVisualization.Add(VisualAttributeUtilities.GetVisualAttribute(solidface, .Color, CType(6, EspritConstants.espLineWeight), CType(0, EspritConstants.espLineType), False))
                        Next
                    End With
                End If
            Next

            ' Grouping is offered only when at least one face is highlighted.
            If ActiveFaceColorsVisualization.Any Then
                AddVisualizations(ActiveFaceColorsVisualization)
                GroupSelectedMenuItem.Enabled = True
                SetViewModeWireframe()

                Document.Refresh()

            Else
                GroupSelectedMenuItem.Enabled = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Selects every cell of the row except the swatch cell. The swatch stays unselected so it
    ''' keeps painting the BackColor set in CellPainting rather than the grid's selection color.
    ''' </summary>
    Private Sub ReselectRow(rowIndex As Integer)
        With FaceColorsGrid
            For i As Integer = 0 To .Columns.Count - 1
                .Item(i, rowIndex).Selected = (i <> FaceColorsColorBoxColumnIndex)
            Next
            .Rows(rowIndex).Selected = True
        End With
    End Sub

    ''' <summary>
    ''' Needs LastSelectedFaceTag to have a value, and uses the frame stored by the last
    ''' RefreshEvaluation. With the fallback format, face 12 at U 25 and V 50 is named "Face 12
    ''' (U=25%, V=50%)", with the percentages rounded to each control's DecimalPlaces. The plane's
    ''' origin is the evaluated point and its axes are EvaluationU, EvaluationV and EvaluationW.
    ''' </summary>
    Private Function CreatePlane(ByVal withViewPlane As Boolean, Optional ByVal activate As Boolean = True) As Esprit.Plane
        Dim planeName As String = StringUtilities.SafeFormat(Resources.CreatePlaneNameFormat, "Face {0} (U={1}%, V={2}%)", LastSelectedFaceTag.Value, Math.Round(UPercent.Value, UPercent.DecimalPlaces), Math.Round(VPercent.Value, VPercent.DecimalPlaces))
        Dim plane As Esprit.Plane = PlaneUtilities.GetPlane(planeName, False)
        PlaneUtilities.SetOriginAndVectors(plane, ComConversionUtilities.ConvertToVirtualPoint(EvaluationP), EvaluationU, EvaluationV, EvaluationW)
        If withViewPlane Then plane.IsView = True
        If activate Then
            plane.Activate()
        End If
        Return plane
    End Function

    Private Sub EvaluateFaceSelector_KeyDown(sender As Object, e As KeyEventArgs) Handles EvaluateFaceSelector.KeyDown
        FaceSelectorKeyDown(EvaluateFaceSelector, e.KeyCode)
    End Sub

    Private Sub EvaluateFaceSelector_KeyUp(sender As Object, e As KeyEventArgs) Handles EvaluateFaceSelector.KeyUp
        FaceSelectorKeyUp(EvaluateFaceSelector, e.KeyCode)
        ' Tab or Shift+Tab is checked on key release to move focus within the evaluate tab page.
        FormControlUtilities.CheckForTabKey(e, sender, EvaluateTabPage, False)
    End Sub

    Private Sub EvaluateFaceSelector_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles EvaluateFaceSelector.SelectionChangeCommitted
        SetFaceSelection(EvaluateFaceSelector)
    End Sub

    Private Sub EvaluateTabUVPercent_KeyUp(sender As Object, e As KeyEventArgs) Handles UPercent.KeyUp, VPercent.KeyUp
        ' After an arrow key steps the value, the whole text is selected again, so typing replaces
        ' the number.
        If e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up Then
            FormControlUtilities.SelectAllText(CType(sender, NumericUpDown))
        Else
            FormControlUtilities.CheckForTabKey(e, sender, EvaluateTabPage, True)
        End If
    End Sub

    ''' <summary>
    ''' The five buttons jump to the four corners and the center of the face's U/V range, in
    ''' percent.
    ''' </summary>
    Private Sub GoToUV_0_0_Click(sender As Object, e As EventArgs) Handles GoToUV_0_0.Click
        GoToUV(0, 0)
    End Sub

    Private Sub GoToUV_0_100_Click(sender As Object, e As EventArgs) Handles GoToUV_0_100.Click
        GoToUV(0, 100)
    End Sub

    Private Sub GoToUV_50_50_Click(sender As Object, e As EventArgs) Handles GoToUV_50_50.Click
        GoToUV(50, 50)
    End Sub

    Private Sub GoToUV_100_0_Click(sender As Object, e As EventArgs) Handles GoToUV_100_0.Click
        GoToUV(100, 0)
    End Sub

    Private Sub GoToUV_100_100_Click(sender As Object, e As EventArgs) Handles GoToUV_100_100.Click
        GoToUV(100, 100)
    End Sub

    Private Sub GoToUV(ByVal UValue As Decimal, ByVal VValue As Decimal)
        ' Both controls are set while the flag is up, so ValueChanged does not evaluate after each
        ' one. A single evaluation follows once both values are in place.
        IgnoreUVChange = True
        UPercent.Value = UValue
        VPercent.Value = VValue
        IgnoreUVChange = False
        RefreshEvaluation()
    End Sub

    Private Sub mnuAlignParentSolidToActivePlane_Click(sender As Object, e As EventArgs) Handles mnuAlignParentSolidToActivePlane.Click
        Dim solid As Esprit.Solid = Nothing
        ' Needs an evaluation to exist, because the temporary plane is built from the stored
        ' frame.
        If GraphicsCollectionUtilities.SolidExists(ActiveFaceData.SolidBodyTag, solid) Then
            ' Not activated: it is only the source frame for the move and is deleted afterwards.
            Dim plane As Esprit.Plane = CreatePlane(False, False)

            Dim selectionSet As Esprit.SelectionSet = SelectionSetUtilities.GetSelectionSet("AlignParentSolidToActivePlane")
            selectionSet.Add(solid)

            ' Wrapping the move in an undo transaction lets it be undone as one step.
            Document.OpenUndoTransaction()
            SelectionSetUtilities.MoveToPlane(selectionSet, plane, Document.ActivePlane)
            Document.CloseUndoTransaction(True)

            Refresh()

            ' The temporary plane and selection set are removed by name once the move is done.
            Document.Planes.Remove(plane.Name)
            Document.SelectionSets.Remove(selectionSet.Name)

            Document.Refresh()

            ' The face has moved, so the point and frame are evaluated again at the same
            ' percentages.
            GoToUV(UPercent.Value, VPercent.Value)
        End If
    End Sub

    Private Sub UIncrementTextBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles UIncrementTextBox1.KeyUp
        ' CheckForTabKey reports a Tab key, and the option's value at that moment is kept for
        ' comparison in Validated.
        If FormControlUtilities.CheckForTabKey(e, UIncrementTextBox1, EvaluateTabPage, True) Then
            PreviousUIncrementPercent = SolidPropertyOptions.UIncrementPercent
        End If
    End Sub

    Private Sub VIncrementTextBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles VIncrementTextBox1.KeyUp
        If FormControlUtilities.CheckForTabKey(e, VIncrementTextBox1, EvaluateTabPage, True) Then
            PreviousVIncrementPercent = SolidPropertyOptions.VIncrementPercent
        End If
    End Sub

    Private Sub UIncrementTextBox1_Validated(sender As Object, e As EventArgs) Handles UIncrementTextBox1.Validated
        ' An unchanged value after a Tab puts focus back on the text box; a changed value, or no
        ' remembered value, becomes the spin control's step. The remembered value is then cleared.
        If Not PreviousUIncrementPercent.HasValue OrElse SolidPropertyOptions.UIncrementPercent <> PreviousUIncrementPercent.Value Then
            UPercent.Increment = SolidPropertyOptions.UIncrementPercent
        Else
            UIncrementTextBox1.Select()
        End If
        PreviousUIncrementPercent = Nothing
    End Sub

    Private Sub VIncrementTextBox1_Validated(sender As Object, e As EventArgs) Handles VIncrementTextBox1.Validated
        ' Same rule as the U handler, applied to the V increment.
        If Not PreviousVIncrementPercent.HasValue OrElse SolidPropertyOptions.VIncrementPercent <> PreviousVIncrementPercent.Value Then
            VPercent.Increment = SolidPropertyOptions.VIncrementPercent
        Else
            VIncrementTextBox1.Select()
        End If
        PreviousVIncrementPercent = Nothing
    End Sub

    Private Sub UVPercent_ValueChanged(sender As Object, e As EventArgs) Handles UPercent.ValueChanged, VPercent.ValueChanged
        ' Always marked dirty first. The evaluation runs now only on an enabled control with tab
        ' index 3 active; otherwise the flag stays set for a later refresh. Changes made inside
        ' GoToUV clear it, because GoToUV evaluates itself.
        EvaluationNeedsRefresh = True
        If Me.Enabled AndAlso ActiveMainTabIndex = 3 Then
            If Not IgnoreUVChange Then
                RefreshEvaluation()
            Else
                EvaluationNeedsRefresh = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns the U/V percentages into surface parameters through ActiveFaceData. It evaluates the
    ''' surface there, stores the point and frame in the Evaluation* fields, and replaces the
    ''' marker. The grid and marker are shown only while the control is enabled and tab index 3 is
    ''' active.
    ''' </summary>
    Private Sub RefreshEvaluation()
        EvaluationNeedsRefresh = False
        If ActiveFaceSelection IsNot Nothing Then

            Dim surface As EspritSolids.SolidSurface = ActiveFaceSelection.SolidSurface

            Dim u As Double = ActiveFaceData.GetUCoordinate(UPercent.Value)
            Dim v As Double = ActiveFaceData.GetVCoordinate(VPercent.Value)

            Dim w As EspritGeometryBase.IComVector = surface.NormalAlong(u, v)

            ' The results are used by position: element 0 is the point, elements 1 and 2 give U
            ' curvature, and elements 3 and 4 give V curvature. ElementAtOrDefault returns Nothing
            ' past the end instead of throwing.
            Dim data As IEnumerable(Of EspritGeometry.ComPoint) = surface.Evaluate(u, v, 2, 2).Cast(Of EspritGeometry.ComPoint)

            Dim curvatureU As Double? = EspritAnnex.ComGeometryUtilities.TryGetCurvature(data.ElementAtOrDefault(1), data.ElementAtOrDefault(2), Document.SystemUnit)
            Dim curvatureV As Double? = EspritAnnex.ComGeometryUtilities.TryGetCurvature(data.ElementAtOrDefault(3), data.ElementAtOrDefault(4), Document.SystemUnit)

            ' The old marker is always removed. The new one is added back only when the tab is
            ' showing, so on other tabs no marker remains.
            If EvaluationVisualization IsNot Nothing Then
                VisualAttributes.Remove(EvaluationVisualization)
            End If

            EvaluationP = data.ElementAtOrDefault(0)
            EvaluationU = ComGeometryUtilities.GetComVector(data.ElementAtOrDefault(1), True)
            EvaluationW = w
            ' The normal is flipped when the face runs against its surface, so W follows the
            ' face's side.
            If Not ActiveFaceSelection.SameSenseAsSurface Then
                EvaluationW.Reverse()
            End If
            ' W × U gives V, which makes U, V, W right-handed. For example, U = (1,0,0) and W =
            ' (0,0,1) give V = (0,1,0).
            EvaluationV = ComGeometryUtilities.CrossProduct(EvaluationW, EvaluationU, True)
            EvaluationVisualization = VisualAttributeUtilities.GetVisualAttributeWithUVW(EvaluationP, EvaluationU, EvaluationV, EvaluationW, My.Settings.EvaluationPointColor, My.Settings.EvaluationPointWeight, False)

            If Me.Enabled AndAlso ActiveMainTabIndex = 3 Then

                EvaluateDetailsGrid.SelectedObject = New PlaneMatrixWithCurvatureData(EvaluationP, EvaluationU, EvaluationV, EvaluationW, curvatureU, curvatureV)
                EvaluateDetailsGrid.ExpandAllGridItems()
                EvaluateDetailsGroup.Text = StringUtilities.SafeFormat(Resources.FaceEvaluation, "Face {0} Evaluation", ActiveFaceData.Tag)
                VisualAttributes.Add(EvaluationVisualization)
                Document.Refresh()
            End If
        End If
    End Sub

    Private Sub WorkPlaneOnlyMenuItem_Click(sender As Object, e As EventArgs) Handles WorkPlaneOnlyMenuItem.Click
        ' Both menu items build and activate a plane from the current evaluation; only the other
        ' one also makes it the view plane.
        CreatePlane(False)
    End Sub

    Private Sub WithViewPlaneMenuItem_Click(sender As Object, e As EventArgs) Handles WithViewPlaneMenuItem.Click
        CreatePlane(True)
    End Sub

    Private Sub AnalysisFaceSelector_KeyDown(sender As Object, e As KeyEventArgs) Handles AnalysisFaceSelector.KeyDown
        FaceSelectorKeyDown(AnalysisFaceSelector, e.KeyCode)
    End Sub
End Class
End Namespace
