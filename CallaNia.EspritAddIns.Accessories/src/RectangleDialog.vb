' Provides a dialog for setting up rectangle features and creating one at each picked point.
' OnLoad reads the stored "Rectangle" options into data, builds the window icon, restores the
' picture panel's visibility and binds the input controls to data. Each point added to the
' selection becomes a rectangle feature built from the current bound values. OnFormClosing writes
' data back to the same path and saves whether the picture is shown.
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.FeatureShapes
Imports CallaNia.AnnexLibraries.EspritAddIn

Public Class RectangleDialog
    Private data As RectangleData
    Private dataPath As String
    Private formManager As FormWithPictureManager

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        OptionsManager.Save(data, dataPath)

        Dim settings = My.Settings
        ' The picture counts as shown only while PictureBox1 is still a child of the table layout,
        ' since hiding it takes it out of that panel.
        settings.RectangleDialogShowPicture = TableLayoutPanel1.Controls.Contains(PictureBox1)
        settings.Save()
        MyBase.OnFormClosing(e)
    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As System.Windows.Forms.HelpEventArgs)
        Connect.HelpManager.ShowHelp(Me)
        ' Marking the event handled stops the help request from also passing up to parent
        ' controls.
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' The returned path is where OnFormClosing saves data, and the bindings are set later so
        ' they start from the loaded values.
        dataPath = OptionsManager.GetOptions("Rectangle", data, True, Nothing)

        Dim hIcon = My.Resources.FeatureShapesRectangle16.GetHicon()
        ' Cloning gives the form an icon of its own, which stays valid after the handle is
        ' destroyed on the next line.
        Icon = DirectCast(Drawing.Icon.FromHandle(hIcon).Clone(), Drawing.Icon)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
        formManager = New FormWithPictureManager(Me, True)
        If Not My.Settings.RectangleDialogShowPicture Then
            ' The same call toggles the picture in the menu handler, so it runs only when the
            ' saved setting says hidden.
            FormWithPictureManager.HideShowDialogPicture(TableLayoutPanel1, PictureBox1, mnuHideShowDialogPicture)
        End If

        mnuUndo.Available = False
        SetDataBindings()
    End Sub

    Private Sub HideShowDialogPicture_Click(sender As Object, e As EventArgs) Handles mnuHideShowDialogPicture.Click
        FormWithPictureManager.HideShowDialogPicture(TableLayoutPanel1, PictureBox1, mnuHideShowDialogPicture)
    End Sub

    Private Sub SetDataBindings()
        DisplayOptionsFormatter.BindDirection(cboDirection, data)
        DisplayOptionsFormatter.BindFeatureType(cboFeatureType, data)

        DisplayOptionsFormatter.BindAngle(txtAngle, data, "Angle")
        DisplayOptionsFormatter.BindDouble(txtDepth, data, "Depth")
        DisplayOptionsFormatter.BindAngle(txtDraftAngle, data, "DraftAngle")
        DisplayOptionsFormatter.BindDouble(txtFilletRadius, data, "FilletRadius")
        DisplayOptionsFormatter.BindDouble(txtHeight, data, "Height")
        DisplayOptionsFormatter.BindDouble(txtLength, data, "Length")
        DisplayOptionsFormatter.BindDouble(txtLandDepth, data, "LandDepth")

    End Sub

    Private Sub ComboFeatureType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFeatureType.SelectedIndexChanged
        ' Land depth is editable only for feature types after the first; index 0, or -1 with
        ' nothing selected, disables it.
        lblLandDepth.Enabled = cboFeatureType.SelectedIndex > 0
        txtLandDepth.Enabled = lblLandDepth.Enabled
    End Sub

    Private Sub mnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.Click
        Connect.HelpManager.ShowHelp(Me)
    End Sub

    Private Sub SelectionSetHandler_OnAdd(objects() As Object, ByVal DigitizedInfo As Object, ByRef ClearSelection As Boolean) Handles SelectionSetHandler.OnAdd
        Dim points = objects.OfType(Of Esprit.Point)()
        For Each pnt In points
            ' Each point uses the values bound at that moment, so dialog edits apply to the next
            ' points picked.
            RectangleFeature.TryCreate(data, pnt, Nothing)
        Next

        ' The document is refreshed once, after all points in the batch have been handled.
        Document.Refresh()
    End Sub

    Private WithEvents SelectionSetHandler As SelectionSetHandler

    Private Declare Function DestroyIcon Lib "user32.dll" (hIcon As IntPtr) As Boolean

    Private Sub textBox_ClickOrEnter(sender As Object, e As EventArgs) Handles txtLength.Click, txtHeight.Click,
        txtAngle.Click, txtDepth.Click, txtLandDepth.Click, txtDraftAngle.Click, txtFilletRadius.Click,
        txtLength.Enter, txtHeight.Enter, txtAngle.Enter, txtDepth.Enter, txtLandDepth.Enter, txtDraftAngle.Enter, txtFilletRadius.Enter
        With DirectCast(sender, TextBox)
            ' Selects all only when focus arrives, after pending mouse input is handled, so clicking
            ' inside a box that already has focus places the caret.
            If Not TypeOf e Is MouseEventArgs Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))
        End With
    End Sub
End Class
