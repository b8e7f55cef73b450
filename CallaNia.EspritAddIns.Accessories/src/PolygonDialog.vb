' A dialog for editing polygon feature settings and placing polygon features at picked points.
' OnLoad gets a path from OptionsManager.GetOptions, passing the shared data object, and only then
' binds the controls to that object. Each point added to the selection set becomes a polygon
' feature built from the current data. On closing, data is saved back to the same path, and
' whether the picture is shown is kept in My.Settings.
Imports CallaNia.Accessories
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritFieldMarshals

Public Class PolygonDialog
    Private data As AnnexLibraries.EspritFieldMarshals.FeatureShapes.PolygonData
    Private dataPath As String
    Private formManager As FormWithPictureManager

    Private WithEvents SelectionSetHandler As SelectionSetHandler

    ''' <summary>
    ''' GetHicon hands back a native handle that Icon.FromHandle does not take ownership of, so the
    ''' handle must be released explicitly.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean


#Region " EspritAddIn Specific Overrides "
    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)

        ' Saves to the path that OnLoad obtained, so the settings are written back to where they
        ' were loaded from.
        OptionsManager.Save(data, dataPath)

        With My.Settings
            ' Visibility is taken from whether the layout panel holds PictureBox1 at closing time,
            ' so any toggling through the menu is kept.
            .PolygonDialogShowPicture = TableLayoutPanel1.Controls.Contains(PictureBox1)
            .Save()
        End With

        MyBase.OnFormClosing(e)
    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Connect.HelpManager.ShowHelp(Me)
        ' Setting Handled stops the help request from passing on to parent controls after the help
        ' has been shown.
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' This has to run before SetDataBindings so that the bindings start from the loaded
        ' values. The path is kept for OnFormClosing.
        dataPath = OptionsManager.GetOptions("Polygon", data, True, Nothing)

        ' set form icon
        Dim hIcon As IntPtr = My.Resources.FeatureShapesPolygon16.GetHicon
        Using tempIcon As Drawing.Icon = Drawing.Icon.FromHandle(hIcon)
            ' The clone is made before DestroyIcon runs, so the form's icon stays valid once the
            ' handle is freed.
            Icon = DirectCast(tempIcon.Clone(), Drawing.Icon)
        End Using
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)

        ' start form manager
        formManager = New FormWithPictureManager(Me, True)

        ' set dialog picture
        If Not My.Settings.PolygonDialogShowPicture Then
            ' This runs only when the saved setting says the picture was hidden, and it reuses the
            ' same toggle that the menu item runs.
            FormWithPictureManager.HideShowDialogPicture(TableLayoutPanel1, PictureBox1, mnuHideShowDialogPicture)
        End If
        mnuUndo.Available = False

        ' Initialize Controls
        SetDataBindings()
    End Sub

    Private Sub HideShowDialogPicture_Click(sender As Object, e As EventArgs) Handles mnuHideShowDialogPicture.Click
        FormWithPictureManager.HideShowDialogPicture(TableLayoutPanel1, PictureBox1, mnuHideShowDialogPicture)
    End Sub
#End Region

#Region " Native EspritFieldMarshals "
    Private Sub SetDataBindings()

        DisplayOptionsFormatter.BindDirection(cboDirection, data)

        DisplayOptionsFormatter.BindFeatureType(cboFeatureType, data)

        DisplayOptionsFormatter.BindEnum(cboStartPointType,
                         FeatureShapes.StartPointTypeDescriptions.ToList,
                         data, NameOf(data.StartPointType))

        DisplayOptionsFormatter.BindDouble(txtDepth, data, NameOf(data.Depth))
        DisplayOptionsFormatter.BindAngle(txtDraftAngle, data, NameOf(data.DraftAngle))
        DisplayOptionsFormatter.BindDouble(txtFilletRadius, data, NameOf(data.FilletRadius))
        DisplayOptionsFormatter.BindDouble(txtLandDepth, data, NameOf(data.LandDepth))
        DisplayOptionsFormatter.BindInteger(txtNumberOfSides, data, NameOf(data.NumberOfSides))
        DisplayOptionsFormatter.BindDouble(txtSideLength, data, NameOf(data.SideLength))
        ' The side-angle box is bound to the StartAngle property.
        DisplayOptionsFormatter.BindAngle(txtSideAngle, data, NameOf(data.StartAngle))
    End Sub

    Private Sub ComboFeatureType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFeatureType.SelectedIndexChanged
        ' Land depth can be edited only when an entry after the first is chosen. Index 0, and -1
        ' for no selection, both disable it.
        lblLandDepth.Enabled = cboFeatureType.SelectedIndex > 0
        txtLandDepth.Enabled = lblLandDepth.Enabled
    End Sub

    Private Sub mnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.Click
        Connect.HelpManager.ShowHelp(Me)
    End Sub

    ''' <summary>
    ''' Objects that are not points are skipped. TryCreate's result is not checked, clearSelection
    ''' is left unchanged, and the document is refreshed once after the whole batch.
    ''' </summary>
    Private Sub SelectionSetHandler_OnAdd(ByVal objects() As Object, ByVal DigitizedInfo As Object, ByRef clearSelection As Boolean) Handles SelectionSetHandler.OnAdd

        For Each pt As Esprit.Point In objects.OfType(Of Esprit.Point)()
            Dim feature As FeatureShapes.PolygonFeature = Nothing
            FeatureShapes.PolygonFeature.TryCreate(data, pt, feature)
        Next pt

        EspritAddIn.Document.Refresh()

    End Sub

    Private Sub textBox_ClickOrEnter(sender As Object, e As EventArgs) Handles _
        txtDepth.Click, txtDepth.Enter,
        txtDraftAngle.Click, txtDraftAngle.Enter,
        txtFilletRadius.Click, txtFilletRadius.Enter,
        txtLandDepth.Click, txtLandDepth.Enter,
        txtNumberOfSides.Click, txtNumberOfSides.Enter,
        txtSideAngle.Click, txtSideAngle.Enter,
        txtSideLength.Click, txtSideLength.Enter

        With DirectCast(sender, TextBox)
            ' Selects all only when focus arrives, after pending mouse input is handled, so clicking
            ' inside a box that already has focus places the caret.
            If Not TypeOf e Is MouseEventArgs Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))

        End With
    End Sub


#End Region

End Class
