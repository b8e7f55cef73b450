' Adds geometry-editing commands for the document's current group: recolouring, copying along a
' point-to-point feature, a grid translation dialog, moving the origin to a picked point, building
' point features spaced along feature chains or curves, resetting arcs, splitting elements at
' points, and mirroring. Most commands first check that the group is not empty, copy the group
' into a temporary selection set, pass that set to a shared library routine, and then remove the
' set. Edits are wrapped in undo transactions that are opened before the change and closed after
' it. The splitting routines work as a chain: SplitAll turns circles into arcs with SplitCircle,
' then keeps passing points to SplitBoundElement and the feature-chain split until nothing more
' divides. The shared SelectionSetHandler field is the state used by the move-origin selection
' handler, which releases it after one pick.
#Region " Imports Statements "

Imports System.Drawing
Imports System.Windows.Forms
Imports Esprit
Imports CallaNia.AnnexLibraries.EspritExtensions

#End Region

#Region " Esprit AddIn "

Partial Public Class TransformationAccessories

#Region " Member Variables "

    ''' <summary>
    ''' Shared by every call in the class; the move-origin add handler detaches itself from this
    ''' object, terminates the selection and sets the field to Nothing, so the field must be
    ''' assigned and subscribed before that handler can run.
    ''' </summary>
    Private Shared SelectionSetHandler As SelectionSetHandler

#End Region

#Region " Methods "

#Region " Change Color "

    ''' <summary>
    ''' Changes the color of the grouped elements
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub ChangeColor()

        Dim currentSelectionSet As Esprit.SelectionSet
        Dim selectedColor As Color

        'Test if the current group is empty
        If CallaNia.AnnexLibraries.EspritAnnex.GroupUtilities.GroupIsEmpty(My.Resources.GroupSelectBeforeRunning, My.Resources.ChangeColorToolTip) Then Return

        ' The temporary selection set is built only after the empty-group check passes, and it is
        ' removed at the end whether or not a colour was chosen.
        currentSelectionSet = CallaNia.AnnexLibraries.EspritAnnex.SelectionSetUtilities.GetGroupSelection

        ' When TryGetColor returns False, no colour is applied and no undo transaction is opened;
        ' only the temporary set is removed.
        If CallaNia.AnnexLibraries.UtilityAnnex.ColorUtilities.TryGetColor(selectedColor) Then

            'Look for solids in the current selection set
            Dim currentSolids As List(Of Esprit.Solid) = currentSelectionSet.OfType(Of Esprit.Solid)().ToList()

            'Open a Transaction
            CallaNia.AnnexLibraries.EspritAnnex.EspritManager.Document.OpenUndoTransaction()

            ' The chosen colour is converted to the unsigned integer form that ChangeColor
            ' accepts, and it is applied to every element in the set at once.
            currentSelectionSet.ChangeColor(CallaNia.AnnexLibraries.UtilityAnnex.ColorUtilities.ToUInt32(selectedColor), False)

            If currentSolids.Any Then
                currentSolids.ForEach(
                    Sub(solid As Solid)
                        ' Clearing the face-colour flag happens inside the same undo transaction
                        ' as the colour change, so a single undo reverts both for every solid in
                        ' the set.
                        If solid.FaceColors Then
                            solid.FaceColors = False
                        End If
                    End Sub)
            End If

            'Close the Transaction
            CallaNia.AnnexLibraries.EspritAnnex.EspritManager.Document.CloseUndoTransaction(True)

        End If

        'Remove the current selection set
        CallaNia.AnnexLibraries.EspritAnnex.SelectionSetUtilities.RemoveSelectionSet(currentSelectionSet)

    End Sub

#End Region

#Region " Copy Along PToP "

    ''' <summary>
    ''' Asks for a point-to-point feature and then a reference point; if either prompt returns
    ''' False, the command ends without touching the group.
    ''' </summary>
    Public Shared Sub CopyAlongPToP()

        If CallaNia.AnnexLibraries.EspritAnnex.GroupUtilities.GroupIsEmpty(My.Resources.GroupSelectBeforeRunning, My.Resources.CopyAlongPToPToolTip) Then Return

        Dim currentFeaturePtop As Esprit.FeaturePtop = Nothing
        Dim puntoRiferimento As Esprit.Point = Nothing
        Dim laSelection As Esprit.SelectionSet

        If CallaNia.AnnexLibraries.EspritAnnex.GraphicSelectionUtilities.TryGetFeaturePtop(My.Resources.CopyAlongPtopSelectFeature, currentFeaturePtop) Then

            If CallaNia.AnnexLibraries.EspritAnnex.GraphicSelectionUtilities.TryGetPoint(My.Resources.CopyAlongPtopSelectReferencePoint, puntoRiferimento) Then

                ' A new selection set is filled from the group, copied along the chosen feature
                ' relative to the reference point, and removed once the copy is done.
                laSelection = CallaNia.AnnexLibraries.EspritAnnex.SelectionSetUtilities.GetSelectionSet
                laSelection.AddGroup()
                CallaNia.AnnexLibraries.EspritAnnex.SelectionSetUtilities.CopyAlongPtop(laSelection, puntoRiferimento, currentFeaturePtop, True)
                CallaNia.AnnexLibraries.EspritAnnex.SelectionSetUtilities.RemoveSelectionSet(laSelection)

            End If

        End If

    End Sub

#End Region

#Region " Copy Around Rotary Axis "

    Public Shared Sub CopyAroundRotaryAxis()

        If CallaNia.AnnexLibraries.EspritAnnex.GroupUtilities.GroupIsEmpty(My.Resources.GroupSelectBeforeRunning, My.Resources.GridTranslationToolTip) Then Return

    End Sub
#End Region

#Region " Grid Translation "

    ''' <summary>
    ''' Opens the grid translation form as a modal dialog owned by the application window, after
    ''' confirming that the group has elements; the Using block disposes the form after it closes.
    ''' </summary>
    Public Shared Sub GridTranslation()

        If CallaNia.AnnexLibraries.EspritAnnex.GroupUtilities.GroupIsEmpty(My.Resources.GroupSelectBeforeRunning, My.Resources.GridTranslationToolTip) Then Return

        Using myForm As GridTranslation = New GridTranslation()

            myForm.BringToFront()
            myForm.ShowDialog(CallaNia.AnnexLibraries.EspritAddIn.ApplicationWindow)

        End Using

    End Sub

#End Region

#Region " Move Origin Point "

    ''' <summary>
    ''' Handles one pick: only objects(0) is examined. Points give themselves, arcs and circles give
    ''' their centre, solid edges give an arc centre or their start snap point, and vertices give
    ''' their geometry. The point is then passed to MoveP0. The handler detaches itself in every
    ''' case, so it runs at most once per subscription.
    ''' </summary>
    Private Shared Sub MoveOriginPoint_SelectionSetHandler_OnAdd(ByVal objects() As Object,
                                                                ByVal DigitizedInfo As Object,
                                                                ByRef clearSelection As Boolean)

        Dim graphicObject As Esprit.GraphicObject = Nothing
        Dim originPoint As Esprit.Point = Nothing
        Dim solidEntity As EspritSolids.SolidEntity = Nothing
        Dim geometryPoint As EspritGeometryBase.IComPoint = Nothing

        'Test if the selected object is a geometry or a solid entity
        If CallaNia.AnnexLibraries.EspritAnnex.GraphicObjectUtilities.IsGraphicObject(objects(0), graphicObject) Then

            'Get the origin point
            Select Case graphicObject.GraphicObjectType
                ' Any other graphic object type falls through the Select and leaves originPoint as
                ' Nothing, so the origin is not moved.
                Case EspritConstants.espGraphicObjectType.espPoint
                    originPoint = CType(graphicObject, Esprit.Point)
                Case EspritConstants.espGraphicObjectType.espArc
                    originPoint = CType(graphicObject, Esprit.Arc).CenterPoint
                Case EspritConstants.espGraphicObjectType.espCircle
                    originPoint = CType(graphicObject, Esprit.Circle).CenterPoint
            End Select

        ElseIf CallaNia.AnnexLibraries.EspritAnnex.SolidEntityUtilities.IsSolidEntity(objects(0), solidEntity) Then

            'Get the coordinates of the point we snapped to
            Select Case solidEntity.Type
                Case EspritSolids.SolidEntityType.espSolidEdge
                    'get the geometry
                    Dim geoBounded As EspritGeometryBase.ComGeoBounded
                    ' The edge geometry is cast to the bounded base type so SnapPoint is available
                    ' when the edge is not an arc.
                    geoBounded = CType(CType(solidEntity, EspritSolids.SolidEdge).EdgeGeometry, EspritGeometryBase.ComGeoBounded)
                    'if the geometry is an arc, get the center point
                    Dim arcGeometry As EspritGeometry.ComArc = TryCast(geoBounded, EspritGeometry.ComArc)
                    ' A circular edge yields its centre; any other edge, such as a straight one,
                    ' yields the point where it starts.
                    If arcGeometry IsNot Nothing Then
                        geometryPoint = arcGeometry.CenterPoint
                    Else
                        'get the start point of the edge
                        geometryPoint = geoBounded.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapStart)
                    End If
                Case EspritSolids.SolidEntityType.espSolidVertex
                    geometryPoint = CType(solidEntity, EspritSolids.SolidVertex).Geometry
            End Select

            ' Solid geometry is a COM point, so it is converted into a document point before
            ' MoveP0 can use it; entity types other than edge or vertex leave it Nothing.
            If geometryPoint IsNot Nothing Then
                originPoint = CallaNia.AnnexLibraries.EspritAnnex.ComConversionUtilities.ConvertToVirtualPoint(geometryPoint)
            End If

        End If

        'Only if we have a point, do we move the origin
        If Not originPoint Is Nothing Then
            ' The origin is moved in the document that owns the picked point.
            originPoint.Document.MoveP0(originPoint)
        End If

        'Remove the Selection Set Handler
        RemoveHandler SelectionSetHandler.OnAdd, AddressOf MoveOriginPoint_SelectionSetHandler_OnAdd
        ' Unsubscribing before terminating and clearing the field stops a later selection from
        ' calling this handler again.
        SelectionSetHandler.TerminateSelection()
        SelectionSetHandler = Nothing

    End Sub

#End Region

#Region " Create Points Along "

    ''' <summary>
    ''' The Create Points Along Add-In creates points along a feature chain or along a curve. 
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub CreatePointsAlong()

        ' Has two modes. If the group already holds feature chains or curves, it processes them
        ' all in one undo step. Otherwise it keeps prompting for one element at a time until the
        ' prompt throws, for example when Escape is pressed.
        Using inputForm As New PointsAlongInput()

            ' Any result other than OK ends the command without changes.
            If inputForm.ShowDialog() = DialogResult.OK Then

                Dim inputData As PointsAlongInputData = inputForm.InputData

                ' A zero or negative step, for example 0.0, is rejected with an error before the
                ' document is read or changed.
                If inputData.MaximumStepAlong <= 0.0 Then
                    Connect.HelpManager.ShowError(My.Resources.CreatePointsAlongMaximumStepCannotBeZero, My.Resources.CreatePointsAlongToolTip, "CreatePointsAlong")
                    Return
                End If

                'Open the active document
                Dim document As Document = CallaNia.AnnexLibraries.EspritAnnex.EspritManager.Document

                'Copy any selected element to a new selection set
                Dim sourceSelection As SelectionSet = CallaNia.AnnexLibraries.EspritAnnex.SelectionSetUtilities.GetSelectionSet
                ' The group is copied into a temporary set, and both filtered lists are
                ' materialised with ToList so they remain valid after the set is removed below.
                sourceSelection.AddGroup()

                'Collect all selected feature chains
                Dim sourceFeatureChains As IEnumerable(Of FeatureChain) = sourceSelection.OfType(Of FeatureChain)().ToList()

                'Collect all selected curves
                Dim sourceCurves As IEnumerable(Of Curve) = sourceSelection.OfType(Of Curve)().ToList()

                'Remove the current selection set
                CallaNia.AnnexLibraries.EspritAnnex.SelectionSetUtilities.RemoveSelectionSet(sourceSelection)

                'Check if we have some input
                If sourceFeatureChains.Any OrElse sourceCurves.Any Then

                    'Start the wait cursor
                    CallaNia.AnnexLibraries.EspritAnnex.ApplicationUtilities.StartProcessing()

                    'Begin a new undo step
                    document.OpenUndoTransaction()

                    'Collect feature chains and the associated ptop
                    Dim sourceFeatureChainPtops As New Dictionary(Of FeatureChain, FeaturePtop)
                    ' For each chain, points are sampled on its COM feature using the maximum step
                    ' and the per-element recalculation flag, and a new point-to-point feature is
                    ' built from them; the dictionary keeps each source paired with its result for
                    ' the attribute pass.
                    For Each sourceFeatureChain As FeatureChain In sourceFeatureChains
                        Dim pointsAlong As System.Collections.Generic.List(Of EspritGeometryBase.IComPoint) =
                            CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities.GetPointsAlong(CType(sourceFeatureChain.ComGraphicObject, EspritFeatures.ComFeature),
                                                                                                        inputData.MaximumStepAlong,
                                                                                                        inputData.RecalculatePerElement)
                        Dim featurePtop As FeaturePtop = CallaNia.AnnexLibraries.EspritAnnex.FeatureUtilities.CreatePtop(pointsAlong)
                        sourceFeatureChainPtops.Add(sourceFeatureChain, featurePtop)
                    Next

                    'Collect curves and the associated ptop
                    Dim sourceCurvesPtops As New Dictionary(Of Curve, FeaturePtop)
                    For Each sourceCurve As Curve In sourceCurves
                        ' Curves are sampled by CreatePtopAlong in this class instead of the COM
                        ' sampler used for chains.
                        Dim ptop As FeaturePtop = CreatePtopAlong(sourceCurve, inputData.MaximumStepAlong)
                        sourceCurvesPtops.Add(sourceCurve, ptop)
                    Next

                    'Close an undo step
                    document.CloseUndoTransaction(True)

                    'Add attributes
                    sourceFeatureChainPtops.ToList().ForEach(
                        Sub(entry As KeyValuePair(Of FeatureChain, FeaturePtop))
                            ' Attributes are copied after the undo transaction has been closed, so
                            ' these assignments are not part of that undo step.
                            CopyAttributes(entry.Key, entry.Value, inputData.PtopDiameter)
                        End Sub)
                    sourceCurvesPtops.ToList().ForEach(
                        Sub(entry As KeyValuePair(Of Curve, FeaturePtop))
                            ' The curve overload sets only the diameter and the name, because no
                            ' depth, plane or work coordinate is copied from a curve.
                            CopyAttributes(entry.Key, entry.Value, inputData.PtopDiameter)
                        End Sub)

                    'refresh the document
                    document.Refresh()

                    'End the wait cursor
                    CallaNia.AnnexLibraries.EspritAnnex.ApplicationUtilities.StopProcessing()

                Else

                    'Start "continuous" selection
                    Dim espritGraphicObject As Esprit.IGraphicObject = Nothing

                    'Possible elements to select, in this case just curve or feature chain
                    Dim graphicObjectTypes() As EspritConstants.espGraphicObjectType = {EspritConstants.espGraphicObjectType.espCurve,
                                                                                       EspritConstants.espGraphicObjectType.espFeatureChain}

                    ' Each pass prompts for one curve or feature chain. Any exception from the
                    ' prompt leaves the loop, and each successful pick gets its own undo
                    ' transaction and refresh.
                    Do

                        Try
                            'Select a feature chain and store it
                            espritGraphicObject = document.GetAnyElement(My.Resources.CreatePointsAlongSelectFeatureChain,
                                                                         graphicObjectTypes)
                        Catch ex As Exception
                            'Press ESCAPE to exit
                            Exit Do
                        End Try

                        'Start the wait cursor
                        CallaNia.AnnexLibraries.EspritAnnex.ApplicationUtilities.StartProcessing()

                        'Begin a new undo step
                        document.OpenUndoTransaction()

                        Dim sourceFeatureChain As Esprit.FeatureChain = Nothing
                        Dim sourceCurve As Esprit.Curve = Nothing
                        Dim newFeaturePtop As FeaturePtop

                        ' The prompt is limited to the curve and feature-chain types, so one of
                        ' these two checks is expected to match the picked object.
                        If CallaNia.AnnexLibraries.EspritAnnex.GraphicObjectUtilities.IsFeatureChain(espritGraphicObject, sourceFeatureChain) Then
                            Dim pointsAlong As System.Collections.Generic.List(Of EspritGeometryBase.IComPoint) =
                                CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities.GetPointsAlong(CType(sourceFeatureChain.ComGraphicObject, EspritFeatures.ComFeature),
                                                                                                            inputData.MaximumStepAlong,
                                                                                                            inputData.RecalculatePerElement)
                            newFeaturePtop = CallaNia.AnnexLibraries.EspritAnnex.FeatureUtilities.CreatePtop(pointsAlong)
                            'Close the undo step
                            document.CloseUndoTransaction(True)

                            ' The name, depth, plane and work coordinate come from the picked
                            ' chain, and the diameter comes from the dialog.
                            CopyAttributes(sourceFeatureChain, newFeaturePtop, inputData.PtopDiameter)

                        ElseIf CallaNia.AnnexLibraries.EspritAnnex.GraphicObjectUtilities.IsCurve(espritGraphicObject, sourceCurve) Then
                            newFeaturePtop = CreatePtopAlong(sourceCurve, inputData.MaximumStepAlong)
                            'Close the undo step
                            document.CloseUndoTransaction(True)

                            CopyAttributes(sourceCurve, newFeaturePtop, inputData.PtopDiameter)

                        End If

                        'Refresh the active document
                        document.Refresh()
                        'End the wait cursor
                        CallaNia.AnnexLibraries.EspritAnnex.ApplicationUtilities.StopProcessing()

                    Loop

                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Copies depth, plane and work coordinate from the chain and sets the given diameter. The name
    ''' comes from a resource pattern, with the literal pattern also passed to SafeFormat; with that
    ''' pattern, a ptop named P made from a chain named C becomes "P Along C".
    ''' </summary>
    Friend Shared Sub CopyAttributes(ByVal fromFeatureChain As FeatureChain, ByVal toFeaturePtop As FeaturePtop, ByVal diameter As Double)

        'Set general feature attributes
        With toFeaturePtop
            'depth
            .Depth = fromFeatureChain.Depth
            'diameter
            .Diameter = diameter
            'name
            .Name = CallaNia.AnnexLibraries.UtilityAnnex.StringUtilities.SafeFormat(My.Resources.CreatePointsAlongFeaturePtopName, "{0} Along {1}", .Name, fromFeatureChain.Name)
            'plane
            .Plane = fromFeatureChain.Plane
            'workcoordinate
            .WorkCoordinate = fromFeatureChain.WorkCoordinate
        End With

    End Sub

    ''' <summary>
    ''' Sets only the diameter and a combined name; the curve part of the name comes from the
    ''' library's display name for the curve rather than a Name property.
    ''' </summary>
    Friend Shared Sub CopyAttributes(ByVal fromCurve As Curve, ByVal toFeaturePtop As FeaturePtop, ByVal diameter As Double)

        'Set general feature attributes
        With toFeaturePtop
            'diameter
            .Diameter = diameter
            'name
            .Name = CallaNia.AnnexLibraries.UtilityAnnex.StringUtilities.SafeFormat(My.Resources.CreatePointsAlongFeaturePtopName, "{0} Along {1}", .Name, CallaNia.AnnexLibraries.EspritAnnex.GraphicSelectionUtilities.GetDisplayName(fromCurve))
        End With

    End Sub

    ''' <summary>
    ''' Returns the start snap point, evenly spaced interior points and the end snap point.
    ''' GetStepAlong returns the step length and sets intSteps by reference. For example, if it
    ''' yields intSteps = 4 and a step of 2.5 on a length of 10, the loop adds points at 2.5, 5.0
    ''' and 7.5, giving five points in total.
    ''' </summary>
    Public Shared Function CreatePointsAlong(ByVal comGeoBounded As EspritGeometryBase.ComGeoBounded, ByVal maximumStepAlong As Double) As List(Of EspritGeometryBase.IComPoint)
        'Create a comGeometry representing the selected element
        Dim theGeometry As EspritGeometryBase.ComGeoBounded = comGeoBounded
        Dim pointsAlong As List(Of EspritGeometryBase.IComPoint) = New List(Of EspritGeometryBase.IComPoint) From
            {
                theGeometry.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapStart)
            }
        'Create the other points along
        Dim intSteps As Integer
        Dim dblStep As Double = CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities.GetStepAlong(theGeometry.Length(), maximumStepAlong, intSteps)
        ' When intSteps is 1 or less, this loop does not run and the list holds only the start and
        ' end points.
        For intCnt As Integer = 1 To intSteps - 1
            pointsAlong.Add(theGeometry.PointAlong(intCnt * dblStep))
        Next
        'Add the last point
        pointsAlong.Add(theGeometry.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapEnd))

        Return pointsAlong
    End Function

    ''' <summary>
    ''' Works like the COM version but on a document curve: the new feature is created in the
    ''' curve's own document, seeded with the start extremity and passed through CheckAttributes.
    ''' Interior points are added at multiples of the step, and the end extremity closes the list.
    ''' </summary>
    Public Shared Function CreatePtopAlong(ByVal curve As Curve, ByVal maximumStepAlong As Double) As FeaturePtop

        'Create a comGeometry representing the selected element
        Dim selectedCurve As Esprit.Curve = curve
        ' lastPoint holds the curve's start extremity, which becomes the feature's first point.
        Dim lastPoint As Esprit.Point = curve.Extremity(EspritConstants.espExtremityType.espExtremityStart)

        Dim newFeaturePtop As FeaturePtop = _
            CallaNia.AnnexLibraries.EspritAnnex.AttributesUtilities.CheckAttributes(selectedCurve.Document.FeaturePtops.Add(lastPoint))

        'Create the other points along
        Dim intSteps As Integer
        Dim dblStep As Double = CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities.GetStepAlong(selectedCurve.Length, maximumStepAlong, intSteps)

        For intCnt As Integer = 1 To intSteps - 1
            ' Interior points come from PointAlong, while both ends come from Extremity, so the
            ' first and last points match the curve ends exactly.
            newFeaturePtop.Add(selectedCurve.PointAlong(intCnt * dblStep))
        Next
        'Add the last point
        newFeaturePtop.Add(selectedCurve.Extremity(EspritConstants.espExtremityType.espExtremityEnd))

        'Return ptop
        Return newFeaturePtop

    End Function

#End Region

#Region " Reset Arcs "

    ''' <summary>
    ''' Passes every arc in the group to ResetArc with the active plane and counts how many succeed
    ''' and how many fail. The totals are then shown, for example "2 ... were reset; 1 ... could not
    ''' be reset" for three arcs with one failure. With no arcs, only an error is shown.
    ''' </summary>
    Public Shared Sub ResetArcs()

        'Test if there are arcs to reset
        Dim SelectedArcs As IEnumerable(Of Esprit.Arc) = CallaNia.AnnexLibraries.EspritAnnex.GroupUtilities.GroupToSelectionSet().OfType(Of Esprit.Arc)()

        ' Non-arc elements in the group are ignored, so a group with no arcs goes straight to the
        ' error branch.
        If SelectedArcs.Any Then
            'Get the active plane
            Dim actualPlane As Esprit.Plane = CallaNia.AnnexLibraries.EspritAnnex.EspritManager.Document.ActivePlane

            Dim errors() As Integer = {0, 0}
            ' errors(0) count of arcs reset
            ' errors(1) count of arcs NOT reset
            For Each arc As Esprit.Arc In SelectedArcs
                If CallaNia.AnnexLibraries.EspritAnnex.GeometryManipulation.ResetArc(arc, actualPlane) Then
                    errors(0) += 1
                Else
                    errors(1) += 1
                End If
            Next

            'Refresh the document only if we have changed at least one arc
            If errors(0) > 0 Then CallaNia.AnnexLibraries.EspritAnnex.EspritManager.Document.Refresh(EspritConstants.espRefreshType.espRefreshAll)
            Dim formatMessage As String = CallaNia.AnnexLibraries.UtilityAnnex.StringUtilities.SafeFormat(My.Resources.ResetArcsResults,
                                                              "Totals: {0} selected arcs were reset; {1} selected arcs could not be reset.",
                                                              errors(0),
                                                              errors(1))
            'Show the message
            Connect.HelpManager.ShowMessage(formatMessage, My.Resources.ResetArcsToolTip, "ResetArcs")

        Else
            Connect.HelpManager.ShowError(My.Resources.GroupErrorsNoArcsSelected, My.Resources.ResetArcsToolTip, "ResetArcs")
        End If

    End Sub

