' Turns each graphics pick into a measurement location and a display label, and handles clearing
' the selection history. The selection handler switches on the picked object's type. It builds an
' ILocation for the object, or for the sub-element nearest the digitized point, and passes it with
' the label and its parent object to AddSelection. ClearHistory resets both element slots,
' visualizations, grids, menus and measurement objects, then reseeds the history with three
' default reference locations. ElementItemIndexChanged walks the sub-elements of chains, features
' and tool paths in the direction the index moved, stopping at the first usable element. The
' colour and weight helpers choose between the most-recent and datum settings by comparing a slot
' with activeElementIndex.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.GraphicsSelectors
Imports CallaNia.AnnexLibraries.UtilityAnnex

Imports EGB = EspritGeometryBase

Partial Public Class MeasureControl
    Inherits UserControl

#Region "Select Element"
    ''' <summary>
    ''' Only the first entry of the selection is read, so the code assumes the selector reports at
    ''' least one picked object.
    ''' </summary>
    Private Sub _ActiveGraphicsSelector_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) _
        Handles _ActiveGraphicsSelector.SelectionChanged

        Dim selectedObjects As Dictionary(Of Object, Esprit.DigitizeInformation) = e.Selection
        Dim digitizeInfo As Esprit.DigitizeInformation = selectedObjects.Values(0)
        Dim digitizedPoint As EGB.IComPoint = digitizeInfo.DigitizedPoint
        Dim digitizedObject As Esprit.IGraphicObject = digitizeInfo.DigitizedGraphicObject
        ' The surface U/V percentages are copied out before digitizeInfo is released, because only
        ' the solid face branch uses them.
        Dim digitizedSurfacePercent(1) As Double
        digitizedSurfacePercent(0) = digitizeInfo.DigitizedSurfacePercentU
        digitizedSurfacePercent(1) = digitizeInfo.DigitizedSurfacePercentV
        digitizeInfo = Nothing

        ' Slot 0 receives the sub-element that the TryGet helpers locate. elementIndex stays at -1
        ' when no sub-element is found, and that -1 then goes into the label.
        Dim selectedElement(1) As EGB.ComGeoBase
        Dim elementIndex As Integer = -1
        Dim measurementElement As ILocation = Nothing
        Dim selectedObject As Object = Nothing
        Dim elementName As String = Nothing

        ' Object types without a case leave measurementElement as Nothing, so nothing is added to
        ' the history, although the selector is still cleared below.
        Select Case digitizedObject.GraphicObjectType

            Case EspritConstants.espGraphicObjectType.espARC

                measurementElement = New LocationOnElementBoundedArc(digitizedObject, digitizedPoint)
                elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelArc,
                                                         "Arc {0}", digitizedObject.Key)

            Case EspritConstants.espGraphicObjectType.espCircle

                ' A full circle is converted to a ComArc so that the same bounded-arc location
                ' class can handle both arcs and circles.
                measurementElement =
                    New LocationOnElementBoundedArc(ComConversionUtilities.ConvertToComArc(digitizedObject), digitizedPoint)
                elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelCircle,
                                                         "Circle {0}", digitizedObject.Key)

            Case EspritConstants.espGraphicObjectType.espCurve

                measurementElement = New LocationOnCurve(digitizedObject, digitizedPoint)
                elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelCurve,
                                                         "Curve {0}", digitizedObject.Key)

            Case EspritConstants.espGraphicObjectType.espDRAFTCONICFEATURE

                Dim draftConicFeature As Esprit.IDraftConicFeature = digitizedObject
                ' If no sub-element is found along the digitized point, measurementElement stays
                ' Nothing and the selection is dropped, but the label is still built.
                If FeatureUtilities.TryGetElementObjectAlong(draftConicFeature, digitizedPoint, selectedElement(0), elementIndex) Then
                    measurementElement = GetLocationOn(selectedElement(0), digitizedPoint, elementIndex,
                                                       draftConicFeature.Count)
                End If
                ' Both the key and the element index are passed to the resource format. The
                ' fallback text uses only {0}, so the index shows only if the resource string
                ' includes {1}.
                elementName = StringUtilities.SafeFormat(
                    My.Resources.ElementLabelDraftConicFeature,
                    "Draft Conic Feature {0}", digitizedObject.Key, elementIndex)

            Case EspritConstants.espGraphicObjectType.espFeatureChain

                Dim featureChain As Esprit.IFeatureChain = digitizedObject
                If FeatureUtilities.TryGetElementObjectAlong(featureChain, digitizedPoint, selectedElement(0), elementIndex) Then
                    measurementElement = GetLocationOn(selectedElement(0), digitizedPoint, elementIndex,
                                                       featureChain.Count)
                End If
                elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelFeatureChain,
                                                         "Feature Chain {0}", digitizedObject.Key,
                                                         elementIndex)

            Case EspritConstants.espGraphicObjectType.espFeaturePtop

                Dim featurePtop As Esprit.IFeaturePtop = digitizedObject
                ' A point-to-point feature needs no geometry lookup: the nearest point itself
                ' becomes the location, together with its index and the feature's point count.
                measurementElement =
                        New LocationIndexable(FeatureUtilities.GetNearestPointAlong(featurePtop, digitizedPoint, elementIndex),
                                              elementIndex, featurePtop.Count)
                elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelFeaturePtop,
                                                         "Feature Ptop {0}", digitizedObject.Key,
                                                         elementIndex)

            Case EspritConstants.espGraphicObjectType.espLINE

                measurementElement = New LocationOnLine(digitizedObject, digitizedPoint)
                elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelLine,
                                                         "Line {0}", digitizedObject.Key)

            Case EspritConstants.espGraphicObjectType.espOP

                Dim digitizedOperation As Esprit.PartOperation = digitizedObject
                Dim digitizedToolPath As Esprit.ToolPath = digitizedOperation.ToolPath
                ' The index reported for a tool path is lowered by one. ElementItemIndexChanged
                ' adds one back before calling toolPath.ItemCopy, so if the helper reports 5, the
                ' slot keeps 4 and later reads item 5 again.
                If ToolPathUtilities.TryGetElementAlong(digitizedToolPath, digitizedPoint, selectedElement(0), elementIndex) Then
                    elementIndex -= 1
                    measurementElement =
                        GetLocationOn(selectedElement(0), digitizedPoint, elementIndex,
                                      digitizedToolPath.Count)
                End If
                ' The tool path fetched from the operation is closed and released as soon as its
                ' count and element have been read, as ElementItemIndexChanged also does.
                digitizedToolPath.Close()
                digitizedToolPath = Nothing
                elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelOperation,
                                                         "Operation {0}", digitizedObject.Key, elementIndex)

            Case EspritConstants.espGraphicObjectType.espPOINT

                measurementElement = New LocationBase(digitizedPoint)
                elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelPoint,
                                                         "Point {0}", digitizedObject.Key)

            Case EspritConstants.espGraphicObjectType.espRULEDFEATURE

                Dim ruledFeature As Esprit.IRuledFeature = digitizedObject
                If FeatureUtilities.TryGetElementObjectAlong(ruledFeature, digitizedPoint, selectedElement(0), elementIndex) Then
                    measurementElement = GetLocationOn(selectedElement(0), digitizedPoint, elementIndex,
                                                       ruledFeature.Count)
                End If
                elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelRuledFeature,
                                                         "Ruled Feature {0}", digitizedObject.Key,
                                                         elementIndex)

            Case EspritConstants.espGraphicObjectType.espSEGMENT

                measurementElement = New LocationOnElementBounded(digitizedObject, digitizedPoint)
                elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelSegment,
                                                         "Segment {0}", digitizedObject.Key)

            Case EspritConstants.espGraphicObjectType.espSOLID

                ' For solids, the solid entity comes from the selection key, not from the
                ' digitized graphic object. Only edges, faces and vertices produce a location; any
                ' other entity type leaves measurementElement as Nothing.
                Dim solidEntity As EspritSolids.ISolidEntity = selectedObjects.Keys(0)
                Select Case solidEntity.Type
                    Case EspritSolids.SolidEntityType.espSolidEdge

                        Dim solidEdge As EspritSolids.SolidEdge = solidEntity
                        Dim convertedElement As EGB.ComGeoBounded = solidEdge.EdgeGeometry

                        ' The edge's geometry is taken as a bounded element and passed to the
                        ' GetLocationOn overload that has no index or count, since an edge is a
                        ' single element.
                        measurementElement = GetLocationOn(convertedElement, digitizedPoint)
                        elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelSolidEdge,
                                                                 "SolidEdge {0}", solidEdge.Tag)

                    Case EspritSolids.SolidEntityType.espSolidFace

                        Dim solidFace As EspritSolids.SolidFace = solidEntity

                        ' The face location also receives the U/V percentages captured earlier, so
                        ' it can place the pick on the surface parameter grid.
                        measurementElement = New LocationOnFace(solidFace, digitizedPoint,
                                                                digitizedSurfacePercent)
                        elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelSolidFace,
                                                                 "SolidFace {0}", solidFace.Tag)

                    Case EspritSolids.SolidEntityType.espSolidVertex

                        Dim solidVertex As EspritSolids.SolidVertex = solidEntity

                        measurementElement = New LocationBase(solidVertex.Geometry)
                        elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelSolidVertex,
                                                                 "SolidVertex {0}", solidVertex.Tag)

                End Select

                ' The solid entity becomes the stored parent object, so later lookups refer to the
                ' picked edge, face or vertex rather than the whole solid.
                selectedObject = solidEntity

            Case EspritConstants.espGraphicObjectType.espWORKCOORDINATE

                Dim workCoordinate As Esprit.WorkCoordinate = digitizedObject
                ' A work coordinate is measured from the origin of its plane, taken as a plain
                ' point location.
                Dim wcPlane As Esprit.ESPPLANE = workCoordinate.Plane
                measurementElement =
                        New LocationBase(
                            ComGeometryUtilities.GetComPoint(wcPlane.X, wcPlane.Y, wcPlane.Z))
                elementName = StringUtilities.SafeFormat(My.Resources.ElementLabelWorkCoordinate,
                                                         "Work Coordinate {0}", digitizedObject.Key)

        End Select

        ' Every branch except solids falls back to the digitized graphic object as the parent
        ' stored with the selection.
        If selectedObject Is Nothing Then
            selectedObject = digitizedObject
        End If

        If measurementElement IsNot Nothing Then

            ' The selector event can arrive off the UI thread. In that case AddSelection is queued
            ' through addSelectionAction with BeginInvoke, so it may run after the selector is
            ' cleared below.
            If InvokeRequired Then
                BeginInvoke(addSelectionAction, elementName, measurementElement, selectedObject)
            Else
                AddSelection(elementName, measurementElement, selectedObject)
            End If

        End If

        ' The selector is cleared after every pick, whether or not a location was produced, so the
        ' next pick starts from an empty selection.
        _ActiveGraphicsSelector.Clear()
    End Sub

