Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports CallaNia.EspritAddIns.Accessories
Imports CallaNia.StandInHost
Imports ESPRIT.NetApi.Ribbon

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The Accessories add-in as the stand-in host loads it: through MEF, connected, with a document
''' open. The host's licence check refuses the accessory, so the commands themselves are run
''' through the add-in's RunCommand, which a licensed click reaches.
''' </summary>
Public Class AccessoriesTests
    Implements IDisposable

    ''' <summary>
    ''' Reflection flags for the add-in's private instance fields and methods; Field, Manager and
    ''' RunCommand all look members up with them, so both public and non-public members are found.
    ''' </summary>
    Private Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' Collects everything the host writes during a test. Start clears it, so a check such as the
    ''' kernel32 one sees only the current test's output.
    ''' </summary>
    Private Shared ReadOnly output As New StringWriter()
    ''' <summary>
    ''' A single host is shared by every test class instance through these shared fields. The
    ''' assembly attribute above turns off parallel test runs so that no two tests drive this host
    ''' or the add-in's settings at the same time.
    ''' </summary>
    Private Shared ReadOnly host As New HostSession(output)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test begins with the add-in connected.
    ''' Dispose undoes this afterwards.
    ''' </summary>
    Public Sub New()
        Start()
    End Sub

    ''' <summary>
    ''' Also used in the middle of tests. After a disconnect and a settings change, it brings the
    ''' add-in up again with those settings already in place.
    ''' </summary>
    Private Shared Sub Start()
        output.GetStringBuilder().Clear()
        ' Hands the host only the add-in's assembly, and the host loads the Connect add-in from
        ' it.
        host.Start({GetType(Connect).Assembly})
    End Sub

    ''' <summary>
    ''' Runs after every test. It disconnects, then resets and saves the settings, so values a test
    ''' stored do not reach the next test. This is why the options dialog test can expect the option
    ''' to start unchecked.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        host.Run("disconnect")
        Settings.Reset()
        Settings.Save()
    End Sub

    Private Shared ReadOnly Property Settings As Configuration.ApplicationSettingsBase
        Get
            ' The settings class is not public in the add-in assembly, so it is found by name and
            ' read through its shared Default property. Default is the shared settings instance,
            ' so values written here are the ones the add-in sees.
            Dim settingsType As Type = GetType(Connect).Assembly.GetType("CallaNia.EspritAddIns.Accessories.My.MySettings")
            Return CType(settingsType.GetProperty("Default", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing), Configuration.ApplicationSettingsBase)
        End Get
    End Property

    ''' <summary>
    ''' The add-in's private manager object. The tests reach its fields and methods through it.
    ''' Single throws if the host loaded no Connect instance or loaded more than one.
    ''' </summary>
    Private Shared ReadOnly Property Manager As Object
        Get
            Dim addIn As Connect = host.AddIns.OfType(Of Connect)().Single()
            Return GetType(Connect).GetField("addInManager", flags).GetValue(addIn)
        End Get
    End Property

    ''' <summary>
    ''' Reads a private field of the manager by name, as type T. A name that does not exist makes
    ''' GetField return Nothing, and the following GetValue call then fails.
    ''' </summary>
    Private Shared Function Field(Of T)(name As String) As T
        Return CType(Manager.GetType().GetField(name, flags).GetValue(Manager), T)
    End Function

    ''' <summary>
    ''' Calls the manager's RunCommand with the "Accessories." prefix added to the id. This goes
    ''' past the host's licence refusal that a ribbon click meets.
    ''' </summary>
    Private Shared Sub RunCommand(id As String)
        Try
            Manager.GetType().GetMethod("RunCommand", flags).Invoke(Manager, {"Accessories." & id})
        Catch ex As TargetInvocationException
            ' Invoke wraps any exception in TargetInvocationException. Rethrowing the inner
            ' exception through ExceptionDispatchInfo keeps its original stack trace, so a failure
            ' reads as the add-in's own exception.
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    Private Shared ReadOnly Property Ribbon As RibbonStandIn
        Get
            Return CType(host.Application.Ribbon, RibbonStandIn)
        End Get
    End Property

    ''' <summary>
    ''' Returns the keys of every group on the ribbon tab with the given key. An empty array means
    ''' the add-in added nothing to that tab.
    ''' </summary>
    Private Shared Function GroupKeys(tabKey As String) As String()
        Return Ribbon.FindRibbonTab(tabKey).Groups.Select(Function(group) group.Key).ToArray()
    End Function

    ''' <summary>
    ''' Runs an action that shows a modal window, hands the window to the user's part while it is
    ''' open and closes it if the user's part left it open; the window's text comes back (for a
    ''' message box, with the message, which Mono keeps in a field).
    ''' </summary>
    Private Shared Function WhileModal(action As Action, Optional user As Action(Of Form) = Nothing) As String
        ' Stays Nothing if no modal window appears before the action returns. A test can therefore
        ' use NotNull to check that a dialog was shown.
        Dim shown As String = Nothing
        ' A Windows Forms timer ticks on the UI thread. A modal window pumps messages while it is
        ' open, so the ticks fire while action is still blocked inside ShowDialog.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' Polls every 100 ms until a modal form is open. Until then the tick returns
                ' without doing anything.
                Dim window As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(form) form.Modal)
                If window Is Nothing Then Return
                ' Stopped before the window is handled. Otherwise a later tick could take hold of
                ' the same window again while the user part is still working with it.
                timer.Stop()
                Dim textField = window.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                ' When the window has no msgbox_text field, the null-conditional call gives
                ' Nothing, and the concatenation then adds nothing after the line feed.
                shown = window.Text & vbLf & CStr(textField?.GetValue(window))
                user?.Invoke(window)
                ' Closes the window only when the user part left it visible. This ends the modal
                ' loop so that action can return.
                If window.Visible Then window.Close()
            End Sub
        timer.Start()
        ' Blocks here until the modal window is closed. If the action shows no modal window, it
        ' just runs to completion.
        action()
        ' Disposed after the action returns, so no tick can fire into a later test.
        timer.Dispose()
        Return shown
    End Function

    ''' <summary>
    ''' Without the beta tester option, the three normal groups are built and the Dimensioning tab
    ''' stays empty. Any command the host does not license must show the refusal message and not
    ''' open its dialog.
    ''' </summary>
    <Fact>
    Public Sub TheRibbonGroupsAreBuiltAndAClickOnTheUnlicensedHostShowsTheNotLicensedMessage()
        Assert.Contains("Accessories.Analysis", GroupKeys("Tab.Evaluate"))
        Assert.Contains("Accessories.Features", GroupKeys("Tab.Feature"))
        Assert.Contains("Accessories.Tooling", GroupKeys("Tab.Tooling"))
        Assert.Empty(GroupKeys("Tab.Dimensioning"))
        ' allCommandButtons maps command keys to ribbon items. Its keys show which buttons the
        ' add-in created, including ones the ribbon groups checked above do not list.
        Dim buttons = Field(Of Dictionary(Of String, IRibbonItem))("allCommandButtons")
        Assert.Contains("Accessories.Options", buttons.Keys)
        Assert.Contains("Accessories.About3", buttons.Keys)

        Dim shown As String = WhileModal(Sub() host.Run("click Accessories.Options"))
        ' The refusal is recognised by 82 appearing in the shown text. The next assertion confirms
        ' that the options dialog itself never opened.
        Assert.Contains("82", shown)
        Assert.Empty(Application.OpenForms.OfType(Of OptionsDialog)())

        ' The host's command of the same button (cookie -1) is refused the same way.
        Dim commandId As Integer = Field(Of Dictionary(Of Integer, String))("addedCommandIds").Single(Function(entry) entry.Value = "Accessories.Options").Key
        ' The id is found by reverse lookup in addedCommandIds, where values are command keys.
        ' Single throws unless exactly one id maps to the options command.
        shown = WhileModal(Sub() host.Run($"command -1 {commandId}"))
        Assert.Contains("82", shown)
    End Sub

    <Fact>
    Public Sub TheBetaTesterGroupsAreBuiltAndTheirCommandIdsMapped()
        ' The option is set while the add-in is disconnected. Start then connects it with beta
        ' tester on, which the earlier test showed leaves the Dimensioning tab empty when off.
        host.Run("disconnect")
        Settings("BetaTester") = True
        Start()

        Assert.Contains("Accessories.Dimensioning", GroupKeys("Tab.Dimensioning"))
        Dim commandIds = Field(Of Dictionary(Of Integer, String))("addedCommandIds")
        Assert.Contains("Accessories.CenterLineDimension", commandIds.Values)
        Assert.Contains("Accessories.XYSymmetry", commandIds.Values)
    End Sub

    <Fact>
    Public Sub TheOptionsDialogShowsAnOptionSavesItsChangeAndResetGivesTheDefaultBack()
        ' Starts as True so that the assertion below fails unless the dialog really showed the box
        ' unchecked.
        Dim shownChecked As Boolean = True
        WhileModal(Sub() RunCommand("Options"),
                   Sub(form)
                       Dim dialog = CType(form, OptionsDialog)
                       shownChecked = dialog.chkShowFeedUnit.Checked
                       dialog.chkShowFeedUnit.Checked = True
                       dialog.ButtonOK.PerformClick()
                   End Sub)

        ' False is the default that Dispose restored after the previous test. The dialog therefore
        ' shows the stored value.
        Assert.False(shownChecked)
        ' Reload rereads the stored values and throws away those in memory. True then proves that
        ' OK saved the change, not just set it.
        Settings.Reload()
        Assert.True(CBool(Settings("ShowFeedUnit")))
        ' Reset brings the default back, which is again unchecked.
        Settings.Reset()
        Assert.False(CBool(Settings("ShowFeedUnit")))
    End Sub

    <Fact>
    Public Sub TheOptionsDialogKeepsTheStoredValuesOfTheOptionsItHides()
        Settings("StandardViewsFromActiveWorkPlane") = True
        Settings("OptionSaveAndRestoreGraphicsWindows") = True
        ' Saved before the dialog opens, so that only the dialog's OK could overwrite these stored
        ' values. The Reload below then checks what is stored.
        Settings.Save()
        ' OK is pressed without touching any control. The two options the dialog does not show
        ' must keep their stored True.
        WhileModal(Sub() RunCommand("Options"), Sub(form) CType(form, OptionsDialog).ButtonOK.PerformClick())

        Settings.Reload()
        Assert.True(CBool(Settings("StandardViewsFromActiveWorkPlane")))
        Assert.True(CBool(Settings("OptionSaveAndRestoreGraphicsWindows")))
    End Sub

    <Fact>
    Public Sub VersionInformationOpensItsDialogAndHelpEntriesFollowTheHelpFilesThere()
        ' Only checks that some modal window appeared. What the window holds is not asserted.
        Dim shown As String = WhileModal(Sub() RunCommand("About2"))
        Assert.NotNull(shown)

        ' The eMerge help file is installed, the Measure Plus one is not.
        Dim progFolder As String = AnnexLibraries.UtilityAnnex.EspritRegistryUtilities.GetEspritProgFolder()
        ' The eMerge help file is written under the program folder's Extensions tree, and the
        ' Measure Plus one is deleted. The reconnect that follows then rebuilds the help entries
        ' from exactly these files.
        Dim eMergeHelp As String = Path.Combine(progFolder, "Extensions", "eMerge", "eMerge.chm")
        Directory.CreateDirectory(Path.GetDirectoryName(eMergeHelp))
        File.WriteAllText(eMergeHelp, "help")
        File.Delete(Path.Combine(progFolder, "Extensions", "MeasurePlus", "MeasurePlus.chm"))
        host.Run("disconnect")
        Start()

        ' The help button is a split button. Its sub-buttons are the help entries the add-in found
        ' while connecting.
        Dim helpButton = CType(Field(Of Dictionary(Of String, IRibbonItem))("allCommandButtons")("Accessories.AccessoriesPackHelp"), IRibbonSplitButton)
        Dim keys = helpButton.Buttons.Select(Function(info) info.Key).ToList()
        Assert.Contains("Accessories.eMergeHelp", keys)
        Assert.DoesNotContain("Accessories.MeasurePlusHelp", keys)
        ' Separators are turned into backslashes on both sides, so the suffix comparison holds
        ' whatever separator the platform uses.
        Assert.EndsWith(Path.Combine("Extensions", "Accessories", "Accessories.chm").Replace(Path.DirectorySeparatorChar, "\"c),
                        Field(Of String)("helpFilePath").Replace(Path.DirectorySeparatorChar, "\"c))
    End Sub

    <Fact>
    Public Sub NotesAreSavedWithTheDocumentAndCopiedToItsProperties()
        ' Both notes options are set before connecting, so the notes editor exists and copying to
        ' the document properties is on when the add-in starts.
        host.Run("disconnect")
        Settings("ProjectManagerShowNotesEditorTab") = True
        Settings("NotesEditorCopyTextToDocumentProperties") = True
        ' The host's temporary folder has its USER folder, where the notes file goes.
        Directory.CreateDirectory(Path.Combine(host.Application.TempDir, "USER"))
        Start()
        Dim editor = Field(Of NotesEditor)("notesEditor")
        editor.rtbNotes.Text = "Clamp on the left face"
        ' Marks the text as changed, as a user edit would. The save must then store it, and the
        ' editor must report itself unmodified afterwards.
        editor.rtbNotes.Modified = True

        Dim document As Esprit.Document = host.Application.Document
        ' The save itself carries the notes. No notes command is run before the assertions.
        document.SaveAs(Path.Combine(Path.GetTempPath(), "NotesPart.esprit"))

        Assert.Equal("Clamp on the left face", document.DocumentProperties.Notes)
        ' The save clears the editor's changed state, so the same text is not treated as unsaved
        ' again.
        Assert.False(editor.Modified)
    End Sub

    <Fact>
    Public Sub HostCommandsByUserIdSwitchPlungeMillingAndActivateTabs()
        ' The add-in's own cookie. A host command sent with this cookie and a user id reaches the
        ' add-in's handler for that id.
        Dim cookie As Integer = Field(Of Integer)("myCookie")
        ' The assertions show the behaviour: id 15 turns the plunge milling setting on, and id 14
        ' turns it off again.
        host.Run($"command {cookie} 15")
        Assert.True(CBool(Settings("EnablePlungeMilling")))
        host.Run($"command {cookie} 14")
        Assert.False(CBool(Settings("EnablePlungeMilling")))

        host.Run($"command {cookie} 6")
        Assert.Equal("Tab.Tooling", CType(Ribbon.Tabs, RibbonTabs).ActiveTab.Key)
        host.Run($"command {cookie} 12")
        Assert.Equal("Tab.Evaluate", CType(Ribbon.Tabs, RibbonTabs).ActiveTab.Key)
    End Sub

    <Fact>
    Public Sub TheSelectionManagerCommandsSaveAndActivateTheSelectionsTheTempFileNames()
        Dim cookie As Integer = Field(Of Integer)("myCookie")
        ' The names file lives in the USER folder of the host's temporary directory. Its first
        ' line gives the name under which the selection is saved.
        Dim namesFile As String = Path.Combine(host.Application.TempDir, "USER", "SelectionNames.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(namesFile))
        File.WriteAllLines(namesFile, {"Fixture points"})
        host.Run("point p1 0 0 0")
        host.Run("point p2 5 0 0")
        host.Run("select p1 p2")

        ' Id 19 saves the current selection of p1 and p2 under the name read from the file.
        host.Run($"command {cookie} 19")
        Assert.True(AnnexLibraries.EspritAnnex.SelectionsManager.SavedSelectionExists("Fixture points"))

        ' Activation picks the saved objects again, into the active selection set as the host has one.
        Dim document As Esprit.Document = host.Application.Document
        ' Both the group and the active selection set are emptied. The count of 2 below can then
        ' only come from the activation run by id 17.
        document.Group.Clear()
        document.ActiveSelectionSet.RemoveAll()
        host.Run($"command {cookie} 17")
        Assert.Equal(2, document.ActiveSelectionSet.Count)
    End Sub

    <Fact>
    Public Sub TheNextHostCommandHidesATemporarilyShownUVWAxis()
        ' The private toggle is invoked directly to show the UVW axis temporarily, as the add-in
        ' would.
        Manager.GetType().GetMethod("ToggleTemporaryShowUVWAxis", flags).Invoke(Manager, Nothing)
        Assert.True(host.Application.Configuration.ShowUVWAxis)

        ' Any following host command, here 3227, must hide the temporarily shown axis again.
        ' RunHostCommand returning True confirms that the command ran.
        Assert.True(host.Application.RunHostCommand(3227))
        Assert.False(host.Application.Configuration.ShowUVWAxis)
    End Sub

    <Fact>
    Public Sub ANewDocumentIsNamedAfterTheFirstCadFileMergedWhenTheOptionIsOnAndTheNextMergeCanBeIgnored()
        Dim cadFile As String = Path.Combine(Path.GetTempPath(), "Bracket.stl")
        File.WriteAllText(cadFile, "solid Bracket" & vbLf & "endsolid Bracket")
        Settings("DefaultFilenameToFirstCadFileImported") = True
        Settings("DefaultFilenameToSameFolderAsCadFile") = True
        ' Invoked so that the add-in takes up the two options just set in memory without
        ' reconnecting.
        Manager.GetType().GetMethod("CheckStatusDefaultFilenameToFirstImportedCadFile", flags).Invoke(Manager, Nothing)
        Dim document As Esprit.Document = host.Application.Document
        ' An empty file name makes the document count as unnamed, which is the only case the
        ' naming applies to.
        document.FileName = ""

        ' Id 16 makes the add-in ignore the next merge. The assertion below shows the document
        ' stays unnamed after it.
        host.Run($"command {Field(Of Integer)("myCookie")} 16")
        document.MergeCadFile(cadFile)
        Assert.Equal("", document.FileName)

        ' A new document sees a fresh merge, and this time the naming applies.
        host.Run("new")
        document = host.Application.Document
        document.MergeCadFile(cadFile)
        ' With the same-folder option on, the name follows the CAD file: the temp folder's
        ' Bracket.stl gives Bracket.esprit in the same folder. The next assertion shows the
        ' document was also saved there.
        Assert.Equal(Path.ChangeExtension(cadFile, ".esprit"), document.FileName)
        Assert.True(File.Exists(document.FileName))
    End Sub

    <Fact>
    Public Sub CirclesArcsAndHorizontalSegmentsGetTheirDiameterAsACustomProperty()
        host.Run("circle c1 0 0 0 12.5")
        host.Run("segment s1 0 10 0 30 10 0")
        host.Run("segment s2 0 0 0 10 5 0")

        ' Returns the Accessories.Diameter custom property of a named item, or Nothing when the
        ' add-in did not add one.
        Dim diameter = Function(name As String) CType(host.Items(name), Esprit.GraphicObject).CustomProperties.OfType(Of EspritProperties.CustomProperty)().FirstOrDefault(Function(p) p.Name = "Accessories.Diameter")
        ' A circle of radius 12.5 gets the diameter 2 × 12.5 = 25.
        Assert.Equal(25.0, CDbl(diameter("c1").Value))
        ' The horizontal segment lies at Y 10 and gets 20, twice that distance.
        Assert.Equal(20.0, CDbl(diameter("s1").Value))
        ' The sloped segment from (0,0) to (10,5) is not horizontal and gets no property.
        Assert.Null(diameter("s2"))
    End Sub

    <Fact>
    Public Sub AFileAnotherUserLockedOpensReadOnlyAndLockingTheOpenFileStopsAtTheWindowsCall()
        ' A file of its own: the other tests' hosts open the shared stand-in document.
        Dim documentPath As String = Path.Combine(Path.GetTempPath(), "AccessoriesLockedPart.esp")
        ' The lock data sits beside the document under the document's path with ".lock.xml" added.
        Dim lockDataPath As String = documentPath & ".lock.xml"
        Try
            ' The lock data is written before opening, so the open finds the file already locked.
            AnnexLibraries.Serialization.SerializationUtilities.SerializeDataContract(New EspritDocumentLockData(7), lockDataPath)
            ' The open shows a modal message about the lock, and its text must contain the current
            ' user's name.
            Dim shown As String = WhileModal(Sub() host.Run("open " & documentPath))
            Assert.Contains(Environment.UserName, shown)
            Assert.EndsWith("Read only title bar suffix", host.Application.Caption)
            ' The lock data is left in place, because this open did not create it.
            Assert.True(File.Exists(lockDataPath))

            File.Delete(lockDataPath)
            ' With no lock data present and the lock option on, opening tries to lock the file
            ' itself.
            Settings("LockOpenEspritFile") = True
            host.Run("open " & documentPath)
            ' The locking call into kernel32 fails here. The host logs the DllNotFoundException to
            ' output, and the lock data file is not left behind.
            Assert.Contains("DllNotFoundException: kernel32", output.ToString())
            Assert.False(File.Exists(lockDataPath))
        Finally
            ' Removes the lock data even when an assertion failed, so the next run does not find a
            ' stale lock.
            File.Delete(lockDataPath)
        End Try
    End Sub

    <Fact>
    Public Sub ACopiedSolidGetsACopyOfTheFreeFormFeatureOnItsOriginalWhileTheCopierIsOn()
        ' The copier option is set while disconnected, so it is on as soon as the add-in connects.
        host.Run("disconnect")
        Settings("EnableFreeFormFeatureCopier") = True
        Start()
        host.Run("box b1 0 0 0 10 10 5")
        Dim document As Esprit.Document = host.Application.Document
        Dim box = CType(host.Items("b1"), Esprit.Solid)
        Assert.NotNull(document.SolidSession)
        ' Puts a free form feature on face 1 of the box. Copying the box must then copy this
        ' feature.
        document.FreeFormFeatures.Add().Add(box.SolidBody.SolidFaces(1), EspritConstants.espFreeFormElementType.espPartSurface)

        Dim copies As Esprit.SelectionSet = document.SelectionSets.Add("Copies")
        copies.Add(box)
        ' Translates the selection by 20 in X with a count of 2. The assertion on distinct bodies
        ' below expects three solids in total.
        copies.Translate(20, 0, 0, 2)

        ' One feature on each solid's own body.
        Dim bodyTag = Function(body As Object) CType(body, EspritSolids.ISolidEntity).Tag
        ' The sorted body tags of all solids must equal the sorted body tags of each feature's
        ' first face. So there is exactly one feature per solid, and each sits on that solid's own
        ' body.
        Assert.Equal(document.Solids.Cast(Of Esprit.Solid)().Select(Function(solid) bodyTag(solid.SolidBody)).OrderBy(Function(tag) tag),
                     document.FreeFormFeatures.Cast(Of Esprit.FreeFormFeature)().Select(Function(feature) bodyTag(CType(feature(1).Object, EspritSolids.ISolidFace).SolidBody)).OrderBy(Function(tag) tag))
        Assert.Equal(3, document.Solids.Cast(Of Esprit.Solid)().Select(Function(solid) bodyTag(solid.SolidBody)).Distinct().Count())
    End Sub

    <Fact>
    Public Sub ClosingTheNotesEditorPaneTurnsItsOptionOffAndANewDocumentLeavesItClosed()
        host.Run("disconnect")
        Settings("ProjectManagerShowNotesEditorTab") = True
        Directory.CreateDirectory(Path.Combine(host.Application.TempDir, "USER"))
        Start()
        ' The pane exists and is visible because the option was on at connect time.
        Dim pane = Field(Of Esprit.Pane)("notesEditorPane")
        Assert.True(pane.Visible)

        ' Hiding the pane must switch the option off, as a user closing the tab would.
        pane.Hide()
        Assert.False(CBool(Settings("ProjectManagerShowNotesEditorTab")))
        ' Set back to True so the test can show that the new document, and not the option, decides
        ' whether the pane stays closed.
        Settings("ProjectManagerShowNotesEditorTab") = True
        Dim editor = Field(Of NotesEditor)("notesEditor")
        host.Run("new")
        ' The same editor instance survives the new document. The add-in did not build a new
        ' editor for it.
        Assert.Same(editor, Field(Of NotesEditor)("notesEditor"))
    End Sub

    <Fact>
    Public Sub AToolsTechnologyPageGetsItsBarcodeStringsAndEveryPageItsCustomTextWhenTheOptionsAreOn()
        ' Both options are set in memory only. They take effect without reconnecting, when the
        ' technology pages open.
        Settings("AddBarcodeParametersToAllTools") = True
        Settings("ShowTextTab") = True
        host.Run("tool T1 espLatheGroove")
        host.Run("operation op1 espTechTurningInsert T1")
        Dim document As Esprit.Document = host.Application.Document
        Dim tool = CType(host.Items("T1"), EspritTechnology.Tool)

        ' Opening the tool's page adds the barcode group, whose first subgroup must hold 5 items.
        ' The tool also gains the ClCodes 4514 and 4517.
        document.GUI.EditTechnology(tool)
        Dim groups = document.GUI.LastTechPage.Groups
        Assert.Equal(5, groups("Tool barcodes tab text").SubGroups(0).GuiItems.Count)
        Assert.True(tool.HasClCode(4514))
        Assert.True(tool.HasClCode(4517))

        Dim technology = CType(host.Items("op1"), Esprit.PartOperation).Technology
        document.GUI.EditTechnology(technology)
        ' The operation's page gets exactly the Custom group and the custom text group. Its
        ' technology gains ClCode 4515.
        Assert.Equal({"Custom", "Technology custom text"}, document.GUI.LastTechPage.Groups.Select(Function(group) group.Name))
        Assert.True(technology.HasClCode(4515))
    End Sub

    <Fact>
    Public Sub ATechnologyPageWithoutAGeneralGroupOpensWhileTheFeedUnitOptionIsOn()
        Settings("ShowFeedUnit") = True
        Dim document As Esprit.Document = host.Application.Document
        ' Rough turning (394) with its speed (191) and feed (416), on a page of the Custom group only.
        Dim technology = CType(New EspritTechnology.TechnologyUtility().CreateTechnology(CType(394, EspritConstants.espTechnologyType), document.SystemUnit), EspritTechnology.Technology)
        ' Speed and feed are added as parameters named after their ClCodes. The same name
        ' convention is used elsewhere for Item lookups.
        For Each clCode As Integer In {191, 416}
            technology.AddParameter(New EspritTechnology.Parameter With {.Name = CStr(clCode), .ClCode = clCode, .Value = 1.0})
        Next

        ' Must open without failing even though the page has no General group. The groups shown
        ' stay just Custom.
        document.GUI.EditTechnology(technology)
        Assert.Equal({"Custom"}, document.GUI.LastTechPage.Groups.Select(Function(group) group.Name))
    End Sub

    <Fact>
    Public Sub ANewRoughTurningOperationWithDwellPulloutsGetsADwellAfterEachMaximumCutLengthOfItsFeed()
        host.Run("disconnect")
        Settings("EnableTurningInsertPullouts") = True
        Start()
        Dim document As Esprit.Document = host.Application.Document
        Dim profile As Esprit.FeatureChain = document.FeatureChains.Add(Nothing)
        profile.Add(document.Segments.Add(document.GetPoint(20, 0, 0), document.GetPoint(20, 0, -35)))

        ' Rough turning (394) with dwell pullouts (7) every 10 of cut, turret 1, outside work.
        Dim technology = CType(New EspritTechnology.TechnologyUtility().CreateTechnology(CType(394, EspritConstants.espTechnologyType), document.SystemUnit), EspritTechnology.Technology)
        ' Each pair is a ClCode and its value. 4072 = 10 is the cut length the expected split
        ' below uses.
        For Each clCodeAndValue In {({792, 1.0}), ({4069, 7.0}), ({4071, 0.0}), ({4072, 10.0}), ({212, 0.5}), ({261, 0.0}), ({172, 2.0})}
            technology.AddParameter(New EspritTechnology.Parameter With {.Name = CStr(clCodeAndValue(0)), .ClCode = CInt(clCodeAndValue(0)), .Value = clCodeAndValue(1)})
        Next
        ' The operation gets its technology and the 35-long profile before a tool path is built by
        ' hand for it.
        Dim operation As New Esprit.PartOperation With {.Technology = technology, .Feature = profile}
        ' Builds one tool path item of the given type and data. ElementData has 10 entries,
        ' indices 0 to 9.
        Dim item = Function(type As Integer, data As Object) New Esprit.ToolPathItem With {.Type = CType(type, EspritConstants.espToolPathItemType), .data = data, .ElementData = New Double(9) {}}
        ' The path holds a single type 14 cut from Z 0 to Z -35 at X 20, between the items around
        ' it.
        operation.ToolPath.Items.AddRange({item(24, Nothing), item(27, New EspritGeometry.ComPointClass(25, 0, 2)),
                                           item(14, New EspritGeometry.ComSegmentClass With {.StartPoint = New EspritGeometry.ComPointClass(20, 0, 0), .EndPoint = New EspritGeometry.ComPointClass(20, 0, -35)}),
                                           item(26, New EspritGeometry.ComPointClass(25, 0, 2)), item(25, Nothing)})

        ' Adding the operation is the point at which the add-in rewrites its tool path.
        document.PartOperations.Add(operation)

        Dim items = operation.ToolPath.Items
        ' The 35-long cut at most 10 per piece is split into four. That gives three joins, and
        ' each gets one type 212 item.
        Assert.Equal(3, items.Where(Function(i) CInt(i.Type) = 212).Count())
        ' Segment lengths are rounded to 6 places, so floating error does not break the equality.
        ' 35 splits as 10 + 10 + 10 + 5.
        Assert.Equal({10.0, 10.0, 10.0, 5.0}, items.Select(Function(i) TryCast(i.data, EspritGeometryBase.ComGeoBounded)).Where(Function(g) g IsNot Nothing AndAlso g.Type = EspritGeometryBase.geoElementType.geoSegment).Select(Function(g) Math.Round(g.Length, 6)))
    End Sub

    <Fact>
    Public Sub ARoughTurningOperationWithDwellPulloutsByNumberOfPassesKeepsEachCutOnce()
        host.Run("disconnect")
        Settings("EnableTurningInsertPullouts") = True
        Start()
        Dim document As Esprit.Document = host.Application.Document
        Dim profile As Esprit.FeatureChain = document.FeatureChains.Add(Nothing)
        profile.Add(document.Segments.Add(document.GetPoint(20, 0, 0), document.GetPoint(20, 0, -35)))

        ' Rough turning (394) with dwell pullouts (7) after every pass (4071 = 1, 4073 = 1), turret 1.
        Dim technology = CType(New EspritTechnology.TechnologyUtility().CreateTechnology(CType(394, EspritConstants.espTechnologyType), document.SystemUnit), EspritTechnology.Technology)
        For Each clCodeAndValue In {({792, 1.0}), ({4069, 7.0}), ({4071, 1.0}), ({4073, 1.0}), ({261, 0.0}), ({172, 2.0})}
            technology.AddParameter(New EspritTechnology.Parameter With {.Name = CStr(clCodeAndValue(0)), .ClCode = CInt(clCodeAndValue(0)), .Value = clCodeAndValue(1)})
        Next
        Dim operation As New Esprit.PartOperation With {.Technology = technology, .Feature = profile}
        Dim item = Function(type As Integer, data As Object) New Esprit.ToolPathItem With {.Type = CType(type, EspritConstants.espToolPathItemType), .data = data, .ElementData = New Double(9) {}}
        ' Builds a cut segment at the given X from Z 0 to Z -35. The X value tells the cuts apart
        ' afterwards.
        Dim cut = Function(x As Double) item(14, New EspritGeometry.ComSegmentClass With {.StartPoint = New EspritGeometry.ComPointClass(x, 0, 0), .EndPoint = New EspritGeometry.ComPointClass(x, 0, -35)})
        ' Two passes, at X 21 and X 20, each followed by a type 26 item.
        operation.ToolPath.Items.AddRange({item(24, Nothing), item(27, New EspritGeometry.ComPointClass(25, 0, 2)), cut(21),
                                           item(26, New EspritGeometry.ComPointClass(25, 0, 2)), cut(20),
                                           item(26, New EspritGeometry.ComPointClass(25, 0, 2)), item(25, Nothing)})

        document.PartOperations.Add(operation)

        Dim cuts = operation.ToolPath.Items.Where(Function(i) CInt(i.Type) = 14).Select(Function(i) CType(i.data, EspritGeometry.ComSegment).StartPoint.X)
        ' Each cut appears once, in its original order. Pullouts by number of passes neither split
        ' nor repeat a cut.
        Assert.Equal({21.0, 20.0}, cuts)
    End Sub

    <Fact>
    Public Sub ATurningPageShowsThePulloutFieldsAndItsOKKeepsTheirValuesAsTheNextDefaults()
        host.Run("disconnect")
        Settings("EnableTurningInsertPullouts") = True
        Start()
        Dim document As Esprit.Document = host.Application.Document
        Dim technology = CType(New EspritTechnology.TechnologyUtility().CreateTechnology(CType(394, EspritConstants.espTechnologyType), document.SystemUnit), EspritTechnology.Technology)
        technology.AddParameter(New EspritTechnology.Parameter With {.Name = "792", .ClCode = 792, .Value = 1})
        technology.AddParameter(New EspritTechnology.Parameter With {.Name = "191", .ClCode = 191, .Value = 200.0})

        document.GUI.EditTechnology(technology)
        ' The pullout group comes before Custom, and opening the page adds the 4069 parameter to
        ' the technology.
        Assert.Equal({"Turning pullout tab text", "Custom"}, document.GUI.LastTechPage.Groups.Select(Function(group) group.Name))
        Assert.True(technology.HasClCode(4069))

        ' The maximum cut length is changed to 8 between the two page openings. The second opening
        ' must then store 8 as the setting's next default.
        CType(technology, EspritTechnology.ITechnology).Item("4072").Value = 8.0
        document.GUI.EditTechnology(technology)
        Assert.Equal(8.0, CDbl(Settings("TurningPulloutMaximumCutLength")))
    End Sub

    <Fact>
    Public Sub AParkPulloutKeepsThePositionOfAnAxisWithoutAParkModeAndTheReturnModeLockedWhateverTheCriterion()
        Dim document As Esprit.Document = host.Application.Document
        ' Rough turning (394) parking (4069 = 1) by cut length (4071 = 0): X axis mode none (6503 = 0), Z axis mode position (6505 = 2).
        Dim technology = CType(New EspritTechnology.TechnologyUtility().CreateTechnology(CType(394, EspritConstants.espTechnologyType), document.SystemUnit), EspritTechnology.Technology)
        For Each clCodeAndValue In {({792, 1.0}), ({191, 200.0}), ({4069, 1.0}), ({4071, 0.0}), ({6503, 0.0}), ({6505, 2.0})}
            technology.AddParameter(New EspritTechnology.Parameter With {.Name = CStr(clCodeAndValue(0)), .ClCode = CInt(clCodeAndValue(0)), .Value = clCodeAndValue(1)})
        Next
        ' Looks a parameter up by its ClCode as a string. This works because the parameters were
        ' added with that name.
        Dim parameter = Function(clCode As Integer) CType(technology, EspritTechnology.ITechnology).Item(CStr(clCode))

        ' Park positions X (425) and Z (427), return mode (428).
        Dim locked = Function() {425, 427, 428}.Select(Function(clCode) CBool(parameter(clCode).Locked)).ToArray()

        ' The page is shown, then the user picks the pullout by number of passes.
        Call New TurningPulloutParameters(technology).OnTechPageUiLoaded()
        ' Locks after the page loads: the X park position is locked, the Z one is free, and the
        ' return mode is locked.
        Assert.Equal({True, False, True}, locked())
        ' Switching to pullouts by number of passes must leave all three lock states unchanged.
        parameter(4071).Value = 1.0
        Assert.Equal({True, False, True}, locked())
    End Sub

    <Fact>
    Public Sub AFaceSplitWhileTheAutomationIsOnKeepsItsFeatureElementOnBothNewFaces()
        ' Split face automation is switched on while disconnected, so it is active when the split
        ' runs.
        host.Run("disconnect")
        Settings("SplitFaceAutomationTNG") = True
        Start()
        host.Run("box b1 0 0 0 10 10 5")
        Dim document As Esprit.Document = host.Application.Document
        Dim body = CType(host.Items("b1"), Esprit.Solid).SolidBody
        Assert.NotNull(document.SolidSession)
        Dim face = body.SolidFaces(1)
        Dim feature As Esprit.FreeFormFeature = document.FreeFormFeatures.Add()
        feature.Add(face, EspritConstants.espFreeFormElementType.espPartSurface)

        ' Splits the face that carries the feature through the host's split faces command.
        Assert.True(host.Application.RunHostCommand(EspritConstants.espCommandId.espCmdSplitFaces, 0, {face}))

        ' The box's 6 faces become 7 after the split.
        Assert.Equal(7, body.SolidFaces.Count)
        ' The feature now holds two elements, one for each piece of the split face.
        Assert.Equal(2, feature.Count)
        Dim faceTags As New List(Of Integer)
        For index As Integer = 1 To feature.Count
            Dim element As Object = feature(index)
            faceTags.Add(CType(element.Object, EspritSolids.SolidFace).Tag)
        Next
        ' The elements are the original face and the new seventh face, compared as sorted tags.
        Assert.Equal({face.Tag, body.SolidFaces(7).Tag}.OrderBy(Function(tag) tag), faceTags.OrderBy(Function(tag) tag))
    End Sub

    <Fact>
    Public Sub ActivatedPanesAreRememberedOnceEachInTheOrderLastActivatedAndSavedOnDisconnect()
        Dim panes = host.Application.Panes
        For Each key In {"Project", "Properties", "Project"}
            ' Adds a pane when it is missing, otherwise takes the existing one. Each key is then
            ' activated in turn.
            If panes.Contains(key) Then panes.Item(key).Activate() Else panes.Add(key).Activate()
        Next
        ' Project, Properties, Project leaves Properties then Project. A repeated activation moves
        ' the key to the end and does not add it twice.
        Assert.Equal({"Properties", "Project"}, Field(Of List(Of String))("lastActivatedPaneKeys"))
        host.Run("disconnect")
        ' On disconnect the keys are saved in order, each followed by a pipe.
        Assert.Equal("Properties|Project|", Settings("LastActivatedPaneKeys"))
        ' Reconnects so that the Dispose disconnect finds the add-in connected.
        Start()
    End Sub

End Class