#End Region

#Region " Split "

    ''' <summary>
    ''' Returns True only when the geometry reports the point as on itself within the default
    ''' tolerance and the projected point it returns also matches the split point within that
    ''' tolerance. Any exception from these calls gives False.
    ''' </summary>
    Private Shared Function IsPointOn(ByVal comGeoBounded As EspritGeometryBase.ComGeoBounded, ByVal splitPoint As EspritGeometry.ComPoint) As Boolean
        Dim result As Boolean
        Dim IsPointOnPoint As EspritGeometryBase.IComPoint = New EspritGeometry.ComPointClass
        Try
            If comGeoBounded.IsPointOn(CType(splitPoint, EspritGeometryBase.IComPoint),
                                                                 CallaNia.AnnexLibraries.EspritAnnex.SystemToleranceProvider.DefaultSystemTolerance.Value,
                                                                 CallaNia.AnnexLibraries.EspritAnnex.SystemToleranceProvider.DefaultSystemTolerance.Value,
                                                                 IsPointOnPoint) And
               splitPoint.IsSameTolerance(IsPointOnPoint, CallaNia.AnnexLibraries.EspritAnnex.SystemToleranceProvider.DefaultSystemTolerance.Value) Then
                result = True
            End If
        Catch ex As Exception
            'Do nothing: keep going
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Measures the point's distance along the curve. If LengthAlong throws, the result is False.
    ''' The absolute distance must not exceed the curve length; for example, a distance of 12 on a
    ''' curve of length 10 gives False. Otherwise, the curve point at that distance must match the
    ''' split point within tolerance.
    ''' </summary>
    Private Shared Function IsPointOn(ByVal curve As Esprit.Curve, ByVal point As Esprit.Point, ByVal splitPoint As EspritGeometry.ComPoint) As Boolean
        Dim result As Boolean

        Dim lengthAlong As Double? = Nothing
        Try
            lengthAlong = curve.LengthAlong(point)
        Catch ex As Exception
            'Do nothing: keep going
        End Try
        If lengthAlong IsNot Nothing Then
            Dim length As Double = Math.Abs(CDbl(lengthAlong))
            If length < 0.0 OrElse length > curve.Length Then
                result = False
            Else
                result = CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities.CComPoint(curve.PointAlong(CDbl(lengthAlong))).IsSameTolerance(splitPoint, CallaNia.AnnexLibraries.EspritAnnex.SystemToleranceProvider.DefaultSystemTolerance.Value)
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Chooses the split routine by object type: circles go to SplitCircle, feature chains go to
    ''' the library split, and every other type is tried as a bounded element.
    ''' </summary>
    Private Shared Function Split(ByVal g As Esprit.IGraphicObject, ByVal p As Esprit.Point) As Boolean
        Dim result As Boolean
        Dim doc As Esprit.Document = g.Document
        Select Case g.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espCircle
                result = SplitCircle(CType(g, Esprit.Circle), p)
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                result = CallaNia.AnnexLibraries.EspritAnnex.FeatureUtilities.Split(CType(g, Esprit.FeatureChain), p)
            Case Else
                'Is it a geometry bounded? If yes go on
                result = SplitBoundElement(g, p)
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Splits g at p and reports success. Segments and arcs are shortened in place and gain one new
    ''' piece, so returnSplitElements holds one item. Other types are replaced by two new entities
    ''' and the original is removed, so it holds two. SplitAll relies on that count.
    ''' </summary>
    Private Shared Function SplitBoundElement(ByVal g As Esprit.IGraphicObject, ByVal p As Esprit.Point, Optional ByRef returnSplitElements As List(Of Esprit.IGraphicObject) = Nothing) As Boolean
        Dim result As Boolean

        Dim splitPoint As EspritGeometry.ComPoint
        ' Index 0 holds the original geometry, and index 1 later holds a clone that becomes the
        ' second piece.
        Dim comGeometries As EspritGeometryBase.ComGeoBounded() = New EspritGeometryBase.ComGeoBounded(1) {}
        ' The graphic object itself is cast to the bounded COM type, so the object passed in must
        ' implement it.
        comGeometries(0) = CType(g, EspritGeometryBase.ComGeoBounded)

        Dim extremityGeoPoints() As EspritGeometryBase.IComPoint = CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities.GetExtremityPoints(comGeometries(0))
        splitPoint = CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities.CComPoint(p)

        'Verify it's not an end point
        If extremityGeoPoints.Any(Function(item As EspritGeometryBase.IComPoint) item.IsSameTolerance(splitPoint, CallaNia.AnnexLibraries.EspritAnnex.SystemToleranceProvider.DefaultSystemTolerance.Value)) Then
            Return False
        End If

        Dim wasPointOn As Boolean
        ' Curves use the length-based test, and every other bounded type uses the geometric
        ' projection test.
        If g.GraphicObjectType = EspritConstants.espGraphicObjectType.espCurve Then
            wasPointOn = IsPointOn(CType(g, Curve), p, splitPoint)
        Else
            wasPointOn = IsPointOn(comGeometries(0), splitPoint)
        End If

        If wasPointOn Then
            'Drop one end
            comGeometries(1) = CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities.Clone(comGeometries(0))
            Try
                comGeometries(1).Limit(splitPoint, EspritGeometryBase.geoExtremityType.geoExtremityEnd)
            Catch ex As Exception
                ' A Limit failure returns False before anything is added to the document.
                Return False
            End Try
            'Create the other side of the split only if the length > tolerance
            If comGeometries(1).Length > CallaNia.AnnexLibraries.EspritAnnex.SystemToleranceProvider.DefaultSystemTolerance.Value _
                AndAlso comGeometries(1).Length < comGeometries(0).Length - CallaNia.AnnexLibraries.EspritAnnex.SystemToleranceProvider.DefaultSystemTolerance.Value Then
                Dim doc As Esprit.Document = g.Document
                'limit the original one too
                Try
                    comGeometries(0).Limit(splitPoint, EspritGeometryBase.geoExtremityType.geoExtremityStart)
                Catch ex As Exception
                    Return False
                End Try
                Dim needToRedraw As Boolean = False
                returnSplitElements = New List(Of Esprit.IGraphicObject)
                Select Case g.GraphicObjectType
                    ' For a segment, the existing entity keeps its identity and only its end
                    ' coordinates are rewritten from the limited geometry.
                    Case EspritConstants.espGraphicObjectType.espSegment
                        Dim splitSegment As EspritGeometry.ComSegment = CType(comGeometries(0), EspritGeometry.ComSegment)
                        Dim segmentPoint As EspritGeometryBase.IComPoint = splitSegment.EndPoint
                        With CType(g, Esprit.Segment)
                            .XEnd = segmentPoint.X
                            .YEnd = segmentPoint.Y
                            .ZEnd = segmentPoint.Z
                        End With
                    Case EspritConstants.espGraphicObjectType.espArc
                        Dim splitArc As EspritGeometry.ComArc = CType(comGeometries(0), EspritGeometry.ComArc)
                        ' For an arc, only the end angle is copied onto the existing entity.
                        CType(g, Esprit.Arc).EndAngle = splitArc.EndAngle
                    Case Else
                        ' Other types cannot be edited in place, so the limited geometry is added
                        ' as a new entity with the original's attributes, and the original is
                        ' removed after the second piece is added.
                        needToRedraw = True
                        Dim newElement As Esprit.IGraphicObject = CType(doc.GraphicsCollection, Esprit.GraphicsCollection).Add(comGeometries(0))
                        newElement.CopyAttributesFrom(g, True)
                        returnSplitElements.Add(newElement)
                End Select
                ' The clone is always added as a new entity with copied attributes, whatever the
                ' element type.
                Dim newElement2 As Esprit.IGraphicObject = CType(doc.GraphicsCollection, Esprit.GraphicsCollection).Add(comGeometries(1))
                newElement2.CopyAttributesFrom(g, True)
                returnSplitElements.Add(newElement2)

                If needToRedraw Then
                    CType(doc.GraphicsCollection, Esprit.GraphicsCollection).Remove(g.GraphicsCollectionIndex)
                End If

                result = True
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Converts the circle to a COM arc. If the point lies on it, the start angle is set to the
    ''' point's polar angle and the end angle to one full turn later. For example, a point at π/2
    ''' gives an arc from π/2 to 5π/2. That arc replaces the circle and takes its attributes. If the
    ''' point is not on the circle, the circle is left unchanged.
    ''' </summary>
    Private Shared Function SplitCircle(ByVal c As Esprit.Circle,
                                        ByVal p As Esprit.IPoint,
                                        Optional ByRef returnArc As Esprit.Arc = Nothing) As Boolean
        Dim result As Boolean
        Dim doc As Esprit.Document = c.Document
        Dim arc As EspritGeometry.ComArc = CallaNia.AnnexLibraries.EspritAnnex.ComConversionUtilities.ConvertToComArc(c)
        'Create the point
        Dim splitPoint As EspritGeometry.ComPoint = CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities.CComPoint(p)
        'Verify if the point lies on the geometry
        If IsPointOn(CType(arc, EspritGeometryBase.ComGeoBounded), splitPoint) Then
            Dim polarAngle As Double = CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities.GetPolarAngle(splitPoint, arc)
            'Set arc starting and  end point
            arc.StartAngle = polarAngle
            arc.EndAngle = polarAngle + 2.0 * Math.PI
            'Create the new curve
            returnArc = CType(CType(doc.GraphicsCollection, Esprit.GraphicsCollection).Add(arc), Esprit.Arc)
            'Copy the attributes
            returnArc.CopyAttributesFrom(c, True)
            'Remove the original circle
            CType(doc.GraphicsCollection, Esprit.GraphicsCollection).Remove(c.GraphicsCollectionIndex)
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' Uses every point in the group as a cutter on the group's feature chains, circles and bounded
    ''' elements. The group must contain at least one point and at least one splittable element;
    ''' otherwise a message is shown and nothing changes.
    ''' </summary>
    Public Shared Sub SplitAll()

        'All the elements we're going to split
        Dim elements As List(Of Esprit.IGraphicObject)
        Dim splitter As List(Of Esprit.Point)
        Dim selection As Esprit.SelectionSet = CallaNia.AnnexLibraries.EspritAnnex.SelectionSetUtilities.GetSelectionSet
        selection.AddGroup()
        ' The element list is materialised before the temporary set is removed, so it stays usable
        ' afterwards.
        elements = selection.OfType(Of Esprit.IGraphicObject)().ToList()
        selection.RemoveMe()

        If Not elements.Any Then
            Connect.HelpManager.ShowMessage(My.Resources.SplitAllGroupSelectFirst, My.Resources.SplitAllToolTip, "SplitAll")
            Return
        Else
            splitter = elements.OfType(Of Esprit.Point)().ToList()
            If Not splitter.Any Then
                Connect.HelpManager.ShowMessage(My.Resources.SplitAllNoPointsSelected, My.Resources.SplitAllToolTip, "SplitAll")
                Return
            End If
        End If

        'Separate circles
        Dim circles As IEnumerable(Of Esprit.Circle) = elements.OfType(Of Esprit.Circle)()

        'Feature chains
        Dim featureChains As IEnumerable(Of Esprit.FeatureChain) = elements.OfType(Of Esprit.FeatureChain)()

        'Other elements that we can limit
        Dim boundedElements As List(Of Esprit.IGraphicObject) = (From item As Esprit.IGraphicObject In elements
                                                                 Where TypeOf item Is EspritGeometryBase.ComGeoBounded).ToList()

        ' A message is shown and the command stops when the group contains points but no element
        ' that can be divided.
        If Not boundedElements.Any AndAlso
           Not featureChains.Any AndAlso
           Not circles.Any Then

            Connect.HelpManager.ShowMessage(My.Resources.SplitAllNosplitableElementsSelected, My.Resources.SplitAllToolTip, "SplitAll")
            Return

        End If

        CallaNia.AnnexLibraries.EspritAnnex.ApplicationUtilities.StartProcessing()

        If circles.Any Then
            'Get the split arcs
            For Each circle As Esprit.Circle In circles
                For Each Point As Esprit.Point In splitter
                    Dim newArc As Esprit.Arc = Nothing
                    ' Each circle is opened only once, at the first point found on it; the
                    ' remaining points cut the resulting arc later in the loop.
                    If SplitCircle(circle, Point, newArc) Then
                        boundedElements.Add(newArc)
                        ' The new arc is grouped so it stays in the user's group, because the
                        ' circle it replaces has been removed.
                        newArc.Grouped = True
                        Exit For
                    End If
                Next
            Next
        End If

        ' Each pass tries every remaining point against the current chains and bounded elements. A
        ' point that splits nothing is dropped. The next pass looks only at chains and elements
        ' produced or changed in this pass, and the loop ends when no points or no such elements
        ' remain.
        Do
            'Next point to split. Reset feature chain and bounded elements list
            Dim newFeatureChains As New List(Of Esprit.FeatureChain)
            Dim newBoundedElements As New List(Of Esprit.IGraphicObject)
            'Loop the points backwards so we can remove them from the list
            For i As Integer = splitter.Count - 1 To 0 Step -1
                Dim actualSplitted As Boolean = False
                'Take a point and split it by each feature chain
                Dim currentPoint As Esprit.Point = splitter.Item(i)
                'Split all the feature chain
                For Each featureChain As Esprit.FeatureChain In featureChains
                    If CallaNia.AnnexLibraries.EspritAnnex.FeatureUtilities.Split(featureChain, currentPoint) Then
                        actualSplitted = True
                        'Keep track of this feature chain if not already there
                        If Not newFeatureChains.Contains(featureChain) Then
                            newFeatureChains.Add(featureChain)
                        End If
                    End If
                Next
                'Take a point and split it by each bounded elements
                For j As Integer = boundedElements.Count - 1 To 0 Step -1
                    Dim boundedElement As Esprit.IGraphicObject = boundedElements.Item(j)
                    Dim boundedElementContinue As Boolean = False
                    Dim splitElements As List(Of Esprit.IGraphicObject) = Nothing
                    If SplitBoundElement(boundedElement, currentPoint, splitElements) Then
                        'Add the element to the new list of elements if no new object was generated (delete slutions too)
                        If splitElements.Count <> 2 Then
                            If Not newBoundedElements.Contains(boundedElement) Then
                                newBoundedElements.Add(boundedElement)
                            End If
                        Else
                            'The original element is deleted when splitted; remove it from the list of new elements
                            newBoundedElements.Remove(boundedElement)
                            'Remove the original element from the list
                            boundedElements.RemoveAt(j)
                        End If
                        'Update the list of all elements
                        boundedElements.AddRange(splitElements)
                        ' The new pieces join both the full list and the list for the next pass,
                        ' so later points can cut them again.
                        newBoundedElements.AddRange(splitElements)
                        'Mark all the new elements as Modified
                        newBoundedElements.ForEach(Sub(item As Esprit.IGraphicObject) item.Grouped = True)
                        'Set continue to "true"
                        boundedElementContinue = True
                    End If
                    'Set continue to "true"
                    If boundedElementContinue Then
                        actualSplitted = True
                    End If
                Next
                'Remove the point from the list if it couldn't split anything
                If Not actualSplitted Then splitter.RemoveAt(i)
            Next
            ' When every point has been dropped, no further pass could split anything.
            If Not splitter.Any Then Exit Do
            'Continue spliting until we have nothing more to split or there is nothing more to split with the new obejcts generated by this last splitting
            featureChains = newFeatureChains
            boundedElements = newBoundedElements
        Loop Until Not (boundedElements.Any OrElse featureChains.Any)
        ' A single refresh after all the splitting shows every change at once.
        CallaNia.AnnexLibraries.EspritAnnex.EspritManager.Document.Refresh()

        CallaNia.AnnexLibraries.EspritAnnex.ApplicationUtilities.StopProcessing()

    End Sub

#End Region

#Region " Symmetry "

    ''' <summary>
    ''' Copies the group into a temporary set, passes it to the library mirror routine with the
    ''' document's active plane, and then removes the set; an empty group stops the command before
    ''' any set is made.
    ''' </summary>
    Public Shared Sub XYSymmetry()

        If CallaNia.AnnexLibraries.EspritAnnex.GroupUtilities.GroupIsEmpty(My.Resources.GroupSelectBeforeRunning, My.Resources.XYSymmetryToolTip) Then Return

        Dim currentSelectionSet As Esprit.SelectionSet = CallaNia.AnnexLibraries.EspritAnnex.SelectionSetUtilities.GetSelectionSet
        currentSelectionSet.AddGroup()
        CallaNia.AnnexLibraries.EspritAnnex.SelectionSetUtilities.XYSymmetry(currentSelectionSet,
                                        CallaNia.AnnexLibraries.EspritAnnex.EspritManager.Document.ActivePlane, True)
        CallaNia.AnnexLibraries.EspritAnnex.SelectionSetUtilities.RemoveSelectionSet(currentSelectionSet)

    End Sub


#End Region

#End Region

End Class

#End Region
