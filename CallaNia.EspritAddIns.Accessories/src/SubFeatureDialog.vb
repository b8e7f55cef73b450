' Lets the user pick a feature chain or point-to-point feature in the open document, lists its
' elements in a grid, highlights the selected rows in the graphics view, and builds a new feature
' from those rows. Control moves from the type combo to FeatureTypeSelectionChanged, which builds
' and binds the key/name list, then from the feature combo to FeatureSelectionChanged, which loads
' the cached element rows into the grid. Grid selection draws highlights, and Apply creates the
' new feature and hands it to UpdateAndGroupNewFeature, which names it and makes it the current
' selection. All of this shares the current feature fields, the per-key element caches that are
' dropped when a feature is modified, and the binding lists that document create and delete events
' keep up to date. When nothing is selected, each list starts with a placeholder item whose key is
' 0. Grid SelectionChanged and group OnChanged handlers are detached during programmatic changes
' so those changes do not trigger them again.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class SubFeatureDialog


#Region " Fields & Properties "

    ''' <summary>
    ''' Gets its column order and double formatting reset each time a feature is loaded, because
    ''' chains and ptops show different columns.
    ''' </summary>
    Private dataGridManager As DataGridViewManager


    ''' <summary>
    ''' The current document
    ''' </summary>
    ''' <remarks></remarks>
    Private document As Esprit.Document


    ''' <summary>
    ''' The CallaNia form help manager.
    ''' </summary>
    ''' <remarks>This component should not be added to the Components drop down under the Designer's "Component Tray" section.</remarks>
    Private formManager As FormManager


    ''' <summary>
    ''' The document's graphics collection
    ''' </summary>
    ''' <remarks></remarks>
    Private graphicsCollection As Esprit.GraphicsCollection
    ''' <summary>
    ''' Holds the document group that mirrors the dialog's chosen feature. It is cleared and
    ''' refilled when the user picks from the feature combo.
    ''' </summary>
    Private group As Esprit.Group
    Private groupOnChangedHandlerAdded As Boolean
    ''' <summary>
    ''' Scratch set that GetGroupedFeature clears and refills from the current group on every call.
    ''' </summary>
    Private selectionSet As Esprit.SelectionSet
    ''' <summary>
    ''' Highlights currently drawn for the selected grid rows; Nothing means none are active.
    ''' RemoveVisualizations clears them and resets this field to Nothing.
    ''' </summary>
    Private visualAttributes As List(Of Esprit.VisualAttribute)

    ''' <summary>A mapping of enumerated feature types to string values.</summary>
    Private ReadOnly featureTypes As New Dictionary(Of EspritConstants.espGraphicObjectType, String) From {
        {EspritConstants.espGraphicObjectType.espFeatureChain, My.Resources.FeatureTypeFeatureChains},
        {EspritConstants.espGraphicObjectType.espFeaturePtop, My.Resources.FeatureTypeFeaturePtops}}

    ''' <summary>
    ''' Stays Nothing until the chain type is first chosen, and the create and delete handlers skip
    ''' an unbuilt list. Item 0 may be the key-0 placeholder.
    ''' </summary>
    Private boundFeatureChains As BindingList(Of KeyValuePair(Of Integer, String))

    ''' <summary>
    ''' A mapping of feature key to feature elements.
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly featureChainsData As New Dictionary(Of Integer, FeatureChainElements)
    ''' <summary>
    ''' Built lazily and kept in sync in the same way as boundFeatureChains, but for ptops.
    ''' </summary>
    Private boundFeaturePtops As BindingList(Of KeyValuePair(Of Integer, String))

    ''' <summary>
    ''' A mapping of feature key to feature elements.
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly featurePtopsData As New Dictionary(Of Integer, FeaturePtopElements)
    ''' <summary>
    ''' Current feature of either type, or Nothing. The two typed fields below keep the last chain
    ''' and ptop loaded and are not cleared with it, so callers choose between them by the type
    ''' combo's value.
    ''' </summary>
    Private selectedFeature As Esprit.IFeature
    Private selectedFeatureChain As Esprit.FeatureChain
    Private selectedFeaturePtop As Esprit.FeaturePtop

#End Region


#Region " Constructors "

    Public Sub New()

        ' This call is required by the designer.
        Me.InitializeComponent()

    End Sub

#End Region


