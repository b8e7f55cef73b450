' Draws temporary geometry in the document when a property-grid row is selected, and sets up the
' lookup tables and grid bindings that the rest of the control uses. Selection resolves a point,
' vector, bounding box or hole axis from the selected row or its ancestors. It then redraws a
' dashed box with axis-coloured edges, an evaluation point, or an axis segment. Each drawing is
' kept in its own field, so the old one is removed before a new one is added, with one document
' refresh at the end. Grid columns get fitted widths, and the first minimum width computed for
' each property name is cached and reused.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.ComUnits
Imports CallaNia.AnnexLibraries.EspritUserFeaturesPlatform
Imports CallaNia.AnnexLibraries.EspritUtility

Namespace CallaNia.EspritAddIns.SolidProperties
Partial Public Class SolidPropertiesControl
  Inherits UserControl

#Region "Private declarations"

#End Region

#Region "Properties handling explore selected item visualization"

  ''' <summary>
  ''' A point or vector is taken from the selected row or its parent, and a box or hole axis from
  ''' one or two levels higher. So a row holding a point whose parent row holds a BoundingBoxData
  ''' finds both, and so does a coordinate row one level below that point. If no point or vector is
  ''' found, only the cleanup branch runs.
  ''' </summary>
  Private Sub SelectedGridItemChanged(ByVal newSelection As GridItem)

    'Verify the new status of the property browser
    Dim currentPoint As ComPointData = TryGetValueOrParentValue(Of ComPointData)(newSelection)
    Dim currentVector As ComVectorData = TryGetValueOrParentValue(Of ComVectorData)(newSelection)
    'Check if a point or vector item is selected
    If currentPoint IsNot Nothing OrElse currentVector IsNot Nothing Then
      'Make sure only 2D elements in plane visualized.
      CheckActivePlane()
      'Visualize the bounding box
      Dim selectedBoundingBox As BoundingBoxData = TryGetParentValueOrGrandParentValue(Of BoundingBoxData)(newSelection)
      ' A hole axis is looked up only when no bounding box was found, so a point inside a box is
      ' always shown in the box context and any axis drawing is removed.
      Dim curveAxis As ComVectorDataHoleAxis = Nothing
      'Check if a bounding box item is selected
      If selectedBoundingBox IsNot Nothing Then
        'check if a direction is selected
        Dim direction As BoundingBoxDirection? = Nothing
        If currentVector IsNot Nothing Then
          ' A direction is derived only for vector rows; for a point row it stays Nothing.
          ' Comparing two empty Nullable values with Equals gives True, so reselecting the same
          ' box without a vector causes no redraw.
          direction = GetBoundingBoxDirection(currentVector, newSelection.PropertyDescriptor.Name)
        End If
        'Check if a change in visualization is required
        If (Not ReferenceEquals(selectedBoundingBox, lastBoundingBoxVisualized)) OrElse (Not direction.Equals(lastBoundingBoxDirection)) Then
          'Visualize the bounding box.
          VisualizeBoundingBox(selectedBoundingBox, direction)
        End If
      Else
        'Check if a curve axis is selected
        curveAxis = TryGetParentValueOrGrandParentValue(Of ComVectorDataHoleAxis)(newSelection)
        'Remove bounding box visualization
        lastBoundingBoxVisualized = Nothing
        ' Clearing the remembered box means the next selection of any box, even the same one, is
        ' redrawn.
        If boundingBoxVisualization.Any() Then RemoveVisualizations(boundingBoxVisualization, True)
      End If
      'Check if a point is selected that is possibly in combination with a bounding box or a curve axis.
      If currentPoint IsNot Nothing AndAlso (selectedBoundingBox IsNot Nothing OrElse curveAxis IsNot Nothing) Then
        ' The marker is moved into the same reference frame used to build the box segments, so it
        ' lines up with the box or axis drawn beside it.
        VisualizePointItem(currentPoint, BoundingBoxData.ReferenceMatrix)
      Else
        ' A point with neither a box nor an axis above it is not drawn, and any earlier marker is
        ' cleared.
        RemoveVisualization(pointItemVisualization, True)
      End If
      'Check if a vector is selected that is a curve axis
      If curveAxis IsNot Nothing Then
        ' The axis is drawn in the same reference frame as the point, so both line up in the view.
        VisualizeVectorItem(curveAxis, BoundingBoxData.ReferenceMatrix)
      Else
        RemoveVisualization(vectorItemVisualization, True)
      End If
      ' One refresh after all additions and removals, so intermediate states are not shown.
      document.Refresh()
    ElseIf RemoveExploreGridItemsVisualizations() Then
      ' Refreshes only when that call returns True, which avoids a redraw for rows unrelated to
      ' geometry.
      document.Refresh()
    End If

  End Sub

  ''' <summary>
  ''' Returns Nothing when neither the row nor its parent holds a value of type T.
  ''' </summary>
  Private Function TryGetValueOrParentValue(Of T As Class)(item As GridItem) As T

    Dim current = TryCast(item.Value, T)
    If current Is Nothing Then current = TryCast(item.Parent.Value, T)
    Return current

  End Function

  ''' <summary>
  ''' Looks only at ancestors, never at the row itself, so a box row selected directly is not found
  ''' by this helper.
  ''' </summary>
  Private Function TryGetParentValueOrGrandParentValue(Of T As Class)(item As GridItem) As T

    Dim current As T = TryCast(item.Parent.Value, T)
    ' For a top-level row's child the grandparent is missing, so the lookup stops here instead of
    ' reading a missing parent.
    If current Is Nothing AndAlso item.Parent.Parent Is Nothing Then Return Nothing
    If current Is Nothing Then current = TryCast(item.Parent.Parent.Value, T)
    Return current

  End Function

#End Region

#Region "Geometry based menu items handling"

  Private Function IsRevolved(ByVal faceData As SolidFaceData) As Boolean

    ' A pure type test on the face details, with no geometric check.
    Return TypeOf faceData.FaceTypeDetails Is IRevolvedFaceData

  End Function

  Private Sub SetFaceDataTypeBasedMenuItemsAvailable()

    ' Both items are hidden first, so each call starts from a known state and a missing active
    ' face leaves both hidden.
    mnuCenterAxis.Available = False
    mnuCreateWallFeature.Available = False
    'Wall and center axis features require face to be revolved
    If activeFaceData IsNot Nothing Then
      ' The revolved test comes first, so the planar test only runs for faces that are not
      ' revolved, and at most one of the two items becomes available.
      If IsRevolved(activeFaceData) Then
        mnuCenterAxis.Available = True
      ElseIf SolidEntityUtilities.IsPlanar(activeFaceSelection) Then
        mnuCreateWallFeature.Available = True
      End If
    End If

  End Sub

#End Region

#Region "Descriptors"

  Private Sub SetBodyTypeDescriptor()

    ' A new dictionary replaces the shared static map on every call, so calling this again does
    ' not fail on duplicate keys.
    SolidBodyDataGeneral.BodyTypeDescriptor = New Dictionary(Of EspritSolids.espSolidBodyType, String) From {
      {EspritSolids.espSolidBodyType.espSolidAcorn, My.Resources.BodyTypeAcorn},
      {EspritSolids.espSolidBodyType.espSolidGeneral, My.Resources.BodyTypeGeneral},
      {EspritSolids.espSolidBodyType.espSolidPlanar, My.Resources.BodyTypeGeneral}, 'espSolidPlanar not implemented, fallback for espSolidGeneral
      {EspritSolids.espSolidBodyType.espSolidSheet, My.Resources.BodyTypeSheet},
      {EspritSolids.espSolidBodyType.espSolidSolid, My.Resources.BodyTypeSolid},
      {EspritSolids.espSolidBodyType.espSolidUnknown, My.Resources.BodyTypeUnknown},
      {EspritSolids.espSolidBodyType.espSolidWire, My.Resources.BodyTypeWire}
    }

  End Sub

  Private Sub SetSolidEntityDescriptors()

    ' Keys are Integer, so the enum members are widened. One table holds captions for the relation
    ' lists, and the next holds the entity kinds.
    SolidEntityDescriptors.BrowsableItemsTypeDescriptor = New Dictionary(Of Integer, String) From {
      {EspritSolids.espSolidEntity.espSolidEntityBodyFace, My.Resources.FacesOnBodyTagged},
      {EspritSolids.espSolidEntity.espSolidEntityFaceFaceAdjacentFace, My.Resources.FacesAdjacentToFaceTagged},
      {EspritSolids.espSolidEntity.espSolidEntityLoopFaceAdjacentFace, My.Resources.FacesAdjacentToLoopTagged},
      {EspritSolids.espSolidEntity.espSolidEntityEdgeFaceAdjacentFace, My.Resources.FacesAdjacentToEdgeTagged},
      {EspritSolids.espSolidEntity.espSolidEntityVertexFaceAdjacentFace, My.Resources.FacesAdjacentToVertexTagged},
      {EspritSolids.espSolidEntity.espSolidEntityFaceLoop, My.Resources.LoopsOnFaceTagged},
      {EspritSolids.espSolidEntity.espSolidEntityEdgeLoop, My.Resources.LoopsContainingEdgeTagged},
      {EspritSolids.espSolidEntity.espSolidEntityVertexLoop, My.Resources.LoopsContainingVertexTagged},
      {EspritSolids.espSolidEntity.espSolidEntityFaceEdge, My.Resources.EdgesOnFaceTagged},
      {EspritSolids.espSolidEntity.espSolidEntityLoopEdge, My.Resources.EdgesOnLoopTagged},
      {EspritSolids.espSolidEntity.espSolidEntityVertexEdge, My.Resources.EdgesAdjacentToVertexTagged},
      {EspritSolids.espSolidEntity.espSolidEntityFaceVertex, My.Resources.VerticesOnFaceTagged},
      {EspritSolids.espSolidEntity.espSolidEntityLoopVertex, My.Resources.VerticesOnLoopTagged},
      {EspritSolids.espSolidEntity.espSolidEntityEdgeVertex, My.Resources.VerticesOnEdgeTagged},
      {EspritSolids.espSolidEntity.espSolidEntityBodyVertex, My.Resources.VerticesOnBodyTagged}
    }

    SolidEntityDescriptors.SolidEntityTypeDescriptor = New Dictionary(Of Integer, String) From {
      {SolidEntityInfoType.espEntityBody, My.Resources.IsBody},
      {SolidEntityInfoType.espEntityFace, My.Resources.IsFace},
      {SolidEntityInfoType.espEntityLoop, My.Resources.IsLoop},
      {SolidEntityInfoType.espEntityEdge, My.Resources.IsEdge},
      {SolidEntityInfoType.espEntityVertex, My.Resources.IsVertex}
    }

  End Sub

  Private Sub SetSurfaceTypeDescriptor()

    ' As with the other descriptors, the shared map is rebuilt on every call rather than extended.
    SolidSurfaceData.SurfaceTypeDescriptor = New Dictionary(Of EspritSolids.SolidSurfaceType, String) From {
      {EspritSolids.SolidSurfaceType.Blend, My.Resources.FaceTypeBlend},
      {EspritSolids.SolidSurfaceType.Cone, My.Resources.FaceTypeCone},
      {EspritSolids.SolidSurfaceType.Cylinder, My.Resources.FaceTypeCylinder},
      {EspritSolids.SolidSurfaceType.Nurb, My.Resources.FaceTypeNurb},
      {EspritSolids.SolidSurfaceType.Offset, My.Resources.FaceTypeOffset},
      {EspritSolids.SolidSurfaceType.Plane, My.Resources.FaceTypePlane},
      {EspritSolids.SolidSurfaceType.Sphere, My.Resources.FaceTypeSphere},
      {EspritSolids.SolidSurfaceType.Spun, My.Resources.FaceTypeSpun},
      {EspritSolids.SolidSurfaceType.Swept, My.Resources.FaceTypeSwept},
      {EspritSolids.SolidSurfaceType.Torus, My.Resources.FaceTypeTorus},
      {EspritSolids.SolidSurfaceType.Unknown, My.Resources.FaceTypeUnknown}
    }

  End Sub

#End Region

#Region "UI binding setup and layout formatting"

  ''' <summary>
  ''' Columns are generated from the data source, so DataSource must be set before the columns below
  ''' are looked up by name.
  ''' </summary>
  Private Sub SetDataBindings(Optional ByVal resetSelectionHistory As Boolean = False)

    'Create binding between data and widgets
    Dim bodiesData As SolidBodiesData = SolidEntitiesData.SolidBodiesData
    'Set the data source
    BodyTypesGrid.DataSource = bodiesData.Items
    'Get the column information
    With BodyTypesGrid.Columns
      ' Kept in a field so other code can find the face-colours column by index.
      bodyTypesGridFaceColorsColumnIndex = .Item("FaceColors").Index
      .Item("CadFile").Visible = False
      .Item("IsClosed").Visible = False
      .Item("SolidKey").Visible = False
      ' Moves Tag to the first displayed position without changing its index in the collection.
      .Item("Tag").DisplayIndex = 0
    End With
    ' Runs after hiding columns, so the hidden ones are skipped when widths are fitted.
    UpdateColumnWidths(BodyTypesGrid)
    ' Both selectors are bound to the same Tags object.
    FaceColorsBodySelector.DataSource = bodiesData.Tags
    FaceTypesBodySelector.DataSource = bodiesData.Tags
    'Reset face selection history
    If resetSelectionHistory Then faceSelectionHistory = New BindingList(Of Integer)
    ' Face colours and types are refreshed after binding, so they use the new bodies data.
    RefreshFaceColorsAndFaceTypes()

  End Sub

  ''' <summary>
  ''' Clearing first is required because adding a second Text binding to a control raises an
  ''' exception.
  ''' </summary>
  Private Sub SetDataBindings(ByVal editBox As TextBox, ByVal dataSource As Object, ByVal dataMember As String)

    With editBox
      With .DataBindings
        .Clear()
        .Add("Text", dataSource, dataMember)
      End With
    End With

  End Sub

  Private Sub SetMinimumWidth(ByVal column As DataGridViewColumn)

    With column
      Dim existingMinimumWidth As Integer
      ' Cached by property name, so a name seen before reuses its first minimum even on another
      ' grid, and the header is not measured again.
      If minimumColumnWidth.TryGetValue(.DataPropertyName, existingMinimumWidth) Then
        .MinimumWidth = existingMinimumWidth
      Else
        .MinimumWidth = 2
        .SortMode = DataGridViewColumnSortMode.NotSortable
        'To determine the width of the column as it would be if fully displayed, the "header" is always sufficient to check, but sometimes the content is wider.
        'This is in particular the cas for boolean columns.
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        ' Sizing to the header makes Width the header-fit width, and two thirds of it becomes the
        ' minimum. For example, a 100-pixel header gives 66, while a width of 3 or less gives 2.
        .MinimumWidth = If(.Width > 3, (.Width * 2) \ 3, 2)
        ' Add throws on a duplicate key, but the TryGetValue branch above ensures each name is
        ' only added once.
        minimumColumnWidth.Add(.DataPropertyName, .MinimumWidth)
      End If
    End With

  End Sub

  ''' <summary>
  ''' Hidden columns are left untouched. Visible ones get a fitted width, then auto-sizing is
  ''' switched off so the user can resize them.
  ''' </summary>
  Private Sub UpdateColumnWidth(ByVal column As DataGridViewColumn)

    With column
      If .Visible Then
        'Make sure the minimum width is set correctly
        SetMinimumWidth(column)
        'By default the specified minimum will prevail in case of a frozen row, however not in case of an unfrozen row.
        .AutoSizeMode = CType(If(.Frozen, DataGridViewAutoSizeColumnMode.AllCells, DataGridViewAutoSizeColumnMode.DisplayedCells), DataGridViewAutoSizeColumnMode)
        ' Read while the auto-size mode is active, so Width holds the fitted value.
        Dim newWidth As Integer = .Width
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        .Resizable = DataGridViewTriState.True
        ' Reassigned after auto-sizing is off, so the fitted width becomes a fixed width instead
        ' of snapping back.
        .Width = newWidth
      End If
    End With

  End Sub

  ''' <summary>
  ''' Every column is passed in, and UpdateColumnWidth itself skips the hidden ones.
  ''' </summary>
  Private Sub UpdateColumnWidths(ByVal grid As DataGridView)

    With grid
      For index As Integer = 0 To .ColumnCount - 1
        UpdateColumnWidth(.Columns(index))
      Next
      'Make sure the changes are reflected properly
      .Refresh()
    End With

  End Sub

