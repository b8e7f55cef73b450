Imports System.IO
Imports System.Reflection
Imports CallaNia.EspritAddIns.Accessories
Imports CallaNia.StandInHost
Imports EspritConstants

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The Accessories add-in's analysis, layers and planes, transformation and dimensioning commands,
''' run as the host runs them: the stand-in host loads the add-in through MEF, connects it and
''' opens a document; the script steps make the geometry, and each command runs through the
''' add-in's own RunCommand, which a licensed click on its ribbon button reaches.
''' </summary>
Public Class AccessoriesPart2Tests
    Implements IDisposable

    ' The add-in's user settings (user.config) go to a folder of this run only, where no other
    ' test run's settings are.
    Private Shared ReadOnly settingsFolder As String = UseOwnSettingsFolder()
    Private Shared ReadOnly output As New StringWriter()
    Private Shared ReadOnly host As New HostSession(output)
    Private ReadOnly document As Esprit.Document

    Public Sub New()
        output.GetStringBuilder().Clear()
        host.Start({GetType(Connect).Assembly})
        document = host.Application.Document
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Run("disconnect")
    End Sub

    Private Shared Function UseOwnSettingsFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "Accessories.Part2.Tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder)
        ' The user's desktop, where the file dialogs start.
        Directory.CreateDirectory(Path.Combine(folder, "Desktop"))
        File.WriteAllText(Path.Combine(folder, "user-dirs.dirs"), "XDG_DESKTOP_DIR=""" & Path.Combine(folder, "Desktop") & """" & vbLf)
        Return folder
    End Function

    Private Sub RunCommand(id As String)
        Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim addIn As Connect = host.AddIns.OfType(Of Connect)().Single()
        Dim manager As Object = GetType(Connect).GetField("addInManager", flags).GetValue(addIn)
        Try
            manager.GetType().GetMethod("RunCommand", flags).Invoke(manager, {"Accessories." & id})
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    ''' <summary>A user setting of the add-in, as the user's last use left it.</summary>
    Private Shared Sub SetSetting(name As String, value As Object)
        Dim settingsType As Type = GetType(Connect).Assembly.GetType("CallaNia.EspritAddIns.Accessories.My.MySettings")
        Dim settings As Object = settingsType.GetProperty("Default", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing)
        settingsType.GetProperty(name).SetValue(settings, value)
    End Sub

    ''' <summary>The segments on the line y = the value given, as "start-end" in X, in order.</summary>
    Private Function Pieces(y As Double) As String()
        Return document.Segments.Cast(Of Esprit.Segment)().Where(Function(segment) segment.YStart = y AndAlso segment.YEnd = y).
            Select(Function(segment) Math.Min(segment.XStart, segment.XEnd).ToString(Globalization.CultureInfo.InvariantCulture) & "-" &
                                     Math.Max(segment.XStart, segment.XEnd).ToString(Globalization.CultureInfo.InvariantCulture)).
            OrderBy(Function(piece) piece, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>The arcs about the centre (0, y), as "start-end" in whole degrees, in order.</summary>
    Private Function ArcPieces(y As Double) As String()
        Return document.Arcs.Cast(Of Esprit.Arc)().Where(Function(arc) arc.CenterPoint.Y = y).OrderBy(Function(arc) arc.StartAngle).
            Select(Function(arc) Math.Round(arc.StartAngle * 180 / Math.PI) & "-" & Math.Round(arc.EndAngle * 180 / Math.PI)).ToArray()
    End Function

    Private Function Item(Of T)(name As String) As T
        Return CType(host.Items(name), T)
    End Function

    Private Shared Sub AssertAxes(plane As Esprit.Plane, u As Double(), v As Double(), w As Double())
        Dim actual = {plane.Ux, plane.Uy, plane.Uz, plane.Vx, plane.Vy, plane.Vz, plane.Wx, plane.Wy, plane.Wz}
        Dim expected = u.Concat(v).Concat(w).ToArray()
        For index As Integer = 0 To 8
            Assert.Equal(expected(index), actual(index), 9)
        Next
    End Sub

    <Fact>
    Public Sub PlaneCommandsTurnTheActivePlaneAboutItsOwnAxesAndSwapLayersShowsTheHiddenLayers()
        host.Run("plane Front")
        host.Run("plane Side")
        Dim side As Esprit.Plane = Item(Of Esprit.Plane)("Side")
        ' The side plane looks along X: U = Y, V = Z, W = X.
        side.Ux = 0 : side.Uy = 1 : side.Uz = 0 : side.Vx = 0 : side.Vy = 0 : side.Vz = 1 : side.Wx = 1 : side.Wy = 0 : side.Wz = 0
        side.X = 5

        document.ActivePlane = Item(Of Esprit.Plane)("Front")
        RunCommand("RotatePlanePlus90")
        AssertAxes(document.ActivePlane, {0, 1, 0}, {-1, 0, 0}, {0, 0, 1})
        RunCommand("RotatePlaneMinus90")
        AssertAxes(document.ActivePlane, {1, 0, 0}, {0, 1, 0}, {0, 0, 1})
        RunCommand("ReverseWU")
        AssertAxes(document.ActivePlane, {-1, 0, 0}, {0, 1, 0}, {0, 0, -1})

        document.ActivePlane = side
        RunCommand("RotatePlanePlus90")
        AssertAxes(side, {0, 0, 1}, {0, -1, 0}, {1, 0, 0})
        RunCommand("ReverseWV")
        AssertAxes(side, {0, 0, 1}, {0, 1, 0}, {-1, 0, 0})
        RunCommand("FlipPlaneWtoVtoU")
        AssertAxes(side, {-1, 0, 0}, {0, 0, 1}, {0, 1, 0})
        RunCommand("FlipPlaneUtoVtoW")
        AssertAxes(side, {0, 0, 1}, {0, 1, 0}, {-1, 0, 0})
        Assert.Equal(5, side.X)

        ' Two layers hidden: they are shown, the shown ones hidden, and a shown layer is active.
        Dim firstLayer As Esprit.Layer = document.ActiveLayer
        For Each name As String In {"Hidden1", "Hidden2"}
            host.Run("layer " & name)
            Item(Of Esprit.Layer)(name).Visible = False
        Next
        RunCommand("SwapLayers")
        Assert.False(firstLayer.Visible)
        Assert.True(Item(Of Esprit.Layer)("Hidden1").Visible)
        Assert.True(Item(Of Esprit.Layer)("Hidden2").Visible)
        Assert.Same(Item(Of Esprit.Layer)("Hidden1"), document.ActiveLayer)

        ' With every layer shown there is nothing to swap to: all stay shown.
        firstLayer.Visible = True
        RunCommand("SwapLayers")
        Assert.True(document.Layers.Cast(Of Esprit.Layer)().All(Function(layer) layer.Visible))
    End Sub

    <Fact>
    Public Sub CopyWorkPlaneToPointsAddsACopyOfTheActivePlaneAtEachGroupedPoint()
        host.Run("plane Tilted")
        Dim tilted As Esprit.Plane = Item(Of Esprit.Plane)("Tilted")
        tilted.Ux = 0 : tilted.Uy = 1 : tilted.Uz = 0 : tilted.Vx = -1 : tilted.Vy = 0 : tilted.Vz = 0 : tilted.Wz = 1
        document.ActivePlane = tilted
        host.Run("point p1 1 2 3")
        host.Run("point p2 4 5 6")
        host.Run("segment s1 0 0 0 10 0 0")
        host.Run("select p1 s1 p2")
        Dim planes As Integer = document.Planes.Count
        RunCommand("CopyWorkPlaneToPoints")
        Dim copies = document.Planes.Cast(Of Esprit.Plane)().Skip(planes).ToList()
        Assert.Equal({"1 2 3", "4 5 6"}, copies.Select(Function(plane) plane.X & " " & plane.Y & " " & plane.Z))
        For Each copy As Esprit.Plane In copies
            AssertAxes(copy, {0, 1, 0}, {-1, 0, 0}, {0, 0, 1})
        Next
        Assert.Equal({0.0, 0.0, 0.0}, {tilted.X, tilted.Y, tilted.Z})

        ' Nothing grouped, or no point in the group: a message, and no plane.
        document.Group.Clear()
        AnswerDialogs(Sub() RunCommand("CopyWorkPlaneToPoints"), Click("OK"))
        host.Run("select s1")
        AnswerDialogs(Sub() RunCommand("CopyWorkPlaneToPoints"), Click("OK"))
        Assert.Equal(planes + 2, document.Planes.Count)
    End Sub

    <Fact>
    Public Sub CustomIsometricViewsTurnTheViewPlaneToTheChosenQuadrant()
        RunCommand("ShowCustomIsometricViewsDialog")
        Dim dialog As Windows.Forms.Form = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Single(Function(form) form.Name = "CustomIsometricViews")
        Dim radioButtons = AllControls(dialog).OfType(Of Windows.Forms.RadioButton)().ToDictionary(Function(button) button.Name)
        Dim third As Double = Math.Sqrt(1 / 3)
        ' The dialog starts on XY Z+ and the first quadrant; the third needs no turn.
        radioButtons("rdoQuadrant3").PerformClick()
        Dim view As Esprit.Plane = document.ActivePlane
        Assert.True(view.IsView)
        AssertAxes(view, {Math.Sqrt(0.5), -Math.Sqrt(0.5), 0}, {third / Math.Sqrt(2), third / Math.Sqrt(2), Math.Sqrt(2 / 3)}, {-third, -third, third})
        radioButtons("rdoQuadrant1").PerformClick()
        AssertAxes(view, {-Math.Sqrt(0.5), Math.Sqrt(0.5), 0}, {-third / Math.Sqrt(2), -third / Math.Sqrt(2), Math.Sqrt(2 / 3)}, {third, third, third})
        ' Seen from below: the plane is turned half a turn about its own U axis.
        radioButtons("rdoXY_ZMinus").PerformClick()
        AssertAxes(view, {Math.Sqrt(0.5), -Math.Sqrt(0.5), 0}, {-third / Math.Sqrt(2), -third / Math.Sqrt(2), -Math.Sqrt(2 / 3)}, {third, third, -third})
        Assert.Same(view, document.ActivePlane)
        dialog.Close()
    End Sub

    <Fact>
    Public Sub ModifyTextWritesOneNoteALineAndUndoBringsBackThePickedText()
        Dim notes As New Esprit.Notes()
        For Each line As String In {"first", "second"}
            notes.Add().String = line
        Next
        document.GraphicsCollection.Add(notes)
        document.Group.Clear()
        document.Group.Add(notes)
        RunCommand("ModifyText")
        Dim dialog As Windows.Forms.Form = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Single(Function(form) form.Name = "ModifyText")
        Dim noteText As Windows.Forms.TextBox = AllControls(dialog).OfType(Of Windows.Forms.TextBox)().Single(Function(box) box.Name = "txtNoteText")
        Dim apply As Windows.Forms.Button = AllControls(dialog).OfType(Of Windows.Forms.Button)().Single(Function(button) button.Name = "btnApply")
        Assert.Equal("first" & vbNewLine & "second", noteText.Text)
        Assert.True(noteText.Visible)

        ' A blank text is not applied.
        noteText.Text = " "
        Assert.False(apply.Enabled)
        noteText.Text = "one" & vbNewLine & "two" & vbNewLine & "three"
        apply.PerformClick()
        Assert.Equal({"one", "two", "three"}, Enumerable.Range(1, notes.Count).Select(Function(index) notes(index).String))
        Click("Undo")(dialog)
        Assert.Equal({"first", "second"}, Enumerable.Range(1, notes.Count).Select(Function(index) notes(index).String))
        dialog.Close()
    End Sub

    <Fact>
    Public Sub ModifyTextShowsNoTextForANotesObjectWithoutNotesPickedAfterANote()
        Dim notes As New Esprit.Notes()
        notes.Add().String = "first"
        Dim empty As New Esprit.Notes()
        document.GraphicsCollection.Add(notes)
        document.GraphicsCollection.Add(empty)
        document.Group.Clear()
        document.Group.Add(notes)
        RunCommand("ModifyText")
        Dim dialog As Windows.Forms.Form = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Single(Function(form) form.Name = "ModifyText")
        Dim noteText As Windows.Forms.TextBox = AllControls(dialog).OfType(Of Windows.Forms.TextBox)().Single(Function(box) box.Name = "txtNoteText")
        Assert.Equal("first", noteText.Text)
        document.ActiveSelectionSet.Digitize(empty)
        Assert.Equal("", noteText.Text)
        dialog.Close()
    End Sub

    <Fact>
    Public Sub AnalysisParametersAreSavedToAFileAndOpenedBackWithTheChosenParts()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "Accessories.Part2.Tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim fileName As String = Path.Combine(folder, "Analysis.xml")
        Dim groupDisplay As Esprit.GroupDisplay = document.GroupDisplay
        groupDisplay.CurvatureParameters.Map = {New Esprit.COLORVALUEPAIR With {.Color = 255, .Curvature = 0.5}}
        groupDisplay.ZebraParameters.Color1 = 1
        AnswerDialogs(Sub() RunCommand("SaveAnalysisParameters"), ChooseFile(fileName))
        Assert.True(File.Exists(fileName))

        groupDisplay.CurvatureParameters.Map = New Esprit.COLORVALUEPAIR() {}
        groupDisplay.ZebraParameters.Color1 = 2
        ' Only the curvature parameters are taken from the file.
        AnswerDialogs(Sub() RunCommand("OpenAnalysisParameters"), ChooseFile(fileName),
                      Sub(options)
                          AllControls(options).OfType(Of Windows.Forms.CheckBox)().Single(Function(box) box.Name = "chkImportZebraParameters").Checked = False
                          Click("OK")(options)
                      End Sub)
        Assert.Equal({0.5}, CurvatureMap().Select(Function(pair) pair.Curvature))
        Assert.Equal(2UI, groupDisplay.ZebraParameters.Color1)

        ' A file of another kind is refused.
        Dim otherFile As String = Path.Combine(folder, "Other.xml")
        File.WriteAllText(otherFile, "<Other/>")
        groupDisplay.CurvatureParameters.Map = New Esprit.COLORVALUEPAIR() {}
        AnswerDialogs(Sub() RunCommand("OpenAnalysisParameters"), ChooseFile(otherFile), Click("OK"))
        Assert.Empty(CurvatureMap())
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub SimpleSplitSplitsEachPickedElementAtThePickedPointAndSplitAllAtEveryGroupedPoint()
        host.Run("segment s1 0 0 0 10 0 0")
        host.Run("segment s2 0 5 0 10 5 0")
        host.Run("point p1 5 0 0")
        host.Run("point p2 3 5 0")
        host.Run("point off 3 9 0")
        host.Run("arc a1 0 40 0 10 0 90")
        host.Run("point r1 8.660254037844386 45 0")
        ' Element and point in turn; a point off the element leaves it whole; Escape ends.
        For Each name As String In {"s1", "p1", "s2", "p2", "a1", "r1", "s1", "off"}
            document.PendingPicks.Enqueue(host.Items(name))
        Next
        RunCommand("SimpleSplit")
        Assert.Equal(4, document.Segments.Count)
        Assert.Equal({"0-5", "5-10"}, Pieces(0))
        Assert.Equal({"0-3", "3-10"}, Pieces(5))
        Assert.Equal({"0-30", "30-90"}, ArcPieces(40))

        host.Run("segment s3 0 20 0 12 20 0")
        host.Run("point q1 3 20 0")
        host.Run("point q2 9 20 0")
        host.Run("arc a2 0 60 0 10 90 180")
        host.Run("point r2 -7.0710678118654755 67.07106781186548 0")
        host.Run("select s3 q1 q2 a2 r2")
        RunCommand("SplitAll")
        Assert.Equal({"0-3", "3-9", "9-12"}, Pieces(20))
        Assert.Equal({"90-135", "135-180"}, ArcPieces(60))

        ' Without a point in the group there is nothing to split at.
        host.Run("select s3")
        AnswerDialogs(Sub() RunCommand("SplitAll"), Click("OK"))
        Assert.Equal(7, document.Segments.Count)
    End Sub

    ''' <summary>Types the values into the curvature dialog's boxes, in the order given, and clicks OK.</summary>
    Private Shared Function EnterCurvature(ParamArray boxesAndValues As String()) As Action(Of Windows.Forms.Form)
        Return Sub(dialog)
                   Dim boxes = AllControls(dialog).OfType(Of Windows.Forms.TextBox)().ToDictionary(Function(box) box.Name)
                   For index As Integer = 0 To boxesAndValues.Length - 1 Step 2
                       boxes(boxesAndValues(index)).Text = boxesAndValues(index + 1)
                   Next
                   Click("OK")(dialog)
               End Sub
    End Function

    Private Function CurvatureMap() As Esprit.COLORVALUEPAIR()
        Return CType(document.GroupDisplay.CurvatureParameters.Map, Esprit.COLORVALUEPAIR())
    End Function

    <Fact>
    Public Sub XYSymmetryMirrorsCopiesOfTheGroupAndResetArcsPutsTheArcsOnTheActivePlane()
        host.Run("point p1 1 2 3")
        host.Run("point p2 4 5 6")
        host.Run("select p1 p2")
        RunCommand("XYSymmetry")
        Assert.Equal(4, document.Points.Count)
        Assert.Equal({-6.0, -3.0, 3.0, 6.0}, document.Points.Cast(Of Esprit.Point)().Select(Function(point) point.Z).OrderBy(Function(z) z))
        ' Nothing grouped: the command asks for a group first.
        document.Group.Clear()
        AnswerDialogs(Sub() RunCommand("XYSymmetry"), Click("OK"))
        Assert.Equal(4, document.Points.Count)

        ' Two arcs whose U axis is the plane's Y axis: afterwards U is the plane's X axis and
        ' the angles are a quarter turn on.
        host.Run("arc a1 0 0 0 5 0 90")
        host.Run("arc a2 20 0 0 3 180 270")
        For Each name As String In {"a1", "a2"}
            With Item(Of Esprit.Arc)(name)
                .Ux = 0 : .Uy = 1 : .Uz = 0 : .Vx = -1 : .Vy = 0 : .Vz = 0
            End With
        Next
        host.Run("select a1 a2")
        AnswerDialogs(Sub() RunCommand("ResetArcs"), Click("OK"))
        Assert.Equal({1.0, 0, 0}, {Item(Of Esprit.Arc)("a1").Ux, Item(Of Esprit.Arc)("a1").Uy, Item(Of Esprit.Arc)("a1").Uz})
        Assert.Equal(Math.PI / 2, Item(Of Esprit.Arc)("a1").StartAngle, 9)
        Assert.Equal(1.5 * Math.PI, Item(Of Esprit.Arc)("a2").StartAngle, 9)

        ' No arc in the group: an error, and nothing changes.
        host.Run("select p1")
        AnswerDialogs(Sub() RunCommand("ResetArcs"), Click("OK"))
        Assert.Equal(Math.PI / 2, Item(Of Esprit.Arc)("a1").StartAngle, 9)
    End Sub

    <Fact>
    Public Sub AnalysisCommandsDrawTheGroupsBoundingBoxAndSetTheCurvatureAndZebraDisplays()
        host.Run("segment s1 0 0 0 10 0 0")
        host.Run("segment s2 0 5 2 4 8 2")
        host.Run("select s1 s2")
        ' On a work plane lifted to z = 10 the box stays where the segments are.
        host.Run("plane lifted")
        Item(Of Esprit.Plane)("lifted").Z = 10
        document.ActivePlane = Item(Of Esprit.Plane)("lifted")
        Dim segments As Integer = document.Segments.Count
        RunCommand("BoundingBoxGroup")
        Assert.Equal(segments + 12, document.Segments.Count)
        Assert.Contains(document.Points.Cast(Of Esprit.Point)(), Function(point) point.X = 5 AndAlso point.Y = 4 AndAlso point.Z = 1)

        ' Nothing grouped: the command asks for a group first and draws nothing.
        document.Group.Clear()
        AnswerDialogs(Sub() RunCommand("BoundingBoxGroup"), Click("OK"))
        Assert.Equal(segments + 12, document.Segments.Count)

        ' Four even bands up to a radius of 8: curvatures 0 to 0.125.
        AnswerDialogs(Sub() RunCommand("CurvatureDisplayEvenBands"), EnterCurvature("txtMaximumRadius", "8", "txtBaseSteps", "4"))
        Assert.Equal(espGroupPlottingMethod.espCurvature, document.GroupDisplay.PlottingMethod)
        Assert.Equal({0, 0.03125, 0.0625, 0.09375, 0.125}, CurvatureMap().Select(Function(pair) Math.Round(pair.Curvature, 9)))
        ' Zero steps would show no bands: the last good number is kept.
        AnswerDialogs(Sub() RunCommand("CurvatureDisplayEvenBands"), EnterCurvature("txtBaseSteps", "0"))
        Assert.Equal(5, CurvatureMap().Length)

        ' Bands doubling from a radius of 8 down to 1.
        AnswerDialogs(Sub() RunCommand("CurvatureDisplayLogarithmic"),
                      EnterCurvature("txtMaximumRadius", "8", "txtMinimumRadius", "1", "txtBaseSteps", "2"))
        Assert.Equal({0, 0.125, 0.25, 0.5, 1}, CurvatureMap().Select(Function(pair) Math.Round(pair.Curvature, 9)))
        ' A minimum radius above the maximum is not taken: the last good one is kept.
        AnswerDialogs(Sub() RunCommand("CurvatureDisplayLogarithmic"), EnterCurvature("txtMinimumRadius", "20"))
        Assert.Equal({0, 0.125, 0.25, 0.5, 1}, CurvatureMap().Select(Function(pair) Math.Round(pair.Curvature, 9)))

        ' Each zebra display draws two new, different stripe colours.
        RunCommand("ZebraDisplayRandomized")
        Dim zebra As Esprit.ZebraParameters = document.GroupDisplay.ZebraParameters
        Dim firstColors = {zebra.Color1, zebra.Color2}
        Assert.Equal(espGroupPlottingMethod.espZebra, document.GroupDisplay.PlottingMethod)
        Assert.NotEqual(zebra.Color1, zebra.Color2)
        RunCommand("ZebraDisplayRandomized")
        Assert.NotEqual(firstColors, {zebra.Color1, zebra.Color2})
    End Sub

    <Fact>
    Public Sub FeatureSetsAreMadeOfTheGroupedFeaturesAndFreeFormFeaturesCloned()
        Dim chain1 As Esprit.FeatureChain = document.FeatureChains.Add(document.GetPoint(0, 0, 0))
        Dim chain2 As Esprit.FeatureChain = document.FeatureChains.Add(document.GetPoint(0, 10, 0))
        document.Group.Clear()
        document.Group.Add(chain1)
        document.Group.Add(chain2)
        RunCommand("CreateFeatureSet")
        Assert.Equal(1, document.FeatureSets.Count)
        Dim featureSet As Esprit.FeatureSet = document.FeatureSets(1)
        Assert.Equal(2, featureSet.Count)

        document.Group.Clear()
        document.Group.Add(chain1)
        RunCommand("RemoveFromFeatureSet")
        Assert.Equal(1, featureSet.Count)
        ' Taking the last feature out leaves the set empty: the user agrees to delete it.
        document.Group.Clear()
        document.Group.Add(chain2)
        AnswerDialogs(Sub() RunCommand("RemoveFromFeatureSet"), Click("Yes"))
        Assert.Equal(0, document.FeatureSets.Count)

        ' Nothing grouped: the command asks for features first.
        document.Group.Clear()
        AnswerDialogs(Sub() RunCommand("CreateFeatureSet"), Click("OK"))
        Assert.Equal(0, document.FeatureSets.Count)

        For Each index As Integer In {1, 2}
            document.FreeFormFeatures.Add().Grouped = True
        Next
        RunCommand("CloneFreeFormFeature")
        Assert.Equal(4, document.FreeFormFeatures.Count)
        ' None grouped: a message, and nothing cloned.
        For Each feature As Esprit.FreeFormFeature In document.FreeFormFeatures
            feature.Grouped = False
        Next
        AnswerDialogs(Sub() RunCommand("CloneFreeFormFeature"), Click("OK"))
        Assert.Equal(4, document.FreeFormFeatures.Count)

        ' Two free-form features on faces of one box, mirrored through the active plane: the box
        ' mirrored once, and two features on one mirrored plane.
        host.Run("box b1 0 0 1 10 10 5")
        Dim box As Esprit.Solid = Item(Of Esprit.Solid)("b1")
        ' The stand-in makes a box's faces when the solid session is first asked for.
        Assert.NotNull(document.SolidSession)
        document.Group.Clear()
        For Each face As Integer In {1, 2}
            Dim onFace As Esprit.FreeFormFeature = document.FreeFormFeatures.Add()
            onFace.Add(box.SolidBody.SolidFaces(face), espFreeFormElementType.espPartSurface)
            onFace.Plane = document.ActivePlane
            document.Group.Add(onFace)
        Next
        Dim solids As Integer = document.Solids.Count
        RunCommand("MirrorFreeFormFeature")
        Assert.Equal(solids + 1, document.Solids.Count)
        Assert.Equal(8, document.FreeFormFeatures.Count)
        Assert.StartsWith("Mirror of", document.FreeFormFeatures(7).Plane.Name)
        Assert.Same(document.FreeFormFeatures(7).Plane, document.FreeFormFeatures(8).Plane)
        ' No free-form feature grouped: nothing is mirrored.
        document.Group.Clear()
        document.Group.Add(chain1)
        RunCommand("MirrorFreeFormFeature")
        Assert.Equal(solids + 1, document.Solids.Count)
    End Sub

    <Fact>
    Public Sub AWrapThatFailsIsReportedAndItsDialogDoesNotCloseWithOK()
        Dim chain As Esprit.FeatureChain = document.FeatureChains.Add(document.GetPoint(0, 0, 0))
        chain.Add(document.GetSegment(document.GetPoint(0, 0, 0), document.GetPoint(1, 1, 0)))
        chain.Grouped = True
        Dim optionsPath As String = OptionsManager.GetOptions("WrapUnwrapInput", New WrapInputData())
        Dim dialog As Windows.Forms.Form = Nothing
        Try
            ' A tolerance larger than the diameter leaves no step along the slanted segment: the
            ' wrap fails, the user is told, and the dialog closes without OK.
            AnswerDialogs(Sub() FeatureAccessories.WrapFeatures(),
                          Sub(wrapDialog)
                              dialog = wrapDialog
                              Dim boxes = AllControls(wrapDialog).OfType(Of Windows.Forms.TextBox)().ToDictionary(Function(box) box.Name)
                              boxes("txtDiameter").Text = "1"
                              boxes("txtTolerance").Text = "2"
                              Click("OK")(wrapDialog)
                          End Sub, Click("OK"))
            Assert.Equal(Windows.Forms.DialogResult.Abort, dialog.DialogResult)
        Finally
            File.Delete(optionsPath)
        End Try
    End Sub

    <Fact>
    Public Sub DimensioningParametersAreSavedToAFileAndOpenedBackAndAFileOfAnotherKindIsRefused()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "Accessories.Part2.Tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim fileName As String = Path.Combine(folder, "Dimensioning.xml")
        SetSetting("DimensioningParametersLastOpenSaveFileName", fileName)
        Dim configuration As Esprit.Configuration = host.Application.Configuration
        configuration.ConfigurationDimension.ArrowHeight = 0.25
        configuration.ConfigurationAnnotation.HeightSpacing = 1.5
        ' The host's annotation font (the stand-in keeps none).
        configuration.ConfigurationAnnotation.Font = New TestFont With {.Name = "Arial", .Size = 10}
        AnswerDialogs(Sub() RunCommand("SaveDimensioningParameters"), ChooseFile(fileName))
        Assert.True(File.Exists(fileName))

        configuration.ConfigurationDimension.ArrowHeight = 3
        configuration.ConfigurationAnnotation.HeightSpacing = 4
        AnswerDialogs(Sub() RunCommand("OpenDimensioningParameters"), ChooseFile(fileName))
        Assert.Equal(0.25, configuration.ConfigurationDimension.ArrowHeight)
        Assert.Equal(1.5, configuration.ConfigurationAnnotation.HeightSpacing)

        Dim otherFile As String = Path.Combine(folder, "Other.xml")
        File.WriteAllText(otherFile, "<Other/>")
        configuration.ConfigurationDimension.ArrowHeight = 3
        AnswerDialogs(Sub() RunCommand("OpenDimensioningParameters"), ChooseFile(otherFile), Click("OK"))
        Assert.Equal(3, configuration.ConfigurationDimension.ArrowHeight)

        ' The parameters scaled by two; a negative factor is refused and the user cancels.
        configuration.ConfigurationDimension.ArrowHeight = 0.25
        configuration.ConfigurationDimension.ArrowWidth = 0.5
        AnswerDialogs(Sub() RunCommand("ScaleDimensioningParameters"), TypeText("2"))
        Assert.Equal({0.5, 1.0}, {configuration.ConfigurationDimension.ArrowHeight, configuration.ConfigurationDimension.ArrowWidth})
        AnswerDialogs(Sub() RunCommand("ScaleDimensioningParameters"), TypeText("-1"), Click("Cancel"))
        Assert.Equal(0.5, configuration.ConfigurationDimension.ArrowHeight)

        ' Dimension texts moved, pick after pick, to the picked points; a dimension without text is
        ' passed over.
        Dim twoLines As New Esprit.Dimension(), oneLine As New Esprit.Dimension(), noText As New Esprit.Dimension()
        With twoLines.Notes.Add() : .X = 1 : .Y = 1 : End With
        With twoLines.Notes.Add() : .X = 1 : .Y = 2 : End With
        oneLine.Notes.Add()
        host.Run("point t1 10 10 0")
        host.Run("point t2 5 0 0")
        For Each pick As Object In {twoLines, host.Items("t1"), noText, oneLine, host.Items("t2")}
            document.PendingPicks.Enqueue(pick)
        Next
        RunCommand("MoveDimensionText")
        Assert.Equal({10.0, 10.0, 10.0, 11.0}, {twoLines.Notes(1).X, twoLines.Notes(1).Y, twoLines.Notes(2).X, twoLines.Notes(2).Y})
        Assert.Equal({5.0, 0.0}, {oneLine.Notes(1).X, oneLine.Notes(1).Y})
        Assert.False(configuration.EnableGridMode)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub DimensioningDialogsOpenOnceAndDimensionEachPick()
        host.Run("arc a1 0 0 0 5 0 90")
        host.Run("circle c1 20 0 0 4")
        host.Run("segment s1 0 0 0 10 0 0")
        host.Run("point p1 1 2 0")
        host.Run("point p2 5 6 0")
        host.Run("point p3 7 8 0")
        host.Application.Configuration.ConfigurationAnnotation.Font = New TestFont With {.Name = "Arial", .Size = 10}
        ' Center lines for each arc or circle picked, a segment passed over; coordinates of each
        ' point picked, at the place picked next.
        Dim picks As New Dictionary(Of String, String()) From {
            {"CenterLineDimension", {"a1", "c1", "s1"}}, {"CoordinateDimension", {"p1", "s1", "p2", "p3", "p1"}}}
        ' The first note of each new dimension: where the center lines cross, or the coordinates.
        Dim notes As New List(Of String)
        For Each command As String In picks.Keys
            RunCommand(command)
            RunCommand(command)
            Dim dialog As Windows.Forms.Form = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Single(Function(form) form.GetType().Name = command)
            Assert.True(dialog.Visible)
            Assert.False(dialog.Modal)
            For Each name As String In picks(command)
                document.ActiveSelectionSet.Digitize(host.Items(name))
            Next
            dialog.Close()
            Dim dimensions = document.GraphicsCollection.OfType(Of Esprit.Dimension)().ToList()
            notes.Add(String.Join(";", dimensions.Skip(notes.Count * 2).Select(Function(dimension) If(command = "CenterLineDimension", dimension.Notes(1).X & "," & dimension.Notes(1).Y, dimension.Notes(1).String))))
        Next
        Assert.Equal("0,0;20,0", notes(0))
        ' A point, then the place of its label: the segment picked between them is passed over.
        Assert.Equal("(1, 2);(7, 8)", notes(1))
    End Sub

    <Fact>
    Public Sub CoordinateDimensionOpensWithItsSavedZOptionAndLabelsInItsSavedThreeValueFormat()
        host.Run("point p1 1 2 3")
        host.Run("point p2 5 6 0")
        host.Application.Configuration.ConfigurationAnnotation.Font = New TestFont With {.Name = "Arial", .Size = 10}
        ' The options as the dialog saved them last: with Z, in a custom format of three values.
        Dim optionsPath As String = OptionsManager.GetOptions("CoordinateDimensionOptions", New CoordinateDimensionOptions())
        OptionsManager.Save(New CoordinateDimensionOptions With {.IncludeZ = True, .Format = CoordinateDimensionFormat.Custom, .CustomFormat = "X# Y# Z#"}, optionsPath)
        Try
            RunCommand("CoordinateDimension")
            Dim dialog As Windows.Forms.Form = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Single(Function(form) form.GetType().Name = "CoordinateDimension")
            document.ActiveSelectionSet.Digitize(host.Items("p1"))
            document.ActiveSelectionSet.Digitize(host.Items("p2"))
            dialog.Close()
            Assert.Equal("X1 Y2 Z3", document.GraphicsCollection.OfType(Of Esprit.Dimension)().Single().Notes(1).String)
        Finally
            File.Delete(optionsPath)
        End Try
    End Sub

    <Fact>
    Public Sub FeatureShapeDialogsOpenOnceAndMakeAFeatureAtEachPickedPoint()
        host.Run("point p1 0 0 0")
        host.Run("point p2 20 0 0")
        host.Run("segment s1 0 10 0 10 10 0")
        For Each shape As String In {"DDHole", "DHole", "Polygon", "Rectangle", "Slot"}
            RunCommand("FeatureShapes" & shape)
            RunCommand("FeatureShapes" & shape)
            Dim dialog As Windows.Forms.Form = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Single(Function(form) form.GetType().Name = shape & "Dialog")
            Assert.True(dialog.Visible, shape)
            Assert.False(dialog.Modal)
            ' Two points picked make two features; the segment picked between them makes none.
            Dim chains As Integer = document.FeatureChains.Count
            For Each name As String In {"p1", "s1", "p2"}
                document.ActiveSelectionSet.Digitize(host.Items(name))
            Next
            dialog.Close()
            Assert.True(chains + 2 = document.FeatureChains.Count, shape & ": " & (document.FeatureChains.Count - chains))
        Next
    End Sub

End Class

''' <summary>The OLE font that the host hands out for annotations: it keeps what is set.</summary>
Public Class TestFont
    Implements stdole.IFontDisp
    Public Property Bold As Boolean Implements stdole.IFontDisp.Bold
    Public Property Charset As Short Implements stdole.IFontDisp.Charset
    Public Property Italic As Boolean Implements stdole.IFontDisp.Italic
    Public Property Name As String = "" Implements stdole.IFontDisp.Name
    Public Property Size As Decimal Implements stdole.IFontDisp.Size
    Public Property Strikethrough As Boolean Implements stdole.IFontDisp.Strikethrough
    Public Property Underline As Boolean Implements stdole.IFontDisp.Underline
    Public Property Weight As Short Implements stdole.IFontDisp.Weight
End Class
