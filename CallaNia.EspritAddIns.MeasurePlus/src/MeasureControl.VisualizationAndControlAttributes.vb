' Manages the part of the measure user control that draws in the CAD document and styles its two
' element sections, index 0 and index 1. The section at activeElementIndex gets the most-recent
' colours, weights and captions, and the other section gets the datum ones. Picked geometry
' becomes snappable location objects, and the element, location, measurement and delta overlays
' are kept in document.VisualAttributes. Those overlays are recoloured, hidden or removed as a
' group. Face U/V entry controls are built once per section and then reused. Paired
' SuspendLayout/ResumeLayout overloads wrap each section rebuild to limit flicker.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase
Imports System.Runtime.InteropServices

Partial Public Class MeasureControl
    Inherits System.Windows.Forms.UserControl

    ' Face UV.

    ' Deltas.

    Private Function GetLocationWeight(controlIndex As Integer) As espLineWeight

        ' Only the active section gets the most-recent weight; any other index, in practice the
        ' other of 0 and 1, falls through to the datum weight.
        If controlIndex = Me.activeElementIndex Then

            Return My.Settings.MostRecentLocationWeight

        End If

        Return My.Settings.DatumLocationWeight

    End Function

    Private Function GetLocationOn(geoBase As ComGeoBase, digitizedPoint As IComPoint,
        Optional elementIndex As Integer? = Nothing, Optional maximumElementIndex As Integer? = Nothing) As ILocationSnappable

        ' Stays Nothing for any geometry type not listed below, so callers must handle a Nothing
        ' result.
        Dim locationOnGeoBase As ILocationSnappable = Nothing

        Select Case geoBase.Type

            Case geoElementType.geoArc

                Dim comArc As IComArc = CType(geoBase, IComArc)
                locationOnGeoBase = New LocationOnElementBoundedArc(comArc, digitizedPoint) With {
                    .ElementIndex = elementIndex,
                    .MaximumElementIndex = maximumElementIndex}

            Case geoElementType.geoPoint

                Dim comPoint As IComPoint = CType(geoBase, IComPoint)
                ' A point becomes indexable only when the caller gives an element index; otherwise
                ' it is a plain snappable location with no item index.
                If elementIndex.HasValue Then

                    locationOnGeoBase = New LocationIndexable(comPoint, elementIndex, maximumElementIndex)

                Else

                    locationOnGeoBase = New LocationSnappableBase(comPoint)

                End If

            ' Segments, splines, polylines and conics share the generic bounded wrapper. Arcs are
            ' handled above by their own arc-specific type.
            Case geoElementType.geoSegment, geoElementType.geoSpline, geoElementType.geoPolyline, geoElementType.geoConic

                Dim comBounded As ComGeoBounded = CType(geoBase, ComGeoBounded)
                locationOnGeoBase = New LocationOnElementBounded(comBounded, digitizedPoint) With {
                    .ElementIndex = elementIndex,
                    .MaximumElementIndex = maximumElementIndex}
        End Select

        Return locationOnGeoBase

    End Function

    Private Function GetSnapLocations(index As Integer, digitized As Boolean) As List(Of KeyValuePair(Of String, Integer))

        ' Digitized picks use the digitized snap list. Otherwise the class's default indexed
        ' property supplies the list for the same index.
        If digitized Then

            Return Me.SnapLocationsDigitized(index)

        End If

        Return Me(index)

    End Function

    Private Function GetSnapLocationsArcCircle(index As Integer, digitized As Boolean) As List(Of KeyValuePair(Of String, Integer))

        If digitized Then

            Return Me.SnapLocationsArcCircleDigitized(index)

        End If

        Return Me.SnapLocationsArcCircleBase(index)

    End Function

    Private Function GetUVNumericUpDown() As NumericUpDown

        ' Builds a fresh control on every call. SetLocationOnFaceUV calls it only once per
        ' section, so each section keeps its own instance.
        Dim upDown As New NumericUpDown() With {
            .AutoSize = True,
            .ContextMenuStrip = Me.MeasureControlContextMenu,
            .Dock = DockStyle.Fill}
        ' Setting the font explicitly stops it inheriting the bold font that ResetGroupBox may
        ' give the enclosing group box, so entry text stays regular.
        upDown.Font = New Font(upDown.Font, FontStyle.Regular)
        upDown.Margin = New Padding(2, 0, 0, 0)
        upDown.MinimumSize = New Size(28, 20)
        ' TabIndex 1 places the up-down after the increment box (TabIndex 0) in the same table, so
        ' Tab visits the increment first.
        upDown.TabIndex = 1
        upDown.TextAlign = HorizontalAlignment.Right

        Return upDown

    End Function

    Private Function GetUVIncrementTextBox() As TextBox

        Dim incrementBox As New TextBox() With {
            .ContextMenuStrip = Me.MeasureControlContextMenu,
            .Dock = DockStyle.Fill}
        incrementBox.Font = New Font(incrementBox.Font, FontStyle.Regular)
        incrementBox.Margin = New Padding(0, 0, 1, 0)
        incrementBox.MinimumSize = New Size(20, 20)
        incrementBox.TabIndex = 0
        incrementBox.TextAlign = HorizontalAlignment.Right

        Return incrementBox

    End Function

    Private Function GetUVTable() As TableLayoutPanel

        ' Two-column, one-row table: the increment box goes in column 0 and the up-down in column
        ' 1, as added in SetLocationOnFaceUV.
        Dim uvLayoutPanel As New TableLayoutPanel() With {
            .ColumnCount = 2,
            .RowCount = 1,
            .ContextMenuStrip = Me.MeasureControlContextMenu,
            .Dock = DockStyle.Fill}
        uvLayoutPanel.Font = New Font(uvLayoutPanel.Font, FontStyle.Regular)
        uvLayoutPanel.Height = 20
        uvLayoutPanel.Width = 60
        uvLayoutPanel.Padding = New Padding(0, 0, 0, 0)
        With uvLayoutPanel.ColumnStyles
            ' The split is 42 to 58 percent, so the up-down value column is the wider one.
            .Add(New ColumnStyle(SizeType.Percent, 42))
            .Add(New ColumnStyle(SizeType.Percent, 58))
        End With

        Return uvLayoutPanel

    End Function

    Private Sub GroupElement(elementDescription As String)

        Dim element As Object = Me.selectedParentObjects(elementDescription)
        If element Is Nothing Then

            Return

        End If

        ' The graphics selector is turned off before the document group changes, and this method
        ' never turns it back on.
        Me.ActiveGraphicsSelector.Enabled = False
        With Me.document

            ' The group is cleared before the add, so if Add or Refresh throws, the group is left
            ' empty rather than holding the previous selection.
            .Group.Clear()
            Try

                .Group.Add(element)
                .Refresh()

            Catch ex As Exception

                ' Do nothing.

            End Try

        End With

    End Sub

    Private Function HideDelta1Visualization() As Boolean

        ' With nothing to remove, the function ends without a Return and so yields False, the
        ' Boolean default.
        If Me.delta1Visualization.Any Then

            Return VisualAttributeUtilities.RemoveVisualizations(Me.delta1Visualization)

        End If

    End Function

    Private Function HideDelta2Visualization() As Boolean

        If Me.delta2Visualization.Any Then

            Return VisualAttributeUtilities.RemoveVisualizations(Me.delta2Visualization)

        End If

    End Function

    Private Sub HideShowDelta2Tab()

        With Me.DetailsTabControl.TabPages

            ' The Delta2 tab is inserted at tab position 3 only when the option is on and the tab
            ' is absent, and removed only when present, so repeated calls change nothing.
            If DefaultMeasureOptionsProvider.DefaultMeasureOptions.ShowDelta2Tab Then

                If Not .Contains(Me.Delta2Tab) Then

                    .Insert(3, Me.Delta2Tab)

                End If

            ElseIf .Contains(Me.Delta2Tab) Then

                .Remove(Me.Delta2Tab)

            End If

        End With

    End Sub

    ''' <summary>
    ''' Unlike RemoveVisualizations, this keeps the field references after removing the attributes
    ''' from the document, so RefreshVisualization can still use them.
    ''' </summary>
    Private Sub HideVisualizations()

        ' Hide visualization of ComGeometry and selection box associated with Measure.
        If Me.document?.VisualAttributes Is Nothing Then

            Return

        End If

        Dim hasVisualizations As Boolean = False
        Dim attributes As VisualAttributes = Me.document.VisualAttributes
        If Me.visualElement(0) IsNot Nothing Then

            attributes.Remove(Me.visualElement(0))
            hasVisualizations = True

        End If
        If Me.visualElement(1) IsNot Nothing Then

            attributes.Remove(Me.visualElement(1))
            hasVisualizations = True

        End If
        If Me.visualLocation(0) IsNot Nothing Then

            attributes.Remove(Me.visualLocation(0))
            hasVisualizations = True

        End If
        If Me.visualLocation(1) IsNot Nothing Then

            attributes.Remove(Me.visualLocation(1))
            hasVisualizations = True

        End If
        If Me.visualMeasurement IsNot Nothing Then

            attributes.Remove(Me.visualMeasurement)
            hasVisualizations = True

        End If
        ' Delta overlays report through the helpers' return values because their removal is
        ' delegated.
        If Me.HideDelta1Visualization() Then

            hasVisualizations = True

        End If
        If Me.HideDelta2Visualization() Then

            hasVisualizations = True

        End If
        ' The document is redrawn only when at least one overlay was actually removed, which
        ' avoids a needless refresh.
        If hasVisualizations Then

            Me.document.Refresh()

        End If

    End Sub

    Private Function IsValidGraphicObject(graphicObject As IGraphicObject) As Boolean

        Try

            ' Valid means a real graphic type and a key that converts to a positive integer. Any
            ' exception, such as a null object or a key that cannot convert, yields False.
            Return Not graphicObject.GraphicObjectType = espGraphicObjectType.espNoGraphicObject AndAlso
                CType(graphicObject.Key, Integer) > 0

        Catch ex As Exception

            Return False

        End Try

    End Function

    Private Sub RefreshDelta1Visualization(matrixType As DeltaMatrixType)

        ' Redraws only when the delta being refreshed is of the matrix type currently shown,
        ' reusing the last stored matrix and direction rather than recomputing them.
        If Me.activeDelta1MatrixType.HasValue AndAlso Me.activeDelta1MatrixType.Value = matrixType Then

            Me.VisualizeDelta1Box(Me.mostRecentDelta1Matrix, Me.mostRecentDelta1Direction)

        End If

    End Sub

    Private Sub RefreshDelta2Visualization(matrixType As DeltaMatrixType)

        If Me.activeDelta2MatrixType.HasValue AndAlso Me.activeDelta2MatrixType.Value = matrixType Then

            Me.VisualizeDelta2Box(Me.mostRecentDelta2Matrix, Me.mostRecentDelta2Direction)

        End If

    End Sub

    Private Sub ResetDeltaGridItemToRoot(grid As PropertyGrid)

        Dim selectedItem As GridItem = grid.SelectedGridItem
        ' A selected leaf item is replaced by selecting its parent. Expandable items and top-level
        ' items without a parent are left as they are.
        If selectedItem IsNot Nothing AndAlso Not selectedItem.Expandable AndAlso selectedItem.Parent IsNot Nothing Then

            selectedItem.Parent.Select()

        End If

    End Sub

    Private Sub ResetGroupBox(box As GroupBox, content As Control, caption As String, labelColor As Color)

        With box

            ' Layout is suspended while the content is swapped so the box is laid out once, at
            ' ResumeLayout.
            .SuspendLayout()
            .Controls.Clear()
            .Controls.Add(content)
            ' Bold and the label colour apply only when the ColorLabels option is on. Otherwise
            ' any bold is removed and the current ForeColor is left unchanged.
            If DefaultMeasureOptionsProvider.DefaultMeasureOptions.ColorLabels Then

                .ForeColor = labelColor
                If Not .Font.Bold Then

                    .Font = FontUtilities.Bold(.Font)

                End If

            ElseIf .Font.Bold Then

                .Font = FontUtilities.UnBold(.Font)

            End If
            .Text = caption
            .ResumeLayout()

        End With

    End Sub

    Private Sub RefreshVisualization()

        ' Refresh visualization of currently selected geometry or Measure.
        If Me.document?.VisualAttributes Is Nothing Then

            Return

        End If

        Dim hasVisualizations As Boolean = False
        Dim attributes As VisualAttributes = Me.document.VisualAttributes

        ' Slot 0 holds datum values and slot 1 holds most-recent values, and the loops pick a slot
        ' per section.
        Dim colors() As UInt32 = New UInt32() {ColorUtilities.ToUInt32(My.Settings.DatumElementColor),
            ColorUtilities.ToUInt32(My.Settings.MostRecentElementColor)}
        Dim weight() As espLineWeight = New espLineWeight() {My.Settings.DatumElementWeight,
            My.Settings.MostRecentElementWeight}
        Dim index As Integer
        For visualizationIndex As Integer = 0 To 1

            ' A section whose index equals activeMeasureMode gets slot 0, the datum style, and the
            ' other gets slot 1. For example, a mode equal to 0 gives element 0 the datum colour
            ' and element 1 the most-recent colour.
            index = If(Not Me.activeMeasureMode.Equals(visualizationIndex), 1, 0)
            If VisualAttributeUtilities.UpdateVisualization(Me.visualElement(visualizationIndex), colors(index), weight(index)) Then

                hasVisualizations = True

            End If

        Next
        ' Slot 0 is reused for the single measurement overlay before both arrays are rebuilt for
        ' the locations.
        colors(0) = ColorUtilities.ToUInt32(My.Settings.MeasuredDistanceColor)
        weight(0) = My.Settings.MeasuredDistanceWeight
        If VisualAttributeUtilities.UpdateVisualization(Me.visualMeasurement, colors(0), weight(0)) Then

            hasVisualizations = True

        End If

        colors = New UInt32() {ColorUtilities.ToUInt32(My.Settings.DatumLocationColor),
            ColorUtilities.ToUInt32(My.Settings.MostRecentLocationColor)}
        weight = New espLineWeight() {My.Settings.DatumLocationWeight, My.Settings.MostRecentLocationWeight}
        For visualizationIndex As Integer = 0 To 1

            index = If(Not Me.activeMeasureMode.Equals(visualizationIndex), 1, 0)
            If VisualAttributeUtilities.UpdateVisualization(Me.visualLocation(visualizationIndex), colors(index), weight(index)) Then

                hasVisualizations = True

            End If

        Next
        ' Even when overlays changed, the document is redrawn only while the visualization is
        ' flagged visible.
        If hasVisualizations AndAlso Me.visualizationVisible Then

            Me.document.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Unlike HideVisualizations, each field is set to Nothing after removal, so these overlays
    ''' must be rebuilt before they can be shown again.
    ''' </summary>
    Private Sub RemoveVisualizations()

        ' Remove visualization of Measure.
        If Me.document?.VisualAttributes Is Nothing Then

            Return

        End If

        Dim attributes As VisualAttributes = Me.document.VisualAttributes
        If Me.visualElement(0) IsNot Nothing Then

            attributes.Remove(Me.visualElement(0))
            Me.visualElement(0) = Nothing

        End If
        If Me.visualElement(1) IsNot Nothing Then

            attributes.Remove(Me.visualElement(1))
            Me.visualElement(1) = Nothing

        End If
        If Me.visualLocation(0) IsNot Nothing Then

            attributes.Remove(Me.visualLocation(0))
            Me.visualLocation(0) = Nothing

        End If
        If Me.visualLocation(1) IsNot Nothing Then

            attributes.Remove(Me.visualLocation(1))
            Me.visualLocation(1) = Nothing

        End If
        If Me.visualMeasurement IsNot Nothing Then

            attributes.Remove(Me.visualMeasurement)
            Me.visualMeasurement = Nothing

        End If
        Me.ClearDelta1Visualization()
        Me.ClearDelta2Visualization()
        ' The redraw here is unconditional and the visible flag is cleared, so a later
        ' RefreshVisualization does not redraw the document.
        Me.document.Refresh()
        Me.visualizationVisible = False

    End Sub

    Private Sub ResetColumnStyles(layoutPanel As TableLayoutPanel)

        With layoutPanel

            ' Needs at least three column styles. Column 1 keeps its current SizeType, so after
            ' SetLocationOnFaceUV has set it to Percent, the 100 means 100 percent.
            .ColumnStyles(0).SizeType = SizeType.AutoSize
            .ColumnStyles(1).Width = 100
            .ColumnStyles(2).SizeType = SizeType.AutoSize

        End With

    End Sub

    Private Overloads Sub ResumeLayout(controlIndex As Integer)

        ' Resumes in the reverse order of the SuspendLayout overload below. Only the main panel is
        ' asked to perform layout, so both overloads must be called as a pair.
        Me.ElementLayoutPanel(controlIndex).ResumeLayout()
        Me.ElementGroup(controlIndex).ResumeLayout()
        Me.TableLayoutPanelMain.ResumeLayout(True)

    End Sub

    Private Overloads Sub SuspendLayout(controlIndex As Integer)

        ' Stop the rendering of the user control until all changes have been made to the control. This helps to minimize
        ' flicker.
        Me.TableLayoutPanelMain.SuspendLayout()

        ' Stop the rendering of the element section group box and element section 2x4 table layout panel until all
        ' changes have been made to the group box and table layout panel. This helps to minimize flicker.
        Me.ElementGroup(controlIndex).SuspendLayout()
        Me.ElementLayoutPanel(controlIndex).SuspendLayout()

    End Sub

    Private Sub ResetControlAttributes()

        For controlIndex As Integer = 0 To 1

            ' Resets both sections, 0 and 1, to the unstyled system look.
            ResetControlAttributes(controlIndex)

        Next

    End Sub

    Private Sub ResetControlAttributes(controlIndex As Integer)

        With Me.ElementGroup(controlIndex)

            ' Unbolding is skipped when the font is already regular, so a new Font object is
            ' created only when needed.
            If .Font.Bold Then

                .Font = FontUtilities.UnBold(.Font)

            End If
            .ForeColor = SystemColors.ControlText

        End With
        With Me.LengthOrFaceUGroup(controlIndex)

            If .Font.Bold Then

                .Font = FontUtilities.UnBold(.Font)

            End If
            .ForeColor = SystemColors.ControlText

        End With
        With Me.LocationOrFaceVGroup(controlIndex)

            If .Font.Bold Then

                .Font = FontUtilities.UnBold(.Font)

            End If
            .ForeColor = SystemColors.ControlText

        End With
        ' The button colour is reset along with the labels so that no section keeps a datum or
        ' most-recent highlight.
        Me.SelectElementButton(controlIndex).BackColor = SystemColors.Control

    End Sub

    ''' <summary>
    ''' Only removes bold; colours are left unchanged, unlike SetControlAttributesDatumColor.
    ''' </summary>
    Private Sub SetControlAttributesDatum(controlIndex As Integer)

        With Me.ElementGroup(controlIndex)

            If .Font.Bold Then

                .Font = FontUtilities.UnBold(.Font)

            End If

        End With
        With Me.LengthOrFaceUGroup(controlIndex)

            If .Font.Bold Then

                .Font = FontUtilities.UnBold(.Font)

            End If

        End With
        With Me.LocationOrFaceVGroup(controlIndex)

            If .Font.Bold Then

                .Font = FontUtilities.UnBold(.Font)

            End If

        End With

    End Sub

    Private Sub SetControlAttributesDatumColor(controlIndex As Integer)

        With Me.ElementGroup(controlIndex)

            If .Font.Bold Then

                .Font = FontUtilities.UnBold(.Font)

            End If
            .ForeColor = My.Settings.DatumElementColor

        End With
        With Me.LengthOrFaceUGroup(controlIndex)

            If .Font.Bold Then

                .Font = FontUtilities.UnBold(.Font)

            End If
            ' Without a face location this box shows length, so it takes the element colour. With
            ' a face location it shows U, so it takes the location colour.
            .ForeColor = If(Me.locationOnFace(controlIndex) Is Nothing, My.Settings.DatumElementColor,
                My.Settings.DatumLocationColor)

        End With
        With Me.LocationOrFaceVGroup(controlIndex)

            If .Font.Bold Then

                .Font = FontUtilities.UnBold(.Font)

            End If
            .ForeColor = My.Settings.DatumLocationColor

        End With
        Me.SelectElementButton(controlIndex).BackColor = My.Settings.DatumLocationColor

    End Sub

    ''' <summary>
    ''' Only adds bold; colours are left unchanged, unlike SetControlAttributesNonDatumColor.
    ''' </summary>
    Private Sub SetControlAttributesNonDatum(controlIndex As Integer)

        With Me.ElementGroup(controlIndex)

            If Not .Font.Bold Then

                .Font = FontUtilities.Bold(.Font)

            End If

        End With
        With Me.LengthOrFaceUGroup(controlIndex)

            If Not .Font.Bold Then

                .Font = FontUtilities.Bold(.Font)

            End If

        End With
        With Me.LocationOrFaceVGroup(controlIndex)

            If Not .Font.Bold Then

                .Font = FontUtilities.Bold(.Font)

            End If

        End With

    End Sub

    Private Sub SetControlAttributesNonDatumColor(controlIndex As Integer)

        With Me.ElementGroup(controlIndex)

            If Not .Font.Bold Then

                .Font = FontUtilities.Bold(.Font)

            End If
            .ForeColor = My.Settings.MostRecentElementColor

        End With
        With Me.LengthOrFaceUGroup(controlIndex)

            If Not .Font.Bold Then

                .Font = FontUtilities.Bold(.Font)

            End If
            ' Same rule as the datum version, using the most-recent element or location colour
            ' depending on whether a face location exists.
            .ForeColor = If(Me.locationOnFace(controlIndex) Is Nothing, My.Settings.MostRecentElementColor,
                My.Settings.MostRecentLocationColor)

        End With
        With Me.LocationOrFaceVGroup(controlIndex)

            If Not .Font.Bold Then

                .Font = FontUtilities.Bold(.Font)

            End If
            .ForeColor = My.Settings.MostRecentLocationColor

        End With
        Me.SelectElementButton(controlIndex).BackColor = My.Settings.MostRecentLocationColor

    End Sub

    Private Sub SetDataBindings(combo As ComboBox, dataSource As Object, dataMember As String)

        ' Must set ComboBox data source to Nothing in order to add data bindings. Otherwise, data binding changes are
        ' not recognized.
        With combo

            .DataSource = Nothing
            With .DataBindings

                ' Clearing first prevents a second binding on the Text property, which WinForms
                ' rejects with an exception.
                .Clear()
                .Add("Text", dataSource, dataMember)

            End With
            ' The combo is re-enabled here, so binding is also what makes it usable.
            .Enabled = True

        End With

    End Sub

    Private Sub SetDataBindings(entryBox As TextBox, dataSource As Object, dataMember As String)

        ' Add data binding to text box.
        With entryBox.DataBindings

            ' Clearing first lets the method be called repeatedly with a new source without a
            ' duplicate Text binding, which WinForms would reject.
            .Clear()
            .Add("Text", dataSource, dataMember)

        End With

    End Sub

    Private Sub SetElementItemIndex(controlIndex As Integer, elementIndex As Integer?, maximumElementIndex As Integer?)

        If elementIndex.HasValue Then

            ' Skip the next ElementItemIndexChanged event, as all significant logic is handled in SetUserInterface method.
            Me.ignoreElementItemIndexChanged(controlIndex) = True
            ' The selection spans two columns so the item-index up-down fits in the third. The
            ' else branch widens it back to all three.
            Me.ElementLayoutPanel(controlIndex).SetColumnSpan(Me.ElementSelection(controlIndex), 2)
            With Me.ElementItemIndex(controlIndex)

                ' Maximum is set before Value because NumericUpDown throws when Value is outside
                ' Minimum to Maximum. Without a maximum, the existing one still applies.
                If maximumElementIndex.HasValue Then

                    .Maximum = maximumElementIndex.Value

                End If
                .Value = elementIndex.Value
                ' The recorded value is the baseline that later index-change handling compares
                ' against.
                Me.previousElementItemIndex(controlIndex) = elementIndex.Value
                .Visible = True

            End With
            ' The flag is cleared only after every property change, so events raised by those
            ' changes are the ones ignored.
            Me.ignoreElementItemIndexChanged(controlIndex) = False

        Else

            Me.ElementItemIndex(controlIndex).Visible = False
            Me.ElementLayoutPanel(controlIndex).SetColumnSpan(Me.ElementSelection(controlIndex), 3)

        End If

    End Sub

    Private Sub SetGroupTextDatum()

        ' Caption slot 1 is used when the item-index control is visible and slot 0 when it is
        ' hidden. The active section uses the most-recent captions and the inactive one uses the
        ' datum captions.
        Dim index As Integer = If(Me.ElementItemIndex(Me.activeElementIndex).Visible, 1, 0)
        Me.ElementGroup(Me.activeElementIndex).Text = Me.MostRecentGroupText(index)

        index = If(Me.ElementItemIndex(Me.inactiveElementIndex).Visible, 1, 0)
        Me.ElementGroup(Me.inactiveElementIndex).Text = Me.DatumGroupText(index)

    End Sub

    Private Sub SetLocationOnFaceUV(faceLocation As LocationOnFace, controlIndex As Integer)

        ' The U and V tables are built once per section and reused afterwards, so repeated face
        ' picks do not create new controls.
        If Not Me.faceUVControlsInitialized(controlIndex) Then

            Me.uIncrement(controlIndex) = Me.GetUVIncrementTextBox()
            Me.u(controlIndex) = Me.GetUVNumericUpDown()
            Me.uTable(controlIndex) = Me.GetUVTable()
            Me.uTable(controlIndex).Controls.Add(Me.uIncrement(controlIndex), 0, 0)
            Me.uTable(controlIndex).Controls.Add(Me.u(controlIndex), 1, 0)

            Me.vIncrement(controlIndex) = Me.GetUVIncrementTextBox()
            Me.v(controlIndex) = Me.GetUVNumericUpDown()
            Me.vTable(controlIndex) = Me.GetUVTable()
            Me.vTable(controlIndex).Controls.Add(Me.vIncrement(controlIndex), 0, 0)
            Me.vTable(controlIndex).Controls.Add(Me.v(controlIndex), 1, 0)

            Me.faceUVControlsInitialized(controlIndex) = True

        End If
        ' The face location is rebound to this section's controls on every call, including when
        ' they already exist.
        faceLocation.InitializeUV(Me, Me.u(controlIndex), Me.v(controlIndex), Me.uIncrement(controlIndex),
            Me.vIncrement(controlIndex))

        ' Stop the layout of the user control, element section group box, and element section 2x4 table layout panel
        ' until all changes have been made to the group and table layout panel. This helps to minimize flicker.
        Me.SuspendLayout(controlIndex)

        ' Add the UV entry controls to the group box. This clears everything else out of the group box and also sets
        ' the Bold font property to True.
        Me.ResetGroupBox(Me.LengthOrFaceUGroup(controlIndex), Me.uTable(controlIndex), My.Resources.UIncrementAndPercent,
            Me.GetLocationColor(controlIndex))
        ' Whether these boxes turn bold depends on the ColorLabels option inside ResetGroupBox.
        Me.ResetGroupBox(Me.LocationOrFaceVGroup(controlIndex), Me.vTable(controlIndex), My.Resources.VIncrementAndPercent,
            Me.GetLocationColor(controlIndex))

        ' Redefine the Col0, Col1, and Col2 widths to 50%, 50%, and 0%.
        With Me.ElementLayoutPanel(controlIndex)

            Dim style As ColumnStyle
            For index As Integer = 0 To 2

                style = .ColumnStyles(index)
                style.SizeType = SizeType.Percent
                ' Columns 0 and 1 get 50 percent each and column 2 gets 0, so the U and V boxes
                ' share the width. ResetColumnStyles later changes this layout back.
                style.Width = If(index < 2, 50, 0)

            Next

        End With

        ' Refresh the layout of the user control, element section group box, and element section 2x4 table layout panel.
        Me.ResumeLayout(controlIndex)

    End Sub

    Private Function GetLocationVectorLine(elementLocation As ILocation) As IComLine

        ' A line location gives its line directly.
        Dim lineLocation As LocationOnLine = TryCast(elementLocation, LocationOnLine)
        If lineLocation IsNot Nothing Then

            Return lineLocation.Element

        End If
        Dim locationOnElementBounded As ILocationOnElementBounded = TryCast(elementLocation, ILocationOnElementBounded)
        If locationOnElementBounded Is Nothing Then

            Return Nothing

        End If
        ' Among bounded elements, only segments give a line, from their start point along the
        ' segment vector. Arcs, splines and other shapes give Nothing, so no angle is measured.
        Dim segment As IComSegment = TryCast(locationOnElementBounded.Element, IComSegment)

        Return If(segment Is Nothing, Nothing, ComGeometryUtilities.GetComLine(segment.StartPoint, ComGeometryUtilities.GetComVector(segment)))

    End Function

    Private Sub SetMeasurementAngleBetween(firstLocation As ILocation, controlIndex As Integer)

        Dim firstComLine As IComLine = GetLocationVectorLine(firstLocation)
        If firstComLine Is Nothing Then

            ' User may be attempting to select location item 2 before completing a Measure using location item 1.
            Return

        End If
        ' The second location always comes from the other section: when controlIndex is 1 the
        ' other is element 0, and otherwise it is element 1.
        Dim secondLocation As ILocation = If(controlIndex = 1, Me.element0Location, Me.element1Location)
        Dim secondComLine As IComLine = GetLocationVectorLine(secondLocation)
        If secondComLine Is Nothing Then

            ' User may be attempting to select location item 2 before completing a Measure using location item 1.
            Return

        End If
        Dim firstVector As IComVector = firstComLine.Vector
        Dim secondVector As IComVector = secondComLine.Vector
        Dim intersections() As ComPoint = Nothing
        ' When the lines intersect, each vector is replaced by the direction from the first
        ' intersection toward its picked location, so the angle follows the picks. For example,
        ' with lines along (1,0) and (1,1) crossing at the origin and picks at (-5,0) and (2,2),
        ' the raw directions are 45 degrees apart, but (-1,0) and (1,1) are 135 degrees apart.
        If ComGeometryUtilities.TryGetIntersections(firstComLine, secondComLine, intersections) Then

            firstVector = ComGeometryUtilities.GetComVector(intersections(0), firstLocation.Location, True)
            secondVector = ComGeometryUtilities.GetComVector(intersections(0), secondLocation.Location, True)

        End If
        ' AngleBetween's result is converted by R2D and stored as the active AngleBetween
        ' measurement.
        Dim round180 As Double = TrigonometryUtilities.R2D(ComGeometryUtilities.AngleBetween(firstVector, secondVector))
        Me.activeAngleMeasurements.AngleBetween = round180

    End Sub

End Class