#Region " Methods "

    ''' <summary>
    ''' Handles the request for help from this form.
    ''' </summary>
    ''' <param name="hevent">A <see cref="HelpEventArgs"/> instance containing the event data.</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As HelpEventArgs)

        ' Setting Handled keeps the help request from also reaching parent controls; the topic
        ' matches the one the Help menu item opens.
        Connect.HelpManager.ShowHelpAt(Me, "CreateSubFeature", Nothing)
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)

    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)

        MyBase.OnVisibleChanged(e)

        ' When the form is shown again, re-applying the remembered feature rebinds both combos and
        ' the grid to it.
        If Me.Visible AndAlso (Me.selectedFeature IsNot Nothing) Then
            Me.SetSelectedFeature(Me.selectedFeature)
        End If

    End Sub

    ''' <summary>
    ''' Gets the form settings.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSettings()

        ' Only the as-selected flag is stored, so the maintain-original item is derived as its
        ' inverse to keep the two menu items exclusive.
        With My.Settings
            chkAutoFit.Checked = .SubFeatureDialogAutoFitSelection
            mnuHolePtopOrderAsSelected.Checked = .SubFeatureDialogHolePtopOrderAsSelected
            mnuHolePtopOrderMaintainOriginal.Checked = Not mnuHolePtopOrderAsSelected.Checked
        End With

    End Sub

    ''' <summary>
    ''' Saves the form settings.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveSettings()

        ' The maintain-original option needs no setting of its own because it is always read back
        ' as the inverse of the stored flag.
        With My.Settings
            .SubFeatureDialogAutoFitSelection = chkAutoFit.Checked
            .SubFeatureDialogHolePtopOrderAsSelected = mnuHolePtopOrderAsSelected.Checked
            .Save()
        End With

    End Sub

#End Region


