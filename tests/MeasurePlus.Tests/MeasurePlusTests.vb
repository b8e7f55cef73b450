Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries.EspritAnnex.MeasureAction
Imports CallaNia.EspritAddIns.MeasurePlus
Imports CallaNia.StandInHost
Imports EspritGeometry

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The jobs of the Measure pane on a document that the stand-in host makes: the host opens the
''' document, the add-in builds its pane, and each pick is reported as the host reports one (the
''' object added to the group with the digitized point).
''' </summary>
Public Class MeasurePlusTests
    Implements IDisposable

    Private Const PaneKey As String = "CallaNia.EspritAddIns.MeasurePlus"
    ''' <summary>
    ''' These fields are Shared, so one writer and one host serve every test of the class. The
    ''' assembly attribute turns off parallel runs, so the tests use them one at a time.
    ''' </summary>
    Private Shared ReadOnly output As New StringWriter()
    Private Shared ReadOnly host As New HostSession(output)
    Private ReadOnly document As Esprit.Document
    Private ReadOnly control As MeasureControl

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before each one. It resets the saved
    ''' settings, starts the host with the assembly holding Connect, takes the pane's control and
    ''' adds five named items.
    ''' </summary>
    Public Sub New()
        CallaNia.EspritAddIns.MeasurePlus.My.MySettings.Default.Reset()
        host.Start({GetType(Connect).Assembly})
        document = host.Application.Document
        ' The cast throws if the pane's control is not a MeasureControl, so every test starts with
        ' the pane already built.
        control = CType(host.Application.Panes(PaneKey).Control, MeasureControl)
        ' s1 runs from (0,0,0) to (10,0,0), p1 sits at (3,4,12) and s2 runs from (2,5,0) to
        ' (8,2,0). a1 has centre (20,0,0) and radius 5, and c1 has centre (40,0,0) and radius 4.
        For Each line As String In {"segment s1 0 0 0 10 0 0", "point p1 3 4 12", "segment s2 2 5 0 8 2 0", "arc a1 20 0 0 5 0 90", "circle c1 40 0 0 4"}
            host.Run(line)
        Next
    End Sub

    ''' <summary>
    ''' Runs after each test and ends the session that the constructor opened with Start.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        host.Run("disconnect")
    End Sub

    Private Function Item(name As String) As Object
        Return host.Items(name)
    End Function

    ''' <summary>A pick of an object at a point, as the host reports it.</summary>
    Private Sub Pick(picked As Object, x As Double, y As Double, z As Double, Optional graphicObject As Object = Nothing,
                     Optional percentU As Double = 0, Optional percentV As Double = 0)
        ' Adding the object to the group together with its DigitizeInformation is how a pick
        ' reaches the control. The graphic object defaults to the picked object itself; solid
        ' vertices and edges pass the solid instead.
        document.Group.Add(picked, New Esprit.DigitizeInformation With {
            .DigitizedObject = picked, .DigitizedGraphicObject = CType(If(graphicObject, picked), Esprit.IGraphicObject),
            .DigitizedPoint = New ComPointClass(x, y, z), .DigitizedSurfacePercentU = percentU, .DigitizedSurfacePercentV = percentV})
    End Sub

    ''' <summary>Runs a handler of the control as its event would.</summary>
    Private Sub Raise(handler As String, sender As Object, e As EventArgs)
        ' The handlers are non-public, so they are found by name. A wrong name makes GetMethod
        ' return Nothing, and then Invoke fails.
        GetType(MeasureControl).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {sender, e})
    End Sub

    Private Function Coordinates(index As Integer) As LocationCoordinates
        ' Index 0 reads the first location's grid; any other index reads the second one.
        Return CType(If(index = 0, control.Coordinates0, control.Coordinates1).SelectedObject, LocationCoordinates)
    End Function

    Private Function Deltas() As DistanceMeasurements
        Return CType(control.Delta1Grid.SelectedObject, DistanceMeasurements)
    End Function

    Private Function TotalDistance() As Double
        ' The value is parsed from the shown text, so it is rounded to the pane's decimal places,
        ' and asserts on it pass a precision.
        Return Double.Parse(control.TotalDistanceTextBox.Text)
    End Function

    ''' <summary>
    ''' s1 is picked near its end and the location snaps to x=10; p1 is picked at its own place.
    ''' </summary>
    Private Sub PickSegmentEndAndPoint()
        Pick(Item("s1"), 9, 0, 0)
        Pick(Item("p1"), 3, 4, 12)
    End Sub

    <Fact>
    Public Sub ThePaneOpensForTheDocumentAndKeepsItsVisibilityAndOrder()
        Dim pane As Esprit.Pane = host.Application.Panes(PaneKey)
        Assert.Equal("Measure", pane.Caption)
        Assert.True(pane.Visible)

        ' The panes last activated are activated again, in the same order, for the next document.
        Dim other As Esprit.Pane = If(host.Application.Panes.Contains("Other"), host.Application.Panes("Other"), host.Application.Panes.Add("Other"))
        other.Activate()
        pane.Activate()
        Dim activated As New List(Of String)
        Dim record = Sub(key As String, action As EspritConstants.espPaneNotifyChangeType) activated.Add(key)
        AddHandler host.Application.OnPaneNotifyChange, record
        host.Run("new Part2")
        RemoveHandler host.Application.OnPaneNotifyChange, record
        ' Both panes come back in the order they were activated before, with Other first.
        Assert.Equal({"Other", PaneKey}, activated.ToArray())

        pane.Hide()
        host.Run("new Part3")
        ' A pane hidden in one document stays hidden in the next, yet it still holds a
        ' MeasureControl.
        Assert.False(host.Application.Panes(PaneKey).Visible)
        Assert.IsType(Of MeasureControl)(host.Application.Panes(PaneKey).Control)
    End Sub

    <Fact>
    Public Sub PicksOfASegmentAndAPointFillTheCoordinateDeltaAndAngleGrids()
        PickSegmentEndAndPoint()

        ' The element's text is the type name followed by the key.
        Assert.Equal("Segment " & CType(Item("s1"), Esprit.Segment).Key, control.Element0.Text)
        Assert.Equal(10, Coordinates(0).XAbsolute)
        Assert.Equal(12, Coordinates(1).ZAbsolute)
        ' From (10,0,0) to (3,4,12) the shifts are -7, 4 and 12, and the grid shows DeltaX as 7.
        ' The distance is √(49+16+144) = √209.
        Assert.Equal({7.0, 4.0, 12.0}, {Deltas().DeltaX.Value, Deltas().DeltaY.Value, Deltas().DeltaZ.Value})
        Assert.Equal(Math.Sqrt(209), TotalDistance(), 4)
        Assert.IsType(Of AngleMeasurements)(control.AnglesGrid.SelectedObject)
    End Sub

    <Fact>
    Public Sub ArcsAndCirclesSnapToTheirNearerEndOrCentre()
        Pick(Item("a1"), 24, 1, 0)
        ' The end (25,0,0) is about 1.41 from the pick and the centre is about 4.12 away, so the
        ' location goes to the nearer end.
        Assert.Equal({25.0, 0.0}, {Coordinates(0).XAbsolute, Coordinates(0).YAbsolute})
        Assert.Equal(5, Coordinates(0).Radius)

        control.Snap0.SelectedValue = 5
        ' Setting SelectedValue in code does not raise SelectionChangeCommitted, so the handler is
        ' run directly. After it, the location is the centre.
        Raise("Snap0_SelectionChangeCommitted", control.Snap0, EventArgs.Empty)
        Assert.Equal({20.0, 0.0}, {Coordinates(0).XAbsolute, Coordinates(0).YAbsolute})

        Pick(Item("c1"), 44, 0, 0)
        ' This pick fills the second element, and the radius of 4 shows as diameter 8.
        Assert.Equal(8, Coordinates(1).Diameter)
    End Sub

    <Fact>
    Public Sub QueueModeShiftsThePicksWhileDatumModeKeepsTheFirst()
        PickSegmentEndAndPoint()
        Pick(Item("s2"), 3, 4.5, 0)
        ' In Queue mode the third pick pushes s1 out: p1 moves to the first element and s2 takes
        ' the second.
        Assert.Equal("Point " & CType(Item("p1"), Esprit.Point).Key, control.Element0.Text)

        CallaNia.EspritAddIns.MeasurePlus.My.MySettings.Default.EnableDatumModes = True
        ' Both the saved setting and the shared options object are set. The options object is set
        ' back at the end, because the constructor resets only the settings.
        DefaultMeasureOptionsProvider.DefaultMeasureOptions.EnableDatumModes = True
        ' Clearing first empties the queue, so the picks below start from no elements.
        control.ClearHistoryMenuItem.PerformClick()
        control.Datum1Mode.PerformClick()
        Assert.Equal("Mode: Datum 1", control.ModeButton.Text)
        PickSegmentEndAndPoint()
        Pick(Item("s2"), 3, 4.5, 0)
        ' Datum 1 holds s1 as the first element, and the third pick replaces only the second.
        Assert.Equal("Segment " & CType(Item("s1"), Esprit.Segment).Key, control.Element0.Text)
        Assert.Equal("Segment " & CType(Item("s2"), Esprit.Segment).Key, control.Element1.Text)
        DefaultMeasureOptionsProvider.DefaultMeasureOptions.EnableDatumModes = False
    End Sub

    <Fact>
    Public Sub TheItemOfAFeatureCanBeStepped()
        Dim ptop As Esprit.FeaturePtop = document.FeaturePtops.Add(Nothing)
        ' Three points at x = 0, 10 and 20, all at y=5.
        For Each x As Double In {0, 10, 20}
            ptop.Add(New ComPointClass(x, 5, 0))
        Next

        Pick(ptop, 11, 5, 0)
        ' The pick at x=11 is nearest the second point, so the item is 2 of 3 and the location is
        ' that point at x=10.
        Assert.Equal({2D, 3D}, {control.Element0Item.Value, control.Element0Item.Maximum})
        Assert.Equal(10, Coordinates(0).XAbsolute)

        control.Element0Item.Value = 3
        ' Stepping to item 3 moves the location to the third point.
        Assert.Equal(20, Coordinates(0).XAbsolute)
    End Sub

    <Fact>
    Public Sub TheItemOfAToolPathCanBeStepped()
        Dim operation As Esprit.PartOperation = document.PartOperations.Add(New EspritTechnology.Technology())
        Dim corners As ComPointClass() = {New ComPointClass(0, 0, 0), New ComPointClass(10, 0, 0), New ComPointClass(10, 10, 0), New ComPointClass(0, 10, 0)}
        For index As Integer = 0 To 2
            operation.ToolPath.Items.Add(New Esprit.ToolPathItem With {.Type = EspritConstants.espToolPathItemType.espLINEAR,
                                         .data = New ComSegmentClass With {.StartPoint = corners(index), .EndPoint = corners(index + 1)}})
        Next

        ' The pick on the second item shows as item 1: the code keeps tool path items one lower.
        Pick(operation, 10, 5, 0)
        Assert.Equal(1D, control.Element0Item.Value)
        Assert.Equal({10.0, 5.0}, {Coordinates(0).XAbsolute, Coordinates(0).YAbsolute})

        control.Element0Item.Value = 2
        ' Item 2 is the third move, and the location goes to its start at (10,10).
        Assert.Equal({10.0, 10.0}, {Coordinates(0).XAbsolute, Coordinates(0).YAbsolute})
    End Sub

    <Fact>
    Public Sub GetShortestMovesBothLocationsToTheNearestPlaces()
        Pick(Item("s1"), 9, 0, 0)
        Pick(Item("s2"), 3, 4.5, 0)

        ' s2 comes closest to s1 at its end (8,2,0), straight above (8,0,0) on s1. Both locations
        ' move to those points, and the distance is 2.
        control.GetShorty.PerformClick()

        Assert.Equal(2, TotalDistance(), 1)
        Assert.Equal(8, Coordinates(0).XAbsolute, 1)
    End Sub

    ''' <summary>
    ''' Text typed into a snap box that matches none of its entries is validated as a distance or a
    ''' percent along the element (what the box's Validating handler runs for such text).
    ''' </summary>
    Private Function TypeLocationOn(text As String) As Boolean
        control.Snap0.Text = text
        ' element0Location and ValidateLocationOn are non-public, so both are reached by
        ' reflection. The result tells whether the text was taken.
        Dim location As Object = GetType(MeasureControl).GetProperty("element0Location", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(control)
        Return CBool(GetType(MeasureControl).GetMethod("ValidateLocationOn", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {control.Snap0, location}))
    End Function

    <Fact>
    Public Sub ATypedDistanceOrPercentMovesTheLocationAlongTheElement()
        Pick(Item("s1"), 9, 0, 0)

        Assert.True(TypeLocationOn("2.5"))
        ' A plain number is a distance from the start of s1, so 2.5 gives x=2.5.
        Assert.Equal(2.5, Coordinates(0).XAbsolute)

        Assert.True(TypeLocationOn("-40%"))
        ' s1 is 10 long, and a negative percent is measured back from its end: 10 − 0.4·10 = 6.
        Assert.Equal(6, Coordinates(0).XAbsolute)

        Assert.False(TypeLocationOn("abc"))
        ' Text that is neither a number nor a percent is refused, and the error provider shows
        ' this message on the box.
        Assert.Equal("Invalid length entered.", control.ErrorProvider1.GetError(control.Snap0))
    End Sub

    <Fact>
    Public Sub CreatePointAndSegmentFromTheMeasurement()
        PickSegmentEndAndPoint()

        control.CreatePointAtFirstLocation.PerformClick()
        control.CreateSegmentOnMeasurement.PerformClick()

        Dim point As Esprit.Point = document.Points.Cast(Of Esprit.Point)().Last()
        ' The point is placed at the first location, the snapped end of s1. The segment spans the
        ' measurement, so its length is √209.
        Assert.Equal({10.0, 0.0, 0.0}, {point.X, point.Y, point.Z})
        Assert.Equal(Math.Sqrt(209), document.Segments.Cast(Of Esprit.Segment)().Last().Length, 6)
    End Sub

    <Fact>
    Public Sub GroupTheFirstElement()
        PickSegmentEndAndPoint()

        control.GroupFirstElement.PerformClick()

        ' Both picks added objects to the group, yet afterwards it holds only s1.
        Assert.Equal({Item("s1")}, document.Group.Cast(Of Object)().ToArray())
    End Sub

    <Fact>
    Public Sub AFacePickIsPlacedByUAndVMovedByGoToUVAndSmashed()
        host.Run("box b1 0 0 0 10 10 5")
        Dim solid As Esprit.Solid = CType(Item("b1"), Esprit.Solid)
        Dim session As EspritSolids.SolidSession = document.SolidSession
        ' The box spans (0,0,0) to (10,10,5), and the test takes the last face as the top face at
        ' z=5, where the pick lands.
        Dim top As EspritSolids.SolidFace = solid.SolidBody.SolidFaces.Cast(Of EspritSolids.SolidFace)().Last()

        host.Run("pick b1 2 3 5")
        ' The host's pick command reports a face pick, so the element is the face and the location
        ' is the picked point.
        Assert.Equal("SolidFace " & top.Tag, control.Element0.Text)
        Assert.Equal({2.0, 3.0, 5.0}, {Coordinates(0).XAbsolute, Coordinates(0).YAbsolute, Coordinates(0).ZAbsolute})

        control.GoToUV0_50_50.PerformClick()
        ' U and V at 50% place the location at the middle of the 10 by 10 top face, (5,5,5).
        Assert.Equal({5.0, 5.0, 5.0}, {Coordinates(0).XAbsolute, Coordinates(0).YAbsolute, Coordinates(0).ZAbsolute})

        Dim segments As Integer = document.Segments.Count
        control.SmashFirstElementItem.PerformClick()
        ' Smashing the face adds one segment for each edge of its four-sided boundary.
        Assert.Equal(segments + 4, document.Segments.Count)
    End Sub

    <Fact>
    Public Sub SolidEdgeVertexAndWorkCoordinatePicksAreMeasured()
        host.Run("box b1 0 0 0 10 10 5")
        Dim solid As Esprit.Solid = CType(Item("b1"), Esprit.Solid)
        Dim session As EspritSolids.SolidSession = document.SolidSession
        Dim vertex As EspritSolids.SolidVertex = solid.SolidBody.SolidVertices.Cast(Of EspritSolids.SolidVertex)().Last()
        Dim edge As EspritSolids.SolidEdge = vertex.SolidEdges.Cast(Of EspritSolids.SolidEdge)().First()

        ' The solid is passed as the graphic object, as happens for a pick on one of its vertices;
        ' this last vertex is at (10,10,5).
        Pick(vertex, 10, 10, 5, solid)
        Assert.Equal({10.0, 10.0, 5.0}, {Coordinates(0).XAbsolute, Coordinates(0).YAbsolute, Coordinates(0).ZAbsolute})
        Pick(edge, 10, 9, 5, solid)
        Assert.Equal("SolidEdge " & edge.Tag, control.Element1.Text)
        ' The edge's location lands on the vertex picked first, so the distance between them is 0.
        Assert.Equal(0, TotalDistance(), 4)

        Dim workCoordinate As New Esprit.WorkCoordinate()
        ' The work coordinate has its origin at z=5 and unit axes, so a pick at its origin reads Z
        ' 5 in the second element.
        workCoordinate.Plane = New Esprit.ESPPLANE With {.Z = 5, .Ux = 1, .Vy = 1, .Wz = 1}
        document.GraphicsCollection.Add(workCoordinate)
        Pick(workCoordinate, 0, 0, 5)
        Assert.Equal(5, Coordinates(1).ZAbsolute)
    End Sub

    <Fact>
    Public Sub ClearHistoryLeavesTheDefaultEntries()
        PickSegmentEndAndPoint()

        control.ClearHistoryMenuItem.PerformClick()

        ' Only the three built-in entries survive, and the delta grid is emptied.
        Assert.Equal({"Global Origin", "Active Plane", "Active Work Coordinate"}, control.Element0.Items.Cast(Of String)().ToArray())
        Assert.Null(control.Delta1Grid.SelectedObject)
    End Sub

    <Fact>
    Public Sub HideAndShowTheVisualization()
        PickSegmentEndAndPoint()
        ' Two picks give four visual attributes. Hiding removes all of them, showing restores the
        ' four, and the menu text names the next action.
        Assert.Equal(4, document.VisualAttributes.Count)

        control.VisualizationVisibility.PerformClick()
        Assert.Equal(0, document.VisualAttributes.Count)
        Assert.Equal("Show Visualization", control.VisualizationVisibility.Text)

        control.VisualizationVisibility.PerformClick()
        Assert.Equal(4, document.VisualAttributes.Count)
    End Sub

    <Fact>
    Public Sub TheTotalDistanceIsLoggedToTheOutputWindow()
        control.LogTotalDistance.PerformClick()
        ' The context menu entry mirrors the checked state of the menu item.
        Assert.True(control.ContextLogTotalDistance.Checked)

        ' In Queue mode the pick that fills the second element is not logged; the next one is.
        PickSegmentEndAndPoint()
        Pick(Item("s1"), 9, 0, 0)

        ' The shown total must appear in the output window contents.
        Assert.Contains(control.TotalDistanceTextBox.Text, host.Application.OutputWindow.Contents.ToString())
    End Sub

    <Fact>
    Public Sub TheGridsCanBeLocked()
        control.mnuEnablePropertyGridInteraction.PerformClick()

        Assert.False(control.Delta1Grid.Enabled)
        ' Locking disables the grids and unchecks the mirrored context entry.
        Assert.False(control.mnuContextEnablePropertyGridInteraction.Checked)
    End Sub

    <Fact>
    Public Sub AHistoryEntryCanBeChosenAgain()
        PickSegmentEndAndPoint()

        control.Element0.SelectedItem = "Global Origin"
        Raise("Element0_SelectionChangeCommitted", control.Element0, EventArgs.Empty)

        ' From the origin to p1 at (3,4,12) the distance is √169 = 13.
        Assert.Equal(Math.Sqrt(9 + 16 + 144), TotalDistance(), 4)
    End Sub

    <Fact>
    Public Sub WorkCoordinatePlaneAndUnitChangesUpdateTheValues()
        Pick(Item("p1"), 3, 4, 12)

        Dim workCoordinate As New Esprit.WorkCoordinate()
        workCoordinate.Plane = New Esprit.ESPPLANE With {.X = 1, .Z = 2, .Ux = 1, .Vy = 1, .Wz = 1}
        document.ActiveWorkCoordinate = workCoordinate
        Assert.Equal(2, Coordinates(0).XFromActiveWorkCoordinate)
        ' The work coordinate's origin is (1,0,2), so p1 gives X 3−1 = 2 and Z 12−2 = 10.
        Assert.Equal(10, Coordinates(0).ZFromActiveWorkCoordinate)

        Dim side As Esprit.Plane = document.Planes.Add("Side")
        side.Z = 5
        document.ActivePlane = side
        ' The test calls UpdateCommandUI, as the host would, before reading the plane-relative
        ' value: 12−5 = 7.
        host.Application.AddIn.UpdateCommandUI()
        Assert.Equal(7, Coordinates(0).ZFromActivePlane)

        document.SystemUnit = EspritConstants.espUnitType.espInch
        host.Application.AddIn.UpdateCommandUI()
        ' The unit is held in the shared options, which take the document's unit on
        ' UpdateCommandUI.
        Assert.Equal(EspritConstants.espUnitType.espInch, DefaultMeasureOptionsProvider.DefaultMeasureOptions.ActiveSystemUnit)
    End Sub

    <Fact>
    Public Sub TheOptionsDialogSavesItsChangesAndEscapeDiscardsThem()
        Dim options As MeasureOptions = DefaultMeasureOptionsProvider.DefaultMeasureOptions
        Using dialog As New OptionsDialog()
            dialog.Show()
            options.NumberOfDecimalPlacesMetric = 2
            ' Closing normally saves the value changed while the dialog was open into the
            ' settings.
            dialog.Close()
        End Using
        Assert.Equal(2, CallaNia.EspritAddIns.MeasurePlus.My.MySettings.Default.NumberOfDecimalPlacesMetric)

        Using dialog As New OptionsDialog()
            dialog.Show()
            options.NumberOfDecimalPlacesMetric = 3
            dialog.DialogResult = DialogResult.Abort
            ' Closing with Abort discards the change, so the value returns to 2.
            dialog.Close()
        End Using
        Assert.Equal(2, options.NumberOfDecimalPlacesMetric)
        options.NumberOfDecimalPlacesMetric = 4
        ' Leaves the shared options and the saved setting agreeing at 4.
        CallaNia.EspritAddIns.MeasurePlus.My.MySettings.Default.NumberOfDecimalPlacesMetric = 4
    End Sub

    <Fact>
    Public Sub APickTheModeDoesNotTakeAddsNothing()
        Dim plane As Esprit.Plane = document.Planes.Add("Other")

        Pick(plane, 0, 0, 0)

        ' The mode does not take a plane, so the history keeps only its three built-in entries and
        ' no coordinates are shown.
        Assert.Equal(3, control.Element0.Items.Count)
        Assert.Null(control.Coordinates0.SelectedObject)
    End Sub

    <Fact>
    Public Sub BothElementsOnTheActivePlaneFollowItsChange()
        For Each element As ComboBox In {control.Element0, control.Element1}
            element.SelectedItem = "Active Plane"
            ' The handler name is built from the box's name, Element0 or Element1.
            Raise(element.Name & "_SelectionChangeCommitted", element, EventArgs.Empty)
        Next

        Dim side As Esprit.Plane = document.Planes.Add("Side")
        side.Z = 5
        document.ActivePlane = side
        host.Application.AddIn.UpdateCommandUI()

        ' Both locations follow the new plane to z=5.
        Assert.Equal({5.0, 5.0}, {Coordinates(0).ZAbsolute, Coordinates(1).ZAbsolute})
    End Sub

    <Fact>
    Public Sub ASmashedFaceGetsTheDefaultAttributes()
        host.Application.Configuration.DefaultColor = 255UI
        host.Run("box b1 0 0 0 10 10 5")
        host.Run("pick b1 2 3 5")
        Dim segments As Integer = document.Segments.Count

        control.SmashFirstElementItem.PerformClick()
        ' The colour is set back straight away, before the check, so later tests start from 0.
        host.Application.Configuration.DefaultColor = 0UI

        ' Skip passes over the segments that existed before the smash, leaving only the four new
        ' ones, each in the default colour.
        Assert.Equal({255UI, 255UI, 255UI, 255UI}, document.Segments.Cast(Of Esprit.Segment)().Skip(segments).Select(Function(segment) segment.Color).ToArray())
    End Sub

    <Fact>
    Public Sub ALinePickBeforeTheLinePointShowsANegativeDistanceAlong()
        Dim line As Esprit.Line = document.Lines.Add(document.Points.Add(0, 0, 0), 1, 0, 0)

        Pick(line, -3, 0, 0)

        ' The line runs along +x from the origin, so a pick at x=−3 shows as −3 along it.
        Assert.Equal("-3", control.Snap0.Text)
    End Sub

    <Fact>
    Public Sub AFaceIncrementThatIsNoNumberIsNotTaken()
        host.Run("box b1 0 0 0 10 10 5")
        host.Run("pick b1 2 3 5")
        Dim location As LocationOnFace = CType(GetType(MeasureControl).GetProperty("element0Location", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(control), LocationOnFace)
        ' uIncrement holds text boxes, and the test uses the first one.
        Dim box As TextBox = CType(GetType(MeasureControl).GetField("uIncrement", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(control), TextBox())(0)

        box.Text = "abc"
        GetType(LocationOnFace).GetMethod("textBoxUIncrement_KeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(location, {box, New KeyEventArgs(Keys.Enter)})

        ' After Enter on text that is not a number, the U increment stays at its default.
        Assert.Equal(DefaultMeasureOptionsProvider.DefaultMeasureOptions.UIncrementPercent, location.UIncrementPercent)
    End Sub

    <Fact>
    Public Sub GetShortestKeepsANearestPointBeforeTheLinePointOnItsSide()
        Dim line As Esprit.Line = document.Lines.Add(document.Points.Add(0, 0, 0), 1, 0, 0)
        Pick(line, 2, 0, 0)
        Dim location As Object = GetType(MeasureControl).GetProperty("element0Location", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(control)

        ' What Get Shortest runs for the nearest point it found on the line.
        GetType(MeasureControl).GetMethod("ParseMinimumDistanceItem", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control,
            {New EspritSolids.MinimumDistanceItem With {.Point = New ComPointClass(-3, 0, 0)}, 0, location, line, control.Snap0})

        ' The nearest point lies 3 before the line point and stays there, at x=−3.
        Assert.Equal(-3, Coordinates(0).XAbsolute)
    End Sub

End Class
