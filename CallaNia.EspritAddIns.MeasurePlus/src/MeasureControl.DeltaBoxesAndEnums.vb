' Draws dashed boxes in the document around the current measurement segment to show its components
' along each axis (Delta1) or in each plane (Delta2) of a given matrix. Each visualize method
' first removes the list it drew before. It then builds a box with ComGeometryUtilities.CreateBox
' from the segment's two endpoints and turns the box edges into visual attributes. Finally it
' stores the matrix and direction on the control, adds the list and refreshes the document. The
' nested enums name measure modes, detail tabs, delta directions and matrix sources, and the
' integer values of the direction enums select rows of the box array.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class MeasureControl
    Inherits System.Windows.Forms.UserControl

    Private Const UVTolerance As Decimal = 0.00001D ' STRESS: The state of the model should be independent from the state of the application. Why do we store a tolerance here? It _should_ be passed as a parameter, or part of the visualized object.



    ''' <summary>
    ''' Box rows are matched against direction by integer value, so X (0) draws row 0 with weight 4
    ''' and rows 1 and 2 with weight 2. Each row takes its colour from BoxAttributeColor by row
    ''' index, and Nothing entries in the array are skipped.
    ''' </summary>
    Private Sub VisualizeDelta1Box(ByVal matrix As EspritGeometryBase.IComMatrix, ByVal direction As Delta1Direction)
        ' Clears the previous Delta1 drawing so that repeated calls replace the box rather than
        ' stacking copies.
        If Me.delta1Visualization.Any Then VisualAttributeUtilities.RemoveVisualizations(Me.delta1Visualization, True)

        Dim mPoints() As EspritGeometryBase.IComPoint = {Me.measurementSegment.StartPoint, Me.measurementSegment.EndPoint}
        Dim geometry(,) As EspritGeometry.ComSegment = ComGeometryUtilities.CreateBox(mPoints(0), mPoints(1), matrix, False)
        With Me.delta1Visualization

            For i As Integer = geometry.GetLowerBound(0) To geometry.GetUpperBound(0)
                Dim lineWeight = If(i = direction, EspritConstants.espLineWeight.espLineWeight4, EspritConstants.espLineWeight.espLineWeight2)        ' give the active dimension a thicker projection
                For j As Integer = geometry.GetLowerBound(1) To geometry.GetUpperBound(1)
                    If geometry(i, j) IsNot Nothing Then
                        .Add(VisualAttributeUtilities.GetVisualAttribute(geometry(i, j), Me.BoxAttributeColor(i), lineWeight, EspritConstants.espLineType.espHiddenDashLine, False))
                    End If
                Next
            Next

        End With

        ' Recorded on the control as the latest Delta1 state.
        Me.mostRecentDelta1Matrix = matrix
        Me.mostRecentDelta1Direction = direction

        ' Nothing appears until the list is added and the document is refreshed.
        VisualAttributeUtilities.AddVisualizations(Me.delta1Visualization)
        Me.document.Refresh()
    End Sub


    ''' <summary>
    ''' Only appends to delta2Visualization, and VisualizeDelta2Box adds the whole list to the
    ''' document once all segments are in it.
    ''' </summary>
    Private Sub AddDelta2Segment(ByVal startPoint As EspritGeometryBase.IComPoint, ByVal endPoint As EspritGeometryBase.IComPoint)
        Dim segment As EspritGeometry.ComSegment = ComGeometryUtilities.GetComSegment(startPoint, endPoint)
        Me.delta2Visualization.Add(VisualAttributeUtilities.GetVisualAttribute(segment, Color.Black, EspritConstants.espLineWeight.espLineWeight4, EspritConstants.espLineType.espDashDottedLine, False))
    End Sub

    ''' <summary>
    ''' The Delta2Visualization option chooses between drawing every box edge and drawing only the
    ''' edges of one row. mIsFlatBox, passed to CreateBox, decides whether the two joining legs are
    ''' drawn.
    ''' </summary>
    Private Sub VisualizeDelta2Box(ByVal matrix As EspritGeometryBase.IComMatrix, ByVal direction As Delta2Direction)
        If Me.delta2Visualization.Any Then VisualAttributeUtilities.RemoveVisualizations(Me.delta2Visualization, True)

        Dim mPoints() As EspritGeometryBase.IComPoint = {Me.measurementSegment.StartPoint, Me.measurementSegment.EndPoint}
        Dim mIsFlatBox As Boolean
        Dim geometry(,) As EspritGeometry.ComSegment = ComGeometryUtilities.CreateBox(mPoints(0), mPoints(1), matrix, mIsFlatBox)
        With Me.delta2Visualization

            If DefaultMeasureOptionsProvider.DefaultMeasureOptions.Delta2Visualization = EspritFieldMarshals.VisualizationDelta2.Box Then
                For i As Integer = geometry.GetLowerBound(0) To geometry.GetUpperBound(0)
                    For j As Integer = geometry.GetLowerBound(1) To geometry.GetUpperBound(1)
                        If geometry(i, j) IsNot Nothing Then
                            .Add(VisualAttributeUtilities.GetVisualAttribute(geometry(i, j), BoxAttributeColor(i), EspritConstants.espLineWeight.espLineWeight2, EspritConstants.espLineType.espHiddenDashLine, False))
                        End If
                    Next
                Next

            Else
                ' Maps the plane to the row of the axis it leaves out: XY (0) gives (0+2) Mod 3 =
                ' 2, YZ (1) gives 0 and ZX (2) gives 1. Adding 2 instead of subtracting 1 keeps
                ' the operand non-negative, because VB's Mod takes the sign of the dividend.
                Dim j As Integer = ((CType(direction, Integer)) + 2) Mod 3 ' https://stackoverflow.com/questions/8770120/mod-in-vb-net/8770295
                For i As Integer = geometry.GetLowerBound(1) To geometry.GetUpperBound(1) Step 2 ' z line segments. Note the hack does not handle mIsFlatBox being true.
                    If geometry(j, i) IsNot Nothing Then
                        .Add(VisualAttributeUtilities.GetVisualAttribute(geometry(j, i), BoxAttributeColor(j), EspritConstants.espLineWeight.espLineWeight2, EspritConstants.espLineType.espHiddenDashLine, False))
                    End If
                Next

            End If

        End With

        ' Adds two thick dash-dotted legs: one from the segment's start point to the start of the
        ' row's edge at index 2, and one from the end of its edge at index 0 to the segment's end
        ' point. The row chosen in each case matches j above.
        If Not mIsFlatBox Then
            Select Case direction
                Case Delta2Direction.XY
                    AddDelta2Segment(mPoints(0), CType(geometry(2, 2), EspritGeometryBase.IComSegment).StartPoint)
                    AddDelta2Segment(CType(geometry(2, 0), EspritGeometryBase.IComSegment).EndPoint, mPoints(1))

                Case Delta2Direction.YZ
                    AddDelta2Segment(mPoints(0), CType(geometry(0, 2), EspritGeometryBase.IComSegment).StartPoint)
                    AddDelta2Segment(CType(geometry(0, 0), EspritGeometryBase.IComSegment).EndPoint, mPoints(1))

                Case Delta2Direction.ZX
                    AddDelta2Segment(mPoints(0), CType(geometry(1, 2), EspritGeometryBase.IComSegment).StartPoint)
                    AddDelta2Segment(CType(geometry(1, 0), EspritGeometryBase.IComSegment).EndPoint, mPoints(1))

            End Select

        End If

        ' Recorded on the control as the latest Delta2 state before the list is shown.
        Me.mostRecentDelta2Matrix = matrix
        Me.mostRecentDelta2Direction = direction

        VisualAttributeUtilities.AddVisualizations(Me.delta2Visualization)
        Me.document.Refresh()
    End Sub

    Private Enum MeasureMode
        Datum1
        Datum2
        Queue
    End Enum

    ''' <summary>
    ''' Values follow declaration order from 0 (FirstLocation) to 4 (Angles), so reordering the
    ''' members changes any value compared against them.
    ''' </summary>
    Private Enum DetailsTabPages
        FirstLocation 'see Refresh
        SecondLocation
        Delta1
        Delta2
        Angles
    End Enum

    ''' <summary>
    ''' X, Y and Z are 0, 1 and 2, and VisualizeDelta1Box compares them directly with box row
    ''' indexes, so this order must match the rows of CreateBox.
    ''' </summary>
    Private Enum Delta1Direction
        X
        Y
        Z
    End Enum

    ''' <summary>
    ''' XY, YZ and ZX are 0, 1 and 2, and VisualizeDelta2Box relies on these values in its (value +
    ''' 2) Mod 3 row mapping.
    ''' </summary>
    Private Enum Delta2Direction
        XY
        YZ
        ZX
    End Enum

    Private Enum DeltaMatrixType ' STRESS: This should be a class hierarchy, not a switch.
        GlobalXYZ
        ActivePlane
        ActiveWorkCoordinate
    End Enum

End Class