#End Region

#Region "Visualization helper methods"

  ''' <summary>
  ''' The first index of the segment array is the axis row, and it selects both the colour and the
  ''' weight. With direction Y (1), row 1 is drawn green at double weight, while rows 0 and 2 are
  ''' red and blue at normal weight. Empty segment slots are skipped.
  ''' </summary>
  Private Sub VisualizeBoundingBox(ByVal boxData As BoundingBoxData, Optional ByVal direction As BoundingBoxDirection? = Nothing)

    'Check if another bounding box is currently visualized.
    If boundingBoxVisualization.Any() Then RemoveVisualizations(boundingBoxVisualization, True)
    'Visualize the geometry
    Dim firstCorner As EspritGeometry.ComPoint = boxData.FirstCorner.CopyToNew
    Dim secondCorner As EspritGeometry.ComPoint = boxData.SecondCorner.CopyToNew
    'Get segments.
    Dim segments As EspritGeometry.ComSegment(,) = ComGeometryUtilities.CreateBoxLocal(firstCorner, secondCorner, BoundingBoxData.ReferenceMatrix, False)
    ' Indexed by the row number, so the first dimension of the segment array must stay within 0 to
    ' 2.
    Dim colorMap As Color() = {Color.Red, Color.Green, Color.Blue}
    Dim attributes = boundingBoxVisualization
    For index1 As Integer = segments.GetLowerBound(0) To segments.GetUpperBound(0)
      Dim lineWeight As EspritConstants.espLineWeight = If(direction.HasValue AndAlso (direction.Value = index1), EspritConstants.espLineWeight.espLineWeightDouble, EspritConstants.espLineWeight.espLineWeightNormal)
      For index2 As Integer = segments.GetLowerBound(1) To segments.GetUpperBound(1)
        If segments(index1, index2) IsNot Nothing Then
          attributes.Add(VisualAttributeUtilities.GetVisualAttribute(segments(index1, index2), colorMap(index1), lineWeight, EspritConstants.espLineType.espLineDashed, False))
        End If
      Next
    Next

    'Visualize
    AddVisualizations(boundingBoxVisualization)
    'Set the reference
    lastBoundingBoxVisualized = boxData
    ' The stored box and direction let SelectedGridItemChanged skip a redraw when neither has
    ' changed.
    lastBoundingBoxDirection = direction

  End Sub

  Private Sub VisualizePointItem(ByVal pointData As ComPointData, Optional ByVal matrix As EspritGeometryBase.IComMatrix = Nothing)

    ' Only one point marker exists at a time: the previous one is removed before the new one is
    ' created.
    RemoveVisualization(pointItemVisualization, True)
    Dim newPoint As EspritGeometry.ComPoint = pointData.CopyToNew
    ' The matrix is applied to the new point through IManipulation, not to pointData.
    If matrix IsNot Nothing Then CType(newPoint, EspritGeometryBase.IManipulation).ManipulateByMatrix(matrix, False)
    pointItemVisualization = VisualAttributeUtilities.GetVisualAttribute(newPoint, solidPropertyOptions.EvaluationPointColor, EspritConstants.espLineWeight.espLineWeightTriple, EspritConstants.espLineType.espLineSolid, False)
    visualAttributes.Add(pointItemVisualization)

  End Sub

  ''' <summary>
  ''' Same pattern as VisualizePointItem, but with a fixed orange, double-weight, dashed style.
  ''' </summary>
  Private Sub VisualizeVectorItem(ByVal vectorData As ComVectorDataHoleAxis, Optional ByVal matrix As EspritGeometryBase.IComMatrix = Nothing)

    RemoveVisualization(vectorItemVisualization, True)
    Dim newSegment As EspritGeometry.ComSegment = vectorData.CopyToNew
    If matrix IsNot Nothing Then CType(newSegment, EspritGeometryBase.IManipulation).ManipulateByMatrix(matrix, False)
    vectorItemVisualization = VisualAttributeUtilities.GetVisualAttribute(newSegment, Color.Orange, EspritConstants.espLineWeight.espLineWeightDouble, EspritConstants.espLineType.espLineDashed, False)
    visualAttributes.Add(vectorItemVisualization)

  End Sub

#End Region

#Region "Enumerations"

  ''' <summary>
  ''' Values 0 to 2 match the row index of the box segments and of colorMap in VisualizeBoundingBox.
  ''' For example, ZDown is 2, so it thickens the blue row.
  ''' </summary>
  Private Enum BoundingBoxDirection As Integer
    X = 0
    Y = 1
    Z = 2
    ' The signed directions that GetBoundingBoxDirection gives pick the same rows.
    XUp = 0
    ''' <summary>
    ''' Because it shares its value with XUp, converting either member to text may give either name,
    ''' so only the numeric value is meaningful.
    ''' </summary>
    XDown = 0
    YUp = 1
    YDown = 1
    ZUp = 2
    ZDown = 2
  End Enum

  Private Enum CurvatureType As Integer
    U = 0
    V = 1
    UV = 2
  End Enum

  Private Enum GridItemSource As Integer
    ExploreTab = 0
    FaceTypesTab = 1
    ItemBrowserDialog = 2
  End Enum

  Private Enum SolidTabPages As Integer
    Explore = 0
    Align = 1
    Analysis = 2
    Evaluate = 3
    FaceColors = 4
    FaceTypes = 5
    Bodies = 6
  End Enum

#End Region

End Class
End Namespace
