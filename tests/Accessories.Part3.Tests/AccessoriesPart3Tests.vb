Imports System.IO
Imports System.Reflection
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.EspritAddIns.Accessories
Imports CallaNia.StandInHost

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The Accessories add-in's tooling commands and background managers, run as the host runs them:
''' the stand-in host loads the add-in, connects it and opens a document; the test makes the
''' tools and operations, and each command runs through the add-in's own RunCommand, which a
''' licensed click on its ribbon button reaches.
''' </summary>
Public Class AccessoriesPart3Tests
    Implements IDisposable

    ''' <summary>
    ''' Shared initializers run in declaration order, so the settings and desktop variables point at
    ''' this run's folder before the host session below is created.
    ''' </summary>
    Private Shared ReadOnly settingsFolder As String = UseOwnSettingsFolder()
    ''' <summary>
    ''' One writer serves the whole run. The constructor clears it, so it holds only the current
    ''' test's host output.
    ''' </summary>
    Private Shared ReadOnly output As New StringWriter()
    Private Shared ReadOnly host As New HostSession(output)
    ''' <summary>
    ''' A new instance is made for each test, so this is the document opened for that test.
    ''' </summary>
    Private ReadOnly document As Esprit.Document

    Public Sub New()
        output.GetStringBuilder().Clear()
        ' Loads and connects the add-in from its own assembly for every test. Dispose disconnects
        ' it again, so no add-in state carries over through the connection.
        host.Start({GetType(Connect).Assembly})
        document = host.Application.Document
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Pairs with Start in the constructor. The advanced-properties test restarts the host
        ' itself and leaves it started, so this still has a connection to end.
        host.Run("disconnect")
    End Sub

    Private Shared Function UseOwnSettingsFolder() As String
        ' A GUID in "N" format (32 hex digits, no dashes) gives each run its own folder, so files
        ' and settings from earlier runs never show up.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "Accessories.Part3.Tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' Points the per-user data and config locations at the run's folder, so settings the
        ' add-in saves and the file dialogs' starting folders stay inside it.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder)
        ' The user's desktop, where the file dialogs start.
        Directory.CreateDirectory(Path.Combine(folder, "Desktop"))
        ' Writes the user-dirs file into the config folder set above, naming the Desktop folder in
        ' the form XDG_DESKTOP_DIR="path" followed by a line feed.
        File.WriteAllText(Path.Combine(folder, "user-dirs.dirs"), "XDG_DESKTOP_DIR=""" & Path.Combine(folder, "Desktop") & """" & vbLf)
        Return folder
    End Function

    Private Sub RunCommand(id As String)
        ' The add-in keeps its command dispatcher private, so it is reached by reflection: the
        ' non-public addInManager field of the single connected add-in, then that object's
        ' non-public RunCommand.
        Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic
        ' Single throws unless exactly one add-in of this type is loaded.
        Dim addIn As Connect = host.AddIns.OfType(Of Connect)().Single()
        Dim manager As Object = GetType(Connect).GetField("addInManager", flags).GetValue(addIn)
        Try
            ' Command ids are passed with the "Accessories." prefix the dispatcher expects. For
            ' example, "RemoveUnusedTools" becomes "Accessories.RemoveUnusedTools".
            manager.GetType().GetMethod("RunCommand", flags).Invoke(manager, {"Accessories." & id})
        Catch ex As TargetInvocationException
            ' Invoke wraps whatever the command throws. Rethrowing the inner exception through
            ' ExceptionDispatchInfo keeps its type and stack trace, so a failing command reports
            ' its own error.
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    Private Function AddTool(id As String) As EspritTechnology.Tool
        ' Only the id matters to this helper's callers; the tool's type is fixed at the enum value
        ' 0, and AddFinishingOperation later sets a style.
        Dim tool As EspritTechnology.Tool = CType(document.Tools, EspritTools.Tools).Add(CType(0, EspritConstants.espToolType))
        tool.ToolID = id
        Return tool
    End Function

    Private Function ToolIds() As String()
        ' Ids come in collection order, which the tests compare as ordered arrays.
        Return CType(document.Tools, EspritTools.Tools).Cast(Of EspritTechnology.Tool)().Select(Function(tool) tool.ToolID).ToArray()
    End Function

    ''' <summary>Closes the first modal window (a message box) the action shows, and gives its caption and text.</summary>
    Private Shared Function WhileModal(action As Action) As String
        ' Stays Nothing when no modal window appears while the action runs.
        Dim shown As String = Nothing
        Dim timer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' Takes the first modal form, visible or not, and the timer stops at once, so at
                ' most one window is closed.
                Dim window As Windows.Forms.Form = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().FirstOrDefault(Function(form) form.Modal)
                If window Is Nothing Then Return
                timer.Stop()
                ' The message text is read from the form's private msgbox_text field. On a form
                ' without that field, ?. gives Nothing and only the caption and a line feed are
                ' returned.
                Dim textField = window.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                ' Caption and text are joined with a line feed, so one Assert.Contains can search
                ' both.
                shown = window.Text & vbLf & CStr(textField?.GetValue(window))
                window.Close()
            End Sub
        timer.Start()
        action()
        ' Disposing the timer after the action returns ends any further ticks, including when no
        ' modal window ever appeared.
        timer.Dispose()
        Return shown
    End Function

    ''' <summary>An operation whose technology names the tool by its primary tool id (CL code 498).</summary>
    Private Sub AddOperationUsing(toolId As String, name As String)
        Dim technology As New EspritTechnology.Technology()
        ' The technology carries only the tool-id parameter, so the operation refers to its tool
        ' by an id string, whether or not a tool has that id.
        technology.AddParameter(New EspritTechnology.Parameter() With {.ClCode = 498, .Name = "ToolID", .Value = toolId})
        Dim operation As Esprit.PartOperation = document.PartOperations.Add(technology)
        operation.Name = name
    End Sub

    <Fact>
    Public Sub ShowToolUsageDialogListsEachToolWithTheOperationsUsingItOrTellsThereAreNoTools()
        ' With no tools, the command shows a message instead of its dialog.
        Dim shown As String = WhileModal(Sub() RunCommand("ShowToolUsageDialog"))
        Assert.Contains("no tool", shown, StringComparison.OrdinalIgnoreCase)
        ' The message must be all it shows: no ToolUsageDialog is left open.
        Assert.Empty(Windows.Forms.Application.OpenForms.OfType(Of ToolUsageDialog)())

        ' The tool numbers run opposite to the ids, so the expected row order T2, T1 shows rows
        ' sorted by number, not by id.
        AddTool("T1").ToolNumber = 2
        AddTool("T2").ToolNumber = 1
        AddOperationUsing("T1", "Rough")
        ' The lower-case "t1" still counts toward T1's two operations, so the id match ignores
        ' case.
        AddOperationUsing("t1", "Finish")
        ' "T9" names no tool, so this operation appears in no row.
        AddOperationUsing("T9", "Drill")
        RunCommand("ShowToolUsageDialog")
        ' The dialog is not modal, so it is found among the open forms after RunCommand returns.
        Dim dialog As ToolUsageDialog = Windows.Forms.Application.OpenForms.OfType(Of ToolUsageDialog)().Single()
        Try
            Dim grid = CType(dialog.Controls.Find("dgvTools", True).Single(), Windows.Forms.DataGridView)
            ' The rows are read from the grid's data source rather than its cells.
            Dim rows = CType(grid.DataSource, IEnumerable(Of ToolUsageData)).ToList()
            Assert.Equal({"T2", "T1"}, rows.Select(Function(row) row.ToolId))
            ' T2, used by no operation, still gets a row with a count of 0.
            Assert.Equal({0, 2}, rows.Select(Function(row) row.OperationCount))
            ' T1's operations are listed in the order the operations were made.
            Assert.Equal({"Rough", "Finish"}, rows(1).OperationsUsingTool.Select(Function(row) row.OperationName))
        Finally
            ' The dialog is modeless and would stay in OpenForms. Closing it keeps later lookups
            ' by type with Single from finding it.
            dialog.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ShowSolidTransparentOutlinesEachPickedSolidAndHidesItsLayerButPassesOverOtherPicks()
        ' Each box goes on its own layer (b1 on Stock, b2 on Part), so hiding a picked solid's
        ' layer can be checked for each.
        host.Run("layer Stock")
        host.Run("box b1 0 0 0 10 10 5")
        host.Run("layer Part")
        host.Run("box b2 20 0 0 30 10 5")
        ' A segment gives a pick that is not a solid.
        host.Run("segment s1 0 0 0 10 0 0")
        ' The stand-in makes a box's faces when its solid session is first asked for.
        Assert.NotNull(document.SolidSession)
        ' Starts the command. It then reacts to each pick digitized into the active selection set,
        ' one by one.
        SolidsAccessories.ShowSolidTransparent()

        ' The user's picks while the command's selection set is the active one.
        document.ActiveSelectionSet.Digitize(host.Items("s1"))
        ' Picking the segment adds no outline: non-solid picks are passed over.
        Assert.Empty(document.VisualAttributes)

        document.ActiveSelectionSet.Digitize(host.Items("b1"))
        document.ActiveSelectionSet.Digitize(host.Items("b2"))
        Dim solids = {CType(host.Items("b1"), Esprit.Solid), CType(host.Items("b2"), Esprit.Solid)}
        ' A box has six faces, so the two boxes give 12. One visual attribute is expected per face
        ' outline.
        Dim faces As Integer = solids.Sum(Function(solid) CType(solid.SolidBody, EspritSolids.SolidBody).SolidFaces.Count)
        Assert.Equal(12, faces)
        Assert.Equal(faces, document.VisualAttributes.Count())
        ' Both layers, Stock and Part, end up hidden.
        Assert.All(solids, Sub(solid) Assert.False(solid.Layer.Visible))
        ' The picked solids are left ungrouped.
        Assert.All(solids, Sub(solid) Assert.False(solid.Grouped))
    End Sub

    ''' <summary>A user setting of the add-in, as the user's last use left it.</summary>
    Private Shared Sub SetSetting(name As String, value As Object)
        ' The settings class is generated inside the add-in's assembly, so it is reached by its
        ' full type name.
        Dim settingsType As Type = GetType(Connect).Assembly.GetType("CallaNia.EspritAddIns.Accessories.My.MySettings")
        ' The shared Default instance is looked up whether it is public or not.
        Dim settings As Object = settingsType.GetProperty("Default", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing)
        ' The value is set on that shared instance, so it stays for later tests in the run unless
        ' a test sets it back.
        settingsType.GetProperty(name).SetValue(settings, value)
    End Sub

    ''' <summary>Answers the modal dialogs the action shows, in turn, as the user would; gives their captions.</summary>
    Private Shared Function AnswerDialogs(action As Action, ParamArray answers As Action(Of Windows.Forms.Form)()) As List(Of String)
        ' Collects the captions of the dialogs answered, in order. Its count doubles as the index
        ' of the next answer, and tests check it: Empty means no dialog appeared, Single means
        ' exactly one.
        Dim shown As New List(Of String)
        ' Keeps a dialog that is still closing after its answer from being answered twice.
        Dim answered As New HashSet(Of Windows.Forms.Form)
        Dim timer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' The most recently opened visible modal form is taken, so a nested dialog is
                ' answered before its owner.
                Dim window As Windows.Forms.Form = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().LastOrDefault(Function(form) form.Modal AndAlso form.Visible)
                If window Is Nothing OrElse answered.Contains(window) OrElse shown.Count >= answers.Length Then Return
                answered.Add(window)
                shown.Add(window.Text)
                Dim answer As Action(Of Windows.Forms.Form) = answers(shown.Count - 1)
                ' BeginInvoke runs the answer after the tick handler returns, on the dialog's own
                ' loop.
                window.BeginInvoke(New Action(Sub() answer(window)))
            End Sub
        timer.Start()
        action()
        ' Disposed right after the action, so no tick can answer a dialog shown by a later action.
        timer.Dispose()
        Return shown
    End Function

    Private Shared Function AllControls(parent As Windows.Forms.Control) As IEnumerable(Of Windows.Forms.Control)
        ' Depth-first: each child comes right before its descendants, so controls nested in panels
        ' are reached.
        Return parent.Controls.Cast(Of Windows.Forms.Control)().SelectMany(Function(child) {child}.Concat(AllControls(child)))
    End Function

    ''' <summary>Clicks the dialog's button whose text (without the access key) is the one given.</summary>
    Private Shared Function Click(text As String) As Action(Of Windows.Forms.Form)
        ' "&" is stripped, so "&OK" matches "OK". First throws when no button matches.
        Return Sub(dialog) AllControls(dialog).OfType(Of Windows.Forms.Button)().First(Function(button) button.Text.Replace("&", "") = text).PerformClick()
    End Function

    ''' <summary>Types the text into an input box, unless Nothing, and clicks OK.</summary>
    Private Shared Function TypeText(text As String) As Action(Of Windows.Forms.Form)
        Return Sub(dialog)
                   ' Nothing leaves the text the dialog filled in itself, so OK accepts the name
                   ' it proposed.
                   If text IsNot Nothing Then AllControls(dialog).OfType(Of Windows.Forms.TextBox)().First().Text = text
                   Click("OK")(dialog)
               End Sub
    End Function

    <Fact>
    Public Sub TheOldAutoChainCommandRunsUncheckedWhileUnlicensedAndBehindTheCheckTheUsersNoCancelsIt()
        ' The confirmation prompt is switched on, so any dialog the host command shows would be
        ' caught.
        SetSetting("PromptForOldAutoChainConfirmation", True)
        Dim ran As Boolean
        ' Host command 3234 shows no dialog (no captions) and reports that it ran, so the No
        ' answer is never used.
        Assert.Empty(AnswerDialogs(Sub() ran = host.Application.RunHostCommand(3234), Click("No")))
        Assert.True(ran)

        Dim abort As Boolean
        ' Behind the check, exactly one confirmation appears. Answering No makes AbortOldAutoChain
        ' return True.
        Assert.Single(AnswerDialogs(Sub() abort = AutoChainChecker.AbortOldAutoChain(), Click("No")))
        Assert.True(abort)
        ' Answering Yes lets the old command go ahead: the result is False.
        Assert.Single(AnswerDialogs(Sub() abort = AutoChainChecker.AbortOldAutoChain(), Click("Yes")))
        Assert.False(abort)
    End Sub

    ''' <summary>The advanced properties the add-in shows for the operation, Nothing while it shows none.</summary>
    Private Shared Function AdvancedProperties(operation As Esprit.PartOperation) As EspritProperties.CustomProperties
        Dim properties = CType(operation.CustomProperties, EspritProperties.CustomProperties)
        ' The add-in's properties sit in a nested folder of that name inside the operation's
        ' custom properties. FirstOrDefault gives Nothing while it has added none.
        Return properties.OfType(Of EspritProperties.CustomProperties)().FirstOrDefault(Function(folder) folder.Name = "Accessories.AdvancedOperationProperties")
    End Function

    <Fact>
    Public Sub AGroupedOperationShowsItsPostCycleCodeAmongItsAdvancedPropertiesButTwoGroupedShowNone()
        ' The host is restarted around the setting, so the add-in connects with it switched on.
        ' The restart opens a new document, hence the local variable.
        host.Run("disconnect")
        SetSetting("ShowAdvancedOperationProperties", True)
        host.Start({GetType(Connect).Assembly})
        Dim document As Esprit.Document = host.Application.Document
        ' Post codes 7 and 12 tell the two operations' values apart. A chamfer technology is used
        ' as the operation type.
        Dim operations = {7, 12}.Select(Function(postCode) document.PartOperations.Add(New EspritTechnology.Technology() With {.PostCode = postCode, .TechnologyType = EspritConstants.espTechnologyType.espTechChamfer})).ToList()
        Try
            document.Group.Add(operations(0))
            document.Group.Add(operations(1))
            ' With two operations grouped, the last one added shows no folder.
            Assert.Null(AdvancedProperties(operations(1)))

            For Each operation As Esprit.PartOperation In operations
                document.Group.Clear()
                ' Each operation is grouped alone in turn, and each then gets its folder.
                document.Group.Add(operation)
            Next
            ' The first operation's folder remains after the group moves on. It shows 7 and 12,
            ' each from its own technology's post code.
            Assert.Equal({7, 12}, operations.Select(Function(operation) CInt(AdvancedProperties(operation)("PostCycleCode").Value)))
        Finally
            ' Switched back off in Finally, since the setting lives on the shared settings
            ' instance for the rest of the run.
            SetSetting("ShowAdvancedOperationProperties", False)
        End Try
    End Sub

    <Fact>
    Public Sub SaveAsNewNameSavesTheDocumentBesideItUnderTheNameTypedAndAsksAgainForAnInvalidOne()
        Dim folder As String = Path.Combine(settingsFolder, "SaveAsNewName")
        Directory.CreateDirectory(folder)
        ' The document is saved first, so the command has a folder and a name to work from.
        document.SaveAs(Path.Combine(folder, "Part.esprit"))

        ' "Part/2" holds a path separator and is refused, so the command asks again and "Part 2"
        ' is taken: two dialogs.
        Assert.Equal(2, AnswerDialogs(Sub() RunCommand("SaveAsNewName"), TypeText("Part/2"), TypeText("Part 2")).Count)
        ' Saved beside the original, with the extension kept.
        Assert.Equal(Path.Combine(folder, "Part 2.esprit"), document.DocumentProperties.Path)

        ' Accepting the proposed name saves as the current name plus " - Copy".
        AnswerDialogs(Sub() RunCommand("SaveAsNewName"), TypeText(Nothing))
        Assert.Equal(Path.Combine(folder, "Part 2 - Copy.esprit"), document.DocumentProperties.Path)
        ' All three files remain. Ordinal order puts "Part 2 - Copy" before "Part 2.esprit"
        ' because a space (0x20) sorts before "." (0x2E).
        Assert.Equal({"Part 2 - Copy.esprit", "Part 2.esprit", "Part.esprit"}, Directory.GetFiles(folder).Select(Function(file) Path.GetFileName(file)).OrderBy(Function(name) name, StringComparer.Ordinal))
    End Sub

    <Fact>
    Public Sub SaveAllProcessesSavesEachOperationsProcessInAFolderNamedAfterTheDocumentOrWarnsWithoutOperations()
        Dim folder As String = Path.Combine(settingsFolder, "SaveAllProcesses")
        Directory.CreateDirectory(folder)
        ' The save gives the folder and name the process folder is named after.
        document.SaveAs(Path.Combine(folder, "Part.esprit"))
        ' With no operations, one warning appears and is answered with OK.
        Assert.Single(AnswerDialogs(Sub() RunCommand("SaveAllProcesses"), Click("OK")))
        ' Nothing is written, not even the folder.
        Assert.False(Directory.Exists(Path.Combine(folder, "Part")))

        For Each name As String In {"Rough", "Finish"}
            ' A chamfer technology is used as the operation type.
            Dim technology As New EspritTechnology.Technology() With {.TechnologyType = EspritConstants.espTechnologyType.espTechChamfer}
            document.PartOperations.Add(technology).Name = name
        Next
        ' Keys are taken in collection order to build the expected file names.
        Dim keys = document.PartOperations.Cast(Of Esprit.PartOperation)().Select(Function(operation) operation.Key).ToList()
        ' The first OK answers the save dialog, the second the closing message.
        AnswerDialogs(Sub() RunCommand("SaveAllProcesses"), Click("OK"), Click("OK"))
        ' Each name is position, "-Op", key, "-", operation name and ".prc". For example, the
        ' first operation with key k gives "1-Opk-Rough.prc".
        Assert.Equal({"1-Op" & keys(0) & "-Rough.prc", "2-Op" & keys(1) & "-Finish.prc"},
                     Directory.GetFiles(Path.Combine(folder, "Part")).Select(Function(file) Path.GetFileName(file)).OrderBy(Function(name) name, StringComparer.Ordinal))
    End Sub

    <Fact>
    Public Sub SaveAllProcessesLeavesTheSuffixOutOnceItsBoxIsClearedAgain()
        Dim folder As String = Path.Combine(settingsFolder, "SaveAllProcessesSuffix")
        Directory.CreateDirectory(folder)
        document.SaveAs(Path.Combine(folder, "Part.esprit"))
        document.PartOperations.Add(New EspritTechnology.Technology() With {.TechnologyType = EspritConstants.espTechnologyType.espTechChamfer}).Name = "Rough"
        AnswerDialogs(Sub() RunCommand("SaveAllProcesses"),
                      Sub(form)
                          ' The first dialog shown is the add-in's SaveProcessesDialog, so its
                          ' controls are reached directly.
                          Dim dialog = CType(form, SaveProcessesDialog)
                          dialog.chkAddSuffix.Checked = True
                          dialog.txtSuffix.Text = "_A"
                          ' Validation is raised by hand, as when the user leaves the box, so the
                          ' suffix is taken in before the box is cleared again.
                          Raise(dialog.txtSuffix, "OnValidating", New ComponentModel.CancelEventArgs())
                          Raise(dialog.txtSuffix, "OnValidated", EventArgs.Empty)
                          ' Clearing the box again must drop the suffix that was taken in.
                          dialog.chkAddSuffix.Checked = False
                          Click("OK")(dialog)
                      End Sub, Click("OK"))
        Assert.True(Directory.Exists(Path.Combine(folder, "Part")))
        ' Only the folder without the suffix exists: "_A" was left out.
        Assert.False(Directory.Exists(Path.Combine(folder, "Part_A")))
    End Sub

    <Fact>
    Public Sub RemoveUnusedToolsKeepsOnlyTheToolsOperationsUse()
        For Each id As String In {"T1", "T2", "T3", "T4"}
            ' Four tools are made through the host's script, each an end mill.
            host.Run($"tool {id} espMillEndMill")
        Next
        ' Operations name their tool by its id, as the host's do.
        host.Run("operation Rough espMillPocket T2")
        host.Run("operation Drill espMillFace T4")

        ' T1 and T3 are used by no operation and are removed. The order of the remaining tools is
        ' kept.
        RunCommand("RemoveUnusedTools")
        Assert.Equal({"T2", "T4"}, ToolIds())

        ' Every tool left is used: the second run removes none.
        RunCommand("RemoveUnusedTools")
        Assert.Equal({"T2", "T4"}, ToolIds())
    End Sub

    ''' <summary>The global VBA project (the host's shared project file) and the document's, as the host opens them.</summary>
    Private Function OpenVbaProjects(folder As String) As Microsoft.Vbe.Interop.VBProject()
        ' Both projects start from empty files.
        Dim globalFile As String = Path.Combine(folder, "Global.vba")
        File.WriteAllText(globalFile, "")
        ' The environment variable names the global project file the add-in looks for.
        Environment.SetEnvironmentVariable("ESPRIT_espTECH", globalFile)
        ' The document's project lives in the host's temp folder.
        Dim localFile As String = Path.Combine(host.Application.TempDir, "Part.vba")
        File.WriteAllText(localFile, "")
        Dim projects = host.Application.VBE.VBProjects
        ' Returned global first, document second; the test indexes them that way.
        Return {projects.Add("Global", globalFile), projects.Add("Part", localFile)}
    End Function

    Private Shared Sub AddModule(project As Microsoft.Vbe.Interop.VBProject, name As String, code As String)
        ' A standard module is added, renamed, and its code added from the string.
        Dim component = project.VBComponents.Add(Microsoft.Vbe.Interop.vbext_ComponentType.vbext_ct_StdModule)
        component.Name = name
        component.CodeModule.AddFromString(code)
    End Sub

    <Fact>
    Public Sub VbaProjectManagerCopiesTheModulesUniqueToTheGlobalProjectIntoTheDocumentsAndRefusesALockedProject()
        Dim folder As String = Path.Combine(settingsFolder, "Vba")
        Directory.CreateDirectory(folder)
        Dim projects = OpenVbaProjects(folder)
        ' Shared and Tools exist only in the global project, so only they are expected in its
        ' list.
        AddModule(projects(0), "Shared", "Sub Hello()" & vbCrLf & "End Sub")
        AddModule(projects(0), "Tools", "Sub Drill()" & vbCrLf & "End Sub")
        ' "Same" is added to both projects, so it is listed on neither side.
        AddModule(projects(0), "Same", "Sub Same()" & vbCrLf & "End Sub")
        AddModule(projects(1), "Same", "Sub Same()" & vbCrLf & "End Sub")
        ' "Local" exists only in the document's project.
        AddModule(projects(1), "Local", "Sub Mine()" & vbCrLf & "End Sub")
        ' The type and filter settings are fixed, so the lists do not depend on choices left by
        ' earlier use.
        SetSetting("VBAProjectManagerComponentType", 0)
        SetSetting("VBAProjectManagerComponentFilter", 3)

        RunCommand("VbaProjectManager")
        Dim manager As VBAProjectManager = Windows.Forms.Application.OpenForms.OfType(Of VBAProjectManager)().Single()
        Try
            ' Pumps messages so the manager finishes loading its lists before they are read.
            Windows.Forms.Application.DoEvents()
            ' Items are pairs of module name and component; only the names are compared.
            Dim names = Function(list As Windows.Forms.ListBox) list.Items.Cast(Of KeyValuePair(Of String, Microsoft.Vbe.Interop.VBComponent))().Select(Function(item) item.Key).ToArray()
            Assert.Equal({"Shared", "Tools"}, names(manager.lstGlobalProject))
            Assert.Equal({"Local"}, names(manager.lstLocalProject))

            ' Both global modules are selected.
            manager.lstGlobalProject.SetSelected(0, True)
            manager.lstGlobalProject.SetSelected(1, True)
            ' A right-button mouse-up (one click at 0, 0, no wheel) is raised through Control's
            ' protected OnMouseUp, as a right click on the list would be, before the menu's Copy
            ' is clicked.
            GetType(Windows.Forms.Control).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(manager.lstGlobalProject, {New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Right, 1, 0, 0, 0)})
            manager.mnuCopy.PerformClick()
            ' The copies are added after the document's existing modules, in list order.
            Assert.Equal({"Same", "Local", "Shared", "Tools"}, projects(1).VBComponents.Cast(Of Microsoft.Vbe.Interop.VBComponent)().Select(Function(component) component.Name))
            Assert.Equal("Sub Drill()" & vbCrLf & "End Sub", projects(1).VBComponents.Item("Tools").CodeModule.Lines(1, 2))
            ' Once copied, the modules are no longer unique to the global project, and the list
            ' empties.
            Assert.Empty(names(manager.lstGlobalProject))

            projects(1).Protection = Microsoft.Vbe.Interop.vbext_ProjectProtection.vbext_pp_locked
            ' With the document's project locked, Refresh shows one message.
            Assert.Single(AnswerDialogs(Sub() manager.mnuRefresh.PerformClick(), Click("OK")))
            ' After that message the manager is no longer visible.
            Assert.False(manager.Visible)
        Finally
            ' Disposed in Finally, so a failed assertion does not leave the form for later lookups
            ' by type.
            manager.Dispose()
        End Try
    End Sub

    ''' <summary>An operation whose technology has a feed with the expression given and a speed without one.</summary>
    Private Function AddOperationWithFeed(name As String, feedExpression As String) As Esprit.PartOperation
        Dim technology As New EspritTechnology.Technology() With {.TechnologyType = EspritConstants.espTechnologyType.espTechChamfer}
        ' The feed (CL code 613) carries the expression the editor works on.
        technology.AddParameter(New EspritTechnology.Parameter() With {.ClCode = 613, .Name = "Feed", .Caption = "Feed rate", .Value = 100.0, .Expression = feedExpression})
        ' The speed's expression is empty, so a list of parameters that have expressions leaves it
        ' out.
        technology.AddParameter(New EspritTechnology.Parameter() With {.ClCode = 614, .Name = "Speed", .Caption = "Speed", .Value = 2000, .Expression = ""})
        Dim operation As Esprit.PartOperation = document.PartOperations.Add(technology)
        operation.Name = name
        Return operation
    End Function

    Private Shared Sub Raise(control As Windows.Forms.Control, eventMethod As String, e As EventArgs)
        ' Invokes a protected On... method by reflection, raising the event as user input would,
        ' without the form being shown or focused.
        control.GetType().GetMethod(eventMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {e})
    End Sub

    Private Shared Function Expressions(operations As IEnumerable(Of Esprit.PartOperation)) As String()
        ' Indexing a technology by the CL code as a string, here "613", gives that parameter.
        Return operations.Select(Function(operation) CType(operation.Technology, EspritTechnology.Technology)("613").Expression).ToArray()
    End Function

    <Fact>
    Public Sub ExpressionEditorSetsTheExpressionOfAParameterOfEveryOperationAtOnceAndUndoesWhatIsNotApplied()
        Dim operations = {AddOperationWithFeed("Rough", "Tool.Dia*10"), AddOperationWithFeed("Finish", "Tool.Dia*8")}
        RunCommand("ExpressionEditor")
        Dim editor As ExpressionEditor = Windows.Forms.Application.OpenForms.OfType(Of ExpressionEditor)().Single()
        Try
            ' By parameter name: only the parameters with an expression are listed.
            editor.cboDisplayMode.SelectedIndex = 5
            ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so it is
            ' raised by hand to make the editor reload.
            Raise(editor.cboDisplayMode, "OnSelectionChangeCommitted", EventArgs.Empty)
            ' Each item's value shows the parameter name with its CL code.
            Assert.Equal({"Feed (613)"}, editor.cboDisplayItem.Items.Cast(Of KeyValuePair(Of String, String))().Select(Function(item) item.Value))
            Dim grid As Windows.Forms.DataGridView = editor.dgvExpressions
            ' The expression column is found by its data property, not by position.
            Dim expression As Integer = grid.Columns.Cast(Of Windows.Forms.DataGridViewColumn)().Single(Function(column) column.DataPropertyName = "Expression").Index
            Assert.Equal({"Tool.Dia*10", "Tool.Dia*8"}, grid.Rows.Cast(Of Windows.Forms.DataGridViewRow)().Select(Function(row) CStr(row.Cells(expression).Value)))

            ' Both expression cells selected, the first edited: the second follows, and Apply writes both.
            grid.ClearSelection()
            grid.Rows(0).Cells(expression).Selected = True
            grid.Rows(1).Cells(expression).Selected = True
            ' Setting a cell's Value in code raises no end-of-edit, so it is raised by hand for
            ' row 0, as if the user finished typing.
            grid.Rows(0).Cells(expression).Value = "Tool.Dia*12"
            Raise(grid, "OnCellEndEdit", New Windows.Forms.DataGridViewCellEventArgs(expression, 0))
            ' Nothing reaches the operations before Apply.
            Assert.Equal({"Tool.Dia*10", "Tool.Dia*8"}, Expressions(operations))
            editor.btnApply.PerformClick()
            Assert.Equal({"Tool.Dia*12", "Tool.Dia*12"}, Expressions(operations))
            ' Applying marks each changed operation as needing a rebuild.
            Assert.All(operations, Sub(operation) Assert.True(operation.NeedsRebuild))

            ' An operation made while the editor is open is listed too.
            AddOperationWithFeed("Drill", "Tool.Dia*2")
            ' The grid picks up the new operation on its own, appended after the first two.
            Assert.Equal({"Tool.Dia*12", "Tool.Dia*12", "Tool.Dia*2"}, grid.Rows.Cast(Of Windows.Forms.DataGridViewRow)().Select(Function(row) CStr(row.Cells(expression).Value)))

            ' An edit not applied is undone when the user cancels on closing.
            grid.Rows(1).Cells(expression).Value = "Tool.Dia*5"
            ' Only the second row is edited this time, and it is not applied.
            Raise(grid, "OnCellEndEdit", New Windows.Forms.DataGridViewCellEventArgs(expression, 1))
            ' Closing with an unapplied edit asks once; Cancel is the answer.
            Assert.Single(AnswerDialogs(Sub() editor.Close(), Click("Cancel")))
            ' Finish keeps "Tool.Dia*12", not "Tool.Dia*5". The new Drill operation is not part of
            ' this check.
            Assert.Equal({"Tool.Dia*12", "Tool.Dia*12"}, Expressions(operations))
        Finally
            editor.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ExpressionEditorByParameterNameListsNothingWhenNoParameterHasAnExpression()
        ' The only expression is empty, so no parameter qualifies.
        AddOperationWithFeed("Rough", "")
        RunCommand("ExpressionEditor")
        Dim editor As ExpressionEditor = Windows.Forms.Application.OpenForms.OfType(Of ExpressionEditor)().Single()
        Try
            editor.cboDisplayMode.SelectedIndex = 5
            Raise(editor.cboDisplayMode, "OnSelectionChangeCommitted", EventArgs.Empty)
            ' In by-name mode nothing is listed.
            Assert.Empty(editor.cboDisplayItem.Items)
            ' The grid's headers are hidden while there is nothing to show.
            Assert.False(editor.dgvExpressions.ColumnHeadersVisible)
        Finally
            editor.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SelectionManagerSavesTheGroupUnderANewNameAppendsToItAndActivatesItAskingAgainForANameInUse()
        host.Run("point p1 0 0 0")
        host.Run("point p2 5 0 0")
        host.Run("point p3 9 0 0")
        ' p1 and p2 make up the group that gets saved.
        host.Run("select p1 p2")
        RunCommand("SelectionManager")
        Dim manager As SelectionManager = Windows.Forms.Application.OpenForms.OfType(Of SelectionManager)().Single()
        Try
            ' Pumps messages so the manager finishes loading.
            Windows.Forms.Application.DoEvents()
            ' The first New saves the group as "Fixture".
            AnswerDialogs(Sub() manager.btnNew.PerformClick(), TypeText("Fixture"))
            ' Reusing "Fixture" raises a prompt; No leads to a new prompt for the name, where
            ' "Clamp" is typed: three dialogs.
            Assert.Equal(3, AnswerDialogs(Sub() manager.btnNew.PerformClick(), TypeText("Fixture"), Click("No"), TypeText("Clamp")).Count)
            ' After saving, only the new entry is selected.
            Assert.Equal({"Clamp"}, manager.lstSavedSelections.SelectedItems.Cast(Of String)())

            host.Run("select p3")
            manager.lstSavedSelections.ClearSelected()
            ' Fixture is selected alone, so Append adds p3 only to it.
            manager.lstSavedSelections.SelectedItem = "Fixture"
            manager.btnAppend.PerformClick()

            document.ActiveSelectionSet.RemoveAll()
            manager.btnActivate.PerformClick()
            ' Activating Fixture alone puts p1, p2 and p3 into the active set, in that order.
            Assert.Equal({"p1", "p2", "p3"}.Select(Function(name) host.Items(name)), document.ActiveSelectionSet.Cast(Of Object)())
            document.ActiveSelectionSet.RemoveAll()
            ' The list allows several selected entries, so setting SelectedItem adds Clamp, and
            ' Fixture has to be deselected by hand.
            manager.lstSavedSelections.SelectedItem = "Clamp"
            manager.lstSavedSelections.SetSelected(manager.lstSavedSelections.Items.IndexOf("Fixture"), False)
            manager.btnActivate.PerformClick()
            ' Clamp still holds only p1 and p2: the append went to Fixture alone.
            Assert.Equal({"p1", "p2"}.Select(Function(name) host.Items(name)), document.ActiveSelectionSet.Cast(Of Object)())
        Finally
            manager.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SelectionAssistantListsTheFacesBesideThePickedFaceAndPinsTheOnesClickedButKeepsItsBaseForTwoPicks()
        ' Search level 1 is used, for which the four faces beside a box face are expected.
        SetSetting("SelectionAssistantSearchLevel", 1)
        host.Run("box b1 0 0 0 10 10 5")
        ' Asking for the solid session makes the box's faces.
        Assert.NotNull(document.SolidSession)
        Dim faces = CType(CType(host.Items("b1"), Esprit.Solid).SolidBody, EspritSolids.SolidBody).SolidFaces.Cast(Of EspritSolids.SolidFace)().ToList()
        RunCommand("SelectionAssistant")
        Dim assistant As SelectionAssistant = Windows.Forms.Application.OpenForms.OfType(Of SelectionAssistant)().Single()
        Try
            ' Re-reads the grid's data source on each call, so changes made by the assistant are
            ' seen.
            Dim results = Function() CType(assistant.dgvResults.DataSource, IEnumerable(Of SolidEntityContainer)).Select(Function(item) item.SolidEntity).ToList()
            document.Group.Add(faces(0))
            Dim beside = results()
            ' A box face has four faces beside it, and all of them are listed.
            Assert.Equal(4, beside.Count)
            ' The picked face itself is not among them.
            Assert.All(beside, Sub(face) Assert.Contains(CObj(face), faces.Skip(1).Cast(Of Object)()))

            ' Two picks at once: the base stays.
            document.Group.Add(faces(1))
            ' The second pick leaves the list as it was.
            Assert.Equal(beside, results())

            ' Hovering previews a face in the group; a click pins it, leaving the next row takes its preview away.
            Dim grid As Windows.Forms.DataGridView = assistant.dgvResults
            ' Entering row 0 previews its face.
            Raise(grid, "OnCellMouseEnter", New Windows.Forms.DataGridViewCellEventArgs(0, 0))
            ' Clicking row 0 pins that face.
            Raise(grid, "OnCellClick", New Windows.Forms.DataGridViewCellEventArgs(0, 0))
            ' Entering row 1 previews a second face.
            Raise(grid, "OnCellMouseEnter", New Windows.Forms.DataGridViewCellEventArgs(0, 1))
            ' At this point the group holds the pinned face and the previewed one.
            Assert.Equal({beside(0), beside(1)}, document.Group.Cast(Of Object)())
            Raise(grid, "OnCellMouseLeave", New Windows.Forms.DataGridViewCellEventArgs(0, 1))
            ' Leaving row 1 removes only its preview; the pinned face stays.
            Assert.Equal({beside(0)}, document.Group.Cast(Of Object)())
        Finally
            assistant.Dispose()
        End Try
    End Sub

    ''' <summary>An operation whose tool path rapids to (x, 0, 10), feeds down to (x, 0, 0) and along to (x + 5, 0, 0).</summary>
    Private Function AddOperationWithToolPath(name As String, x As Double) As Esprit.PartOperation
        Dim operation As Esprit.PartOperation = document.PartOperations.Add(New EspritTechnology.Technology() With {.TechnologyType = EspritConstants.espTechnologyType.espTechChamfer})
        operation.Name = name
        Dim points = {New EspritGeometry.ComPointClass(x, 0, 10), New EspritGeometry.ComPointClass(x, 0, 0), New EspritGeometry.ComPointClass(x + 5, 0, 0)}
        ' The rapid starts at Z 50, so each operation has three tool path items, all starting at
        ' the X given.
        operation.ToolPath.Items.Add(ToolPathUtilities.CreateRapidSegmentItem(New EspritGeometry.ComPointClass(x, 0, 50), points(0)))
        operation.ToolPath.Items.Add(ToolPathUtilities.CreateFeedSegmentItem(points(0), points(1)))
        operation.ToolPath.Items.Add(ToolPathUtilities.CreateFeedSegmentItem(points(1), points(2)))
        Return operation
    End Function

    <Fact>
    Public Sub SmashToolpathAddsTheToolPathGeometryOfEachGroupedOperation()
        Dim operations = {AddOperationWithToolPath("Rough", 0), AddOperationWithToolPath("Finish", 20), AddOperationWithToolPath("Drill", 40)}
        ' Rough (x 0) and Drill (x 40) are grouped; Finish (x 20) is not.
        document.Group.Add(operations(0))
        document.Group.Add(operations(2))
        MachiningAccessories.SmashToolpath()
        Dim segments = document.Segments.Cast(Of Esprit.Segment)().ToList()
        ' Each grouped operation gives a segment for each of its three moves, rapid included: 2 ×
        ' 3 = 6.
        Assert.Equal(6, segments.Count)
        ' All three moves of an operation start at its x, giving 0, 0, 0 and then 40, 40, 40.
        ' Finish's 20 does not appear.
        Assert.Equal({0.0, 0, 0, 40, 40, 40}, segments.Select(Function(segment) segment.XStart))
    End Sub

    <Fact>
    Public Sub ProjectToolpathProjectsTheFeedMovesOfTheGroupedOperationsToTheZTypedAndIgnoresAnEntryNotANumber()
        Dim operations = {AddOperationWithToolPath("Rough", 0), AddOperationWithToolPath("Finish", 20)}
        ' The operations are grouped through their Grouped property rather than the document's
        ' group.
        operations(0).Grouped = True
        operations(1).Grouped = True
        AnswerDialogs(Sub() MachiningAccessories.ProjectToolpath(), TypeText("deep"))
        ' "deep" is not a number, so nothing is made.
        Assert.Equal(0, document.Segments.Count)

        AnswerDialogs(Sub() MachiningAccessories.ProjectToolpath(), TypeText("-2"))
        Dim segments = document.Segments.Cast(Of Esprit.Segment)().ToList()
        ' Only the feed moves are projected: two per operation, two operations, four segments.
        Assert.Equal(4, segments.Count)
        ' Each ends at Z -2, compared to six decimal places.
        Assert.All(segments, Sub(segment) Assert.Equal(-2, segment.ZEnd, 6))
    End Sub

    <Fact>
    Public Sub CheckTurningMaximumRPMValuesLowersOnlyTheSpeedLimitsAboveTheSpindlesAndSaysWhenNoneIs()
        ' Select's index gives the names Turn0 and Turn1.
        Dim operations = {4000, 2500}.Select(Function(rpm, index)
                                                 Dim technology As New EspritTechnology.Technology() With {.TechnologyType = EspritConstants.espTechnologyType.espTechChamfer}
                                                 ' CL code 198 holds the operation's maximum RPM.
                                                 technology.AddParameter(New EspritTechnology.Parameter() With {.ClCode = 198, .Name = "MaximumRPM", .Value = rpm})
                                                 Dim operation As Esprit.PartOperation = document.PartOperations.Add(technology)
                                                 operation.Name = "Turn" & index
                                                 ' Each spindle's limit is 3000: 4000 is above it,
                                                 ' 2500 below.
                                                 operation.MachineSetup.MachineDefinition.SpindleMaxRPM = 3000
                                                 Return operation
                                             End Function).ToList()
        MachiningAccessories.CheckTurningMaximumRPMValues()
        ' Only the value above the spindle's limit is lowered.
        Assert.Equal({3000, 2500}, operations.Select(Function(operation) CInt(operation.Technology("198").Value)))
        Dim messages As List(Of String) = host.Application.EventWindow.Messages
        ' The event window's latest message records the change as old value -> new value.
        Assert.Contains("4000 -> 3000", messages.Last())
        ' That message does not mention the value left alone.
        Assert.DoesNotContain("2500", messages.Last())

        MachiningAccessories.CheckTurningMaximumRPMValues()
        Assert.Equal({3000, 2500}, operations.Select(Function(operation) CInt(operation.Technology("198").Value)))
        ' Run again with nothing above the limit, it reports no change.
        Assert.DoesNotContain("->", messages.Last())
        Dim count As Integer = messages.Count
        MachiningAccessories.CheckTurningMaximumRPMValues(True)
        ' Called with True and nothing to lower, it adds no message at all.
        Assert.Equal(count, messages.Count)
    End Sub

    <Fact>
    Public Sub GroupDirtyOperationsGroupsTheOperationsThatNeedARebuildOrSaysThereAreNone()
        Dim operations = {AddOperationWithToolPath("Rough", 0), AddOperationWithToolPath("Finish", 20), AddOperationWithToolPath("Drill", 40)}
        ' Freshly made operations need no rebuild: one message, and nothing is grouped.
        Assert.Single(AnswerDialogs(Sub() MachiningAccessories.GroupDirtyOperations(), Click("OK")))
        Assert.Equal(0, document.Group.Count)

        operations(0).MakeDirty()
        operations(2).MakeDirty()
        ' Finish is grouped beforehand to show the command replaces the group.
        document.Group.Add(operations(1))
        MachiningAccessories.GroupDirtyOperations()
        ' Only the operations made dirty end up grouped; Finish is no longer grouped.
        Assert.Equal({True, False, True}, operations.Select(Function(operation) operation.Grouped))
    End Sub

    <Fact>
    Public Sub VisualizeRapidsHidesTheVisualizationsWhileOnAndPutsThemBackAfterButNeedsAGroupedOperation()
        Dim operation = AddOperationWithToolPath("Rough", 0)
        host.Run("segment s1 0 0 0 10 0 0")
        ' One visualization on s1 gives something to hide and put back.
        VisualAttributeUtilities.AddVisualizations({VisualAttributeUtilities.GetVisualAttribute(host.Items("s1"), Drawing.Color.Red, EspritConstants.espLineWeight.espThin4, EspritConstants.espLineType.espSolid)}.ToList())
        ' The document starts with exactly that one visualization.
        Assert.Equal(1, document.VisualAttributes.Count)
        Try
            MachiningAccessories.VisualizeRapids()
            ' With no grouped operation the command does nothing, and the visualization stays.
            Assert.Equal(1, document.VisualAttributes.Count)

            ' Off, then back.
            MachiningAccessories.VisualizeRapids()
            ' Grouped both through the property and through the document's group.
            operation.Grouped = True
            document.Group.Add(operation)
            MachiningAccessories.VisualizeRapids()
            ' While on, the existing visualizations are hidden.
            Assert.Equal(0, document.VisualAttributes.Count)
            MachiningAccessories.VisualizeRapids()
            ' Turning it off puts them back.
            Assert.Equal(1, document.VisualAttributes.Count)
        Finally
            ' The on/off state is held in a shared field, so it is cleared for later tests.
            MachiningAccessories.rapidVisualization = Nothing
        End Try
    End Sub

    ''' <summary>A technology inserted in a tool path: a stop with its comment (CL code 7) and stop mode (CL code 213).</summary>
    Private Shared Function InsertedStop(comment As String) As Esprit.ToolPathItem
        Dim technology As New EspritTechnology.Technology()
        ' The comment parameter is the text the manager shows for this stop.
        technology.AddParameter(New EspritTechnology.Parameter() With {.ClCode = 7, .Name = "Comment", .Value = comment})
        technology.AddParameter(New EspritTechnology.Parameter() With {.ClCode = 213, .Name = "StopMode", .Value = EspritConstants.espStopMode.espStopOptional})
        ' The item carries the stop's technology as its data.
        Return New Esprit.ToolPathItem() With {.Type = EspritConstants.espToolPathItemType.espToolPathItemTypeTechnology, .data = technology}
    End Function

    <Fact>
    Public Sub InsertTechnologyManagerListsTheTechnologiesInsertedInAnOperationsToolPathWhereTheyStandOrSaysThereAreNoOperations()
        ' With no operations, one message appears and the manager is not opened.
        Assert.Single(AnswerDialogs(Sub() MachiningAccessories.TryShowInsertTechnologyManager(), Click("OK")))
        Assert.Empty(Windows.Forms.Application.OpenForms.OfType(Of InsertTechnologyManager)())

        Dim operations = {AddOperationWithToolPath("Rough", 0), AddOperationWithToolPath("Finish", 20), AddOperationWithToolPath("Drill", 40)}
        For Each operation In operations
            ' Each tool path begins with its own operation's technology item. Rough gets only this
            ' item and no registered insert, and it is not listed.
            operation.ToolPath.Items.Insert(0, New Esprit.ToolPathItem() With {.Type = EspritConstants.espToolPathItemType.espToolPathItemTypeTechnology, .data = operation.Technology})
        Next
        For Each inserted In {New With {.Operation = operations(1), .Index = 3, .Comment = "Check depth"}, New With {.Operation = operations(1), .Index = 6, .Comment = "Clear chips"}, New With {.Operation = operations(2), .Index = 4, .Comment = "Measure"}}
            Dim item = InsertedStop(inserted.Comment)
            ' Index counts from 1, so Index - 1 is the list position. For Finish, "Check depth"
            ' goes in at position 2, between the rapid and the first feed. "Clear chips", at Index
            ' 6, ends up after the feed along X.
            inserted.Operation.ToolPath.Items.Insert(inserted.Index - 1, item)
            ' Each stop is also registered as the operation's next inserted technology.
            inserted.Operation.InsertTechnology(inserted.Operation.InsertTechnologyCount + 1, item.data)
        Next

        MachiningAccessories.TryShowInsertTechnologyManager()
        Dim manager As InsertTechnologyManager = Windows.Forms.Application.OpenForms.OfType(Of InsertTechnologyManager)().Single()
        Try
            ' Only Finish and Drill are offered, by key.
            Assert.Equal({operations(1).Key, operations(2).Key}, manager.cboOperation.Items.Cast(Of KeyValuePair(Of String, String))().Select(Function(item) item.Key))
            manager.cboOperation.SelectedIndex = 0
            ' Raised by hand, since setting SelectedIndex in code does not raise it.
            Raise(manager.cboOperation, "OnSelectionChangeCommitted", EventArgs.Empty)
            Dim rows = CType(manager.dgvInsertions.DataSource, List(Of InsertedTechnologyData))
            Assert.Equal({"Check depth", "Clear chips"}, rows.Select(Function(row) row.Comment))
            ' The index shown is the 1-based Index given when inserting.
            Assert.Equal({3, 6}, rows.Select(Function(row) row.ToolpathIndex))
            ' Where each stands: the end of the move before it.
            Assert.Equal({20.0, 25.0}, rows.Select(Function(row) row.X))
            ' Check depth follows the rapid ending at (20, 0, 10), giving X 20 and Z 10. Clear
            ' chips follows the feed ending at (25, 0, 0), giving X 25 and Z 0.
            Assert.Equal({10.0, 0.0}, rows.Select(Function(row) row.Z))
        Finally
            manager.Dispose()
        End Try
    End Sub

    ''' <summary>A tool of the style given with a custom geometry under the CL code given: segments from the points.</summary>
    Private Function AddCustomTool(id As String, style As EspritConstants.espToolType, clCode As Integer, ParamArray xs As Double()) As EspritTechnology.Tool
        Dim tool As EspritTechnology.Tool = CType(document.Tools, EspritTools.Tools).Add(style)
        tool.ToolID = id
        Dim geometry As New EspritTechnology.Geometry()
        ' One segment joins each pair of neighbouring xs along X at Y 0 and Z 0. For example, xs
        ' 0, 1, 2 give the segments 0–1 and 1–2.
        For i As Integer = 0 To xs.Length - 2
            geometry.Add(ComGeometryUtilities.GetComSegment(New EspritGeometry.ComPointClass(xs(i), 0, 0), New EspritGeometry.ComPointClass(xs(i + 1), 0, 0)))
        Next
        ' The geometry is stored under the CL code given.
        tool.AddParameter(New EspritTechnology.Parameter() With {.ClCode = clCode, .Name = "Geometry" & clCode, .Value = geometry})
        Return tool
    End Function

    <Fact>
    Public Sub PlotCustomToolGeometryDrawsTheSelectedToolsGeometryAndShanksOnLayersNamedAfterThemOrSaysThereAreNone()
        host.Run("tool T1 espMillEndMill")
        ' An end mill with no custom geometry: one message, and the plotter is not opened.
        Assert.Single(AnswerDialogs(Sub() RunCommand("PlotCustomToolGeometry"), Click("OK")))
        Assert.Empty(Windows.Forms.Application.OpenForms.OfType(Of CustomToolPlotter)())

        ' Two segments are stored under CL code 440.
        Dim insert = AddCustomTool("Insert", EspritConstants.espToolType.espInsertByGeometry, 440, 0, 1, 2)
        ' The holder (441) takes the one-segment geometry (10 to 11) stored on another tool, which
        ' is not itself listed.
        insert.AddParameter(New EspritTechnology.Parameter() With {.ClCode = 441, .Name = "Holder", .Value = AddCustomTool("Unused", EspritConstants.espToolType.espMillEndMill, 1, 10, 11)("1").Value})
        ' Three segments are stored under 2546, starting at 20, 21 and 22.
        Dim mill = AddCustomTool("Mill", EspritConstants.espToolType.espMillCustom, 2546, 20, 21, 22, 23)
        mill.AddParameter(New EspritTechnology.Parameter() With {.ClCode = 2520, .Name = "ShankType", .Value = EspritConstants.espToolMillShankType.espCustomShank})
        ' The plotter's settings are fixed here: holder and shank plotted, each on its own layer,
        ' no preview.
        SetSetting("CustomToolPlotterCustomToolType", 0)
        SetSetting("CustomToolPlotterPlotHolderShank", True)
        SetSetting("CustomToolPlotterPlotToSeparateLayers", True)
        SetSetting("CustomToolPlotterShowPreview", False)

        RunCommand("PlotCustomToolGeometry")
        Dim plotter As CustomToolPlotter = Windows.Forms.Application.OpenForms.OfType(Of CustomToolPlotter)().Single()
        Try
            ' Only the two tools with custom geometry are listed.
            Dim rows = CType(plotter.dgvCustomTools.DataSource, List(Of CustomToolData))
            Assert.Equal({"Insert", "Mill"}, rows.Select(Function(row) row.ToolId))
            plotter.dgvCustomTools.SelectAll()
            plotter.btnApply.PerformClick()
            ' Names the layer of the single segment that starts at the given X.
            Dim layerOf = Function(x As Double) document.Segments.Cast(Of Esprit.Segment)().Single(Function(segment) segment.XStart = x).Layer.Name
            Assert.Equal(6, document.Segments.Count)
            ' Insert's two segments go on "Insert" and its holder on "Insert - Shank". The mill's
            ' three segments go on "Mill - Shank".
            Assert.Equal({"Insert", "Insert", "Insert - Shank", "Mill - Shank", "Mill - Shank", "Mill - Shank"}, {0.0, 1, 10, 20, 21, 22}.Select(layerOf))
        Finally
            ' Closed in Finally, so a failure does not leave the plotter open.
            plotter.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CustomMillFromFacesPutsItsProfilePlaneOnTheAxesOfTheActivePlane()
        host.Run("box b1 0 0 0 10 10 5")
        ' One face of the box is grouped as the face the tool is made from.
        document.Group.Add(CType(host.Items("b1"), Esprit.Solid).SolidBody.SolidFaces(1))
        Dim active As Esprit.Plane = document.ActivePlane
        ' The existing planes are recorded, so Except finds the one the command adds.
        Dim before = document.Planes.Cast(Of Esprit.Plane)().ToList()

        ToolingAccessories.CustomMillFromFaces()

        ' Exactly one plane is added.
        Dim plane As Esprit.Plane = document.Planes.Cast(Of Esprit.Plane)().Except(before).Single()
        ' Its U along the active plane's W, its V along U and its W along V.
        Assert.Equal({active.Wx, active.Wy, active.Wz, active.Ux, active.Uy, active.Uz, active.Vx, active.Vy, active.Vz},
                     {plane.Ux, plane.Uy, plane.Uz, plane.Vx, plane.Vy, plane.Vz, plane.Wx, plane.Wy, plane.Wz})
    End Sub

    ''' <summary>Types the path into a file dialog's name box, once it has listed its folder, and clicks the button.</summary>
    Private Shared Function ChooseFile(fileName As String, button As String) As Action(Of Windows.Forms.Form)
        Return Sub(dialog)
                   ' Pumps messages for 700 ms before typing.
                   Dim until As Date = Now.AddMilliseconds(700)
                   Do
                       Windows.Forms.Application.DoEvents()
                       Threading.Thread.Sleep(10)
                   Loop While Now < until
                   ' The name box is the first control of exactly the ComboBox type with an
                   ' editable DropDown style, in depth-first order.
                   AllControls(dialog).OfType(Of Windows.Forms.ComboBox)().First(Function(box) box.GetType() Is GetType(Windows.Forms.ComboBox) AndAlso box.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown).Text = fileName
                   Click(button)(dialog)
               End Sub
    End Function

    <Fact>
    Public Sub PackAndSaveAsNewNameSavesTheDocumentUnderTheZipsNameBesideItAndPacksItOrDoesNothingWhenCancelled()
        Dim folder As String = Path.Combine(settingsFolder, "Pack")
        Directory.CreateDirectory(folder)
        document.SaveAs(Path.Combine(folder, "Part.esprit"))
        ' Cancelling the save dialog changes nothing.
        AnswerDialogs(Sub() RunCommand("PackAndSaveAsNewName"), Click("Cancel"))
        Assert.Equal(Path.Combine(folder, "Part.esprit"), document.DocumentProperties.Path)

        ' The zip goes in a separate folder to show where each file lands.
        Dim zip As String = Path.Combine(settingsFolder, "Shipped", "Part 2.zip")
        Directory.CreateDirectory(Path.GetDirectoryName(zip))
        AnswerDialogs(Sub() RunCommand("PackAndSaveAsNewName"), ChooseFile(zip, "Save"))
        ' The document is saved under the zip's name beside its original file.
        Assert.True(File.Exists(Path.Combine(folder, "Part 2.esprit")))
        ' Afterwards the document's path is the zip's path.
        Assert.Equal(zip, document.DocumentProperties.Path)
    End Sub

    <Fact>
    Public Sub ConvertProcessFileMachiningTypeWritesTheMillTurnCounterpartsOfEachProcessBesideItAndCountsWhatItCouldNot()
        ' The process files, named by their whole path: the open dialog starts where it was last.
        Dim folder As String = Path.Combine(settingsFolder, "Desktop")
        Dim utility As New EspritTechnology.TechnologyUtility()
        ' The first file holds only mill technologies.
        utility.SaveProcess({New EspritTechnology.Technology() With {.TechnologyType = EspritConstants.espTechnologyType.espMillPocket}, New EspritTechnology.Technology() With {.TechnologyType = EspritConstants.espTechnologyType.espMillContour}}, Path.Combine(folder, "Pocket.prc"))
        ' The second mixes a lathe mill face with a chamfer.
        utility.SaveProcess({New EspritTechnology.Technology() With {.TechnologyType = EspritConstants.espTechnologyType.espLatheMillFace}, New EspritTechnology.Technology() With {.TechnologyType = EspritConstants.espTechnologyType.espTechChamfer}}, Path.Combine(folder, "Mixed.prc"))
        ' The third is not a process file at all.
        File.WriteAllText(Path.Combine(folder, "Notes.prc"), "not a process")

        Dim shown As String = Nothing
        ' Several files are typed into the name box as space-separated quoted paths, the open
        ' dialog's form for a multiple choice.
        AnswerDialogs(Sub() MachiningAccessories.ConvertProcessFileMachiningType(), ChooseFile(String.Join(" ", {"Pocket.prc", "Mixed.prc", "Notes.prc"}.Select(Function(name) """" & Path.Combine(folder, name) & """")), "Open"),
                      Sub(dialog)
                          ' The second dialog is the summary message; its text is read from the
                          ' form's private field before OK is clicked.
                          shown = CStr(dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog))
                          Click("OK")(dialog)
                      End Sub)
        ' One file of each kind: Pocket completely, Mixed partially, Notes not at all.
        Assert.Contains("1 file(s) completely converted.", shown)
        Assert.Contains("1 file(s) partially converted.", shown)
        Assert.Contains("1 file(s) not converted.", shown)

        ' The converted file is written beside the source, named with " - " and the suffix text
        ' appended.
        Dim converted = CType(utility.OpenProcess(Path.Combine(folder, "Pocket - Convert process save converted file suffix.prc")), IEnumerable(Of EspritTechnology.Technology)).ToList()
        ' Each mill technology becomes its lathe mill counterpart, in the same order.
        Assert.Equal({"espLatheMillPocket", "espLatheMillContour"}, converted.Select(Function(technology) technology.TechnologyType.ToString()))
        Dim mixed = CType(utility.OpenProcess(Path.Combine(folder, "Mixed - Convert process save partially converted file suffix.prc")), IEnumerable(Of EspritTechnology.Technology)).ToList()
        ' The partial file keeps only the technology that converted: the lathe mill face became a
        ' mill face.
        Assert.Equal({"espMillFace"}, mixed.Select(Function(technology) technology.TechnologyType.ToString()))
    End Sub

    ''' <summary>
    ''' A finishing operation with a mill tool (CL code 103, its diameter) whose tool path feeds along
    ''' X at Z -5 from x to x + length.
    ''' </summary>
    Private Function AddFinishingOperation(toolStyle As EspritConstants.espToolType, x As Double, length As Double) As Esprit.PartOperation
        ' The tool id comes from the X, for example "Mill0" for x 0.
        Dim tool = AddTool("Mill" & x)
        tool.ToolStyle = toolStyle
        ' Every tool gets a diameter of 10.
        tool.AddParameter(New EspritTechnology.Parameter() With {.ClCode = 103, .Name = "ToolDiameter", .Value = 10.0})
        Dim technology As New EspritTechnology.Technology() With {.TechnologyType = EspritConstants.espTechnologyType.espMillContour}
        ' CL code 498 ties the operation to the tool by its id.
        technology.AddParameter(New EspritTechnology.Parameter() With {.ClCode = 498, .Name = "ToolID", .Value = tool.ToolID})
        Dim operation As Esprit.PartOperation = document.PartOperations.Add(technology)
        operation.Name = "Finish" & x
        operation.ToolPath.Items.Add(ToolPathUtilities.CreateRapidSegmentItem(New EspritGeometry.ComPointClass(x, 0, 10), New EspritGeometry.ComPointClass(x, 0, -5)))
        ' The feed runs along X at Z -5, from x to x + length.
        operation.ToolPath.Items.Add(ToolPathUtilities.CreateFeedSegmentItem(New EspritGeometry.ComPointClass(x, 0, -5), New EspritGeometry.ComPointClass(x + length, 0, -5)))
        Return operation
    End Function

    <Fact>
    Public Sub PlungeMillPlungesAlongTheGroupedFinishingOperationAtTheStepTypedOnItsPageButRefusesAnOperationWithoutAMillTool()
        ' Finish pattern from X 0 to 20 with an end mill.
        Dim finishing = AddFinishingOperation(EspritConstants.espToolType.espMillToolEndMill, 0, 20)
        ' Same kind of operation, but with a lathe turning tool.
        Dim turning = AddFinishingOperation(EspritConstants.espToolType.espLatheTurning, 100, 30)
        ' The user types the step along (CL code 217) and a retract distance (CL code 353) on the plunge-mill page.
        Dim utility = CType(document.TechnologyUtility, EspritTechnology.TechnologyUtility)
        ' Stands in for the user on the plunge-mill page: when the page is customized, it sets a
        ' step of 10 and a retract of 2.
        Dim typeStep As EspritTechnology.TechnologyUtility.OnCustomizeGuiEventHandler =
            Sub(technology, page)
                CType(technology, EspritTechnology.Technology)("217").Value = 10.0
                CType(technology, EspritTechnology.Technology)("353").Value = 2.0
            End Sub
        ' Removed in Finally, so later tests' pages are not changed.
        AddHandler utility.OnCustomizeGui, typeStep
        Try
            document.Group.Add(turning)
            ' The operation without a mill tool is refused with the add-in's resource message.
            Assert.Contains(CallaNia.EspritAddIns.Accessories.My.Resources.PlungeMillInvalidOperationSelected, WhileModal(Sub() MachiningAccessories.PlungeMill(Nothing)))
            ' Nothing is added when refused.
            Assert.Equal(2, document.PartOperations.Count)

            document.Group.Clear()
            document.Group.Add(finishing)
            MachiningAccessories.PlungeMill(Nothing)
        Finally
            RemoveHandler utility.OnCustomizeGui, typeStep
        End Try
        Dim operations = document.PartOperations.Cast(Of Esprit.PartOperation)().ToList()
        ' The plunge mill is added as the third operation.
        Assert.Equal(3, operations.Count)
        Dim plunge = operations(2)
        Assert.True(PlungeMillUtilities.IsPlungeMill(plunge))
        ' It cannot be rebuilt.
        Assert.False(plunge.Rebuildable)
        ' A plunge every step along the pattern, from its end back to its start, each fed down to its floor.
        Dim feeds = plunge.ToolPath.Items.Cast(Of Esprit.ToolPathItem)().Where(Function(item) item.Type = EspritConstants.espToolPathItemType.espLINEAR).Select(Function(item) CType(item.data, EspritGeometry.ComSegment)).ToList()
        ' With a step of 10 along 0 to 20, the plunges fall at 20, 10 and 0, from the end back to
        ' the start.
        Assert.Equal({20.0, 10, 0}, feeds.Select(Function(feed) feed.StartPoint.X))
        ' Each feed starts at Z 0 and goes down to the floor at Z -5.
        Assert.All(feeds, Sub(feed) Assert.Equal({0.0, -5}, {feed.StartPoint.Z, feed.EndPoint.Z}))
    End Sub

    <Fact>
    Public Sub PlungeMillPlungesEachLocationOnceUpToTheLastAlongAFloorRisingFromItsStart()
        Dim finishing = AddFinishingOperation(EspritConstants.espToolType.espMillToolEndMill, 0, 20)
        ' The floor's end is raised to Z -1, so it rises from -5 at the start to -1 at X 20.
        CType(finishing.ToolPath.Items.Cast(Of Esprit.ToolPathItem)().Last().data, EspritGeometry.ComSegment).EndPoint = New EspritGeometry.ComPointClass(20, 0, -1)
        Dim utility = CType(document.TechnologyUtility, EspritTechnology.TechnologyUtility)
        Dim typeStep As EspritTechnology.TechnologyUtility.OnCustomizeGuiEventHandler =
            Sub(technology, page)
                CType(technology, EspritTechnology.Technology)("217").Value = 10.0
                CType(technology, EspritTechnology.Technology)("353").Value = 2.0
            End Sub
        AddHandler utility.OnCustomizeGui, typeStep
        Try
            document.Group.Add(finishing)
            MachiningAccessories.PlungeMill(Nothing)
        Finally
            RemoveHandler utility.OnCustomizeGui, typeStep
        End Try
        Dim plunge = document.PartOperations.Cast(Of Esprit.PartOperation)().Last()
        ' Only the downward feeds, the plunges, are kept.
        Dim plunges = plunge.ToolPath.Items.Cast(Of Esprit.ToolPathItem)().Where(Function(item) item.Type = EspritConstants.espToolPathItemType.espLINEAR).Select(Function(item) CType(item.data, EspritGeometry.ComSegment)).Where(Function(feed) feed.EndPoint.Z < feed.StartPoint.Z).ToList()
        ' Each location is plunged once, 0, 10 and 20, running from the start to the last.
        Assert.Equal({0.0, 10, 20}, plunges.Select(Function(feed) feed.StartPoint.X))
    End Sub

End Class
