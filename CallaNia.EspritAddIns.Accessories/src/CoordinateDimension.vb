''' <summary>
''' A dialog for placing coordinate dimensions: the user chooses a label format and options, then
''' picks two points in the document. The first pick is the point to measure and the second is where
''' the dimension goes. The settings live in a CoordinateDimensionOptions object that is loaded in
''' OnLoad and bound to the controls. Changing the IncludeZ setting moves the chosen format between
''' its pair and triplet forms. The options are saved to the same path when the form closes. Picks
''' come through SelectionSetHandler.OnAdd, and the two point fields carry the two-pick state
''' between events.
''' </summary>
Public Class CoordinateDimension
    Private ReadOnly document As Esprit.Document = AnnexLibraries.EspritAddIn.Document

    Private formManager As FormWithPictureManager

    Private options As CoordinateDimensionOptions

    ''' <summary>
    ''' Set by OptionsManager.GetOptions in OnLoad and reused by OnFormClosing, so the options are
    ''' saved where they were loaded from.
    ''' </summary>
    Private optionsPath As String

    Private WithEvents SelectionSetHandler As SelectionSetHandler

    ''' <summary>
    ''' Nothing while the dialog waits for the first pick. It holds the picked point while the
    ''' dialog waits for the location pick.
    ''' </summary>
    Private pointToDimension As Esprit.Point = Nothing

    Private dimensionLocation As Esprit.Point = Nothing

    Private Declare Function DestroyIcon Lib "user32.dll" (hIcon As IntPtr) As Boolean

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)

        Call OptionsManager.Save(Of CoordinateDimensionOptions)(options, optionsPath)

        MyBase.OnFormClosing(e)

    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)

        Call Connect.HelpManager.ShowHelp(Me)

        hevent.Handled = True

        MyBase.OnHelpRequested(hevent)

    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)

        MyBase.OnLoad(e)

        ' GetHicon creates an unmanaged icon handle. The icon is cloned so it keeps its own copy,
        ' and then the handle is released with DestroyIcon.
        Dim iconHandle As IntPtr = My.Resources.CoordinateDimension16.GetHicon()
        Icon = DirectCast(Icon.FromHandle(iconHandle).Clone(), Icon)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iconHandle)

        formManager = New FormWithPictureManager(Me, True)

        optionsPath = OptionsManager.GetOptions(Of CoordinateDimensionOptions)("CoordinateDimensionOptions", options, True, Nothing)

        ' Turns the loaded format into one of the four radio buttons. Each button stands for both
        ' the pair and the triplet form of a format.
        Select Case options.Format

            Case CoordinateDimensionFormat.Custom
                rdoFormatCustom.Checked = True
            Case CoordinateDimensionFormat.PairLettered, CoordinateDimensionFormat.TripletLettered
                rdoFormatLetteredTriplet.Checked = True
            Case CoordinateDimensionFormat.PairStacked, CoordinateDimensionFormat.TripletStacked
                rdoFormatStacked.Checked = True
            Case CoordinateDimensionFormat.Pair, CoordinateDimensionFormat.Triplet
                rdoFormatTriplet.Checked = True

        End Select

        ' OnPropertyChanged writes each change into options as soon as the box is clicked, not
        ' when the control is validated.
        chkBox.DataBindings.Add("Checked", options, "Box", False, DataSourceUpdateMode.OnPropertyChanged)
        chkDisplayPlus.DataBindings.Add("Checked", options, "DisplayPlus", False, DataSourceUpdateMode.OnPropertyChanged)

        TableLayoutPanel2.SetRow(chkDisplayPlus, 0)
        TableLayoutPanel2.SetRowSpan(chkDisplayPlus, 2)

        chkIncludeLeader.DataBindings.Add("Checked", options, "IncludeLeader", False, DataSourceUpdateMode.OnPropertyChanged)
        chkIncludeZ.DataBindings.Add("Checked", options, "IncludeZ", False, DataSourceUpdateMode.OnPropertyChanged)

        SetRadioFormatText()

        ' The Text binding is rebuilt with the property that matches IncludeZ, so custom formats
        ' with and without Z are stored apart. Clearing first stops the same property from being
        ' bound twice.
        txtCustomFormatInput.DataBindings.Clear()
        txtCustomFormatInput.DataBindings.Add("Text", options, If(options.IncludeZ, "CustomFormat", "CustomFormatNoZ"))
        txtCustomFormatInput.DataBindings.Add("Enabled", rdoFormatCustom, "Checked")

    End Sub

    ''' <summary>
    ''' Reads chkIncludeZ.Checked directly rather than options.IncludeZ. The bindings are rebuilt
    ''' first so the text box shows the custom format for the new setting.
    ''' </summary>
    Private Sub IncludeZ_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeZ.CheckedChanged

        txtCustomFormatInput.DataBindings.Clear()
        txtCustomFormatInput.DataBindings.Add("Text", options, If(chkIncludeZ.Checked, "CustomFormat", "CustomFormatNoZ"))
        txtCustomFormatInput.DataBindings.Add("Enabled", rdoFormatCustom, "Checked")

        Select Case options.Format

            Case CoordinateDimensionFormat.Custom

            ' This relies on each triplet member being exactly 3 above its pair member. For
            ' example, Pair + 3 gives Triplet when Z is switched on, and TripletStacked - 3 gives
            ' PairStacked when it is switched off. Custom is left unchanged.
            Case CoordinateDimensionFormat.Pair, CoordinateDimensionFormat.PairLettered, CoordinateDimensionFormat.PairStacked

                If chkIncludeZ.Checked Then
                    options.Format += 3
                End If

            Case CoordinateDimensionFormat.Triplet, CoordinateDimensionFormat.TripletLettered, CoordinateDimensionFormat.TripletStacked

                If Not chkIncludeZ.Checked Then
                    options.Format -= 3
                End If

        End Select

        SetRadioFormatText()

    End Sub

    Private Sub FormatCustom_Click(sender As Object, e As EventArgs) Handles rdoFormatCustom.Click

        options.Format = CoordinateDimensionFormat.Custom

    End Sub

    Private Sub FormatLetteredTriplet_Click(sender As Object, e As EventArgs) Handles rdoFormatLetteredTriplet.Click

        ' Each format button picks the triplet or pair form from the current IncludeZ setting,
        ' matching the shift done in IncludeZ_CheckedChanged.
        options.Format = If(options.IncludeZ, CoordinateDimensionFormat.TripletLettered, CoordinateDimensionFormat.PairLettered)

    End Sub

    Private Sub FormatStacked_Click(sender As Object, e As EventArgs) Handles rdoFormatStacked.Click

        options.Format = If(options.IncludeZ, CoordinateDimensionFormat.TripletStacked, CoordinateDimensionFormat.PairStacked)

    End Sub

    Private Sub FormatTriplet_Click(sender As Object, e As EventArgs) Handles rdoFormatTriplet.Click

        options.Format = If(options.IncludeZ, CoordinateDimensionFormat.Triplet, CoordinateDimensionFormat.Pair)

    End Sub

    Private Sub mnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.Click

        Call Connect.HelpManager.ShowHelp(Me)

    End Sub

    Private Sub TextBox_ClickOrEnter(sender As Object, e As EventArgs) Handles _
        txtCustomFormatInput.Enter,
        txtCustomFormatInput.Click

        ' Unlike Enter, the Click event's e is a MouseEventArgs, so a click only selects all when
        ' it moves focus into the box through Enter.
        With DirectCast(sender, TextBox)

            ' Selects all only when focus arrives, after pending mouse input is handled, so clicking
            ' inside a box that already has focus places the caret.
            If Not TypeOf e Is MouseEventArgs Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))

        End With

    End Sub

    Private Sub SetRadioFormatText()

        If chkIncludeZ.Checked Then

            rdoFormatLetteredTriplet.Text = "(X#, Y#, Z#)"
            rdoFormatStacked.Text = String.Join(vbNewLine, "X = #", "Y = #", "Z = #")
            rdoFormatTriplet.Text = "(#, #, #)"

        Else

            rdoFormatLetteredTriplet.Text = "(X#, Y#)"
            rdoFormatStacked.Text = String.Join(vbNewLine, "X = #", "Y = #")
            rdoFormatTriplet.Text = "(#, #)"

        End If

    End Sub

    ''' <summary>
    ''' Only the first selected object is used. If it is neither a point nor a solid vertex, nothing
    ''' changes and the same prompt stays.
    ''' </summary>
    Private Sub SelectionSetHandler_OnAdd(objects() As Object, DigitizedInfo As Object, ByRef clearSelection As Boolean) Handles SelectionSetHandler.OnAdd

        Dim selection As Object = objects(0)

        If pointToDimension Is Nothing Then

            ' With the custom format, ValidateChildren must pass before the first point is
            ' accepted. Any other format skips validation.
            If Not options.Format = CoordinateDimensionFormat.Custom OrElse ValidateChildren() Then

                If TryGetSelectedPoint(selection, pointToDimension) Then

                    SelectionSetHandler.DigitizePrompt = My.Resources.CoordinateDimensionLocationPrompt

                End If

            End If

        Else

            If TryGetSelectedPoint(selection, dimensionLocation) Then

                ' Creating the dimensions is wrapped in one undo transaction. CloseUndoTransaction
                ' is told whether an array of dimensions came back.
                document.OpenUndoTransaction()

                Dim dimensions As Esprit.Dimension() = options.CreateCoordinateDimension(pointToDimension, dimensionLocation)

                document.CloseUndoTransaction(dimensions IsNot Nothing)

                document.Refresh()

                ' Resetting the first point starts a new pick pair. dimensionLocation is not
                ' cleared because the next location pick overwrites it.
                pointToDimension = Nothing

                SelectionSetHandler.DigitizePrompt = My.Resources.CoordinateDimensionPrompt

            End If

        End If

    End Sub

    Private Sub rdoFormatCustom_CheckedChanged(sender As Object, e As EventArgs) Handles rdoFormatCustom.CheckedChanged

    End Sub

    ''' <summary>
    ''' Accepts a point as it is, or turns a solid vertex into a point from its geometry. On failure
    ''' returnPoint is left as Nothing, so a failed first pick keeps the dialog waiting for a first
    ''' point.
    ''' </summary>
    Private Function TryGetSelectedPoint(selectedObject As Object, ByRef returnPoint As Esprit.Point) As Boolean

        returnPoint = TryCast(selectedObject, Esprit.Point)

        If returnPoint IsNot Nothing Then

            Return True

        Else

            Dim solidVertex As EspritSolids.SolidVertex = Nothing

            If AnnexLibraries.EspritAnnex.SolidEntityUtilities.IsSolidVertex(selectedObject, solidVertex) Then

                returnPoint = AnnexLibraries.EspritAnnex.ComConversionUtilities.ConvertToVirtualPoint(solidVertex.Geometry)

                Return True

            End If

        End If

        Return False

    End Function

End Class
