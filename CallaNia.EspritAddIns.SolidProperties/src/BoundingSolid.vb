Imports EspritAnnex = CallaNia.AnnexLibraries.EspritAnnex
Imports UtilityAnnex = CallaNia.AnnexLibraries.UtilityAnnex


Namespace CallaNia.EspritAddIns.SolidProperties
Partial Public Class BoundingSolid

#Region "New and overrides"

    ''' <summary>
    ''' Initialize a new BoundingSolid dialog.
    ''' </summary>
    ''' <param name="entityTag">A string to use in assigning an EntityTagText to the CAM-part operations created on OK.</param>
    ''' <param name="templateSolid">Selected solid to be used as a template for the bounding solid being created.</param>
    Public Sub New(ByVal boundingBoxData As BoundingBoxData, ByVal entityTag As String, ByVal templateSolid As Esprit.Solid)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.boundingSolidData = New BoudingSolidData(boundingBoxData)
        Me.entityTagText = entityTag
        Me.chkAddSimulationStock.Text = My.Resources.AddStockToWorkpiece
        Me.templateSolid = templateSolid
        ' The template solid's document supplies the unit system. That choice decides between the
        ' inch and metric settings.
        Me.document = DirectCast(Me.templateSolid, Esprit.ISolid).Document
        Me.systemUnit = Me.document.SystemUnit
        Me.GetSettings()
        Me.SetDataBindings()
        Me.Icon = My.Resources.SolidProperties
        ' The active layer is saved and restored around GetLayer, so creating the temporary layer
        ' leaves the user's active layer unchanged.
        With Me.document
            Dim activeLayer As Esprit.Layer = .ActiveLayer
            ' Putting the current time in the name keeps each dialog's layer name distinct.
            Me.tempLayer = EspritAnnex.LayerUtilities.GetLayer("Temporary layer for Bounding Solid @" & Date.Now, False, False)
            .ActiveLayer = activeLayer
        End With
        With DirectCast(Me.templateSolid, Esprit.ISolid)
            ' The template solid is moved onto the temporary layer. Each new solid is placed on
            ' that layer too.
            .Layer = Me.tempLayer
        End With
    End Sub

    Protected Overrides Sub OnFormClosing(e As System.Windows.Forms.FormClosingEventArgs)

        ' Moving focus off the active box raises its Leave and Validated events before the
        ' temporary items are removed.
        Me.SelectNextControl(True)
        ' Cleanup items that were added for temporary use
        Try
            With Me.document
                .Layers.Remove(Me.tempLayer.Name)
                .SelectionSets.Remove(Me.selectionSet.Name)
                ' This removes every visual attribute in the document, not only the ones this
                ' dialog added.
                .VisualAttributes.RemoveAll()
                .Refresh()
            End With
        Catch ex As Exception
        End Try

        MyBase.OnFormClosing(e)

    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)

        Connect.HelpManager.ShowHelpAt(Me, "CreateBoundingSolid", Nothing)
        ' Handled is set before calling the base method, so only this help topic is shown.
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)

    End Sub

    ''' <summary>
    ''' Allow user to abort with ESC
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)

        MyBase.OnKeyUp(e)
        Select Case e.KeyCode
            ' KeyPreview is set on the form, so these keys reach it whichever control has focus.
            ' Shift reverses the direction.
            Case Keys.Tab, Keys.Enter
                Me.SelectNextControl(Not e.Shift)
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select

    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)

        ' The first solid is built only once the dialog is visible. If that fails, the dialog
        ' closes with Abort right away.
        MyBase.OnShown(e)
        Me.SetVisibility()
        Me.TryUpdateBoundingSolid()

    End Sub

#End Region ' New and overrides

#Region "Methods"

    ''' <summary>
    ''' Get settings initially from shared settings and later from dialog data bindings.
    ''' </summary>
    Private Sub GetSettings()

        With My.Settings
            Me.chkAddSimulationStock.Checked = .BoundingSolidAddSimulationStock
            Me.boundingSolidData.FacingFeatures = CType(.BoundingSolidFacingFeatures, BoudingSolidData.FacingFeatureSides)
            Me.boundingSolidData.Margins = CType(.BoundingSolidMarginsType, BoudingSolidData.MarginsType)
            ' Inch and metric margins are kept apart, so switching units never reuses values
            ' entered in the other unit.
            If Me.systemUnit = EspritConstants.espUnitType.espINCHES Then
                Me.boundingSolidData.LeftMargin = .BoundingSolidLeftMarginInch
                Me.boundingSolidData.RightMargin = .BoundingSolidRightMarginInch
                Me.boundingSolidData.FrontMargin = .BoundingSolidFrontMarginInch
                Me.boundingSolidData.BackMargin = .BoundingSolidBackMarginInch
                Me.boundingSolidData.TopMargin = .BoundingSolidTopMarginInch
                Me.boundingSolidData.BottomMargin = .BoundingSolidBottomMarginInch
                Me.boundingSolidData.BackFrontMargin = .BoundingSolidBackFrontMarginInch
                Me.boundingSolidData.BottomTopMargin = .BoundingSolidBottomTopMarginInch
                Me.boundingSolidData.LeftRightMargin = .BoundingSolidLeftRightMarginInch
                Me.boundingSolidData.UniformMargin = .BoundingSolidUniformMarginInch
                Me.boundingSolidData.UniformXYMargin = .BoundingSolidUniformXYMarginInch
            Else
                Me.boundingSolidData.LeftMargin = .BoundingSolidLeftMarginMetric
                Me.boundingSolidData.RightMargin = .BoundingSolidRightMarginMetric
                Me.boundingSolidData.FrontMargin = .BoundingSolidFrontMarginMetric
                Me.boundingSolidData.BackMargin = .BoundingSolidBackMarginMetric
                Me.boundingSolidData.TopMargin = .BoundingSolidTopMarginMetric
                Me.boundingSolidData.BottomMargin = .BoundingSolidBottomMarginMetric
                Me.boundingSolidData.BackFrontMargin = .BoundingSolidBackFrontMarginMetric
                Me.boundingSolidData.BottomTopMargin = .BoundingSolidBottomTopMarginMetric
                Me.boundingSolidData.LeftRightMargin = .BoundingSolidLeftRightMarginMetric
                Me.boundingSolidData.UniformMargin = .BoundingSolidUniformMarginMetric
                Me.boundingSolidData.UniformXYMargin = .BoundingSolidUniformXYMarginMetric
            End If
            ' The margins type is assigned again after all the margin values, so the stored type
            ' is the one in effect at the end.
            Me.boundingSolidData.Margins = CType(.BoundingSolidMarginsType, BoudingSolidData.MarginsType)
            Me.Size = CType(.BoundingSolidDialogSize, System.Drawing.Size)
            UtilityAnnex.FormUtilities.ValidateScreenLocation(Me, .BoundingSolidDialogLocation)
        End With

    End Sub

    ''' <summary>
    ''' Save data bindings in shared settings.
    ''' </summary>
    Private Sub SaveSettings()

        With My.Settings
            .BoundingSolidAddSimulationStock = Me.chkAddSimulationStock.Checked
            ' The combo's index is stored, not the enum value. GetSettings casts it back, so the
            ' enum values must stay equal to list positions.
            .BoundingSolidFacingFeatures = Me.cboFacingFeatures.SelectedIndex
            .BoundingSolidMarginsType = Me.cboMarginsType.SelectedIndex
            If Me.systemUnit = EspritConstants.espUnitType.espINCHES Then
                .BoundingSolidLeftMarginInch = Me.boundingSolidData.LeftMargin
                .BoundingSolidRightMarginInch = Me.boundingSolidData.RightMargin
                .BoundingSolidFrontMarginInch = Me.boundingSolidData.FrontMargin
                .BoundingSolidBackMarginInch = Me.boundingSolidData.BackMargin
                .BoundingSolidTopMarginInch = Me.boundingSolidData.TopMargin
                .BoundingSolidBottomMarginInch = Me.boundingSolidData.BottomMargin
                .BoundingSolidBackFrontMarginInch = Me.boundingSolidData.BackFrontMargin
                .BoundingSolidBottomTopMarginInch = Me.boundingSolidData.BottomTopMargin
                .BoundingSolidLeftRightMarginInch = Me.boundingSolidData.LeftRightMargin
                .BoundingSolidUniformMarginInch = Me.boundingSolidData.UniformMargin
                .BoundingSolidUniformXYMarginInch = Me.boundingSolidData.UniformXYMargin
            Else
                .BoundingSolidLeftMarginMetric = Me.boundingSolidData.LeftMargin
                .BoundingSolidRightMarginMetric = Me.boundingSolidData.RightMargin
                .BoundingSolidFrontMarginMetric = Me.boundingSolidData.FrontMargin
                .BoundingSolidBackMarginMetric = Me.boundingSolidData.BackMargin
                .BoundingSolidTopMarginMetric = Me.boundingSolidData.TopMargin
                .BoundingSolidBottomMarginMetric = Me.boundingSolidData.BottomMargin
                .BoundingSolidBackFrontMarginMetric = Me.boundingSolidData.BackFrontMargin
                .BoundingSolidBottomTopMarginMetric = Me.boundingSolidData.BottomTopMargin
                .BoundingSolidLeftRightMarginMetric = Me.boundingSolidData.LeftRightMargin
                .BoundingSolidUniformMarginMetric = Me.boundingSolidData.UniformMargin
                .BoundingSolidUniformXYMarginMetric = Me.boundingSolidData.UniformXYMargin
            End If
            .BoundingSolidDialogSize = Me.Size
            .BoundingSolidDialogLocation = Me.Location
            .Save()
        End With

    End Sub

    ''' <summary>
    ''' Move the focus to the next (if Forward = True) or previous (if Forward = False) control in the Form.
    ''' </summary>
    ''' <param name="Forward">True to select the next control, False to select the previous control.</param>
    Private Overloads Sub SelectNextControl(ByVal forward As Boolean)

        MyBase.SelectNextControl(Me.ActiveControl, forward, True, True, True)

    End Sub

#End Region ' Methods

#Region "Control events"

    ''' <summary>
    ''' Click the OK button.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        ' Settings are saved even when no solid exists and the dialog closes with Cancel.
        Me.SaveSettings()
        If Me.currentBoundingSolid IsNot Nothing Then
            With Me.document
                ' The color, layer, stock and facing feature changes sit in one undo transaction,
                ' so a single undo reverses them together.
                .OpenUndoTransaction()
                Me.selectionSet.Clear()
                Me.selectionSet.Add(Me.currentBoundingSolid)
                Dim configuration As Esprit.Configuration = .Application.Configuration
                ' The color follows the configuration's default solid color when default
                ' attributes are in use, and the document's active color otherwise.
                Dim color As UInt32 = If(configuration.UseDefaultAttributes, configuration.ConfigurationSolidModel.Color, .ActiveColor)
                Me.selectionSet.ChangeColor(color, True)
                ' If ChangeColor leaves a second entity in the set, that entity is used as the
                ' bounding solid from here on.
                If Me.selectionSet.Count = 2 Then Me.currentBoundingSolid = CType(Me.selectionSet.Item(2), Esprit.Solid)
                ' This moves the solid off the temporary layer, which OnFormClosing removes.
                Me.currentBoundingSolid.Layer = .ActiveLayer
                If Me.chkAddSimulationStock.Checked Then
                    ' Adding the stock is bracketed by BeginEdit and EndEdit on the part setup.
                    .PartSetup.BeginEdit()
                    ' This block runs only if the simulation-stock box is checked. The stock's
                    ' solid is the body of the final bounding solid.
                    Dim solidStock As Esprit.SolidStock = .ActivePart.Workpiece.Stocks.AddSolidStock()
                    solidStock.Name = My.Resources.BoundingSolidName
                    solidStock.Solid = DirectCast(Me.currentBoundingSolid.SolidBody, EspritSolids.SolidBody)
                    .PartSetup.EndEdit()
                End If
                With Me.boundingSolidData
                    Select Case .FacingFeatures
                        Case BoudingSolidData.FacingFeatureSides.None
                            ' No facing features
                        Case BoudingSolidData.FacingFeatureSides.TopOnly
                            Dim featureChain As Esprit.FeatureChain = .BoundingBoxData.CreateFacingFeatureTopOnly(Me.document, Me.entityTagText, False)
                            ' The depth is the negated margin. For example, a TopMargin of 2 gives
                            ' a depth of -2. A Nothing result leaves no feature to adjust.
                            If featureChain IsNot Nothing Then featureChain.Depth = -.TopMargin
                        Case Else
                            Dim isAllSides As Boolean = .FacingFeatures = BoudingSolidData.FacingFeatureSides.AllSides
                            Dim feature As Esprit.IFeature = .BoundingBoxData.CreateFacingFeatures(Me.document, Me.entityTagText, isAllSides, False)
                            ' Depths are set only when a FeatureSet comes back. Any other result
                            ' keeps the depths it was created with.
                            If feature.GraphicObjectType = EspritConstants.espGraphicObjectType.espFEATURESET Then
                                Dim featureSet As Esprit.FeatureSet = DirectCast(feature, Esprit.FeatureSet)
                                ' The item order is taken to be Top, Left, Front, Right, Back,
                                ' then Bottom. Item 6 is touched only for AllSides.
                                DirectCast(featureSet.Item(1), Esprit.FeatureChain).Depth = -.TopMargin
                                DirectCast(featureSet.Item(2), Esprit.FeatureChain).Depth = -.LeftMargin
                                DirectCast(featureSet.Item(3), Esprit.FeatureChain).Depth = -.FrontMargin
                                DirectCast(featureSet.Item(4), Esprit.FeatureChain).Depth = -.RightMargin
                                DirectCast(featureSet.Item(5), Esprit.FeatureChain).Depth = -.BackMargin
                                If isAllSides Then
                                    DirectCast(featureSet.Item(6), Esprit.FeatureChain).Depth = -.BottomMargin
                                End If
                            End If
                    End Select ' FacingFeatures
                End With ' boundingSolidData
                .CloseUndoTransaction(True)
            End With ' document
            ' OK is returned only when a bounding solid was built.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()

    End Sub

    ''' <summary>
    ''' Click the Cancel button.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Process Down Arrow and Up Arrow keys in a manner that may not be expected for a combo box, that is, to 
    ''' wrap around if the last (first) item is the selected item.
    ''' </summary>
    Private Sub cboFacingFeatures_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)

        ' The two-element array holds this combo's wrap state from KeyDown to KeyUp. Each combo
        ' has its own array.
        UtilityAnnex.FormControlUtilities.WrapAroundComboBoxKeyDown(DirectCast(sender, ComboBox), e, Me.cboFacingFeaturesSelectedItemAtLimit)

    End Sub

    ''' <summary>
    ''' Process Down Arrow and Up Arrow keys in a manner that may not be expected for a combo box, that is, to 
    ''' wrap around if the last (first) item is the selected item.
    ''' </summary>
    Private Sub cboFacingFeatures_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)

        UtilityAnnex.FormControlUtilities.WrapAroundComboBoxKeyUp(DirectCast(sender, ComboBox), e, Me.cboFacingFeaturesSelectedItemAtLimit)

    End Sub

    Private Sub cboFacingFeatures_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)

        With Me
            ' SelectedIndex is cast straight to the enum. This holds only while each entry's
            ' position in FacingFeaturesDescriptions equals its enum value.
            .boundingSolidData.FacingFeatures = CType(.cboFacingFeatures.SelectedIndex, BoudingSolidData.FacingFeatureSides)
        End With

    End Sub

    ''' <summary>
    ''' Process Down Arrow and Up Arrow keys in a manner that may not be expected for a combo box, that is, to 
    ''' wrap around if the last (first) item is the selected item.
    ''' </summary>
    Private Sub cboMarginsType_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)

        UtilityAnnex.FormControlUtilities.WrapAroundComboBoxKeyDown(DirectCast(sender, ComboBox), e, Me.cboMarginsSelectedItemAtLimit)

    End Sub

    ''' <summary>
    ''' Process Down Arrow and Up Arrow keys in a manner that may not be expected for a combo box, that is, to 
    ''' wrap around if the last (first) item is the selected item.
    ''' </summary>
    Private Sub cboMarginsType_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)

        UtilityAnnex.FormControlUtilities.WrapAroundComboBoxKeyUp(DirectCast(sender, ComboBox), e, Me.cboMarginsSelectedItemAtLimit)

    End Sub

    ''' <summary>
    ''' Set their visibility of margin labels and text boxes according to margins type.
    ''' </summary>
    Private Sub cboMarginsType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)

        With Me
            ' The data's Margins must be set first, because SetVisibility and
            ' TryUpdateBoundingSolid both read it.
            .boundingSolidData.Margins = CType(.cboMarginsType.SelectedIndex, BoudingSolidData.MarginsType)
            .SetVisibility()
            .TryUpdateBoundingSolid()
        End With

    End Sub

    ''' <summary>
    ''' Select all the text when focus arrives, not on a mouse click, which places the caret.
    ''' (A workaround for an apparent bug in TextBoxes in a Form that leaves text partially unselected on first click.)
    ''' </summary>
    Private Sub allTextBoxes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLeft.Click, txtRight.Click, txtFront.Click, _
                txtTop.Click, txtBottom.Click, txtBottom.Click, txtLength.Click, txtHeight.Click, txtBack.Click, _
                txtUniformMargin.Click, txtXYMargin.Click, txtLeftRight.Click, txtBackFront.Click, txtBottomTop.Click

        With CType(sender, TextBox)
            If Not TypeOf e Is MouseEventArgs Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))
        End With

    End Sub

    ''' <summary>
    ''' Select all the text when focus arrives, after pending mouse input is handled.
    ''' (A workaround for an apparent bug in TextBoxes in a Form that leaves text partially unselected on first Enter.)
    ''' </summary>
    Private Sub allTextBoxes_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLeft.Enter, txtRight.Enter, txtFront.Enter, _
                txtTop.Enter, txtBottom.Enter, txtBottom.Enter, txtLength.Enter, txtHeight.Enter, txtBack.Enter, _
                txtUniformMargin.Enter, txtXYMargin.Enter, txtLeftRight.Enter, txtBackFront.Enter, txtBottomTop.Enter

        With CType(sender, TextBox)
            If Not TypeOf e Is MouseEventArgs Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))
        End With

    End Sub

