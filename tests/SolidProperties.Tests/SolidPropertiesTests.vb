Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports CallaNia
Imports CallaNia.EspritAddIns.SolidProperties
Imports CallaNia.StandInHost
Imports EspritSolids

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The jobs of the Solid Properties add-in, run as the host runs them: the stand-in host loads
''' the add-in through MEF, connects it and opens a document with two box solids; the user's
''' actions are group selections, tab changes, menu clicks and grid edits on the Solids pane.
''' </summary>
Public Class SolidPropertiesTests
    Implements IDisposable

    ''' <summary>
    ''' Shared, so one host session and one captured writer serve all tests. xUnit builds a new
    ''' instance for each test, but test parallelization is turned off for the assembly, so the
    ''' tests use these one at a time.
    ''' </summary>
    Private Shared ReadOnly output As New StringWriter()
    Private Shared ReadOnly host As New HostSession(output)

    Private ReadOnly form As New Form()
    Private ReadOnly document As Esprit.Document
    Private ReadOnly pane As SolidPropertiesControl
    Private ReadOnly box1 As Esprit.Solid
    Private ReadOnly box2 As Esprit.Solid

    ''' <summary>
    ''' Runs before each test: it clears the output captured so far, starts the host with the
    ''' add-in's assembly, adds two boxes and puts the pane on a shown form so that its handlers
    ''' fire.
    ''' </summary>
    Public Sub New()
        output.GetStringBuilder().Clear()
        host.Start({GetType(Connect).Assembly})
        document = host.Application.Document
        ' box1 spans 0–10 in X, 0–20 in Y and 0–5 in Z, a 10 x 20 x 5 box. box2 spans 30–40 in X
        ' and 0–10 in Y and Z. Later tests rely on both sets of numbers.
        box1 = document.Solids.Add(Box(0, 0, 0, 10, 20, 5))
        box2 = document.Solids.Add(Box(30, 0, 0, 40, 10, 10))
        ' The pane is looked up by the add-in's pane key in the host's Panes, and its control is
        ' cast to the add-in's type.
        pane = CType(host.Application.Panes("CallaNia.EspritAddIns.SolidProperties").Control, SolidPropertiesControl)
        ' The host shows the pane in its own window; here a form stands for it.
        form.Controls.Add(pane)
        form.Show()
        ' Pumps the messages posted while the form was shown before any test acts.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Each test ends by disconnecting the add-in and disposing the form, and the pane with it. The
    ''' next constructor's Start therefore connects a fresh instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        host.Run("disconnect")
        form.Dispose()
    End Sub

    Private Shared Function Box(x1 As Double, y1 As Double, z1 As Double, x2 As Double, y2 As Double, z2 As Double) As SolidBody
        ' Builds a box solid body from two opposite corners.
        Return New SolidBodyClass(New EspritGeometry.ComPointClass(x1, y1, z1), New EspritGeometry.ComPointClass(x2, y2, z2))
    End Function

    ''' <summary>A control or field of the pane, which the add-in keeps Friend or Private.</summary>
    Private Function Member(Of T)(name As String) As T
        Return Member(Of T)(pane, name)
    End Function

    ''' <summary>
    ''' Looks for a property by that name first, then a field. Instance with Public and NonPublic
    ''' reaches the Friend and Private members. A name that matches neither leaves GetField
    ''' returning Nothing, so the call fails with a NullReferenceException.
    ''' </summary>
    Private Shared Function Member(Of T)(target As Object, name As String) As T
        Dim flags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim p = target.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return CType(p.GetValue(target), T)
        Return CType(target.GetType().GetField(name, flags).GetValue(target), T)
    End Function

    Private Sub Click(menuItem As String)
        ' PerformClick runs the item's handler; DoEvents then lets any work it posted finish
        ' before the test checks the document.
        Member(Of ToolStripMenuItem)(menuItem).PerformClick()
        Application.DoEvents()
    End Sub

    Private Sub SelectTab(name As String)
        Dim tabs = Member(Of TabControl)("MainTabControl")
        ' First throws when no page has that name, so a misspelt tab fails the test at once.
        tabs.SelectedTab = tabs.TabPages.Cast(Of TabPage).First(Function(page) page.Name = name)
        Application.DoEvents()
    End Sub

    Private Shared Function AllItems(item As GridItem) As IEnumerable(Of GridItem)
        ' Depth-first: each child is followed by all of its descendants. The item passed in is not
        ' part of the result.
        Return item.GridItems.Cast(Of GridItem).SelectMany(Function(child) {child}.Concat(AllItems(child)))
    End Function

    Private Shared Function FaceOf(solid As Esprit.Solid, index As Integer) As SolidFace
        ' The index goes unchanged to the body's SolidFaces collection; the tests use faces 1, 3
        ' and 6 of box1.
        Return solid.SolidBody.SolidFaces(index)
    End Function

    <Fact>
    Public Sub SolidsPaneListsTheSolidsAndFollowsCreatedDeletedAndModifiedSolids()
        ' The test reads this list after each document change, so the pane is expected to keep it
        ' current from the document's own events.
        Dim bodies = pane.SolidEntitiesData.SolidBodiesData
        Assert.Equal(2, bodies.Items.Count)

        document.Solids.Add(Box(0, 50, 0, 1, 51, 1))
        Assert.Equal(3, bodies.Items.Count)

        ' A solid scaled to twice its length is shown again with its new box.
        document.Group.Clear()
        document.Group.Add(box1)
        Dim scaleSet = document.SelectionSets.Add("Scale")
        scaleSet.Add(box1)
        ' Scaling by 2 in X about the origin stretches box1's X span from 0–10 to 0–20, so the
        ' body shown again has a second corner with X = 20.
        scaleSet.ScaleByAxis(document.GetPoint(0, 0, 0), 2, 1, 1)
        Dim shown = Assert.IsType(Of SolidBodyData)(Member(Of PropertyGrid)("ExploreDetailsGrid").SelectedObject)
        Assert.Equal(20, shown.BoundingBox.SecondCorner.X)

        document.Group.Clear()
        document.Group.Add(box2)
        document.Group.Delete()
        Assert.Equal(2, bodies.Items.Count)
        ' The deleted solid's body tag must no longer be among the list's tags.
        Assert.DoesNotContain(box2.SolidBody.Tag, bodies.Tags)

        ' Unloaded, the add-in no longer follows the selection.
        host.Run("disconnect")
        ' Nothing is asserted after the disconnect: these changes only have to run without error
        ' once the add-in is unloaded.
        document.Group.Clear()
        document.Group.Add(document.Solids.Add(Box(0, 0, 0, 1, 1, 1)))
    End Sub

    <Fact>
    Public Sub ExploreShowsTheSelectedEntityAndVisualisesItsBoundingBox()
        SelectTab("ExploreTabPage")
        Dim grid = Member(Of PropertyGrid)("ExploreDetailsGrid")
        Dim face = FaceOf(box1, 6)
        document.Group.Clear()
        ' Putting a face in the group makes the Explore grid show a SolidFaceData whose tag
        ' matches the face.
        document.Group.Add(face)
        Dim faceData = Assert.IsType(Of SolidFaceData)(grid.SelectedObject)
        Assert.Equal(face.Tag, faceData.Tag)

        ' The face's second edge in the order SolidEdges returns.
        Dim edge As SolidEdge = face.SolidEdges()(1)
        document.Group.Clear()
        document.Group.Add(edge)
        Assert.IsType(Of SolidEdgeData)(grid.SelectedObject)

        document.Group.Clear()
        document.Group.Add(box1)
        Dim bodyData = Assert.IsType(Of SolidBodyData)(grid.SelectedObject)
        ' Picking a corner of the bounding box draws its twelve edges and the corner.
        Dim root = grid.SelectedGridItem
        ' SelectedGridItem may sit deep in the tree, so the search starts from its topmost parent.
        While root.Parent IsNot Nothing
            root = root.Parent
        End While
        Dim boxItem = AllItems(root).First(Function(item) TypeOf item.Value Is BoundingBoxData)
        ' The entry is expanded so that its child items exist to be searched.
        boxItem.Expanded = True
        ' The Label test skips items without a label; the first labelled point item under the box
        ' is a corner, and selecting it triggers the drawing.
        AllItems(boxItem).First(Function(item) item.Label IsNot Nothing AndAlso TypeOf item.Value Is AnnexLibraries.EspritFieldMarshals.ComPointData).Select()
        Application.DoEvents()
        ' Only attributes whose object is a segment are counted, so the corner's own highlight is
        ' not among the twelve.
        Assert.Equal(12, document.VisualAttributes.Cast(Of Esprit.VisualAttribute).Count(Function(item) TypeOf item.Object Is EspritGeometry.ComSegment))
        ' The physical properties are worked out when asked for: a 10 x 20 x 5 box.
        bodyData.PhysicalProperties.Expand()
        ' 10 x 20 x 5 gives a volume of 1000, and the gravity point is the box centre (5, 10,
        ' 2.5).
        Assert.Equal(1000, bodyData.PhysicalProperties.Volume)
        Dim gravityPoint = bodyData.PhysicalProperties.GravityPoint
        Assert.Equal({5.0, 10.0, 2.5}, {gravityPoint.X, gravityPoint.Y, gravityPoint.Z})
    End Sub

    <Fact>
    Public Sub BodyAndFaceColoursAreEditedInTheGrid()
        ' The body's entry in the pane's list is found by matching the solid body's tag.
        Dim bodyData = pane.SolidEntitiesData.SolidBodiesData.Items.First(Function(item) item.Tag = box1.SolidBody.Tag)
        bodyData.Color = Drawing.Color.Red
        ' Setting Color in the grid data writes it through to the solid as the OLE colour, read
        ' back as a UInteger.
        Assert.Equal(CUInt(Drawing.ColorTranslator.ToOle(Drawing.Color.Red)), box1.Color)

        Dim face = FaceOf(box1, 1)
        Dim faceData = pane.SolidEntitiesData.SolidFacesData.GetData(face)
        faceData.General.Color = Drawing.Color.Blue
        Assert.Equal(CUInt(Drawing.ColorTranslator.ToOle(Drawing.Color.Blue)), CType(face, SolidFace).Color)
        ' Colouring a single face is expected to switch the solid to per-face colours.
        Assert.True(box1.FaceColors)
    End Sub
    Private Sub SelectFace(face As SolidFace)
        document.Group.Clear()
        document.Group.Add(face)
        Application.DoEvents()
    End Sub

    ''' <summary>Pumps messages until the condition holds, for work done by a background worker.</summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        ' The wait is capped at ten seconds. On timeout it returns quietly, and the assertion that
        ' follows reports the failure.
        Dim until = Date.Now.AddSeconds(10)
        While Not condition() AndAlso Date.Now < until
            Application.DoEvents()
            ' Sleeps briefly between pumps so the wait does not spin.
            Threading.Thread.Sleep(20)
        End While
    End Sub

    <Fact>
    Public Sub AnalysisShowsTheGridAndNormalsMeasuresCurvatureAndSmashesTheGrid()
        SelectFace(FaceOf(box1, 6))
        SelectTab("AnalysisTabPage")
        Member(Of CheckBox)("DisplayNormalsCheckBox").Checked = True
        Application.DoEvents()
        ' Turning normals on must add at least one attribute with W enabled and U not enabled.
        Assert.Contains(document.VisualAttributes.Cast(Of Esprit.VisualAttribute), Function(item) item.W.Enabled AndAlso Not item.U.Enabled)

        ' The U curvature is worked out by a background worker, so the grid's object is awaited
        ' rather than read at once.
        Member(Of Button)("CurvatureUButton").PerformClick()
        Dim curvature = Member(Of PropertyGrid)("CurvatureProperties")
        WaitFor(Function() curvature.SelectedObject IsNot Nothing)
        Assert.IsType(Of SolidFaceCurvatureU)(curvature.SelectedObject)

        Dim pointsBefore = document.Points.Count
        Member(Of Button)("SmashGridButton").PerformClick()
        ' Smashing the grid must add points to the document; only the rise in count is checked.
        Assert.True(document.Points.Count > pointsBefore)
    End Sub

    <Fact>
    Public Sub EvaluateGivesThePointAtUAndVPercentAndCreatesAPlaneThere()
        Dim face = FaceOf(box1, 6)
        SelectFace(face)
        SelectTab("EvaluateTabPage")
        ' Parameters at 25% along U and 50% along V of face 6.
        Member(Of NumericUpDown)("UPercent").Value = 25
        Member(Of NumericUpDown)("VPercent").Value = 50
        Application.DoEvents()
        Assert.NotNull(Member(Of PropertyGrid)("EvaluateDetailsGrid").SelectedObject)

        ' Aligning the solid goes through a temporary plane and selection set, both removed after.
        Dim planesBefore = document.Planes.Count
        Click("mnuAlignParentSolidToActivePlane")
        ' The align command's temporary plane is gone again, so the plane count is unchanged.
        Assert.Equal(planesBefore, document.Planes.Count)

        Click("WorkPlaneOnlyMenuItem")
        ' The plane added is read as Planes(Count), the last in the collection.
        Assert.Equal(planesBefore + 1, document.Planes.Count)
        Dim plane As Esprit.Plane = document.Planes(document.Planes.Count)
        ' 2.5 and 10 are 25% of box1's 10 length and 50% of its 20 width, the values PointAlong is
        ' given for the expected origin.
        Dim expected = face.SolidSurface.PointAlong(2.5, 10)
        Assert.Equal({expected.X, expected.Y, expected.Z}, {plane.X, plane.Y, plane.Z})
    End Sub

    <Fact>
    Public Sub FaceTabsListVisualiseAndGroupTheFacesAndTheBodiesTabListsTheBodies()
        SelectFace(FaceOf(box1, 1))
        SelectTab("FaceTypesTabPage")
        Dim matching = Member(Of ListBox)("FaceTypeMatchingFaces")
        ' Six entries, the same number as box1 has faces.
        Assert.Equal(6, matching.Items.Count)
        ' The face picked is shown by its own highlight; the other five matching faces get one each.
        Click("SelectAllMenuItem")
        Assert.Equal(5, document.VisualAttributes.Count)
        Click("GroupSelectedMenuItem")
        ' Grouping the selection puts every face of box1 into the document's group.
        Assert.All(box1.SolidBody.SolidFaces.Cast(Of SolidFace), Sub(face) Assert.True(document.Group.Contains(face)))

        SelectTab("FaceColorsTabPage")
        ' One colour row, since box1's faces all still have the same colour.
        Assert.Equal(1, Member(Of DataGridView)("FaceColorsGrid").Rows.Count)

        SelectTab("BodiesTabPage")
        ' One row for each of the two boxes.
        Assert.Equal(2, Member(Of DataGridView)("BodyTypesGrid").Rows.Count)
    End Sub

    <Fact>
    Public Sub CommandsCreateTheBoundingBoxAndSolidFacingAndWallFeaturesAndSmashAndCentreTheView()
        SelectTab("ExploreTabPage")
        document.Group.Clear()
        document.Group.Add(box1)
        Application.DoEvents()
        Dim segmentsBefore = document.Segments.Count
        Click("CreateBoundingBoxMenuItem")
        ' The bounding box is drawn as twelve new segments, one for each edge.
        Assert.Equal(segmentsBefore + 12, document.Segments.Count)

        Dim featureChainsBefore = document.FeatureChains.Count
        Click("mnuCreateFacingFeaturesTopOnly")
        ' Top-only facing adds one feature chain.
        Assert.Equal(featureChainsBefore + 1, document.FeatureChains.Count)

        Click("CenterViewMenuItem")
        Dim center = document.Windows.ActiveWindow.ViewCenter
        ' The view is centred on box1's centre (5, 10, 2.5).
        Assert.Equal({5.0, 10.0, 2.5}, {center.X, center.Y, center.Z})

        Dim edge As SolidEdge = FaceOf(box1, 6).SolidEdges()(1)
        document.Group.Clear()
        document.Group.Add(edge)
        Application.DoEvents()
        segmentsBefore = document.Segments.Count
        Click("mnuSmash")
        ' Smashing the edge adds one segment.
        Assert.Equal(segmentsBefore + 1, document.Segments.Count)

        ' A wall feature of the front face: its outline, on a plane for which the face is a wall.
        SelectFace(FaceOf(box1, 3))
        featureChainsBefore = document.FeatureChains.Count
        Click("mnuWithPlaneRotatedAboutX")
        Assert.Equal(featureChainsBefore + 1, document.FeatureChains.Count)
        ' The new chain has four elements, one for each edge of the rectangular front face.
        Assert.Equal(4, document.FeatureChains(document.FeatureChains.Count).Count)

        ' A bounding solid of the box away from the origin, with a margin of 2 typed on its left:
        ' the unit cube scaled to it and moved onto it, kept on the active layer on OK; the cube
        ' goes with the dialog's layer. An error message instead is closed and fails the test; the
        ' dialog's boxes go first, as Mono validates them when the error closes the dialog.
        document.Group.Clear()
        document.Group.Add(box2)
        Application.DoEvents()
        Dim solidsBefore = document.Solids.Count
        Dim errorShown As Boolean
        Dim closeError As EventHandler =
            Sub(sender, e)
                ' Any visible form other than the test's form and the bounding-solid dialog is
                ' taken to be the error message.
                Dim message = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f IsNot form AndAlso TypeOf f IsNot BoundingSolid)
                If message Is Nothing Then Return
                errorShown = True
                Application.OpenForms.OfType(Of BoundingSolid).Single().Controls.Clear()
                message.Close()
            End Sub
        ' The handler is attached only for the click, so it cannot act on forms opened later.
        AddHandler Application.Idle, closeError
        Click("CreateBoundingSolidMenuItem")
        RemoveHandler Application.Idle, closeError
        Assert.False(errorShown)
        ' The click returns with the dialog still open, so the test finds it among the open forms.
        Dim dialog = Application.OpenForms.OfType(Of BoundingSolid).Single()
        ' With per-side margins, the left box sets only the left margin.
        Member(Of ComboBox)(dialog, "cboMarginsType").SelectedIndex = BoudingSolidData.MarginsType.PerSide
        ' Focus moves onto the box and then off to OK, so the box's leave and validation handling
        ' runs before the click.
        Member(Of TextBox)(dialog, "txtLeft").Focus()
        Member(Of TextBox)(dialog, "txtLeft").Text = "2"
        Member(Of Button)(dialog, "btnOK").Focus()
        Application.DoEvents()
        Member(Of Button)(dialog, "btnOK").PerformClick()
        Application.DoEvents()
        Assert.Equal(solidsBefore + 1, document.Solids.Count)
        Assert.Same(document.ActiveLayer, document.Solids(document.Solids.Count).Layer)
        Dim bounding = CType(document.Solids(document.Solids.Count).SolidBody, SolidBodyClass)
        ' box2's minimum X moves from 30 to 28 by the left margin of 2. Every other side keeps
        ' box2's faces, giving 28–40 in X and 0–10 in Y and Z.
        Assert.Equal({28.0, 0.0, 0.0, 40.0, 10.0, 10.0}, {bounding.MinimumCorner.X, bounding.MinimumCorner.Y, bounding.MinimumCorner.Z, bounding.MaximumCorner.X, bounding.MaximumCorner.Y, bounding.MaximumCorner.Z})
    End Sub
    Private Shared Function GridItem(grid As PropertyGrid, test As Func(Of GridItem, Boolean)) As GridItem
        ' Finds the first item anywhere in the grid's tree that passes the test, starting from the
        ' top rather than from the selected item.
        Dim root = grid.SelectedGridItem
        While root.Parent IsNot Nothing
            root = root.Parent
        End While
        Return AllItems(root).First(test)
    End Function

    <Fact>
    Public Sub ItemBrowserBrowsesTheRelatedEntitiesWithHistory()
        SelectTab("ExploreTabPage")
        SelectFace(FaceOf(box1, 6))
        Dim explore = Member(Of PropertyGrid)("ExploreDetailsGrid")
        ' The edges on the face, picked in the grid, open the browser on them.
        Dim edges = GridItem(explore, Function(item) item.Label IsNot Nothing AndAlso TypeOf item.Value Is SolidEntityBrowsableItems AndAlso
                                                     CType(item.Value, SolidEntityBrowsableItems).Type = SolidEntityBrowsableItemsType.EdgesOnFace)
        ' Selecting the edges-on-face item in the grid opens the item browser on those edges.
        edges.Select()
        Application.DoEvents()
        Dim browser = Member(Of ItemBrowserDialog)("itemBrowserDialog")
        Assert.True(browser.Visible)
        ' The face has four edges.
        Assert.Equal(4, Member(Of ComboBox)(browser, "ItemSelector").Items.Count)

        ' Stepping to the second edge shows it; browsing on from it to its vertices adds to the history.
        Member(Of NumericUpDown)(browser, "ItemIndex").Value = 2
        Application.DoEvents()
        Dim edgeData = Assert.IsType(Of SolidEdgeData)(Member(Of PropertyGrid)(browser, "ItemProperties").SelectedObject)
        ' The selector's selected entry is the tag of the edge now shown.
        Assert.Equal(CInt(Member(Of ComboBox)(browser, "ItemSelector").SelectedItem), edgeData.Tag)
        Dim vertices = GridItem(Member(Of PropertyGrid)(browser, "ItemProperties"), Function(item) item.Label IsNot Nothing AndAlso TypeOf item.Value Is SolidEntityBrowsableItems AndAlso
                                                                       CType(item.Value, SolidEntityBrowsableItems).Type = SolidEntityBrowsableItemsType.VerticesOnEdge)
        vertices.Select()
        Application.DoEvents()
        ' Browsing on to the edge's vertices replaces the list with the two ends.
        Assert.Equal(2, Member(Of ComboBox)(browser, "ItemSelector").Items.Count)
        Member(Of Button)(browser, "BackButton").PerformClick()
        Application.DoEvents()
        ' Back restores the four edges from the history.
        Assert.Equal(4, Member(Of ComboBox)(browser, "ItemSelector").Items.Count)
        browser.Close()
    End Sub

    <Fact>
    Public Sub OptionsDialogKeepsItsChangesAndIgnoresAnIncrementOutOfRange()
        Dim provider = GetType(Connect).Assembly.GetType("CallaNia.EspritAddIns.SolidProperties.DefaultSolidPropertyOptionsProvider")
        ' The options object is the add-in's default, read through a static property of a type the
        ' add-in keeps non-public.
        Dim options = CType(provider.GetProperty("DefaultSolidPropertyOptions", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing), SolidPropertyOptions)
        Dim closeDialog As EventHandler =
            Sub(sender, e)
                Dim dialog = Application.OpenForms.OfType(Of OptionsDialog).FirstOrDefault()
                If dialog Is Nothing OrElse Not dialog.Visible Then Return
                ' The handler removes itself first, so it acts on the dialog only once.
                RemoveHandler Application.Idle, closeDialog
                options.UIncrementPercent = 10
                ' 150 is out of range; the test expects the object to keep the 10 set just before.
                options.UIncrementPercent = 150
                dialog.Close()
            End Sub
        AddHandler Application.Idle, closeDialog
        Click("OptionsMenuItem")
        Assert.Equal(10D, options.UIncrementPercent)
        Dim settings = GetType(Connect).Assembly.GetType("My.MySettings").GetProperty("Default").GetValue(Nothing)
        ' The kept value must also reach the add-in's settings, which are read late-bound because
        ' the settings type is the add-in's own.
        Assert.Equal(10D, CallByName(settings, "UIncrementPercent", CallType.Get))
    End Sub

    <Fact>
    Public Sub WithNothingSelectedTheGridIsEmptyAndCommandsDoNothing()
        SelectTab("ExploreTabPage")
        document.Group.Clear()
        document.Group.Add(box1)
        Application.DoEvents()
        ' Picking the solid again takes it out of the group, which leaves nothing selected.
        document.Group.Unselect(box1)
        Application.DoEvents()
        ' With nothing selected the grid holds no object, and the bounding-box command adds no
        ' segments.
        Assert.Null(Member(Of PropertyGrid)("ExploreDetailsGrid").SelectedObject)
        Dim segmentsBefore = document.Segments.Count
        Click("CreateBoundingBoxMenuItem")
        Assert.Equal(segmentsBefore, document.Segments.Count)
    End Sub

    <Fact>
    Public Sub ItemBrowserKeepsTheStepOnAGroupWhenGoingBackFromASmallerOne()
        SelectTab("ExploreTabPage")
        SelectFace(FaceOf(box1, 6))
        GridItem(Member(Of PropertyGrid)("ExploreDetailsGrid"), Function(item) item.Label IsNot Nothing AndAlso TypeOf item.Value Is SolidEntityBrowsableItems AndAlso
                                                                CType(item.Value, SolidEntityBrowsableItems).Type = SolidEntityBrowsableItemsType.EdgesOnFace).Select()
        Application.DoEvents()
        Dim browser = Member(Of ItemBrowserDialog)("itemBrowserDialog")
        Dim index = Member(Of NumericUpDown)(browser, "ItemIndex")
        ' The third of four edges, then its two vertices, then back to the edges.
        index.Value = 3
        Application.DoEvents()
        GridItem(Member(Of PropertyGrid)(browser, "ItemProperties"), Function(item) item.Label IsNot Nothing AndAlso TypeOf item.Value Is SolidEntityBrowsableItems AndAlso
                                                                     CType(item.Value, SolidEntityBrowsableItems).Type = SolidEntityBrowsableItemsType.VerticesOnEdge).Select()
        Application.DoEvents()
        Member(Of Button)(browser, "BackButton").PerformClick()
        Application.DoEvents()
        ' The index is back at 3 even though the vertex list in between had only two entries, so
        ' going back does not keep a value clamped to the smaller list.
        Assert.Equal(3D, index.Value)
        browser.Close()
    End Sub

    <Fact>
    Public Sub OptionsDialogSavesTheParametricUVPlacesAndEscapeRestoresThem()
        Dim provider = GetType(Connect).Assembly.GetType("CallaNia.EspritAddIns.SolidProperties.DefaultSolidPropertyOptionsProvider")
        Dim options = CType(provider.GetProperty("DefaultSolidPropertyOptions", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing), SolidPropertyOptions)
        ' 3 is kept by a plain close; 9 is undone by Escape.
        For Each places In {3, 9}
            Dim edit As EventHandler =
                Sub(sender, e)
                    Dim dialog = Application.OpenForms.OfType(Of OptionsDialog).FirstOrDefault()
                    If dialog Is Nothing OrElse Not dialog.Visible Then Return
                    RemoveHandler Application.Idle, edit
                    options.NumberOfDecimalPlacesParametricUV = places
                    ' Escape is sent by calling the dialog's protected OnKeyUp directly.
                    If places = 3 Then dialog.Close() Else GetType(OptionsDialog).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dialog, {New KeyEventArgs(Keys.Escape)})
                End Sub
            AddHandler Application.Idle, edit
            Click("OptionsMenuItem")
        Next
        ' After both rounds the value is still 3, the one kept by the plain close.
        Assert.Equal(3, options.NumberOfDecimalPlacesParametricUV)
    End Sub

    <Fact>
    Public Sub FaceTypesOfOneBodyInADocumentWithoutSolidsListNoFaces()
        ' The host opens a new document without solids, and the add-in supplies a new pane for it.
        host.Run("new")
        Dim emptyPane = CType(host.Application.Panes("CallaNia.EspritAddIns.SolidProperties").Control, SolidPropertiesControl)
        form.Controls.Add(emptyPane)
        ' Face types are to be drawn from one body only, while the document has none.
        Member(Of RadioButton)(emptyPane, "OptionOnBody").Checked = True
        Dim tabs = Member(Of TabControl)(emptyPane, "MainTabControl")
        tabs.SelectedTab = tabs.TabPages.Cast(Of TabPage).First(Function(page) page.Name = "FaceTypesTabPage")
        ' No message pump is needed here: the tab change is handled as the property is set.
        Assert.Equal(0, Member(Of ListBox)(emptyPane, "FaceTypeMatchingFaces").Items.Count)
    End Sub

    <Fact>
    Public Sub SelectAllWithNoActiveFaceHighlightsEveryMatchingFace()
        ' The face picked sets the face type; picking its solid then leaves no active face.
        SelectFace(FaceOf(box1, 1))
        document.Group.Clear()
        document.Group.Add(box1)
        SelectTab("FaceTypesTabPage")
        Click("SelectAllMenuItem")
        ' Six highlights, one more than when the picked face is active and shown by its own
        ' highlight.
        Assert.Equal(6, document.VisualAttributes.Count)
    End Sub

    <Fact>
    Public Sub ClickingTheSelectedColourRowThenPickingASolidKeepsThePick()
        SelectFace(FaceOf(box1, 1))
        SelectTab("FaceColorsTabPage")
        ' A left click on the row already selected, which leaves the selection as it was.
        Dim click As New DataGridViewCellMouseEventArgs(0, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
        For Each name In {"OnCellMouseDown", "OnCellMouseUp"}
            ' The grid's protected mouse handlers are called with the exact argument type, as a
            ' real click would reach them.
            GetType(DataGridView).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {click.GetType()}, Nothing).Invoke(Member(Of DataGridView)("FaceColorsGrid"), {click})
        Next
        document.Group.Clear()
        document.Group.Add(box1)
        ' The solid picked afterwards must stay in the group.
        Assert.True(document.Group.Contains(box1))
    End Sub

    <Fact>
    Public Sub DeletingSolidsWhileAFaceIsShownDropsThemFromTheBodies()
        ' Two of four solids go, so the pane is updated rather than reset; no solid was shown.
        document.Solids.Add(Box(0, 50, 0, 1, 51, 1))
        document.Solids.Add(Box(0, 60, 0, 1, 61, 1))
        SelectFace(FaceOf(box1, 1))
        document.Group.Add(box1)
        document.Group.Add(box2)
        document.Group.Delete()
        SelectTab("BodiesTabPage")
        ' Two of the four bodies remain.
        Assert.Equal(2, Member(Of DataGridView)("BodyTypesGrid").Rows.Count)
    End Sub

    <Fact>
    Public Sub AUniformXYMarginKeepsTheBoundingSolidCentredInXAndY()
        ' box1 spans 0–10 in X and 0–20 in Y.
        Dim data As New BoudingSolidData(New BoundingBoxData(box1.SolidBody))
        data.LeftMargin = 2
        data.Margins = BoudingSolidData.MarginsType.UniformXY
        data.UniformXYMargin = 1
        ' With the uniform XY margin chosen, the left margin of 2 does not shift the centre, which
        ' stays at box1's centre (5, 10).
        Assert.Equal({5.0, 10.0}, {data.Center.X, data.Center.Y})
    End Sub

    <Fact>
    Public Sub ACenterAxisPlaneWithViewIsAViewPlane()
        ' An axis from the origin to (0, 0, 10), along Z.
        Dim axis As New EspritGeometry.ComSegmentClass With {.EndPoint = New EspritGeometry.ComPointClass(0, 0, 10)}
        ' Passing True for the view flag must give a plane that is a view plane.
        Assert.True(SolidDataUtilitiesLocal.GetAxisPlane(document, axis, "Axis", True).IsView)
    End Sub

    <Fact>
    Public Sub ClickingAColourRowThatMonoSelectedBeforeTheMouseDownHighlightsItsFaces()
        ' Face 1 is made blue so that the palette has two rows.
        pane.SolidEntitiesData.SolidFacesData.GetData(FaceOf(box1, 1)).General.Color = Drawing.Color.Blue
        SelectFace(FaceOf(box1, 1))
        SelectTab("FaceColorsTabPage")
        Dim grid = Member(Of DataGridView)("FaceColorsGrid")
        ' Picks the row that is not blue, the colour box1's other five faces still share.
        Dim row = If(CType(grid.Rows(0).DataBoundItem, FaceColorPaletteItem).Color = Drawing.Color.Blue, 1, 0)
        ' Mono moves the selection to the clicked cell before it raises CellMouseDown.
        grid.ClearSelection()
        ' The cell is selected ahead of the mouse events, as under Mono.
        grid(1, row).Selected = True
        Dim click As New DataGridViewCellMouseEventArgs(1, row, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
        For Each name In {"OnCellMouseDown", "OnCellMouseUp"}
            GetType(DataGridView).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {click.GetType()}, Nothing).Invoke(grid, {click})
        Next
        ' The other five faces of the box share the other colour.
        Assert.Equal(5, document.VisualAttributes.Count)
    End Sub

    <Fact>
    Public Sub AllVisibleBodiesCountTheirSharedFaceColourOnce()
        SelectFace(FaceOf(box1, 1))
        SelectTab("FaceColorsTabPage")
        ' The option rebuilds the palette (once for each radio button); both boxes' six faces share
        ' one colour.
        Member(Of RadioButton)("OptionFaceColorsAllVisibleBodies").Checked = True
        Dim grid = Member(Of DataGridView)("FaceColorsGrid")
        ' Two boxes with six faces each give the shared colour a count of 12.
        Assert.Equal(12, CType(grid.Rows(0).DataBoundItem, FaceColorPaletteItem).Count)
    End Sub

    <Fact>
    Public Sub WithViewPlaneMakesTheEvaluatedPlaneAViewPlane()
        SelectFace(FaceOf(box1, 6))
        SelectTab("EvaluateTabPage")
        Click("WithViewPlaneMenuItem")
        ' The plane added last is a view plane.
        Assert.True(document.Planes(document.Planes.Count).IsView)
    End Sub
End Class
