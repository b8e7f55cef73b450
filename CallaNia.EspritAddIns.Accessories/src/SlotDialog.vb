' Slot options are loaded from a stored options file, shown in a form and saved back when the form
' closes. The form also saves whether its picture is shown. OnLoad fills the shared data object
' and then binds the form's controls to it, so edits change it directly. Each point added to the
' selection set becomes a slot feature built from the current values. The document is refreshed
' after the batch of points.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.FeatureShapes
Public Class SlotDialog
    ''' <summary>
    ''' Shared state: GetOptions fills it in OnLoad, the bindings edit it, new features read it, and
    ''' OnFormClosing saves it.
    ''' </summary>
    Private data As SlotData
    ''' <summary>
    ''' Path returned by GetOptions; OnFormClosing writes the options back to the same place.
    ''' </summary>
    Private dataPath As String
    Private formManager As FormWithPictureManager
    Private WithEvents SelectionSetHandler As SelectionSetHandler

    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        OptionsManager.Save(data, dataPath)

        With My.Settings
            ' The picture counts as shown only while the picture box is still a child of the
            ' layout panel.
            .SlotDialogShowPicture = Me.TableLayoutPanel1.Controls.Contains(Me.PictureBox1)
            .Save()
        End With
        MyBase.OnFormClosing(e)
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Connect.HelpManager.ShowHelp(Me)
        ' Marking the event handled before the base call stops the help request from being passed
        ' on to a parent control.
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' This must run before SetDataBindings, because the bindings attach to the object it
        ' fills.
        dataPath = OptionsManager.GetOptions("Slot", data, True, Nothing)

        Using bmp = My.Resources.FeatureShapesSlot16
            ' GetHicon makes an unmanaged handle that Icon.FromHandle does not own, so the clone
            ' keeps a usable icon and DestroyIcon then frees the handle.
            Dim hIcon As IntPtr = bmp.GetHicon()
            Using tmp = System.Drawing.Icon.FromHandle(hIcon)
                Me.Icon = DirectCast(tmp.Clone(), System.Drawing.Icon)
            End Using
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
        End Using
        formManager = New FormWithPictureManager(Me, True)

        ' The picture starts out shown, so one toggle hides it when the saved setting is off.
        If Not My.Settings.SlotDialogShowPicture Then
            FormWithPictureManager.HideShowDialogPicture(TableLayoutPanel1, PictureBox1, mnuHideShowDialogPicture)
        End If

        mnuUndo.Available = False

        SetDataBindings()
    End Sub

    Private Sub HideShowDialogPicture_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHideShowDialogPicture.Click
        FormWithPictureManager.HideShowDialogPicture(TableLayoutPanel1, PictureBox1, mnuHideShowDialogPicture)
    End Sub

    Private Sub SetDataBindings()
        DisplayOptionsFormatter.BindDirection(cboDirection, data)
        DisplayOptionsFormatter.BindFeatureType(cboFeatureType, data)
        DisplayOptionsFormatter.BindAngle(txtAngle, data, "Angle")
        DisplayOptionsFormatter.BindDouble(txtDepth, data, "Depth")
        DisplayOptionsFormatter.BindAngle(txtDraftAngle, data, "DraftAngle")
        DisplayOptionsFormatter.BindDouble(txtHeight, data, "Height")
        DisplayOptionsFormatter.BindDouble(txtLength, data, "Length")
        DisplayOptionsFormatter.BindDouble(txtLandDepth, data, "LandDepth")
    End Sub

    Private Sub ComboFeatureType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFeatureType.SelectedIndexChanged
        ' Land depth can be edited only when a feature type other than the first one is selected.
        lblLandDepth.Enabled = cboFeatureType.SelectedIndex > 0
        txtLandDepth.Enabled = lblLandDepth.Enabled
    End Sub

    ''' <summary>
    ''' Handles the Click event of the mnuHelp control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        Connect.HelpManager.ShowHelp(Me)
    End Sub

    Private Sub SelectionSetHandler_OnAdd(ByVal objects() As Object, ByVal DigitizedInfo As Object, ByRef clearSelection As Boolean) Handles SelectionSetHandler.OnAdd
        ' Objects that are not points are ignored.
        Dim points = objects.OfType(Of Esprit.Point)

        For Each point In points
            ' Features are created one per point using the current option values, and the result
            ' of each call is discarded.
            Call SlotFeature.TryCreate(data, point, Nothing)
        Next

        ' The document is refreshed once after all points are processed, not after each point.
        EspritAddIn.Document.Refresh()
    End Sub

    Private Sub textBox_ClickOrEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAngle.Click,
        txtAngle.Enter, txtDepth.Click, txtDepth.Enter, txtDraftAngle.Click, txtDraftAngle.Enter, txtHeight.Click,
        txtHeight.Enter, txtLandDepth.Click, txtLandDepth.Enter, txtLength.Click, txtLength.Enter
        'Required in netFX to preserve defaults on click, and to alter defaults on clicking into box
        'http://stackoverflow.com/questions/36743/what-is-the-correct-way-to-select-the-text-in-a-textbox-when-you-click-on-the-c

        With DirectCast(sender, TextBox)
            ' Mouse-event arguments are skipped; for other events, BeginInvoke defers SelectAll
            ' until the current event finishes.
            If Not TypeOf e Is MouseEventArgs Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))
        End With
    End Sub

End Class
