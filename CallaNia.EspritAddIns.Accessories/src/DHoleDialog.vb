' Edits the stored options for DHole features and passes each selected point, with those options,
' to DHoleFeature.TryCreate. On load the form reads options into data, swaps in its icon, restores
' picture visibility and binds its controls to data. On closing it saves data back to the path
' returned at load and records whether the picture is shown. Points arrive through
' SelectionSetHandler.OnAdd, and the document is refreshed once per batch.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.FeatureShapes
Imports Esprit

Public Class DHoleDialog

  '= Callbacks =================================================================

  Private data As FeatureShapes.DHoleData
  ''' <summary>
  ''' Set by GetOptions at load and reused by Save on closing, so options are written back where
  ''' they were read.
  ''' </summary>
  Private dataPath As String

  Private formManager As FormWithPictureManager

  Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

  Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
    OptionsManager.Save(data, dataPath)
    With My.Settings
      ' Visibility is read from whether PictureBox1 is currently inside the table layout.
      .DHoleDialogShowPicture = TableLayoutPanel1.Controls.Contains(PictureBox1)
      .Save()
    End With
    MyBase.OnFormClosing(e)
  End Sub

  Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
    Connect.HelpManager.ShowHelp(Me)
    hevent.Handled = True
    MyBase.OnHelpRequested(hevent)
  End Sub

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)

    ' Runs before SetDataBindings so the controls bind to the loaded options.
    dataPath = OptionsManager.GetOptions("DHole", data, True, Nothing)

    Dim hIcon As IntPtr = My.Resources.FeatureShapesDHole16.GetHicon
    ' The icon is cloned so the form does not depend on hIcon, which is released next.
    Icon = DirectCast(Icon.FromHandle(hIcon).Clone(), Icon)
    ' The handle from GetHicon is freed only on NT platforms.
    If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
    formManager = New FormWithPictureManager(Me, True)

    ' HideShowDialogPicture toggles, so it is called only when the saved setting says the picture
    ' was hidden.
    If Not My.Settings.DHoleDialogShowPicture Then FormWithPictureManager.HideShowDialogPicture(TableLayoutPanel1, PictureBox1, mnuHideShowDialogPicture)
    mnuUndo.Available = False
    SetDataBindings()
  End Sub

  Private Sub HideShowDialogPicture_Click(sender As Object, e As EventArgs) Handles mnuHideShowDialogPicture.Click
    FormWithPictureManager.HideShowDialogPicture(TableLayoutPanel1, PictureBox1, mnuHideShowDialogPicture)
  End Sub

  Private Sub SetDataBindings()
    DisplayOptionsFormatter.BindDirection(cboDirection, data)
    DisplayOptionsFormatter.BindFeatureType(cboFeatureType, data)

    DisplayOptionsFormatter.BindDouble(txtDepth, data, "Depth")
    DisplayOptionsFormatter.BindDouble(txtDiameter, data, "Diameter")
    DisplayOptionsFormatter.BindAngle(txtDraftAngle, data, "DraftAngle")
    DisplayOptionsFormatter.BindAngle(txtFlatAngle, data, "FlatAngle")
    DisplayOptionsFormatter.BindDouble(txtFlatOffset, data, "FlatOffset")
    DisplayOptionsFormatter.BindDouble(txtLandDepth, data, "LandDepth")
  End Sub

  Private Sub ComboFeatureType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFeatureType.SelectedIndexChanged
    ' Land depth is editable for every feature type except the first; index 0 disables both the
    ' label and the box.
    lblLandDepth.Enabled = cboFeatureType.SelectedIndex > 0
    txtLandDepth.Enabled = lblLandDepth.Enabled
  End Sub

  Private Sub mnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.Click
    Connect.HelpManager.ShowHelp(Me)
  End Sub

#Region "Select points"
  Private WithEvents SelectionSetHandler As SelectionSetHandler

  Private Sub SelectionSetHandler_OnAdd(objects() As Object, DigitizedInfo As Object, ByRef clearSelection As Boolean) Handles SelectionSetHandler.OnAdd
    ' Selected objects that are not points are skipped.
    For Each point As Point In objects.OfType(Of Point)()
      FeatureShapes.DHoleFeature.TryCreate(data, point)
    Next
    ' One refresh after the whole batch rather than after each point.
    EspritAddIn.Document.Refresh()
  End Sub
#End Region

  Private Sub textBox_ClickOrEnter(sender As Object, e As EventArgs) Handles txtDepth.Enter, txtDiameter.Enter, txtDraftAngle.Enter, txtFlatAngle.Enter, txtFlatOffset.Enter, txtLandDepth.Enter, txtDepth.Click, txtDiameter.Click, txtDraftAngle.Click, txtFlatAngle.Click, txtFlatOffset.Click, txtLandDepth.Click
    With DirectCast(sender, TextBox)
      ' Selects all once pending mouse input is handled; a click in a focused box places the caret.
      If Not TypeOf e Is MouseEventArgs Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))
    End With
  End Sub

End Class