#End Region ' Select Element

#Region "Clear History"

    ''' <summary>
    ''' The work coordinate passed in is ignored; the handler only forwards the notification.
    ''' </summary>
    Private Sub _Document_OnActiveWorkCoordinateChanged(WorkCoordinate As Object)

        OnActiveWorkCoordinateChanged()
    End Sub

    ''' <summary>
    ''' The menu item and the context menu item share one handler, so both clear the history in the
    ''' same way.
    ''' </summary>
    Private Sub ClearHistoryMenuItem_Click(sender As Object, e As EventArgs) Handles _
        ClearHistoryMenuItem.Click,
        ContextClearHistory.Click

        ClearHistory()
    End Sub

#End Region ' Clear History

#Region "Active Location Changed"

    ''' <summary>
    ''' When slot 0's location changes, it is pushed back into measurement slot 0 so the results
    ''' follow the change; slot 1 does the same below.
    ''' </summary>
    Private Sub element0Location_LocationChanged() Handles element0Location.LocationChanged

        SetMeasurementLocation(element0Location, 0)
    End Sub

    Private Sub element1Location_LocationChanged() Handles element1Location.LocationChanged

        SetMeasurementLocation(element1Location, 1)
    End Sub

#End Region ' Active Location Changed

#Region "Private Methods"

    ''' <summary>
    ''' Adds the same three labels to both combo boxes and three locations to selectionHistory,
    ''' keyed by those same resource strings, so a combo item's text finds its location.
    ''' Dictionary.Add throws on a duplicate key, so selectionHistory must be a fresh dictionary, as
    ''' ClearHistory makes it.
    ''' </summary>
    Private Sub AddDefaultHistory()

        Dim globalItems As ComboBox.ObjectCollection = Element0.Items

        ' general distance measured from the global origin
        globalItems.Add(My.Resources.GlobalOrigin)

        ' general distance measured from the active plane 
        globalItems.Add(My.Resources.ActivePlane)

        ' general distance measured from the active work coordinate 
        globalItems.Add(My.Resources.ActiveWorkCoordinate)

        Dim datumItems As ComboBox.ObjectCollection = Element1.Items

        'general distance measured from the global origin
        datumItems.Add(My.Resources.GlobalOrigin)

        ' general distance measured from the active plane 
        datumItems.Add(My.Resources.ActivePlane)

        ' general distance measured from the active work coordinate 
        datumItems.Add(My.Resources.ActiveWorkCoordinate)
        ' The global origin is the fixed point (0, 0, 0).
        selectionHistory.Add(My.Resources.GlobalOrigin,
                             New LocationBase(ComGeometryUtilities.GetComPoint(0, 0, 0)))

        ' The active plane's origin is captured now as a fixed point; later plane changes do not
        ' update this entry here.
        Dim activePlane As Esprit.Plane = document.ActivePlane
        selectionHistory.Add(My.Resources.ActivePlane,
                             New LocationBase(
                                 ComGeometryUtilities.GetComPoint(activePlane.X, activePlane.Y, activePlane.Z)))
        activePlane = Nothing

        ' The active work coordinate is likewise stored as the origin of its plane at this moment.
        Dim wcPlane As Esprit.ESPPLANE = document.ActiveWorkCoordinate.Plane
        selectionHistory.Add(My.Resources.ActiveWorkCoordinate,
                             New LocationBase(
                                 ComGeometryUtilities.GetComPoint(wcPlane.X, wcPlane.Y, wcPlane.Z)))

    End Sub

    ''' <summary>
    ''' Tab moves focus to the next control and Shift+Tab to the previous one. Enter does the same
    ''' only when tabOnEnter is True. The search is limited to tab stops, includes nested controls
    ''' and wraps around.
    ''' </summary>
    Private Sub CheckForTabKey(e As KeyEventArgs, sender As Object, Optional tabOnEnter As Boolean = False)

        If e.KeyCode = Keys.Tab OrElse (tabOnEnter AndAlso e.KeyCode = Keys.Enter) Then
            Dim control As Control = CType(sender, Control)
            Dim forward As Boolean = Not e.Shift
            SelectNextControl(control, forward, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' The matrix type is reset first. The document is refreshed only when visualizations existed
    ''' and the removal reported success, which avoids needless redraws; ClearDelta2Visualization
    ''' follows the same pattern.
    ''' </summary>
    Private Sub ClearDelta1Visualization()

        activeDelta1MatrixType = Nothing
        If delta1Visualization.Any() Then
            If VisualAttributeUtilities.RemoveVisualizations(delta1Visualization, True) Then
                document.Refresh()
            End If
        End If
    End Sub

    Private Sub ClearDelta2Visualization()

        activeDelta2MatrixType = Nothing
        If delta2Visualization.Any() Then
            If VisualAttributeUtilities.RemoveVisualizations(delta2Visualization, True) Then
                document.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The group boxes are restored only when the slot last showed a face, which had repurposed
    ''' them for U and V. The length text and the snap box are cleared in every case.
    ''' </summary>
    Private Sub ClearGroup(controlIndex As Integer)

        If previousSelectionWasFace(controlIndex) Then

            previousSelectionWasFace(controlIndex) = False

            ' The restore is bracketed by SuspendLayout and ResumeLayout for this slot, so the
            ' titles, colours and column styles change together.
            SuspendLayout(controlIndex)
            ResetGroupBox(LengthOrFaceUGroup(controlIndex), LengthBox(controlIndex),
                          My.Resources.Length, GetElementColor(controlIndex))
            ResetGroupBox(LocationOrFaceVGroup(controlIndex), SnapBox(controlIndex),
                          My.Resources.Location, GetElementColor(controlIndex))
            ResetColumnStyles(ElementLayoutPanel(controlIndex))

            ResumeLayout(controlIndex)
        End If
        LengthBox(controlIndex).Clear()
        SnapBox(controlIndex).Enabled = False
        SnapBox(controlIndex).Text = vbNullString

    End Sub

    ''' <summary>
    ''' Order matters here. ClearMeasurementLocation writes into the old measurement objects, so it
    ''' runs before they are replaced. AddDefaultHistory runs last because it adds to the newly
    ''' created selectionHistory.
    ''' </summary>
    Private Sub ClearHistory()

        ClearMeasurementLocation(0)
        ClearMeasurementLocation(1)
        ClearGroup(0)
        ClearGroup(1)

        RemoveVisualizations()
        TotalDistanceTextBox.Clear()

        AnglesGrid.SelectedObject = Nothing
        Delta1Grid.SelectedObject = Nothing
        Delta2Grid.SelectedObject = Nothing

        Element0.Items.Clear()
        Element0Item.Visible = False
        Element1.Items.Clear()
        Element1Item.Visible = False

        Datum2Mode.Enabled = False
        GetShorty.Enabled = False

        SelectElement1.Enabled = False
        ' With the second selection button disabled, both element combo boxes are widened to span
        ' three columns.
        TableLayoutPanelFirstElement.SetColumnSpan(Element0, 3)
        TableLayoutPanelSecondElement.SetColumnSpan(Element1, 3)

        ContextClearHistory.Enabled = False
        ClearHistoryMenuItem.Enabled = False

        CreatePointContextMenuItem(0).Enabled = False
        CreatePointMenuItem(0).Enabled = False
        CreatePointContextMenuItem(1).Enabled = False
        CreatePointMenuItem(1).Enabled = False
        ContextCreateSegmentOnMeasurement.Enabled = False
        CreateSegmentOnMeasurement.Enabled = False

        ' The UV menu items for slot 0 stay visible but disabled, while those for slot 1 are
        ' hidden entirely.
        GoToUVContextMenuItem(0).Available = True
        GoToUVMenuItem(0).Available = True
        GoToUVContextMenuItem(0).Enabled = False
        GoToUVMenuItem(0).Enabled = False
        GoToUVContextMenuItem(1).Available = False
        GoToUVMenuItem(1).Available = False

        GroupElementContextMenuItem(0).Enabled = False
        GroupElementMenuItem(0).Enabled = False
        GroupElementContextMenuItem(1).Enabled = False
        GroupElementMenuItem(1).Enabled = False
        SmashElementContextMenuItem(0).Enabled = False
        SmashElementMenuItem(0).Enabled = False
        SmashElementContextMenuItem(1).Enabled = False
        SmashElementMenuItem(1).Enabled = False

        activeCoordinates(0) = Nothing
        activeCoordinates(1) = Nothing
        ' New measurement objects are built from the current active plane and work coordinate, so
        ' no result from before the clear carries over.
        Dim activeWorkCoordinate As Esprit.WorkCoordinate = WorkCoordinateUtilities.GetActiveWorkCoordinate()
        With document
            activeAngleMeasurements = New AngleMeasurements(.ActivePlane, activeWorkCoordinate)
            activeDistanceMeasurements = New DistanceMeasurements(.ActivePlane, activeWorkCoordinate)
            activeDistanceMeasurements2D = New DistanceMeasurements2D(.ActivePlane, activeWorkCoordinate)
        End With

        element0Location = Nothing
        element1Location = Nothing
        measurementSegment = Nothing
        refreshDataEnabled = False

        ' New dictionaries replace the old ones instead of being cleared, so any earlier reference
        ' to the old collections keeps its contents.
        selectionHistory = New Dictionary(Of String, ILocation)
        selectedParentObjects = New Dictionary(Of String, Object)

        ' Queue mode is kept when datum modes are disabled in settings or queue mode was already
        ' active. Otherwise, including the first call when no mode is set yet, the control starts
        ' in Datum1.
        If Not My.Settings.EnableDatumModes OrElse
            (activeMeasureMode IsNot Nothing AndAlso activeMeasureMode.Equals(MeasureMode.Queue)) Then
            SetMeasureMode(MeasureMode.Queue)
        Else
            SetMeasureMode(MeasureMode.Datum1)
        End If
        AddDefaultHistory()

    End Sub

    ''' <summary>
    ''' The angle between the two elements is cleared along with the slot's own results, since that
    ''' angle depends on both slots.
    ''' </summary>
    Private Sub ClearMeasurementLocation(controlIndex As Integer)

        activeAngleMeasurements.AngleBetween = Nothing
        activeAngleMeasurements(controlIndex) = Nothing
        activeDistanceMeasurements(controlIndex) = Nothing
        activeDistanceMeasurements2D(controlIndex) = Nothing
        CoordinateGrid(controlIndex).SelectedObject = Nothing

        CreatePointContextMenuItem(controlIndex).Enabled = False
        CreatePointMenuItem(controlIndex).Enabled = False
        ContextCreateSegmentOnMeasurement.Enabled = False
        CreateSegmentOnMeasurement.Enabled = False

        If visualLocation(controlIndex) IsNot Nothing Then
            ' The null-conditional calls skip the removal when there is no document or no visual
            ' attributes collection; the stored reference is dropped either way.
            document?.VisualAttributes?.Remove(visualLocation(controlIndex))
            visualLocation(controlIndex) = Nothing
        End If
    End Sub

    Private Sub ClearSnapDataSource(index As Integer)

        Dim box As ComboBox = SnapBox(index)

        ' The data source is detached and the bindings are cleared before the box is disabled, so
        ' the snap box is left empty and unbound.
        box.DataSource = Nothing
        box.DataBindings.Clear()
        box.Enabled = False
    End Sub

    ''' <summary>
    ''' The new geometry is added inside an undo transaction. It is committed on success and
    ''' discarded if any exception is thrown; the exception is not rethrown. The document is
    ''' refreshed in both cases.
    ''' </summary>
    Private Sub CreateGeometry(comGeoBase As EGB.ComGeoBase)

        With document
            Try
                .OpenUndoTransaction()

                Dim graphicObject As Esprit.IGraphicObject = .GraphicsCollection.Add(comGeoBase)

                ' If the collection returns Nothing, no attributes are checked, but the
                ' transaction is still committed.
                If graphicObject IsNot Nothing Then
                    AttributesUtilities.CheckAttributes(graphicObject)
                End If

                .CloseUndoTransaction(True)
            Catch ex As Exception
                .CloseUndoTransaction(False)
            End Try
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' The parent object is looked up by the slot's current selection text, so that text must be a
    ''' key in selectedParentObjects. Non-graphic or invalid parents end the method without changes.
    ''' </summary>
    Private Sub ElementItemIndexChanged(controlIndex As Integer, elementIndex As Integer)

        ' we're expecting a Graphic Object
        Dim graphicObject As Esprit.IGraphicObject = _
            TryCast(selectedParentObjects(ElementSelection(controlIndex).Text), Esprit.IGraphicObject)
        If graphicObject Is Nothing OrElse Not IsValidGraphicObject(graphicObject) Then Exit Sub

        Dim selectedElement As EGB.ComGeoBase = Nothing
        Dim itemIndex As Integer
        ' The sign of the change sets the search direction. For example, with a previous index of
        ' 3, a request for 5 gives +1 and a request for 2 gives -1.
        Dim elementIncrement As Integer = Math.Sign(elementIndex - previousElementItemIndex(controlIndex))

        Select Case graphicObject.GraphicObjectType

            Case EspritConstants.espGraphicObjectType.espDRAFTCONICFEATURE

                Dim draftConicFeature As Esprit.IDraftConicFeature = graphicObject
                itemIndex = draftConicFeature.Count
                ' The requested index is capped at the item count, and items are addressed from 1
                ' up to that count.
                If elementIndex > itemIndex Then elementIndex = itemIndex

                ' The search walks from the requested index toward the end in the direction of
                ' travel, stopping at the first item whose element object is geometry. With 6
                ' items, moving up from 4 checks 4, 5 and 6; moving down checks 4, 3, 2 and 1.
                For elementIndex = elementIndex To If(elementIncrement > 0, itemIndex, 1) Step elementIncrement
                    selectedElement = TryCast(draftConicFeature.Item(elementIndex).ElementObject, EGB.ComGeoBase)
                    If selectedElement IsNot Nothing Then Exit For
                Next

            Case EspritConstants.espGraphicObjectType.espFeatureChain

                Dim featureChain As Esprit.IFeatureChain = graphicObject
                itemIndex = featureChain.Count
                If elementIndex > itemIndex Then elementIndex = itemIndex
                ' Feature chains and point-to-point features take the item at the clamped index
                ' directly, without searching past unusable items.
                selectedElement = TryCast(featureChain.Item(elementIndex), EGB.ComGeoBase)

            Case EspritConstants.espGraphicObjectType.espFeaturePtop

                Dim featurePtop As Esprit.IFeaturePtop = graphicObject
                itemIndex = featurePtop.Count
                If elementIndex > itemIndex Then elementIndex = itemIndex
                selectedElement = TryCast(featurePtop.Item(elementIndex), EGB.ComGeoBase)

            Case EspritConstants.espGraphicObjectType.espOP

                Dim operation As Esprit.PartOperation = graphicObject
                Dim toolPath As Esprit.ToolPath = operation.ToolPath
                itemIndex = toolPath.Count
                ' The current item is read from the previous index plus one, capped at the count.
                ' For example, previous 4 with 10 items reads item 5. This undoes the minus-one
                ' offset applied when an operation element is selected.
                Dim elementItemIndex As Integer = If(previousElementItemIndex(controlIndex) < itemIndex,
                                                     previousElementItemIndex(controlIndex) + 1, itemIndex)
                Dim toolPathItem As Esprit.ToolPathItem = toolPath.ItemCopy(elementItemIndex)
                Dim points(1) As EGB.IComPoint
                Select Case toolPathItem.Type
                    Case EspritConstants.espToolPathItemType.espTP_LINE5X,
                         EspritConstants.espToolPathItemType.espTP_LINELMCODE5X
                        ' For 5-axis lines, a segment is built from two tool path points. Moving
                        ' backward, the end point is found starting one item before the current
                        ' one and the start point one item before that result. Moving forward, the
                        ' start is the current item's XYZ data and the end is found from the next
                        ' item. Both paths lower elementIndex by one to keep the stored offset.
                        If elementIncrement < 0 Then
                            If ToolPathUtilities.TryGetNextPoint5x(operation.ToolPath, elementItemIndex - 1, points(1), True, elementIndex) _
                                AndAlso ToolPathUtilities.TryGetNextPoint5x(operation.ToolPath, elementIndex - 1, points(0), True) Then
                                selectedElement = ComGeometryUtilities.GetComSegment(points(0), points(1))
                                elementIndex = elementIndex - 1
                            End If
                        Else
                            points(0) =
                                ComGeometryUtilities.GetComPoint(toolPathItem.ElementData(0),
                                                                 toolPathItem.ElementData(1), toolPathItem.ElementData(2))
                            If ToolPathUtilities.TryGetNextPoint5x(operation.ToolPath, elementItemIndex + 1, points(1), elementIndex) Then
                                selectedElement = _
                                    ComGeometryUtilities.GetComSegment(points(0), points(1))
                                elementIndex = elementIndex - 1
                            End If
                        End If
                    Case Else
                        ' Other tool path items move to the item index, adding one to match the
                        ' offset, then scan in the direction of travel for an item whose data is
                        ' geometry. One is subtracted again when such an item is found.
                        elementIndex = elementIndex + 1
                        If elementIndex > itemIndex Then elementIndex = itemIndex
                        For elementIndex = elementIndex To If(elementIncrement > 0, itemIndex, 1) Step _
                            elementIncrement
                            Dim elementInfo As Esprit.ToolPathItem = toolPath.ItemCopy(elementIndex)
                            If elementInfo.data IsNot Nothing Then
                                selectedElement = TryCast(elementInfo.data, EGB.ComGeoBase)
                                If selectedElement IsNot Nothing Then
                                    elementIndex = elementIndex - 1
                                    Exit For
                                End If
                            End If
                        Next
                End Select

                ' The tool path is closed after use, as in the selection handler.
                toolPath.Close()
                toolPath = Nothing

            Case EspritConstants.espGraphicObjectType.espRULEDFEATURE

                Dim ruledFeature As Esprit.IRuledFeature = graphicObject
                itemIndex = ruledFeature.Count
                If elementIndex > itemIndex Then elementIndex = itemIndex
                For elementIndex = elementIndex To If(elementIncrement > 0, itemIndex, 1) Step elementIncrement
                    selectedElement = TryCast(ruledFeature.Item(elementIndex).ElementObject, EGB.ComGeoBase)
                    If selectedElement IsNot Nothing Then Exit For
                Next

        End Select

        ' A found element is located with no digitized point and the parent's item count.
        ' Otherwise the slot's index is set back to its previous value, so the control returns to
        ' the last valid element.
        If selectedElement IsNot Nothing Then

            Dim measurementElement As ILocationSnappable = GetLocationOn(selectedElement, Nothing, elementIndex,
                                                                         itemIndex)
            SetMeasurementElement(measurementElement, controlIndex)

        Else
            SetElementItemIndex(controlIndex, previousElementItemIndex(controlIndex), itemIndex)
        End If
    End Sub

    ''' <summary>
    ''' Turns back on the history and second-element controls that ClearHistory disabled, once the
    ''' first selection exists.
    ''' </summary>
    Private Sub EnableControlsAfterInitialSelection()

        ClearHistoryMenuItem.Enabled = True
        ContextClearHistory.Enabled = True
        Datum2Mode.Enabled = True
        SelectElement1.Enabled = True
    End Sub

    ''' <summary>
    ''' The slot at activeElementIndex uses the most-recent colour setting, and the other slot uses
    ''' the datum colour.
    ''' </summary>
    Private Function GetElementColor(controlIndex As Integer) As Color

        If controlIndex = activeElementIndex Then
            Return My.Settings.MostRecentElementColor
        Else
            Return My.Settings.DatumElementColor
        End If
    End Function

    ''' <summary>
    ''' The line weight is chosen the same way: most-recent weight for the active slot, datum weight
    ''' for the other.
    ''' </summary>
    Private Function GetElementWeight(controlIndex As Integer) As EspritConstants.espLineWeight

        If controlIndex = activeElementIndex Then
            Return My.Settings.MostRecentElementWeight
        Else
            Return My.Settings.DatumElementWeight
        End If
    End Function

    ''' <summary>
    ''' The location marker colour follows the same active-versus-datum rule as the element colour.
    ''' </summary>
    Private Function GetLocationColor(controlIndex As Integer) As Color

        If controlIndex = activeElementIndex Then
            Return My.Settings.MostRecentLocationColor
        Else
            Return My.Settings.DatumLocationColor
        End If
    End Function

#End Region  ' Private Methods
End Class
