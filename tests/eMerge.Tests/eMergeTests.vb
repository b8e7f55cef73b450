Imports System.IO
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.EspritAddIns.eMerge
Imports CallaNia.StandInHost

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The jobs of eMerge on a document that the stand-in host makes. The host's licence check
''' refuses the add-in, so each job but the refusal starts where the command hands on: at the
''' manager dialog the command opens, or at its Auto methods.
''' </summary>
Public Class eMergeTests
    Implements IDisposable

    Private Shared ReadOnly output As New StringWriter()
    Private Shared ReadOnly registryFolder As String = UseOwnRegistry()
    Private Shared ReadOnly host As New HostSession(output)
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "eMerge.Tests", Guid.NewGuid().ToString("N"))).FullName
    Private ReadOnly document As Esprit.Document

    Public Sub New()
        host.Start({GetType(eMergeManager).Assembly})
        document = MakeDocument()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Run("disconnect")
    End Sub

    ''' <summary>
    ''' Two layers, a work plane, a work coordinate, two feature chains (one kind of feature: Mono
    ''' lists features of several kinds in one grid only by the first one's type), a box solid, a tool
    ''' and a contour operation with that tool on a chain.
    ''' </summary>
    Private Function MakeDocument() As Esprit.Document
        For Each line As String In {"layer Sketch", "layer Holes", "plane Side", "box b1 0 0 0 10 10 5"}
            host.Run(line)
        Next
        Dim doc As Esprit.Document = host.Application.Document
        Dim side As Esprit.Plane = doc.Planes("Side")
        side.IsWork = True
        side.Z = 5
        doc.ActivePlane = side
        doc.ActiveWorkCoordinate = doc.WorkCoordinates.Add("Setup 1")
        Dim chain As Esprit.FeatureChain = doc.FeatureChains.Add(doc.GetPoint(0, 0, 0))
        chain.Name = "Contour"
        chain.Layer = doc.Layers("Sketch")
        Dim pocket As Esprit.FeatureChain = doc.FeatureChains.Add(doc.GetPoint(5, 5, 0))
        pocket.Name = "Pocket"
        pocket.Layer = chain.Layer
        Dim tool As EspritTechnology.Tool = CType(doc.Tools, EspritTools.Tools).Add(EspritConstants.espToolType.espMillEndMill)
        tool.ToolID = "EM10"
        Dim contour As New EspritTechnology.Technology() With {.TechnologyType = EspritConstants.espTechnologyType.espMillContour}
        contour.AddParameter(New EspritTechnology.Parameter() With {.ClCode = 498, .Name = "ToolID", .Value = "EM10"})
        doc.PartOperations.Add(contour, chain).Name = "Rough"
        Return doc
    End Function

    ''' <summary>
    ''' The install keys of this run go to a registry of its own (Mono keeps one registry for all
    ''' the processes running at once); Mono's file dialog starts in the Desktop folder and saves
    ''' nothing while that folder is missing.
    ''' </summary>
    Private Shared Function UseOwnRegistry() As String
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "eMerge.Tests", "registry" & Guid.NewGuid().ToString("N"))).FullName
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", folder)
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        Return folder
    End Function

    Private Shared Function NewDocument() As Esprit.Document
        host.Run("new")
        Return host.Application.Document
    End Function

    <Fact>
    Public Sub ExportWritesTheChosenItemsWithWhatTheyNeed()
        Dim packagePath As String = Path.Combine(folder, "Chosen.emp")
        Using manager As New eMergeManager()
            manager.SetDocument(document, Nothing)
            RunDialog(Sub() manager.ShowDialog(),
                      Sub() Find(Of Button)(manager, "CustomizeButton").PerformClick(),
                      Sub()
                          Dim details As Form = Newest()
                          Dim features As DataGridView = Find(Of DataGridView)(details, "FeaturesGrid")
                          Dim sketch As LayerData = Rows(Of LayerData)(details, "LayersGrid").Single(Function(l) l.Name = "Sketch")
                          SelectRow(features, "Contour")
                          ClickMenu(features, "CheckMenuItem")
                          Assert.True(sketch.Selected)
                          Assert.True(Rows(Of PlaneData)(details, "WorkPlanesGrid").Single(Function(p) p.Name = "Side").Selected)
                          ClickMenu(features, "UncheckMenuItem")
                          Assert.False(sketch.Selected)
                          ClickMenu(features, "CheckAllMenuItem")
                          Assert.True(Rows(Of IFeatureDataBase)(details, "FeaturesGrid").All(Function(f) f.Selected))
                          Assert.True(sketch.Selected)
                          details.Close()
                      End Sub,
                      Sub() Find(Of Button)(manager, "AcceptDialogButton").PerformClick(),
                      Sub() SaveFileAs(packagePath),
                      Sub() Answer("No"))
            Assert.Equal(DialogResult.OK, manager.DialogResult)
        End Using

        Dim data As String = ReadMasterData(packagePath)
        Assert.Contains(">Contour<", data)
        Assert.Contains(">Sketch<", data)
        Assert.DoesNotContain(">Holes<", data)
    End Sub

    <Fact>
    Public Sub ImportMergesThePackageIntoANewDocument()
        Dim packagePath As String = Path.Combine(folder, "All.emp")
        Using manager As New eMergeManager()
            manager.AutoExport(document, packagePath, Nothing)
            Dim target As Esprit.Document = NewDocument()
            manager.SetDocument(target, packagePath)
            Assert.True(manager.ImportPackageOpened)
            RunDialog(Sub() manager.ShowDialog(),
                      Sub()
                          Find(Of CheckBox)(manager, "RebuildOperationsCheckBox").Checked = True
                          Find(Of Button)(manager, "AcceptDialogButton").PerformClick()
                      End Sub)
            Assert.Equal(DialogResult.OK, manager.DialogResult)
            Assert.Contains(target.Layers.Cast(Of Esprit.Layer), Function(l) l.Name = "Holes")
            Assert.Contains(target.Planes.Cast(Of Esprit.Plane), Function(p) p.Name = "Side" AndAlso p.Z = 5)
            Assert.Contains(CType(target.Tools, EspritTools.Tools).Cast(Of EspritTechnology.Tool), Function(t) t.ToolID = "EM10")
            Assert.Equal("Rough", target.PartOperations.Cast(Of Esprit.PartOperation).Single().Name)
            Assert.Equal(1, target.Solids.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AnEmptyOrUnreadablePackageIsNotOpened()
        Dim empty As String = Path.Combine(folder, "Empty.emp")
        Dim unreadable As String = Path.Combine(folder, "Unreadable.emp")
        File.WriteAllBytes(empty, {})
        File.WriteAllText(unreadable, New String("x"c, 200))
        Using manager As New eMergeManager()
            manager.SetDocument(document, empty)
            Assert.Null(manager.ImportPackageOpened)
            manager.SetDocument(document, unreadable)
            Assert.False(manager.ImportPackageOpened)
        End Using
    End Sub

    <Fact>
    Public Sub AutoExportAndAutoImportWithRebuild()
        Dim packagePath As String = Path.Combine(folder, "Auto.emp")
        Using manager As New eMergeManager()
            Dim machineName As String = Nothing
            manager.AutoExport(document, packagePath, machineName)
            Assert.True(File.Exists(packagePath))
            Assert.Equal(Environment.MachineName, machineName)

            ' Without the rebuild the tool paths come from the package's Operations.dat, an OLE
            ' stream (shlwapi) that Mono cannot write or read: only the rebuild runs here.
            Dim target As Esprit.Document = NewDocument()
            Assert.True(manager.AutoImport(target, packagePath, True))
            Dim technology As EspritTechnology.Technology = target.PartOperations.Cast(Of Esprit.PartOperation).Single().Technology
            Assert.Equal(EspritConstants.espTechnologyType.espMillContour, technology.TechnologyType)
            Assert.Equal("EM10", technology("498").Value)
        End Using
    End Sub

    <Fact>
    Public Sub ImportIntoTheSameDocumentReusesItsWorkCoordinate()
        Dim packagePath As String = Path.Combine(folder, "Same.emp")
        Using manager As New eMergeManager()
            manager.AutoExport(document, packagePath, Nothing)
            Assert.True(manager.AutoImport(document, packagePath, True))
        End Using
        Assert.Equal("Setup 1", document.WorkCoordinates.Cast(Of Esprit.WorkCoordinate).Single().Name)
    End Sub

    <Fact>
    Public Sub CustomizeShowsNoTabForAKindTheDocumentLacks()
        Dim stlGrids As Control() = Nothing
        Using manager As New eMergeManager()
            manager.SetDocument(document, Nothing)
            RunDialog(Sub() manager.ShowDialog(),
                      Sub() Find(Of Button)(manager, "CustomizeButton").PerformClick(),
                      Sub() stlGrids = Newest().Controls.Find("STLModelsGrid", True))
        End Using
        Assert.Empty(stlGrids)
    End Sub

    <Fact>
    Public Sub ColumnChooserHidesAColumnAndTheLayoutIsRestored()
        Dim configFolder As String = Nothing
        EspritAddInUtilities.HasConfigFolder("CallaNia.EspritAddIns.eMerge", configFolder)
        File.Delete(Path.Combine(configFolder, "ColumnsInfo.xml"))
        ' A column whose property and header are the same: Mono names a generated column by its header.
        Const column As String = "Depth"

        For Each pass As Integer In {1, 2}
            Using manager As New eMergeManager()
                manager.SetDocument(document, Nothing)
                Dim steps As New List(Of Action) From {Sub() Find(Of Button)(manager, "CustomizeButton").PerformClick()}
                If pass = 1 Then
                    steps.Add(Sub()
                                  Assert.True(Find(Of DataGridView)(Newest(), "FeaturesGrid").Columns(column).Visible)
                                  ClickMenu(Find(Of DataGridView)(Newest(), "FeaturesGrid"), "ColumnsMenuItem")
                              End Sub)
                    steps.Add(Sub()
                                  Dim list As CheckedListBox = Find(Of CheckedListBox)(Newest(), "ColumnsList")
                                  list.SetItemChecked(list.Items.Cast(Of ColumnInfo).ToList.FindIndex(Function(c) c.Name = column), False)
                                  Newest().Close()
                              End Sub)
                End If
                steps.Add(Sub()
                              Assert.False(Find(Of DataGridView)(Newest(), "FeaturesGrid").Columns(column).Visible)
                              Newest().Close()
                          End Sub)
                steps.Add(Sub() manager.Close())
                RunDialog(Sub() manager.ShowDialog(), steps.ToArray())
            End Using
        Next
        Assert.Contains(column, File.ReadAllText(Path.Combine(configFolder, "ColumnsInfo.xml")))
    End Sub

    <Fact>
    Public Sub UnlicensedRibbonButtonsShowTheNotLicensedMessage()
        Dim caption As String = Nothing
        Dim ribbon = CType(host.Application.Ribbon, ESPRIT.NetApi.Ribbon.RibbonStandIn)
        RunDialog(Sub() ribbon.ClickButton("eMerge.Import"),
                  Sub()
                      caption = Newest().Text
                      Newest().Close()
                  End Sub)
        Assert.Equal("Not licensed caption", caption)
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is eMergeManager)
    End Sub

#Region "Driving the dialogs"

    ''' <summary>
    ''' Opens a modal dialog and runs the steps one a timer tick, each posted to the dialog on top
    ''' so that it runs after the tick (Mono gives a timer no tick while its handler runs) and the
    ''' dialogs a step opens get the next steps; forms still open when the steps are done are closed.
    ''' </summary>
    Private Shared Sub RunDialog(open As Action, ParamArray steps As Action())
        Dim pending As New Queue(Of Action)(steps)
        Dim running As New Stack(Of Form)
        Dim failure As Exception = Nothing
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    If Application.OpenForms.Count = 0 OrElse Not Newest().Visible Then Return
                    ' A step still busy on the form on top (not waiting in a dialog it opened) goes on.
                    If running.Count > 0 AndAlso running.Peek() Is Newest() Then Return
                    ' Mono gives back the forms a modal dialog disabled only when it closes; the
                    ' details and column dialogs hide instead, which on Windows frees their owner.
                    Newest().Enabled = True
                    If pending.Count = 0 Then
                        Newest().Close()
                        Return
                    End If
                    Dim [step] As Action = pending.Dequeue()
                    Dim top As Form = Newest()
                    running.Push(top)
                    top.BeginInvoke(New Action(Sub()
                                                   Try
                                                       [step]()
                                                   Catch ex As Exception
                                                       failure = If(failure, ex)
                                                       pending.Clear()
                                                   Finally
                                                       running.Pop()
                                                   End Try
                                               End Sub))
                End Sub
            timer.Start()
            open()
            While Application.OpenForms.Count > 0 OrElse pending.Count > 0
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
        End Using
        If failure IsNot Nothing Then Throw New Exception("A dialog step failed.", failure)
    End Sub

    Private Shared Function Newest() As Form
        Return Application.OpenForms.Cast(Of Form).Last()
    End Function

    Private Shared Function Find(Of T As Control)(parent As Control, name As String) As T
        Return parent.Controls.Find(name, True).OfType(Of T).Single()
    End Function

    Private Shared Function Rows(Of T)(form As Form, gridName As String) As IEnumerable(Of T)
        Return CType(Find(Of DataGridView)(form, gridName).DataSource, IEnumerable).Cast(Of T)()
    End Function

    Private Shared Sub SelectRow(grid As DataGridView, name As String)
        grid.ClearSelection()
        grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, IFeatureDataBase).Name = name).Selected = True
    End Sub

    Private Shared Sub ClickMenu(grid As DataGridView, itemName As String)
        grid.ContextMenuStrip.Items(itemName).PerformClick()
    End Sub

    ''' <summary>Answers the message box on top with the button of that text.</summary>
    Private Shared Sub Answer(buttonText As String)
        AllControls(Newest()).OfType(Of Button)().
            First(Function(b) b.Text.Replace("&", "") = buttonText).PerformClick()
    End Sub

    ''' <summary>Types the file name into the save dialog on top and saves.</summary>
    Private Shared Sub SaveFileAs(fileName As String)
        Dim dialog As Form = Newest()
        Dim nameBox As ComboBox = AllControls(dialog).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
        ' The dialog first lists its folder, which also resets the name box: typed until it stays.
        Do
            nameBox.Text = fileName
            Dim listed As Date = Now.AddMilliseconds(500)
            While Now < listed
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
        Loop Until nameBox.Text = fileName
        AllControls(dialog).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
    End Sub

    Private Shared Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>The master data of a package (a ZIP here: CabArc's cabinet needs Windows paths).</summary>
    Private Function ReadMasterData(packagePath As String) As String
        Dim unpacked As String = Path.Combine(folder, Path.GetFileNameWithoutExtension(packagePath))
        Assert.True(ZipUtilities.Unzip(packagePath, unpacked))
        Return IO.File.ReadAllText(Path.Combine(unpacked, "eMergeData.xml"))
    End Function

#End Region

End Class
