' Drives the Analysis and Explore tabs of the solid properties control. Curvature buttons mark the
' application as processing, disable the control and start BackgroundWorker1 with a CurvatureType.
' The worker builds parametric curves on activeFaceSelection, measures their curvature range into
' activeCurvatureProperties, and RunWorkerCompleted shows the result and restores the flags.
' RefreshAnalysisVisualization samples the face on a percent grid, filling analysisPoints and
' analysisNormals in matching order; the smash buttons later turn these into document geometry.
' The Explore part forwards property grid selection changes, runs context menu actions on the
' selected object and keeps lazily built tag and caption tables.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritSolids
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Namespace CallaNia.EspritAddIns.SolidProperties
Partial Public Class SolidPropertiesControl
  Inherits System.Windows.Forms.UserControl

  Private Sub AnalysisFaceSelector_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles AnalysisFaceSelector.KeyUp
    FaceSelectorKeyUp(AnalysisFaceSelector, e.KeyCode)
    FormControlUtilities.CheckForTabKey(e, sender, AnalysisTabPage)
  End Sub
  Private Sub AnalysisFaceSelector_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles AnalysisFaceSelector.SelectionChangeCommitted
    SetFaceSelection(AnalysisFaceSelector)
  End Sub

  ''' <summary>
  ''' One handler serves every button and check box on the analysis tab, so each passes its key
  ''' events to CheckForTabKey with the same tab page.
  ''' </summary>
  Private Sub AnalysisTabPageControls_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles SmashNormalsButton.KeyUp, CurvatureUVButton.KeyUp, CurvatureVButton.KeyUp, CurvatureUButton.KeyUp,
            SmashGridButton.KeyUp, SmashCurvesCheckBox.KeyUp, DisplayGridCheckBox.KeyUp, DisplayNormalsCheckBox.KeyUp
    FormControlUtilities.CheckForTabKey(e, sender, AnalysisTabPage)
  End Sub

  ''' <summary>
  ''' Runs on the worker thread with the CurvatureType given to RunWorkerAsync. Clearing
  ''' activeCurvatureProperties first means a failed curve creation leaves Nothing for
  ''' RunWorkerCompleted to show, not the previous result.
  ''' </summary>
  Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
    Handles BackgroundWorker1.DoWork
    activeCurvatureProperties = Nothing
    Dim uIncrementPercent As Decimal = solidPropertyOptions.UIncrementPercent
    Dim vIncrementPercent As Decimal = solidPropertyOptions.VIncrementPercent
    Select Case CType(e.Argument, CurvatureType)
      Case CurvatureType.UV
        Dim curves As List(Of IComCurve)() = Nothing
        ' In the UV mesh, curves(0) feeds the U curvature range and curves(1) the V range. If mesh
        ' creation fails, nothing else happens in this case.
        If FeatureRecognitionUtilities.TryCreateParametricCurveMesh(activeFaceSelection, uIncrementPercent, vIncrementPercent, curves) Then
          Dim uCurvatureRange, vCurvatureRange As IEnumerable(Of Double)()
          Dim uSurveys, vSurveys As IEnumerable(Of Curve)
          Dim uzCurves As List(Of IComCurve) = curves(0)
          uSurveys = Nothing
          uCurvatureRange = FeatureRecognitionUtilities.GetCurvatureRange(uzCurves, uSurveys)
          Dim vzCurves As List(Of IComCurve) = curves(1)
          vSurveys = Nothing
          vCurvatureRange = FeatureRecognitionUtilities.GetCurvatureRange(vzCurves, vSurveys)
          ' Each range is an array of sequences: the maximum comes from its second element and the
          ' minimum from its first, for both U and V.
          activeCurvatureProperties = New SolidFaceCurvatureUV(uIncrementPercent, uCurvatureRange(1).Max, uCurvatureRange(0).Min, vIncrementPercent, vCurvatureRange(1).Max, vCurvatureRange(0).Min)
          ' The two undo commands run only after both ranges are measured, so GetCurvatureRange
          ' still sees the curves. The single-direction path below issues one undo instead.
          If Not SmashCurvesCheckBox.Checked Then
            document.Application.RunCommand(espCommands.espCmdUndo)
            document.Application.RunCommand(espCommands.espCmdUndo)
          End If
          document.Refresh()
        End If
      Case CurvatureType.U
        ' U curves are created with the V increment percent and V curves with the U increment
        ' percent. The matching grid direction menu item chooses between one set at that percent
        ' and a full set.
        TryCreateParametricCurves(UGridDirectionMenuItem.Checked, vIncrementPercent, espParametricCuttingDirection.espU)
      Case CurvatureType.V
        TryCreateParametricCurves(VGridDirectionMenuItem.Checked, uIncrementPercent, espParametricCuttingDirection.espV)
    End Select
  End Sub
  ''' <summary>
  ''' When singleDirection is True, TryCreateParametricCurvesAt builds curves at the one percentage.
  ''' Otherwise TryCreateParametricCurves builds a set stepped by incrementPercent. A failed attempt
  ''' returns early and leaves activeCurvatureProperties as Nothing.
  ''' </summary>
  Private Sub TryCreateParametricCurves(ByVal singleDirection As Boolean, ByVal incrementPercent As Decimal, ByVal primaryDirection As espParametricCuttingDirection)
    Dim uzCurves As List(Of IComCurve) = Nothing
    Dim uSurveys As IEnumerable(Of Curve)
    Dim uCurvatureRange As IEnumerable(Of Double)()
    If Not singleDirection Then
      If Not FeatureRecognitionUtilities.TryCreateParametricCurves(activeFaceSelection, primaryDirection, incrementPercent, uzCurves) Then Return
    Else
      ' For U on a face whose sense is opposite to its surface, the percent is mirrored. For
      ' example, 30 becomes 70, and that mirrored value is also what SolidFaceCurvatureU records.
      If primaryDirection = espParametricCuttingDirection.espU AndAlso Not activeFaceSelection.SameSenseAsSurface Then incrementPercent = 100 - incrementPercent
      Dim curves As IEnumerable(Of IComCurve) = Nothing
      If Not FeatureRecognitionUtilities.TryCreateParametricCurvesAt(activeFaceSelection, primaryDirection, incrementPercent, curves) Then Return
      uzCurves = curves.ToList
    End If
    uSurveys = Nothing
    uCurvatureRange = FeatureRecognitionUtilities.GetCurvatureRange(uzCurves, uSurveys)
    If primaryDirection = espParametricCuttingDirection.espU Then
      activeCurvatureProperties = New SolidFaceCurvatureU(incrementPercent, uCurvatureRange(1).Max, uCurvatureRange(0).Min)
    Else
      activeCurvatureProperties = New SolidFaceCurvatureV(incrementPercent, uCurvatureRange(1).Max, uCurvatureRange(0).Min)
    End If
    ' Undo runs after the range is measured unless the user chose to keep (smash) the curves.
    If Not SmashCurvesCheckBox.Checked Then document.Application.RunCommand(espCommands.espCmdUndo)
    document.Refresh()
  End Sub
  ''' <summary>
  ''' Runs on the UI thread. An error is reported, but the grid is still updated unless cancelled,
  ''' so after a failure it shows Nothing. The processing flags and Enabled are restored in every
  ''' case, undoing what CurvatureButtonClicked set.
  ''' </summary>
  Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
    Handles BackgroundWorker1.RunWorkerCompleted
    If e.Error IsNot Nothing Then
      System.Windows.Forms.MessageBox.Show(e.Error.Message)
    End If
    If Not e.Cancelled Then
      CurvatureProperties.SelectedObject = activeCurvatureProperties
      CurvatureProperties.ExpandAllGridItems()
    End If
    document.Application.CommandProcessingState = False
    document.Application.Processing = False
    Me.Enabled = True
  End Sub
  ''' <summary>
  ''' Disabling the control before RunWorkerAsync keeps a second click from starting the worker
  ''' while it is busy, which BackgroundWorker would reject with an exception.
  ''' </summary>
  Private Sub CurvatureButtonClicked(ByVal requestedCurvatureType As SolidPropertiesControl.CurvatureType)
    document.Application.CommandProcessingState = True
    document.Application.Processing = True
    Me.Enabled = False
    BackgroundWorker1.RunWorkerAsync(requestedCurvatureType)
  End Sub
  ''' <summary>
  ''' Without a selected face there is nothing to analyse, so the click is ignored and the worker
  ''' never starts.
  ''' </summary>
  Private Sub CurvatureUButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurvatureUButton.Click
    If activeFaceSelection Is Nothing Then Return
    CurvatureButtonClicked(CurvatureType.U)
  End Sub
  Private Sub CurvatureVButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurvatureVButton.Click
    If activeFaceSelection Is Nothing Then Return
    CurvatureButtonClicked(CurvatureType.V)
  End Sub
  Private Sub CurvatureUVButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurvatureUVButton.Click
    If activeFaceSelection Is Nothing Then Return
    CurvatureButtonClicked(CurvatureType.UV)
  End Sub
#Region "Smash Methods"

  ''' <summary>
  ''' Smashing is possible while either the grid or the normals are displayed.
  ''' </summary>
  Private Sub DisplayGridCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles DisplayGridCheckBox.CheckedChanged
    RefreshAnalysisVisualization()
    SmashGridButton.Enabled = DisplayGridCheckBox.Checked OrElse DisplayNormalsCheckBox.Checked
  End Sub

  ''' <summary>
  ''' The grid box is disabled while normals are shown, because the normals branch of
  ''' RefreshAnalysisVisualization takes precedence. It also stays disabled whenever the face
  ''' selector is disabled.
  ''' </summary>
  Private Sub DisplayNormalsCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles DisplayNormalsCheckBox.CheckedChanged
    DisplayGridCheckBox.Enabled = AnalysisFaceSelector.Enabled AndAlso Not DisplayNormalsCheckBox.Checked
    RefreshAnalysisVisualization()
    SmashGridButton.Enabled = DisplayGridCheckBox.Checked OrElse DisplayNormalsCheckBox.Checked
    SmashNormalsButton.Enabled = DisplayNormalsCheckBox.Checked
  End Sub

  ''' <summary>
  ''' Builds the U/V frame drawn at the face's 0% U and 0% V corner. Its parameters come from
  ''' activeFaceData, so that must match activeFaceSelection.
  ''' </summary>
  Private Sub RefreshAnalysisOriginVisualization()
    Dim surface As SolidSurface = activeFaceSelection.SolidSurface
    Dim uParam As Double = activeFaceData.GetUCoordinate(0D)
    Dim vParam As Double = activeFaceData.GetVCoordinate(0D)
    Dim normal As IComVector = surface.NormalAlong(uParam, vParam)
    ' Only the first three evaluated items are used: the position, then the two vectors taken as
    ' the U and V axes. ElementAtOrDefault yields Nothing if fewer come back.
    Dim points As IEnumerable(Of ComPoint) = surface.Evaluate(uParam, vParam, 1, 1).Cast(Of ComPoint)()
    ' The old frame is removed before a new one is built, so a forced refresh never leaves two
    ' origin frames in visualAttributes.
    If analysisOriginVisualization IsNot Nothing Then visualAttributes.Remove(analysisOriginVisualization)
    Dim linePoint As ComPoint = points.ElementAtOrDefault(0)
    Dim uVector As ComVector = ComGeometryUtilities.GetComVector(points.ElementAtOrDefault(1), True)
    Dim vVector As ComVector = ComGeometryUtilities.GetComVector(points.ElementAtOrDefault(2), True)
    ' V and the normal are flipped together for a reversed face, while U is left as is.
    If Not activeFaceSelection.SameSenseAsSurface Then
      vVector.Reverse()
      normal.Reverse()
    End If
    analysisOriginVisualization = VisualAttributeUtilities.GetVisualAttributeWithUVW(linePoint, uVector, vVector,
                                                                                     normal, My.Settings.AnalysisGridColor, My.Settings.AnalysisGridWeight)
    ' Only the U and V arms of the origin frame are shown.
    analysisOriginVisualization.W.Enabled = False
  End Sub

  ''' <summary>
  ''' Rebuilds the sample grid only when needed, then adds, hides or removes it according to the two
  ''' display check boxes. A forceRefresh also rebuilds the origin frame.
  ''' </summary>
  Private Sub RefreshAnalysisVisualization(Optional ByVal forceRefresh As Boolean = False)
    If activeFaceSelection Is Nothing Then Return
    If analysisOriginVisualization Is Nothing OrElse forceRefresh Then RefreshAnalysisOriginVisualization()
    ' The Contains check keeps the origin frame from being added twice on repeated refreshes.
    If Not visualAttributes.Contains(analysisOriginVisualization) Then visualAttributes.Add(analysisOriginVisualization)

    ' A rebuild happens when there is no grid yet, on a forced refresh, or when either increment
    ' differs from the values stored at the last rebuild.
    If analysisVisualization.Any() = False OrElse forceRefresh OrElse UPercent.Increment <> previousUCoordinateIncrement OrElse VPercent.Increment <> previousVCoordinateIncrement Then
      If analysisVisualization.Any() Then
        RemoveVisualizations(analysisVisualization)
        analysisVisualization.Clear()
      End If
      ' analysisSegments is cleared with the points, so SmashNormalsButton rebuilds segments for
      ' the new grid instead of reusing stale ones.
      analysisPoints.Clear()
      analysisNormals.Clear()
      analysisSegments.Clear()
      Dim surface As SolidSurface = activeFaceSelection.SolidSurface
      ' In UV mode with minimum 0, maximum 100 and increment 25, U takes 0, 25, 50, 75 and 100.
      ' When the V direction item is checked, uStart and uEnd are both 25, giving a single U
      ' column across all V values; the U direction item fixes V the same way.
      Dim uStart As Decimal = If(VGridDirectionMenuItem.Checked, UPercent.Increment, UPercent.Minimum)
      Dim uEnd As Decimal = If(VGridDirectionMenuItem.Checked, UPercent.Increment, UPercent.Maximum)
      Dim vStart As Decimal = If(UGridDirectionMenuItem.Checked, VPercent.Increment, VPercent.Minimum)
      Dim vEnd As Decimal = If(UGridDirectionMenuItem.Checked, VPercent.Increment, VPercent.Maximum)
      For uPercentValue As Decimal = uStart To uEnd Step UPercent.Increment
        For vPercentValue As Decimal = vStart To vEnd Step VPercent.Increment
          Dim uParam As Double = activeFaceData.GetUCoordinate(uPercentValue)
          Dim vParam As Double = activeFaceData.GetVCoordinate(vPercentValue)
          Dim point As IComPoint = surface.PointAlong(uParam, vParam)
          ' analysisPoints and analysisNormals are filled in the same order, so index i in one
          ' matches index i in the other; SmashNormalsButton_Click relies on this.
          analysisPoints.Add(point)
          Dim normal As IComVector = surface.NormalAlong(uParam, vParam)
          If Not activeFaceSelection.SameSenseAsSurface Then normal.Reverse()
          analysisNormals.Add(normal)
          analysisVisualization.Add(VisualAttributeUtilities.GetVisualAttributeWithW(point, normal,
                                                                                     My.Settings.AnalysisGridColor, My.Settings.AnalysisGridWeight))
          If VPercent.Increment = 0 Then Exit For ' in case Step is zero for increment
        Next
        If UPercent.Increment = 0 Then Exit For ' in case Step is zero for increment
      Next
      previousUCoordinateIncrement = UPercent.Increment
      previousVCoordinateIncrement = VPercent.Increment
      ' The new items are not yet shown. WEnabled is set True so that the grid branch below runs
      ' its disable pass on them and the normals branch skips its enable pass.
      analysisVisualizationVisible = False
      WEnabled = True
    End If
    ' Normals take precedence over the grid. The W flag is toggled across all items only when its
    ' state must change, and the visible flag prevents adding the items twice.
    If DisplayNormalsCheckBox.Checked Then
      If Not WEnabled Then
        analysisVisualization.ForEach(Sub(item) item.W.Enabled = True)
        WEnabled = True
      End If
      If Not analysisVisualizationVisible Then
        AddVisualizations(analysisVisualization)
        analysisVisualizationVisible = True
      End If
    ElseIf DisplayGridCheckBox.Checked Then
      If WEnabled Then
        analysisVisualization.ForEach(Sub(item) item.W.Enabled = False)
        WEnabled = False
      End If
      If Not analysisVisualizationVisible Then
        AddVisualizations(analysisVisualization)
        analysisVisualizationVisible = True
      End If
    Else
      RemoveVisualizations(analysisVisualization)
      analysisVisualizationVisible = False
    End If
    document.Refresh()
  End Sub

  ''' <summary>
  ''' The document is refreshed only if AddGeometry reports that something was added.
  ''' </summary>
  Private Sub SmashGridButton_Click(sender As Object, e As EventArgs) Handles SmashGridButton.Click
    If ComGeometryUtilities.AddGeometry(analysisPoints.Cast(Of ComGeoBase)).Any Then document.Refresh()
  End Sub
  ''' <summary>
  ''' Segments are built once per grid rebuild; while analysisSegments is non-empty, later clicks
  ''' reuse them.
  ''' </summary>
  Private Sub SmashNormalsButton_Click(sender As Object, e As EventArgs) Handles SmashNormalsButton.Click
    If analysisSegments.Any = False Then
      For index As Integer = 0 To analysisPoints.Count - 1
        Dim point As IComPoint = analysisPoints(index)
        Dim normal As IComVector = analysisNormals.ElementAt(index)
        ' The segment length follows the document unit system, inch or metric. Each segment runs
        ' from the grid point along its face-oriented normal.
        Dim smashNormalsLength As Double = If(document.SystemUnit = espUnitType.espENGLISH, solidPropertyOptions.SmashNormalsLengthInch, solidPropertyOptions.SmashNormalsLengthMetric)
        Dim normalPoint As ComPoint = ComGeometryUtilities.GetComPoint(point, normal, smashNormalsLength)
        Dim segment As ComSegment = ComGeometryUtilities.GetComSegment(point, normalPoint)
        analysisSegments.Add(segment)
      Next
    End If
    If ComGeometryUtilities.AddGeometry(analysisSegments.Cast(Of ComGeoBase)).Any Then document.Refresh()
  End Sub

  ''' <summary>
  ''' A snapshot of the percent is taken only when CheckForTabKey returns True, for comparison in
  ''' the Validated handler.
  ''' </summary>
  Private Sub UIncrementTextBox2_KeyUp(sender As Object, e As KeyEventArgs) Handles UIncrementTextBox2.KeyUp
    If FormControlUtilities.CheckForTabKey(e, UIncrementTextBox2, AnalysisTabPage, True) Then previousUIncrementPercent = solidPropertyOptions.UIncrementPercent
  End Sub
  Private Sub VIncrementTextBox2_KeyUp(sender As Object, e As KeyEventArgs) Handles VIncrementTextBox2.KeyUp
    If FormControlUtilities.CheckForTabKey(e, VIncrementTextBox2, AnalysisTabPage, True) Then previousVIncrementPercent = solidPropertyOptions.VIncrementPercent
  End Sub
  ''' <summary>
  ''' A missing snapshot counts as a change, so the increment is applied and the grid refreshed. An
  ''' unchanged value returns the selection to the text box instead. The snapshot is always cleared,
  ''' so each comparison starts fresh.
  ''' </summary>
  Private Sub UIncrementTextBox2_Validated(sender As Object, e As EventArgs) Handles UIncrementTextBox2.Validated
    If previousUIncrementPercent Is Nothing OrElse solidPropertyOptions.UIncrementPercent <> previousUIncrementPercent Then
      UPercent.Increment = solidPropertyOptions.UIncrementPercent
      RefreshAnalysisVisualization()
    Else
      UIncrementTextBox2.Select()
    End If
    previousUIncrementPercent = Nothing
  End Sub
  Private Sub VIncrementTextBox2_Validated(sender As Object, e As EventArgs) Handles VIncrementTextBox2.Validated
    If previousVIncrementPercent Is Nothing OrElse solidPropertyOptions.VIncrementPercent <> previousVIncrementPercent Then
      VPercent.Increment = solidPropertyOptions.VIncrementPercent
      RefreshAnalysisVisualization()
    Else
      VIncrementTextBox2.Select()
    End If
    previousVIncrementPercent = Nothing
  End Sub

  ''' <summary>
  ''' The three direction items act as one exclusive choice. A forced refresh is needed because the
  ''' grid bounds change even when the increments do not.
  ''' </summary>
  Private Sub UGridMenuItem_Click(sender As Object, e As EventArgs) Handles UGridDirectionMenuItem.Click
    VGridDirectionMenuItem.Checked = False
    UVGridDirectionMenuItem.Checked = False
    RefreshAnalysisVisualization(True)
  End Sub

  Private Sub VGridMenuItem_Click(sender As Object, e As EventArgs) Handles VGridDirectionMenuItem.Click
    UGridDirectionMenuItem.Checked = False
    UVGridDirectionMenuItem.Checked = False
    RefreshAnalysisVisualization(True)
  End Sub

  Private Sub UVGridMenuItem_Click(sender As Object, e As EventArgs) Handles UVGridDirectionMenuItem.Click
    UGridDirectionMenuItem.Checked = False
    VGridDirectionMenuItem.Checked = False
    RefreshAnalysisVisualization(True)
  End Sub

#End Region ' Smash Methods

#Region "Explore Window Variables & Subs"

  ''' <summary>
  ''' The first selection, with no old item, is ignored. A sender in
  ''' ignoreNextSelectedGridItemChanged has exactly one change skipped, and its entry is consumed.
  ''' Otherwise the change is recorded as coming from the Explore tab and forwarded.
  ''' </summary>
  Private Sub ExploreDetailsGrid_SelectedGridItemChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles ExploreDetailsGrid.SelectedGridItemChanged
    If e.OldSelection Is Nothing Then Return
    If ignoreNextSelectedGridItemChanged.Contains(sender) Then
      ignoreNextSelectedGridItemChanged.Remove(sender)
      Return
    End If
    lastSelectedGridItemFrom = GridItemSource.ExploreTab
    SelectedGridItemChanged(e.NewSelection, True)
  End Sub
  ''' <summary>
  ''' Fixed English format strings, built on first use, with {0} filled by the caller. Only these
  ''' five entity types have entries.
  ''' </summary>
  Private ReadOnly Property EntityTagTextSafe As Dictionary(Of SolidEntityType, String)
    Get
      If _EntityTagTextSafe Is Nothing Then _EntityTagTextSafe =
          New Dictionary(Of SolidEntityType, String) From {
            {SolidEntityType.espSolidBody, "Body {0}"},
            {SolidEntityType.espSolidEdge, "Edge {0}"},
            {SolidEntityType.espSolidFace, "Face {0}"},
            {SolidEntityType.espSolidLoop, "Loop {0}"},
            {SolidEntityType.espSolidVertex, "Vertex {0}"}}
      Return _EntityTagTextSafe
    End Get
  End Property
  ''' <summary>
  ''' The same keys as EntityTagTextSafe, but the text comes from the project resources.
  ''' </summary>
  Private ReadOnly Property EntityTagText As Dictionary(Of SolidEntityType, String)
    Get
      If _EntityTagText Is Nothing Then _EntityTagText =
          New Dictionary(Of SolidEntityType, String) From {
            {SolidEntityType.espSolidBody, My.Resources.BodyTag},
            {SolidEntityType.espSolidEdge, My.Resources.EdgeTag},
            {SolidEntityType.espSolidFace, My.Resources.FaceTag},
            {SolidEntityType.espSolidLoop, My.Resources.LoopTag},
            {SolidEntityType.espSolidVertex, My.Resources.VertexTag}}
      Return _EntityTagText
    End Get
  End Property
  ''' <summary>
  ''' Caption formats for the details group, with the same five keys and {0} placeholder as the tag
  ''' tables.
  ''' </summary>
  Private ReadOnly Property ExploreDetailsGroupTextSafe As Dictionary(Of SolidEntityType, String)
    Get
      If _ExploreDetailsGroupTextSafe Is Nothing Then _ExploreDetailsGroupTextSafe =
          New Dictionary(Of SolidEntityType, String) From {
            {SolidEntityType.espSolidBody, "Body {0} Details"},
            {SolidEntityType.espSolidEdge, "Edge {0} Details"},
            {SolidEntityType.espSolidFace, "Face {0} Details"},
            {SolidEntityType.espSolidLoop, "Loop {0} Details"},
            {SolidEntityType.espSolidVertex, "Vertex {0} Details"}}
      Return _ExploreDetailsGroupTextSafe
    End Get
  End Property
  Private ReadOnly Property ExploreDetailsGroupText As Dictionary(Of SolidEntityType, String)
    Get
      If _ExploreDetailsGroupText Is Nothing Then _ExploreDetailsGroupText =
          New Dictionary(Of SolidEntityType, String) From {
            {SolidEntityType.espSolidBody, My.Resources.BodyDetails},
            {SolidEntityType.espSolidEdge, My.Resources.EdgeDetails},
            {SolidEntityType.espSolidFace, My.Resources.FaceDetails},
            {SolidEntityType.espSolidLoop, My.Resources.LoopDetails},
            {SolidEntityType.espSolidVertex, My.Resources.VertexDetails}}
      Return _ExploreDetailsGroupText
    End Get
  End Property
#End Region ' Explore Window Variables & Subs

#Region "Explore Window Context Menu Subs"
  ''' <summary>
  ''' Every context menu action works on whatever object the Explore details grid currently holds.
  ''' </summary>
  Private Sub CenterViewMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CenterViewMenuItem.Click
    CenterView(ExploreDetailsGrid.SelectedObject)
  End Sub
  Private Sub CreateBoundingBoxMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateBoundingBoxMenuItem.Click
    CreateBoundingBox(ExploreDetailsGrid.SelectedObject)
  End Sub
  Private Sub CreateBoundingSolidMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateBoundingSolidMenuItem.Click
    CreateBoundingSolid(ExploreDetailsGrid.SelectedObject)
  End Sub
  Private Sub FitViewMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FitViewMenuItem.Click
    FitView(ExploreDetailsGrid.SelectedObject)
  End Sub
  Private Sub mnuCreateFacingFeaturesAllSides_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateFacingFeaturesAllSides.Click
    CreateFacingFeatures(ExploreDetailsGrid.SelectedObject, BoudingSolidData.FacingFeatureSides.AllSides)
  End Sub
  Private Sub mnuCreateFacingFeaturesAllExcepBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateFacingFeaturesAllExcepBottom.Click
    CreateFacingFeatures(ExploreDetailsGrid.SelectedObject, BoudingSolidData.FacingFeatureSides.AllExceptBottom)
  End Sub
  Private Sub mnuCreateFacingFeaturesTopOnly_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateFacingFeaturesTopOnly.Click
    CreateFacingFeatures(ExploreDetailsGrid.SelectedObject, BoudingSolidData.FacingFeatureSides.TopOnly)
  End Sub

  ''' <summary>
  ''' The first check that succeeds wins: the item as IBrowsableItems, then the item as
  ''' ComPointData, and finally its parent as ComPointData. The result of the last attempt is not
  ''' used.
  ''' </summary>
  Private Sub ResetSelectedGridItem(ByVal propertyGrid As PropertyGrid)
    Dim gridItem As GridItem = propertyGrid.SelectedGridItem
    If gridItem Is Nothing Then Return
    If TryResetGridItemToRoot(Of IBrowsableItems)(propertyGrid, gridItem) Then Return
    If TryResetGridItemToRoot(Of ComPointData)(propertyGrid, gridItem) Then Return
    If Not gridItem.Parent Is Nothing Then TryResetGridItemToRoot(Of ComPointData)(propertyGrid, gridItem.Parent)
  End Sub
  ''' <summary>
  ''' Center view depends on enabled alone, while the other items also need a non-vertex selection.
  ''' With enabled True and vertexSelected True, only center view is enabled.
  ''' </summary>
  Private Sub SetExploreSubElementMenuItemsEnabled(ByVal enabled As Boolean, Optional ByVal vertexSelected As Boolean = False)
    itemBrowserDialogCenterViewMenuItem.Enabled = enabled
    enabled = enabled AndAlso Not vertexSelected
    itemBrowserDialogFitViewMenuItem.Enabled = enabled
    itemBrowserDialogCreateBoundingBoxMenuItem.Enabled = enabled
    itemBrowserDialogCreateBoundingSolidMenuItem.Enabled = enabled
    itemBrowserDialogCreateFacingFeaturesMenuItem.Enabled = enabled
    itemBrowserDialogSmashMenuItem.Enabled = enabled
  End Sub
#End Region ' Explore Window Context Menu Subs

End Class
End Namespace
