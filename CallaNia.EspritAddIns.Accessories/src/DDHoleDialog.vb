' Form that edits a saved set of DDHole options and turns each Esprit point added to a selection
' set into a DDHole feature built from those options. OnLoad loads the options and the
' picture-visibility setting, then binds the controls to the shared data object.
' SelectionSetHandler_OnAdd reads that same object, so edits apply to the next selection.
' OnFormClosing writes the options back to the path found at load.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.FeatureShapes
Imports System.Drawing
Imports System.Windows.Forms

Public Class DDHoleDialog
    Dim data As DDHoleData
    Dim dataPath As String
    Dim formManager As FormWithPictureManager
    WithEvents SelectionSetHandler As SelectionSetHandler

    Private Declare Function DestroyIcon Lib "user32" (hIcon As IntPtr) As Boolean

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        ' Writes to the path GetOptions returned in OnLoad, so the options go back where they were
        ' read from.
        OptionsManager.Save(data, dataPath)
        With My.Settings
            ' Picture visibility is recorded as whether PictureBox1 is still a child control of
            ' the layout panel.
            .DDHoleDialogShowPicture = Me.TableLayoutPanel1.Controls.Contains(Me.PictureBox1)
            .Save()
        End With
        MyBase.OnFormClosing(e)
    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Connect.HelpManager.ShowHelp(Me)
        ' Marking the event handled stops it from bubbling to a parent control once help is shown.
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' Icon.FromHandle does not own the GetHicon handle, so the form gets a clone and the
        ' handle can be released with DestroyIcon right after.
        Dim hIcon As IntPtr = My.Resources.FeatureShapesDDHole16.GetHicon
        Using tempIcon = Icon.FromHandle(hIcon)
            Me.Icon = DirectCast(tempIcon.Clone(), Icon)
        End Using
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
        formManager = New FormWithPictureManager(Me, True)
        ' Calls the same routine as the menu item to hide the picture when the saved setting is
        ' off.
        If Not My.Settings.DDHoleDialogShowPicture Then
            FormWithPictureManager.HideShowDialogPicture(TableLayoutPanel1, PictureBox1, mnuHideShowDialogPicture)
        End If
        Me.mnuUndo.Available = False
        ' Options must be loaded before SetDataBindings, which binds the controls to data.
        Me.dataPath = OptionsManager.GetOptions("DDHole", data, True, Nothing)
        SetDataBindings()
    End Sub

    Private Sub HideShowDialogPicture_Click(sender As Object, e As EventArgs) Handles mnuHideShowDialogPicture.Click
        FormWithPictureManager.HideShowDialogPicture(TableLayoutPanel1, PictureBox1, mnuHideShowDialogPicture)
    End Sub

    Private Sub SetDataBindings()
        DisplayOptionsFormatter.BindDirection(Me.cboDirection, data)
        DisplayOptionsFormatter.BindFeatureType(Me.cboFeatureType, data)
        DisplayOptionsFormatter.BindDouble(Me.txtDepth, data, "Depth")
        DisplayOptionsFormatter.BindDouble(Me.txtDiameter, data, "Diameter")
        DisplayOptionsFormatter.BindAngle(Me.txtDraftAngle, data, "DraftAngle")
        DisplayOptionsFormatter.BindAngle(Me.txtFlatAngle, data, "FlatAngle")
        DisplayOptionsFormatter.BindDouble(Me.txtFlatOffset, data, "FlatOffset")
        DisplayOptionsFormatter.BindDouble(Me.txtLandDepth, data, "LandDepth")
    End Sub

    Private Sub ComboFeatureType_SelectedIndexChanged(sender As Object, e As EventArgs) _
    Handles cboFeatureType.SelectedIndexChanged
        ' SelectedIndex 0 disables the land depth label and box, and index 1 or higher enables
        ' both.
        Me.lblLandDepth.Enabled = Me.cboFeatureType.SelectedIndex > 0
        Me.txtLandDepth.Enabled = Me.lblLandDepth.Enabled
    End Sub

    Private Sub mnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.Click
        Connect.HelpManager.ShowHelp(Me)
    End Sub

    Private Sub SelectionSetHandler_OnAdd(objects As Object(), DigitizedInfo As Object, ByRef clearSelection As Boolean) Handles SelectionSetHandler.OnAdd
        ' Non-point objects are ignored, and each point gets its own TryCreate with the current
        ' options.
        Dim points = objects.OfType(Of Esprit.Point)
        For Each point In points
            DDHoleFeature.TryCreate(data, point)
        Next
        ' The document is refreshed once for the whole batch rather than once per point.
        EspritAddIn.Document.Refresh()
    End Sub

    Private Sub textBox_ClickOrEnter(sender As Object, e As EventArgs) Handles txtDepth.Click, txtDiameter.Click, txtDraftAngle.Click,
        txtFlatAngle.Click, txtFlatOffset.Click, txtLandDepth.Click, txtDepth.Enter, txtDiameter.Enter, txtDraftAngle.Enter,
        txtFlatAngle.Enter, txtFlatOffset.Enter, txtLandDepth.Enter
        With DirectCast(sender, TextBox)
            ' Selects all only when focus arrives, after pending mouse input is handled, so clicking
            ' inside a box that already has focus places the caret.
            If Not TypeOf e Is MouseEventArgs Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))
        End With
    End Sub
End Class