#End Region ' Control events

#Region "Highlight and unhighlight faces"

    ''' <summary>
    ''' Highlight the face identified by the side enumeration value when the associated
    ''' control on the Form receives Focus (usually, Enter).
    ''' </summary>
    Private Sub txtBack_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBack.Enter

        HighlightSide(FaceSide.Back)

    End Sub

    Private Sub txtBackFront_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBackFront.Enter

        HighlightSide(FaceSide.Back)
        HighlightSide(FaceSide.Front)

    End Sub

    Private Sub txtBottom_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBottom.Enter

        HighlightSide(FaceSide.Bottom)

    End Sub

    Private Sub txtBottomTop_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBottomTop.Enter

        HighlightSide(FaceSide.Bottom)
        HighlightSide(FaceSide.Top)

    End Sub

    Private Sub txtFront_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFront.Enter

        HighlightSide(FaceSide.Front)

    End Sub

    Private Sub txtLeft_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLeft.Enter

        HighlightSide(FaceSide.Left)

    End Sub

    Private Sub txtLeftRight_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLeftRight.Enter

        HighlightSide(FaceSide.Left)
        HighlightSide(FaceSide.Right)

    End Sub

    Private Sub txtRight_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRight.Enter

        HighlightSide(FaceSide.Right)

    End Sub

    Private Sub txtTop_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTop.Enter

        HighlightSide(FaceSide.Top)

    End Sub

    Private Sub txtUniformMargin_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUniformMargin.Enter

        HighlightSide(FaceSide.Back)
        HighlightSide(FaceSide.Bottom)
        HighlightSide(FaceSide.Front)
        HighlightSide(FaceSide.Left)
        HighlightSide(FaceSide.Right)
        HighlightSide(FaceSide.Top)

    End Sub

    Private Sub txtXYMargin_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtXYMargin.Enter

        HighlightSide(FaceSide.Back)
        HighlightSide(FaceSide.Front)
        HighlightSide(FaceSide.Left)
        HighlightSide(FaceSide.Right)

    End Sub

    ''' <summary>
    ''' Unhighlight the face identified by the side enumeration value when the associated
    ''' control on the Form loses Focus (usually, Leave).
    ''' </summary>
    Private Sub txtBack_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBack.Leave

        UnhighlightSide(FaceSide.Back)

    End Sub

    Private Sub txtBackFront_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBackFront.Leave

        UnhighlightSide(FaceSide.Back)
        UnhighlightSide(FaceSide.Front)

    End Sub

    Private Sub txtBottom_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBottom.Leave

        UnhighlightSide(FaceSide.Bottom)

    End Sub

    Private Sub txtBottomTop_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBottomTop.Leave

        UnhighlightSide(FaceSide.Bottom)
        UnhighlightSide(FaceSide.Top)

    End Sub

    Private Sub txtFront_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFront.Leave

        UnhighlightSide(FaceSide.Front)

    End Sub

    Private Sub txtLeft_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLeft.Leave

        UnhighlightSide(FaceSide.Left)

    End Sub

    Private Sub txtLeftRight_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLeftRight.Leave

        UnhighlightSide(FaceSide.Left)
        UnhighlightSide(FaceSide.Right)

    End Sub

    Private Sub txtRight_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRight.Leave

        UnhighlightSide(FaceSide.Right)

    End Sub

    Private Sub txtTop_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTop.Leave

        UnhighlightSide(FaceSide.Top)

    End Sub

    Private Sub txtUniformMargin_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUniformMargin.Leave

        UnhighlightSide(FaceSide.Back)
        UnhighlightSide(FaceSide.Bottom)
        UnhighlightSide(FaceSide.Front)
        UnhighlightSide(FaceSide.Left)
        UnhighlightSide(FaceSide.Right)
        UnhighlightSide(FaceSide.Top)

    End Sub

    Private Sub txtXYMargin_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtXYMargin.Leave

        UnhighlightSide(FaceSide.Back)
        UnhighlightSide(FaceSide.Front)
        UnhighlightSide(FaceSide.Left)
        UnhighlightSide(FaceSide.Right)

    End Sub