#Region " Event Handlers "

    ''' <summary>
    ''' Builds a new feature from the selected grid rows, then copies the source feature's
    ''' attributes and machining attributes onto it. Apply is only enabled while at least one row is
    ''' selected, so indices.First below has an element to return.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        Dim indices = Me.GetSelectedRowIndicesPlus1().ToList

        ' The type combo, not the type of selectedFeature, decides which typed field is used here.
        Select Case CType(Me.cboFeatureType.SelectedValue, Integer)
            Case EspritConstants.espGraphicObjectType.espFeatureChain

                ' Sort the selected indices.
                indices.Sort()

                ' Elements are appended in ascending index order, starting from the lowest
                ' selected element.
                Dim previousIndex = indices.First
                Dim chainFeature = DirectCast(Me.selectedFeatureChain.ComGraphicObject, EspritFeatures.IComChainFeature)
                Dim previousElement = chainFeature(previousIndex)

                ' A chain-segment COM feature is filled in memory first and only added to the
                ' document after the loop.
                Dim comFeature = New EspritFeatures.ComFeatureClass
                comFeature.FeatureType = EspritFeatures.geoFeatureType.espFeatureChainSegment
                comFeature.Add(previousElement)

                For Each index In indices.Skip(1)

                    Dim element = chainFeature(index)

                    ' A gap bridges two non-adjacent elements with a straight segment from the
                    ' previous element's end point to the next one's start point. For example,
                    ' rows 0, 1 and 4 give indices 1, 2 and 5. Indices 1 to 2 are contiguous, and
                    ' 2 to 5 gets a connector, so the result is e1, e2, connector, e5.
                    If index > previousIndex + 1 Then

                        ' Bridge the gap between the previous element and this one with a connecting segment.
                        Dim boundedElements = New EspritGeometryBase.ComGeoBounded() {DirectCast(previousElement.ElementObject, EspritGeometryBase.ComGeoBounded), DirectCast(element.ElementObject, EspritGeometryBase.ComGeoBounded)}
                        Dim connector = EspritAnnex.FeatureUtilities.GetComFeatureElement(DirectCast(EspritAnnex.ComGeometryUtilities.GetComSegment(boundedElements(0).SnapPoint(EspritGeometryBase.geoSnapType.geoSnapEndPoint), boundedElements(1).SnapPoint(EspritGeometryBase.geoSnapType.geoSnapStartPoint)), EspritGeometryBase.ComGeoBounded))
                        ' The connector takes the previous element's custom properties so that it
                        ' carries the same data as the element it extends.
                        Dim customProperties = New EspritProperties.CustomProperties() {DirectCast(previousElement.CustomProperties, EspritProperties.CustomProperties), DirectCast(connector.CustomProperties, EspritProperties.CustomProperties)}
                        EspritAnnex.CustomPropertyUtilities.CopyCustomProperties(customProperties(0), customProperties(1), False)
                        comFeature.Add(connector)

                    End If

                    comFeature.Add(element)
                    previousElement = element
                    previousIndex = index

                Next

                ' Only the document Add is inside the undo transaction. The attribute copying,
                ' renaming and grouping that follow run after it is closed.
                Me.document.OpenUndoTransaction()
                Dim newFeature = CType(Me.document.GraphicsCollection.Add(comFeature), Esprit.FeatureChain)
                Me.document.CloseUndoTransaction(True)

                EspritAnnex.AttributesUtilitiesBase.CopyAttributes(Me.selectedFeatureChain, newFeature)
                EspritAnnex.FeatureUtilities.CopyMachiningAttributes(Me.selectedFeatureChain, newFeature)

                Me.UpdateAndGroupNewFeature(newFeature)

            Case EspritConstants.espGraphicObjectType.espFeaturePtop

                ' In maintain-original mode, points follow their order in the source feature.
                ' Otherwise the SelectedRows sequence is reversed, and that reversed sequence is
                ' what the as-selected mode relies on for pick order.
                If Me.mnuHolePtopOrderMaintainOriginal.Checked Then
                    indices.Sort()
                Else
                    indices.Reverse()
                End If

                ' The first point creates the new FeaturePtop, and each remaining point is
                ' appended to it in the chosen order.
                Dim index = indices.First
                Dim point = DirectCast(Me.selectedFeaturePtop(index), Esprit.Point)

                Me.document.OpenUndoTransaction()
                Dim newFeature = Me.document.FeaturePtops.Add(point)
                Me.document.CloseUndoTransaction(True)

                EspritAnnex.AttributesUtilitiesBase.CopyAttributes(Me.selectedFeaturePtop, newFeature)
                EspritAnnex.FeatureUtilities.CopyMachiningAttributes(Me.selectedFeaturePtop, newFeature)

                ' These points are added after the undo transaction has closed.
                For Each restOfIndices In indices.Skip(1)

                    point = DirectCast(Me.selectedFeaturePtop(restOfIndices), Esprit.Point)
                    newFeature.Add(point)

                Next

                Me.UpdateAndGroupNewFeature(newFeature)

        End Select

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Changing the type forgets the current feature, so the list shows the placeholder and the
    ''' grid empties. True also clears any highlights.
    ''' </summary>
    Private Sub cboFeatureType_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboFeatureType.SelectionChangeCommitted

        Me.selectedFeature = Nothing
        Me.FeatureTypeSelectionChanged(True)

    End Sub

    ''' <summary>
    ''' A key of 0 means the user chose the placeholder item.
    ''' </summary>
    Private Sub cboFeature_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboFeature.SelectionChangeCommitted

        Dim key = CType(Me.cboFeature.SelectedValue, Integer)

        If key > 0 Then

            ' Update the feature selection to take care of any visualization removal tasks required.
            Me.FeatureSelectionChanged(key)

            ' Now update the selection set.
            Me.RemoveHandler_Group_OnChanged()
            ' OnChanged is detached so this programmatic regrouping doesn't run group_OnChanged
            ' and reselect the same feature.
            With Me.group
                .Clear()
                .Add(selectedFeature)
            End With
            Me.AddHandler_Group_OnChanged()

            Dim list = CType(Me.cboFeature.DataSource, BindingList(Of KeyValuePair(Of Integer, String)))
            ' Removing item 0 shifts the list under the combo, so the chosen key is set again to
            ' keep it selected.
            If Me.RemoveFeatureListFirstItemIfNecessary(list) Then
                Me.cboFeature.SelectedValue = key
            End If

        Else

            ' Choosing the placeholder empties the grid and removes the highlights.
            Me.SetDataGridDataSource(Nothing, True)

        End If

    End Sub

    Private Sub chkAutoFit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoFit.CheckedChanged

        ' Turning auto fit off leaves the view where it is.
        If Me.chkAutoFit.Checked Then Me.FitView()

    End Sub

    ''' <summary>
    ''' Attached through AddHandler rather than Handles, so other code can detach it during bulk
    ''' changes. It clears the old highlights and then draws new ones on each selected element:
    ''' chain elements in lime green, ptop points in red.
    ''' </summary>
    Private Sub dgvFeatureElements_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.RemoveVisualizations()

        Dim indices = Me.GetSelectedRowIndicesPlus1

        Me.btnApply.Enabled = indices.Any
        ' A fresh list, even an empty one, gives the next RemoveVisualizations call a non-Nothing
        ' list to process.
        Me.visualAttributes = New List(Of Esprit.VisualAttribute)

        Select Case CType(Me.cboFeatureType.SelectedValue, Integer)
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                Dim featureChain As EspritFeatures.IComChainFeature = DirectCast(Me.selectedFeatureChain.ComGraphicObject, EspritFeatures.IComChainFeature)
                For Each index In indices
                    Dim elementObject = featureChain(index).ElementObject
                    Dim visAttr = EspritAnnex.VisualAttributeUtilities.GetVisualAttribute(elementObject, Color.LimeGreen, 5, EspritConstants.espLineType.espLTContinuous, False)
                    Me.visualAttributes.Add(visAttr)
                Next

            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                For Each index In indices
                    Dim visAttr = EspritAnnex.VisualAttributeUtilities.GetVisualAttribute(DirectCast(Me.selectedFeaturePtop(index), EspritGeometry.ComPoint), Color.Red, 5, EspritConstants.espLineType.espLTContinuous, False)
                    Me.visualAttributes.Add(visAttr)
                Next

        End Select

        If Me.visualAttributes.Any Then EspritAnnex.VisualAttributeUtilities.AddVisualizations(Me.visualAttributes)
        ' Refreshes even when nothing was added, so that highlights removed above disappear from
        ' the view.
        Me.document.Refresh()

    End Sub

    Private Sub mnuCenterSelection_Click(sender As Object, e As EventArgs) Handles mnuCenterSelection.Click

        If Me.selectedFeature IsNot Nothing Then EspritAnnex.WindowUtilities.CenterView(Me.selectedFeature)

    End Sub

    Private Sub mnuFitSelection_Click(sender As Object, e As EventArgs) Handles mnuFitSelection.Click

        Me.FitView()

    End Sub

    Private Sub mnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.Click

        Connect.HelpManager.ShowHelpAt(Me, "CreateSubFeature", Nothing)

    End Sub

    Private Sub mnuInvertSelection_Click(sender As Object, e As EventArgs) Handles mnuInvertSelection.Click

        With Me.dgvFeatureElements

            ' Detaching the handler stops the highlights from being rebuilt once for every toggled
            ' row; a single call after the loop rebuilds them once.
            RemoveHandler .SelectionChanged, AddressOf Me.dgvFeatureElements_SelectionChanged

            For Each row As DataGridViewRow In .Rows
                row.Selected = Not row.Selected
            Next

            AddHandler .SelectionChanged, AddressOf Me.dgvFeatureElements_SelectionChanged
            Me.dgvFeatureElements_SelectionChanged(Me.dgvFeatureElements, EventArgs.Empty)

        End With

    End Sub

    Private Sub mnuHolePtopOrderAsSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHolePtopOrderAsSelected.Click

        ' Reads this item's Checked state after the click and sets the other item to its inverse,
        ' so the pair acts like radio options.
        Me.mnuHolePtopOrderMaintainOriginal.Checked = Not Me.mnuHolePtopOrderAsSelected.Checked

    End Sub

    Private Sub mnuHolePtopOrderMaintainOriginal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHolePtopOrderMaintainOriginal.Click

        ' Mirror of the handler above.
        Me.mnuHolePtopOrderAsSelected.Checked = Not Me.mnuHolePtopOrderMaintainOriginal.Checked

    End Sub

    Private Sub document_BeforeDocumentClose()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Adds list items for new chains and ptops, but only to lists that are already built. It then
    ''' restores the combo's selected value, which list changes can shift.
    ''' </summary>
    Private Sub graphicsCollection_OnCreate(ByVal GraphicsArray As Object)

        ' Determine if any feature created is supported.
        Dim supportedFeatures = Me.GetSupportedFeatures(GraphicsArray)

        If supportedFeatures.Any Then

            For Each feature In supportedFeatures
                ' Add the list item from the newly created feature to the proper list, if it is built.
                Dim list = Me.GetFeatureList(feature)
                If list IsNot Nothing Then list.Add(Me.GetFeatureListItem(feature))
            Next

            ' Select the current feature.
            Me.ResetFeatureSelectedValue()

        End If

    End Sub

    ''' <summary>
    ''' Removes deleted chains and ptops from their lists. If the deleted feature was the current
    ''' one, the dialog falls back to the placeholder.
    ''' </summary>
    Private Sub graphicsCollection_OnDelete(ByVal GraphicsArray As Object)

        ' Determine if any feature deleted is supported.
        Dim supportedFeatures = Me.GetSupportedFeatures(GraphicsArray)

        If supportedFeatures.Any Then

            For Each feature In supportedFeatures

                ' Get the key of the deleted feature.
                Dim key = CType(feature.Key, Integer)

                ' Remove the list item from the correct list.
                Dim list = Me.GetFeatureList(feature)
                ' A missing list or a key that isn't found yields a default pair with key 0, which
                ' the test below skips, so Remove never runs on a Nothing list.
                Dim item = If(list Is Nothing, New KeyValuePair(Of Integer, String), list.FirstOrDefault(Function(listItem) listItem.Key = key))

                If item.Key > 0 Then

                    ' If the deleted item was selected in the UI, then we must reset the current selection.
                    If key = CType(Me.cboFeature.SelectedValue, Integer) AndAlso feature.GraphicObjectType = CType(Me.cboFeatureType.SelectedValue, Integer) Then
                        ' The placeholder is inserted while the deleted item is still in the list.
                        ' The list is therefore not empty for the First call, and the combo has an
                        ' item to fall back on.
                        Me.InsertFeatureListFirstItemIfNecessary(list)
                        Me.selectedFeature = Nothing
                    End If

                    list.Remove(item)

                End If

            Next

            ' Select the next valid selected feature.
            If Not Me.ResetFeatureSelectedValue() AndAlso Me.selectedFeature Is Nothing Then
                Me.cboFeature.SelectedValue = 0
                Me.SetDataGridDataSource(Nothing, True)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Drops cached element rows for modified features so that FeatureSelectionChanged rebuilds
    ''' them from the changed feature. The grid that is currently bound is not rebound here.
    ''' </summary>
    Private Sub graphicsCollection_OnModify(ByVal GraphicsArray As Object)

        ' Determine if any feature modified is supported.
        Dim supportedFeatures = Me.GetSupportedFeatures(GraphicsArray)

        ' Remove the appropriate element list for each supported feature.
        For Each feature In supportedFeatures

            ' Remove the existing feature elements entry; it will be initialized on feature selection.
            Me.RemoveFeatureElementsEntry(feature)

        Next

    End Sub

    ''' <summary>
    ''' Reacts only when the group holds exactly one chain or ptop. Otherwise the dialog keeps its
    ''' current feature.
    ''' </summary>
    Private Sub group_OnChanged()

        Dim group As Esprit.IFeature = Me.GetGroupedFeature()

        If group IsNot Nothing Then

            ' A feature with a matching key but a different type still counts as a change, because
            ' SelectedFeatureChanged compares both values.
            If Me.selectedFeature Is Nothing OrElse Me.SelectedFeatureChanged(group) Then
                Me.SetSelectedFeature(group)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Looks up the feature by key in the collection for the combo's type, and creates its element
    ''' rows on the first visit. Later visits reuse the cached rows until OnModify drops them. It
    ''' then sets up the columns for that type, binds the grid, and either fits the view or
    ''' refreshes it.
    ''' </summary>
    Private Sub FeatureSelectionChanged(ByVal key As Integer)

        Dim type = CType(Me.cboFeatureType.SelectedValue, Integer)

        Select Case type

            Case EspritConstants.espGraphicObjectType.espFeatureChain
                ' The document collections are indexed by the key as a string.
                Me.selectedFeatureChain = Me.document.FeatureChains(CStr(key))
                Me.selectedFeature = Me.selectedFeatureChain

                Dim chainElements As FeatureChainElements = Nothing
                If Me.featureChainsData.TryGetValue(key, chainElements) = False Then
                    chainElements = New FeatureChainElements(Me.selectedFeatureChain)
                    Me.featureChainsData.Add(key, chainElements)
                End If

                With Me.dataGridManager
                    .DefaultColumnOrder.Clear()
                    .DefaultColumnOrder.AddRange({"Index", "ElementType", "Length", "Radius"})
                    .FormatDouble({"Length", "Radius"})
                End With

                Me.SetDataGridDataSource(chainElements.Elements, True)

            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                Me.selectedFeaturePtop = Me.document.FeaturePtops(CStr(key))
                Me.selectedFeature = Me.selectedFeaturePtop

                Dim ptopElements As FeaturePtopElements = Nothing
                If Me.featurePtopsData.TryGetValue(key, ptopElements) = False Then
                    ptopElements = New FeaturePtopElements(Me.selectedFeaturePtop)
                    Me.featurePtopsData.Add(key, ptopElements)
                End If

                With Me.dataGridManager
                    .DefaultColumnOrder.Clear()
                    .DefaultColumnOrder.AddRange({"Index", "ElementType", "X", "Y", "Z"})
                    .FormatDouble({"X", "Y", "Z"})
                End With

                Me.SetDataGridDataSource(ptopElements.Elements, True)

        End Select

        ' Is the window set to auto fit to feature?
        If Me.chkAutoFit.Checked Then
            Me.FitView()
        Else
            Me.document.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Builds the list for the chosen type from all features of that type the first time, then
    ''' reuses it. Any other value clears the feature combo and the grid.
    ''' </summary>
    Private Sub FeatureTypeSelectionChanged(Optional ByVal removeVisualAttributes As Boolean = False)

        Select Case CInt(Me.cboFeatureType.SelectedValue)

            Case EspritConstants.espGraphicObjectType.espFeatureChain
                If Me.boundFeatureChains Is Nothing Then
                    Dim chains = EspritAnnex.FeatureUtilities.GetFeatureChains()
                    Me.boundFeatureChains = Me.GetFeatureList(chains)
                End If
                Me.SetDataSources(Me.boundFeatureChains, removeVisualAttributes)

            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                If Me.boundFeaturePtops Is Nothing Then
                    Dim ptops = EspritAnnex.FeatureUtilities.GetFeaturePtops()
                    Me.boundFeaturePtops = Me.GetFeatureList(ptops)
                End If
                Me.SetDataSources(Me.boundFeaturePtops, removeVisualAttributes)

            Case Else
                Me.cboFeature.DataSource = Nothing
                Me.SetDataGridDataSource(Nothing, removeVisualAttributes)

        End Select

    End Sub

    Private Sub FitView()

        ' Does nothing when no feature is current.
        If Me.selectedFeature IsNot Nothing Then EspritAnnex.WindowUtilities.FitView(Me.selectedFeature, 0.95)

    End Sub


    ''' <summary>
    ''' Returns Nothing when the list for that type hasn't been built yet. Any other type fails the
    ''' debug assertion.
    ''' </summary>
    Private Function GetFeatureList(ByVal feature As Esprit.IFeature) As BindingList(Of KeyValuePair(Of Integer, String))

        Select Case feature.GraphicObjectType

            Case EspritConstants.espGraphicObjectType.espFeatureChain
                Return Me.boundFeatureChains

            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                Return Me.boundFeaturePtops

            Case Else
                Debug.Assert(False)
                Return Nothing

        End Select

    End Function

    ''' <summary>
    ''' Keeps the rule that the placeholder is present only while no feature is current.
    ''' </summary>
    Private Sub CheckFeatureList(ByVal featureList As BindingList(Of KeyValuePair(Of Integer, String)))

        If Me.selectedFeature Is Nothing Then
            Me.InsertFeatureListFirstItemIfNecessary(featureList)
        Else
            Me.RemoveFeatureListFirstItemIfNecessary(featureList)
        End If

    End Sub

    Private Sub InsertFeatureListFirstItemIfNecessary(ByVal featureList As BindingList(Of KeyValuePair(Of Integer, String)))

        ' First throws on an empty list, so callers pass only non-empty lists. The placeholder has
        ' key 0 and empty text.
        If featureList.First.Key > 0 Then
            featureList.Insert(0, New KeyValuePair(Of Integer, String)(0, String.Empty))
        End If

    End Sub

    Private Function RemoveFeatureListFirstItemIfNecessary(ByVal featureList As BindingList(Of KeyValuePair(Of Integer, String))) As Boolean

        ' Returns True only when it removed the placeholder; otherwise it falls through to VB's
        ' default False. Callers use True to know they must reselect.
        If featureList.First.Key = 0 Then
            featureList.RemoveAt(0)
            Return True
        End If

    End Function

    ''' <summary>
    ''' Builds a new list in the order the features are enumerated.
    ''' </summary>
    Private Function GetFeatureList(Of T As Esprit.IFeature)(ByVal features As IEnumerable(Of T)) As BindingList(Of KeyValuePair(Of Integer, String))

        Dim bindingList = New BindingList(Of KeyValuePair(Of Integer, String))
        features.ToList.ForEach(Sub(feature) bindingList.Add(Me.GetFeatureListItem(feature)))

        Return bindingList

    End Function

    Private Function GetFeatureListItem(ByVal feature As Esprit.IFeature) As KeyValuePair(Of Integer, String)

        With feature
            ' For example, key 12 with the name Pocket gives the item (12, "12: Pocket").
            Return New KeyValuePair(Of Integer, String)(CInt(.Key), .Key & ": " & .Name)
        End With

    End Function

    Private Function GetGroupedFeature() As Esprit.IFeature

        ' Refills the selection set from the current group. The result is Nothing unless exactly
        ' one supported feature is grouped: a chain plus a ptop gives Nothing, and a chain plus
        ' other graphics gives the chain.
        With selectionSet
            .Clear()
            .AddGroup()
        End With
        Dim features = Me.GetSupportedFeatures(Me.selectionSet.OfType(Of Esprit.IFeature))
        If features.Count <> 1 Then Return Nothing
        Return features.ElementAt(0)

    End Function

    Private Function GetSupportedFeatures(ByVal features As IEnumerable(Of Esprit.IFeature)) As IEnumerable(Of Esprit.IFeature)

        Return features.Where(Function(feature As Esprit.IFeature) Me.IsSupportedFeatureType(feature))

    End Function

    Private Function GetSupportedFeatures(ByVal graphicsArray As Object) As IEnumerable(Of Esprit.IFeature)

        ' The event argument arrives as Object and is cast to a GraphicsArray before its features
        ' are filtered.
        Return Me.GetSupportedFeatures(CType(graphicsArray, Esprit.GraphicsArray).OfType(Of Esprit.IFeature))

    End Function

    Private Function GetSelectedRowIndicesPlus1() As IEnumerable(Of Integer)

        ' Grid rows are zero-based and the feature elements are addressed by row index plus one.
        ' The sequence follows SelectedRows order, not row order.
        Return From row As DataGridViewRow In Me.dgvFeatureElements.SelectedRows
               Select row.Index + 1

    End Function

    ''' <summary>
    ''' Names the new feature from a resource format string using the source feature's name, and
    ''' copies its custom properties. It also adds the new feature to any feature set that holds the
    ''' source, then moves the grouping to the new feature.
    ''' </summary>
    Private Sub UpdateAndGroupNewFeature(ByVal feature As Esprit.IFeature)

        ' Update the custom properties and feature name and group the new feature.
        feature.Name = StringUtilities.SafeFormat(My.Resources.SubFeatureDefaultName, "{0} Sub-Feature", Me.selectedFeature.Name)

        EspritAnnex.CustomPropertyUtilities.CopyCustomProperties(Me.selectedFeature, feature, True)

        ' If the original feature is part of a feature set, add the new feature to the set.
        Dim featureSet As Esprit.FeatureSet = Nothing : Dim featureSetIndex As Integer?
        If EspritAnnex.FeatureUtilities.TryGetFeatureSetContaining(selectedFeature, featureSet, featureSetIndex) Then
            featureSet.Add(feature)
        End If

        With selectedFeature
            ' The handler is detached while the grouping flags change, and SetSelectedFeature
            ' makes the new feature current directly.
            Me.RemoveHandler_Group_OnChanged()
            .Grouped = False
            feature.Grouped = True
            Me.SetSelectedFeature(feature)
            Me.AddHandler_Group_OnChanged()
        End With

    End Sub

    Private Function IsSupportedFeatureType(ByVal feature As Esprit.IFeature) As Boolean

        ' Other types fall through and return VB's default False.
        Select Case feature.GraphicObjectType

            Case EspritConstants.espGraphicObjectType.espFeatureChain, EspritConstants.espGraphicObjectType.espFeaturePtop : Return True

        End Select

    End Function

    Private Sub RemoveFeatureElementsEntry(ByVal feature As Esprit.IFeature)

        Dim key = CType(feature.Key, Integer)
        ' Other types are ignored, since only chains and ptops are cached.
        Select Case feature.GraphicObjectType

            Case EspritConstants.espGraphicObjectType.espFeatureChain
                Me.featureChainsData.Remove(key)

            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                Me.featurePtopsData.Remove(key)

            Case Else

        End Select

    End Sub

    Private Sub RemoveVisualizations()

        If Me.visualAttributes Is Nothing Then Exit Sub
        ' Refreshes only when the utility reports that something was removed.
        If EspritAnnex.VisualAttributeUtilities.RemoveVisualizations(Me.visualAttributes) Then Me.document.Refresh()
        Me.visualAttributes = Nothing

    End Sub

    ''' <summary>
    ''' Points the combo back at the current feature. Returns True only when the combo had to move,
    ''' and False when it already matched or no feature is current.
    ''' </summary>
    Private Function ResetFeatureSelectedValue() As Boolean

        If Me.selectedFeature IsNot Nothing Then

            Dim key = CType(Me.selectedFeature.Key, Integer)
            If CType(Me.cboFeature.SelectedValue, Integer) <> key Then
                Me.cboFeature.SelectedValue = key
                Return True
            End If

        End If

    End Function

    Private Function SelectedFeatureChanged(ByVal newlyGroupedFeature As Esprit.IFeature) As Boolean

        With newlyGroupedFeature
            ' The caller makes sure selectedFeature is not Nothing before this runs.
            Return CInt(.Key) <> CInt(Me.selectedFeature.Key) OrElse .GraphicObjectType <> Me.selectedFeature.GraphicObjectType
        End With

    End Function

    ''' <summary>
    ''' The handler is detached so that binding and ClearSelection don't draw highlights. Apply is
    ''' disabled because no rows remain selected.
    ''' </summary>
    Private Sub SetDataGridDataSource(ByVal dataSource As Object, Optional ByVal removeVisualAttributes As Boolean = False)

        With Me.dgvFeatureElements

            ' Remove the selection changed event handler.
            RemoveHandler .SelectionChanged, AddressOf Me.dgvFeatureElements_SelectionChanged

            .DataSource = dataSource
            .ClearSelection()
            Me.btnApply.Enabled = False

            If removeVisualAttributes Then
                Me.RemoveVisualizations()
            End If

            ' Replace the selection changed event handler.
            AddHandler .SelectionChanged, AddressOf Me.dgvFeatureElements_SelectionChanged

        End With

    End Sub

    Private Sub SetDataSources(ByRef featureList As BindingList(Of KeyValuePair(Of Integer, String)), Optional ByVal removeVisualAttributes As Boolean = False)

        ' First clear the data grid control.
        Me.SetDataGridDataSource(Nothing, removeVisualAttributes)

        ' An empty list or Nothing leaves the combo unbound.
        If featureList?.Any Then
            Me.CheckFeatureList(featureList)
            Me.cboFeature.DataSource = featureList
            ' Selects the placeholder when no feature is current.
            If Me.selectedFeature Is Nothing Then Me.cboFeature.SelectedValue = 0
        Else
            Me.cboFeature.DataSource = Nothing
        End If

    End Sub

    ''' <summary>
    ''' selectedFeature is set first, so a type switch's CheckFeatureList drops the placeholder
    ''' instead of inserting it. The type combo is changed and the lists rebuilt only when the type
    ''' differs, without removing highlights. The key is then selected and the grid loaded.
    ''' </summary>
    Private Sub SetSelectedFeature(ByVal feature As Esprit.IFeature)

        Me.selectedFeature = feature

        Dim featureType = CType(Me.cboFeatureType.SelectedValue, Integer)

        If featureType <> CInt(selectedFeature.GraphicObjectType) Then
            Me.cboFeatureType.SelectedValue = selectedFeature.GraphicObjectType
            Me.FeatureTypeSelectionChanged()
        End If

        Dim key = CType(feature.Key, Integer)
        Me.cboFeature.SelectedValue = key
        Me.FeatureSelectionChanged(key)

    End Sub

#End Region


End Class