#End Region ' Highlight and unhighlight faces

#Region "Private methods and subroutines"

    ''' <summary>
    ''' Updates the bounding solid on Validated (which occurs after Validate and after Leave) 
    ''' event of the associated text box control. It is safe to assume some unknown effect 
    ''' on other aspects of the Form during the Validated event and that effect may be most
    ''' important when the data is not valid (e.g. Width = 0).
    ''' </summary>
    Private Sub textBox_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLength.Validated, _
        txtWidth.Validated, txtHeight.Validated, txtLeft.Validated, txtRight.Validated, txtFront.Validated, _
        txtTop.Validated, txtBottom.Validated, txtBack.Validated, txtUniformMargin.Validated, txtXYMargin.Validated, _
        txtLeftRight.Validated, txtBackFront.Validated, txtBottomTop.Validated

        ' Once OK, Cancel or an error has given the dialog its result, the closing that follows
        ' (which on Mono validates every box) leaves the solid as it is.
        If Me.DialogResult = Windows.Forms.DialogResult.None Then Me.TryUpdateBoundingSolid()

    End Sub

    ''' <summary>
    ''' Draw attention to the side by highlighting it.
    ''' </summary>
    Private Sub HighlightSide(ByVal side As FaceSide)

        ' faceVisualAttributes stays Nothing until the first successful update. Until then,
        ' highlighting and unhighlighting do nothing.
        If Me.faceVisualAttributes IsNot Nothing Then
            With Me.faceVisualAttributes(side)
                ' The face's own color is copied into W and enabled. Transparency drops to 0.33,
                ' below the 0.5 set on creation.
                .W.Color = .Color
                .W.Enabled = True
                .TransparencyFactor = 0.33
            End With
            ' Each call refreshes the document, so the uniform margin box refreshes six times on
            ' Enter.
            Me.document.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' De-emphasize the side by unhighlighting it.
    ''' </summary>
    Private Sub UnhighlightSide(ByVal side As FaceSide)

        If Me.faceVisualAttributes IsNot Nothing Then
            With Me.faceVisualAttributes(side)
                .W.Enabled = False
                .TransparencyFactor = 0.67
            End With ' faceVisualAttributes(side)
            Me.document.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Set data bindings on Form controls to properties of this.boundingSolidData.
    ''' </summary>
    Private Sub SetDataBindings()

        ' Handlers are attached only after DataSource and SelectedIndex are set. Loading the list
        ' and the saved index therefore never runs the change handlers, and the solid is not built
        ' before the form is shown.
        With Me.cboFacingFeatures
            .DisplayMember = "Value"
            .ValueMember = "Key"
            .DataSource = Me.FacingFeaturesDescriptions.ToList()
            ' The saved index must lie within the list. WinForms throws
            ' ArgumentOutOfRangeException for an index outside it.
            .SelectedIndex = My.Settings.BoundingSolidFacingFeatures
            AddHandler .KeyDown, AddressOf Me.cboFacingFeatures_KeyDown
            AddHandler .KeyUp, AddressOf Me.cboFacingFeatures_KeyUp
            AddHandler .SelectedIndexChanged, AddressOf Me.cboFacingFeatures_SelectedIndexChanged
        End With

        With Me.cboMarginsType
            .DisplayMember = "Value"
            .ValueMember = "Key"
            .DataSource = Me.MarginsTypeDescriptions.ToList()
            .SelectedIndex = My.Settings.BoundingSolidMarginsType
            AddHandler .KeyDown, AddressOf Me.cboMarginsType_KeyDown
            AddHandler .KeyUp, AddressOf Me.cboMarginsType_KeyUp
            AddHandler .SelectedIndexChanged, AddressOf Me.cboMarginsType_SelectedIndexChanged
        End With

        With Me
            ' Default bindings write to boundingSolidData during validation, so the new values are
            ' already in the data when textBox_Validated rebuilds the solid.
            .txtBack.DataBindings.Add("Text", .boundingSolidData, "BackMargin")
            .txtBottom.DataBindings.Add("Text", .boundingSolidData, "BottomMargin")
            .txtFront.DataBindings.Add("Text", .boundingSolidData, "FrontMargin")
            .txtHeight.DataBindings.Add("Text", .boundingSolidData, "Height")
            .txtLeft.DataBindings.Add("Text", .boundingSolidData, "LeftMargin")
            .txtLength.DataBindings.Add("Text", .boundingSolidData, "Length")
            .txtRight.DataBindings.Add("Text", .boundingSolidData, "RightMargin")
            .txtTop.DataBindings.Add("Text", .boundingSolidData, "TopMargin")
            .txtWidth.DataBindings.Add("Text", .boundingSolidData, "Width")
            .txtBackFront.DataBindings.Add("Text", .boundingSolidData, "BackFrontMargin")
            .txtBottomTop.DataBindings.Add("Text", .boundingSolidData, "BottomTopMargin")
            .txtLeftRight.DataBindings.Add("Text", .boundingSolidData, "LeftRightMargin")
            .txtUniformMargin.DataBindings.Add("Text", .boundingSolidData, "UniformMargin")
            .txtXYMargin.DataBindings.Add("Text", .boundingSolidData, "UniformXYMargin")
        End With

    End Sub

    ''' <summary>
    ''' Set their visibility of margin labels and text boxes according to margins type.
    ''' </summary>
    Private Sub SetVisibility()

        With Me
            ' PerSide controls
            Dim isPerSide As Boolean = .boundingSolidData.Margins = BoudingSolidData.MarginsType.PerSide
            .lblBack.Visible = isPerSide
            .lblFront.Visible = isPerSide
            .lblLeft.Visible = isPerSide
            .lblRight.Visible = isPerSide
            .txtBack.Visible = isPerSide
            .txtFront.Visible = isPerSide
            .txtLeft.Visible = isPerSide
            .txtRight.Visible = isPerSide
            ' PerAxis controls
            Dim isPerAxis As Boolean = .boundingSolidData.Margins = BoudingSolidData.MarginsType.PerAxis
            .lblBackFront.Visible = isPerAxis
            .lblBottomTop.Visible = isPerAxis
            .lblLeftRight.Visible = isPerAxis
            .txtBackFront.Visible = isPerAxis
            .txtBottomTop.Visible = isPerAxis
            .txtLeftRight.Visible = isPerAxis
            ' Dimensions are editable only for PerAxis
            .txtLength.ReadOnly = Not isPerAxis
            .txtWidth.ReadOnly = Not isPerAxis
            .txtHeight.ReadOnly = Not isPerAxis
            ' Uniform control
            Dim isUniform As Boolean = .boundingSolidData.Margins = BoudingSolidData.MarginsType.Uniform
            .lblUniformMargin.Visible = isUniform
            .txtUniformMargin.Visible = isUniform
            ' UniformXY controls
            Dim isUniformXY As Boolean = .boundingSolidData.Margins = BoudingSolidData.MarginsType.UniformXY
            .lblXYMargin.Visible = isUniformXY
            .txtXYMargin.Visible = isUniformXY
            ' Union of PerSide and isUniformXY controls
            Dim isOutsidePerSide As Boolean = isPerSide OrElse isUniformXY
            .lblBottom.Visible = isOutsidePerSide
            .lblTop.Visible = isOutsidePerSide
            .txtBottom.Visible = isOutsidePerSide
            .txtTop.Visible = isOutsidePerSide
        End With
    End Sub

    ''' <summary>
    ''' Updates the bounding solid and displays a message and exits the dialog on when unable.
    ''' </summary>
    Private Sub TryUpdateBoundingSolid()

        ' UpdateBoundingSolid has three outcomes. False means a dimension is not positive; the
        ' dialog stays open with OK disabled. Nothing means the geometry could not be built; the
        ' error is shown and the dialog closes with Abort. True means the solid was rebuilt.
        If Not Me.UpdateBoundingSolid().HasValue Then
            ' The error is owned by a hidden form centered on the screen, since this dialog closes
            ' next. Using disposes that form.
            Using screenForm As Form = UtilityAnnex.FormUtilities.GetHiddenForm(FormStartPosition.CenterScreen)
                Connect.HelpManager.ShowError(screenForm, My.Resources.BoundingSolidUnableToCreateEspritEdge, My.Resources.AddInFriendlyName, "CreateBoundingSolid")
            End Using
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Update the screen image of the bounding solid according to the properties of the dialog box.
    ''' </summary>
    Private Function UpdateBoundingSolid() As Boolean?

        With Me.boundingSolidData
            ' Zero or negative dimensions return before any geometry is touched, so the last valid
            ' solid stays on screen.
            Me.btnOK.Enabled = .Length > 0 AndAlso .Width > 0 AndAlso .Height > 0
            If Not Me.btnOK.Enabled Then Return False
        End With ' boundingSolidData
        ' The selection set is created on the first valid update and reused afterwards. Until then
        ' it is Nothing.
        If Me.selectionSet Is Nothing Then
            Me.selectionSet = EspritAnnex.SelectionSetUtilities.GetSelectionSet("BoundingSolid", True)
        Else
            Me.selectionSet.Clear()
        End If
        ' Initialize bounding solid to template solid
        Me.selectionSet.Add(Me.templateSolid)
        ' The following setting makes sure any menu selection on copy settings is not greyed out. The setting is ignored when running as an add-in.
        Me.selectionSet.AddCopiesToSelectionSet = True

        Me.document.SuspendRedraw()
        ' Remove any bounding solid that was created before.
        If Me.currentBoundingSolid IsNot Nothing Then Me.document.GraphicsCollection.Remove(Me.currentBoundingSolid.GraphicsCollectionIndex)
        ' Criteria
        '
        '  1. Create only one instance of the bounding solid
        '  2. The dimensions of the bounding solid must be Length, Width and Height (no more and no less)
        '  3. Create the bounding solid parallel to the active plane
        '
        With Me.boundingSolidData
            ' Scaling about the origin multiplies each extent of the template by its factor. For
            ' example, a template 1 unit long scaled by Length 120 becomes 120 long. The True
            ' argument leaves the template as item 1 and the scaled entity as item 2.
            Me.selectionSet.ScaleByAxis(Me.document.GetPoint(0, 0, 0), .Length, .Width, .Height, True)
            ' Anything other than exactly the template plus one new entity is treated as failure.
            ' Redraw must be resumed on every return path after SuspendRedraw.
            If Me.selectionSet.Count <> 2 Then
                Me.document.ResumeRedraw()
                Return Nothing
            End If
            Me.currentBoundingSolid = TryCast(Me.selectionSet(2), Esprit.Solid)
            If Me.currentBoundingSolid Is Nothing Then
                Me.document.ResumeRedraw()
                Return Nothing
            End If
            ' The new solid goes on the template's layer, which is the temporary layer.
            Me.currentBoundingSolid.Layer = DirectCast(Me.templateSolid, Esprit.ISolid).Layer
            Me.document.ResumeRedraw()
            ' The template is dropped from the set so that the translation and plane alignment act
            ' only on the new solid.
            Me.selectionSet.Remove(1)
            ' Center is applied as a translation vector to the new solid.
            Dim center As EspritGeometry.ComPoint = .Center
            Me.selectionSet.Translate(center.X, center.Y, center.Z)
        End With ' boundingSolidData
        Me.selectionSet.AlignPlane(Me.document.ActivePlane, CType(1, EspritConstants.espAlignPlaneMode))
        With Me.currentBoundingSolid
            Dim solidBody As EspritSolids.SolidBody = DirectCast(.SolidBody, EspritSolids.SolidBody)
            ' A new list replaces the old one on each update. Attributes from earlier updates stay
            ' in the document's VisualAttributes until OnFormClosing removes them all.
            Me.faceVisualAttributes = New List(Of Esprit.VisualAttribute)
            With solidBody.SolidFaces
                For faceIndex As Integer = 1 To .Count
                    ' Faces are numbered from 1 but attributeColor from 0, hence faceIndex - 1.
                    ' attributeColor has six entries, so a body with more than six faces would
                    ' throw here.
                    Dim visualAttribute As Esprit.VisualAttribute = EspritAnnex.VisualAttributeUtilities.GetVisualAttribute(.Item(faceIndex), Me.attributeColor(faceIndex - 1), CType(6, EspritConstants.espLineWeight), CType(0, EspritConstants.espLineType), False)
                    ' 0.5 is the neutral state, between highlighted (0.33) and unhighlighted
                    ' (0.67).
                    visualAttribute.TransparencyFactor = 0.5
                    Me.document.VisualAttributes.Add(visualAttribute)
                    Me.faceVisualAttributes.Add(visualAttribute)
                Next faceIndex
            End With ' solidBody.SolidFaces
            ' The layer is shown for one refresh and then hidden again, so it always ends hidden.
            With .Layer
                ' Force the temporary layer to be displayed 
                .Visible = True
                Me.document.Refresh()
                .Visible = False
                Me.document.Refresh()
            End With ' currentBoundingSolid.Layer
        End With ' currentBoundingSolid
        Return True

    End Function

#End Region ' Private methods and subroutines

#Region "Fields"

    ''' <summary>
    ''' The order must match the order of the solid's faces. faceVisualAttributes and attributeColor
    ''' are both filled by face index, so FaceSide.Top (4) selects the fifth face.
    ''' </summary>
    Private Enum FaceSide
        Left
        Front
        Right
        Back
        Top
        Bottom
    End Enum

    ''' <summary>
    ''' Visual attribute arrangement suitable for a part.
    ''' </summary>
    Private ReadOnly attributeColor As System.Drawing.Color() = {System.Drawing.Color.Red, _
                                                                 System.Drawing.Color.Green, _
                                                                 System.Drawing.Color.Red, _
                                                                 System.Drawing.Color.Green, _
                                                                 System.Drawing.Color.Blue, _
                                                                 System.Drawing.Color.Blue}

    ''' <summary>
    ''' This stays Nothing until an update succeeds. btnOK_Click treats Nothing as nothing to
    ''' create.
    ''' </summary>
    Private currentBoundingSolid As Esprit.Solid

    Private ReadOnly templateSolid As Esprit.Solid

    Private ReadOnly boundingSolidData As BoudingSolidData

    Private ReadOnly document As Esprit.Document

    Private ReadOnly entityTagText As String

    Private ReadOnly systemUnit As EspritConstants.espUnitType

    ''' <summary>
    ''' Visual attributes for each face of the bounding solid.
    ''' </summary>
    Private faceVisualAttributes As List(Of Esprit.VisualAttribute)

    ''' <summary>
    ''' Selection set used in creating the bounding solid displayed in the design window
    ''' </summary>
    Private selectionSet As Esprit.SelectionSet

    ''' <summary>
    ''' Created in New and removed by name in OnFormClosing.
    ''' </summary>
    Private ReadOnly tempLayer As Esprit.Layer

    ''' <summary>
    ''' The order of entries matters. SelectedIndex is cast to MarginsType and saved as an index, so
    ''' each position must equal the enum value.
    ''' </summary>
    Private ReadOnly MarginsTypeDescriptions As New Dictionary(Of BoudingSolidData.MarginsType, String) From {
        {BoudingSolidData.MarginsType.None, My.Resources.BoundingSolidMarginsNone},
        {BoudingSolidData.MarginsType.PerAxis, My.Resources.BoundingSolidMarginsPerAxis},
        {BoudingSolidData.MarginsType.PerSide, My.Resources.BoundingSolidMarginsPerSide},
        {BoudingSolidData.MarginsType.Uniform, My.Resources.BoundingSolidMarginsUniform},
        {BoudingSolidData.MarginsType.UniformXY, My.Resources.BoundingSolidMarginsUniformXY}
        }

    ''' <summary>
    ''' The order of entries matters. SelectedIndex is cast to FacingFeatureSides and saved as an
    ''' index, so each position must equal the enum value.
    ''' </summary>
    Private ReadOnly FacingFeaturesDescriptions As New Dictionary(Of BoudingSolidData.FacingFeatureSides, String) From {
        {BoudingSolidData.FacingFeatureSides.None, My.Resources.BoundingSolidFacingFeaturesNone},
        {BoudingSolidData.FacingFeatureSides.AllSides, My.Resources.FacingFeaturesAllSides},
        {BoudingSolidData.FacingFeatureSides.AllExceptBottom, My.Resources.FacingFeaturesAllExceptBottom},
        {BoudingSolidData.FacingFeatureSides.TopOnly, My.Resources.FacingFeaturesTopOnly}
        }

    ''' <summary>
    ''' Each array is passed to both the KeyDown and KeyUp wrap helpers of one combo and is not
    ''' shared between combos.
    ''' </summary>
    Private cboFacingFeaturesSelectedItemAtLimit As Boolean() = New Boolean(1) {}
    Private cboMarginsSelectedItemAtLimit As Boolean() = New Boolean(1) {}

#End Region ' Fields

End Class

End Namespace
