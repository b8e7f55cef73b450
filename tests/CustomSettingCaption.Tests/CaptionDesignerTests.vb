Imports System.IO
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.StandInHost
Imports EspritConstants
Imports Microsoft.Win32
Imports Xunit
Imports Designer = CallaNia.Applications.CustomSettingCaptionDesigner

''' <summary>
''' The Custom Setting Caption Designer's main window, driven as a user drives it: its buttons and
''' menu items are clicked and its dialogs answered.
''' </summary>
Public Class CaptionDesignerTests
    Implements IDisposable

    ''' <summary>
    ''' A new folder for each test instance, since xUnit makes one instance per test. It holds the
    ''' Data folder and every file the tests write.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "cscd-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly form As Designer.StartupForm

    Public Sub New()
        ' The host's install folder, whose Data folder the open and save dialogs start in.
        Directory.CreateDirectory(Path.Combine(folder, "Data"))
        ' Written before the form is created, so the Designer finds this test's folder under
        ' Setup's InstallPath.
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(HostSession.EspritKeyName & "\Setup")
            key.SetValue("InstallPath", folder)
        End Using
        ' Reset, so a window place and size saved by an earlier test do not carry over.
        Designer.My.MySettings.Default.Reset()
        ' The Designer keeps its state in Main's shared fields, so each test starts with an empty
        ' scheme and no chosen group.
        Designer.Main.activeCaptionsScheme = New CustomSettingCaptionsSchemeLocalizable()
        Designer.Main.activeCaptionsGroup = Nothing
        form = New Designer.StartupForm()
        form.Show()
        Pump()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Cleared first, so closing the form below does not stop at a prompt to save.
        Designer.Main.unsavedChanges = False
        ' Schemes share one pool of available types (EspritFieldMarshals), so the types taken are given back.
        For Each group In Scheme().Groups.Values.ToList()
            Scheme().RemoveGroup(group)
        Next
        ' A test may already have closed the form, as the window and close tests do.
        If Not form.IsDisposed Then form.Close()
        ' The preview window is shared as well; it is disposed and cleared so that the next test
        ' opens a new one.
        Designer.Main.technologyViewer?.Dispose()
        Designer.Main.technologyViewer = Nothing
        Pump()
    End Sub

    Private Shared Function Editor(dialog As Form) As Designer.TechnologyTypeGroupEditor
        Return CType(dialog, Designer.TechnologyTypeGroupEditor)
    End Function

    ''' <summary>
    ''' Selects exactly the rows whose bound descriptor's type is listed and deselects the rest, so
    ''' an earlier selection does not carry into the add or remove.
    ''' </summary>
    Private Shared Sub SelectTypes(grid As DataGridView, ParamArray types As espTechnologyType())
        For Each row As DataGridViewRow In grid.Rows
            row.Selected = types.Contains(CType(row.DataBoundItem, TechnologyTypeDescriptor).TechnologyType)
        Next
    End Sub

    ''' <summary>
    ''' The types in row order as bound, for comparing with expected arrays.
    ''' </summary>
    Private Shared Function GridTypes(grid As DataGridView) As espTechnologyType()
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(row) CType(row.DataBoundItem, TechnologyTypeDescriptor).TechnologyType).ToArray()
    End Function

    ''' <summary>New group: its name, then the editor adds the types and is closed.</summary>
    Private Sub NewGroup(name As String, ParamArray types As espTechnologyType())
        ' The button opens the name prompt, answered with the name, then the group editor, where
        ' the types are added and the editor closed. With types added the group is not empty, so
        ' no default-group question follows, unlike the empty-group tests.
        AnswerDialogs(Sub() form.NewGroupButton.PerformClick(), Type(name),
                      Sub(dialog)
                          SelectTypes(Editor(dialog).AvailableTypesGrid, types)
                          Editor(dialog).AddButton.PerformClick()
                          dialog.Close()
                      End Sub)
    End Sub

    ''' <summary>
    ''' Read through Main every time, because Open and New Scheme replace the scheme object.
    ''' </summary>
    Private Function Scheme() As CustomSettingCaptionsSchemeLocalizable
        Return Designer.Main.activeCaptionsScheme
    End Function

    <Fact>
    Public Sub NewGroup_TakesItsNameAndTheTypesAddedInTheEditor()
        NewGroup("Milling", espTechnologyType.espMillEndMill)

        Assert.Equal({"Milling"}, Scheme().Groups.Keys.ToArray())
        Assert.Equal({espTechnologyType.espMillEndMill}, Scheme().Groups("Milling").TechnologyTypes.ToArray())
        Assert.Equal("Milling", form.TechnologyTypeGroupSelection.Text)
        Assert.Equal({espTechnologyType.espMillEndMill}, GridTypes(form.TechnologyTypesGrid))
        Assert.True(form.SaveButton.Enabled)
    End Sub

    <Fact>
    Public Sub BlankGroupName_IsRefused()
        ' Two spaces count as a blank name: no group is made and Save stays disabled.
        AnswerDialogs(Sub() form.NewGroupButton.PerformClick(), Type("  "))

        Assert.Empty(Scheme().Groups)
        Assert.False(form.SaveButton.Enabled)
    End Sub

    <Fact>
    Public Sub RenameAndDelete_ChangeTheChosenGroup()
        NewGroup("Milling", espTechnologyType.espMillEndMill)

        ' Rename changes both the key in Groups and the group's own Name.
        AnswerDialogs(Sub() form.RenameGroupMenuItem.PerformClick(), Type("End Mills"))
        Assert.Equal({"End Mills"}, Scheme().Groups.Keys.ToArray())
        Assert.Equal("End Mills", Scheme().Groups("End Mills").Name)

        ' Delete is confirmed with OK. The deleted group's type goes back to the scheme's
        ' available types, the pool other groups draw from, and Save is disabled again.
        AnswerDialogs(Sub() form.DeleteGroupMenuItem.PerformClick(), Click("OK"))
        Assert.Empty(Scheme().Groups)
        Assert.Contains(espTechnologyType.espMillEndMill, Scheme().AvailableTechnologyTypes)
        Assert.False(form.SaveButton.Enabled)
    End Sub

    <Fact>
    Public Sub ChoosingAGroup_ShowsItsTypesAndCaptions()
        NewGroup("Milling", espTechnologyType.espMillEndMill)
        ' The caption is set on Milling's captions, which the grid shows after the first NewGroup;
        ' Turning is added after it.
        CType(form.CustomCaptionsGrid.SelectedObject, CustomSettingCaptionsLocalizable).TrySetCaption("CustomSetting1", "Spindle Probe")
        NewGroup("Turning", espTechnologyType.espLatheTurning)

        form.TechnologyTypeGroupSelection.SelectedIndex = form.TechnologyTypeGroupSelection.Items.IndexOf("Milling")
        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so the protected
        ' On method is raised as a user's choice would raise it.
        Raise(form.TechnologyTypeGroupSelection, "OnSelectionChangeCommitted")

        Assert.Equal({espTechnologyType.espMillEndMill}, GridTypes(form.TechnologyTypesGrid))
        Assert.Equal("Spindle Probe", CType(form.CustomCaptionsGrid.SelectedObject, CustomSettingCaptionsLocalizable).CustomSetting1)
    End Sub

    <Fact>
    Public Sub ModifyGroup_RemovesTheTypesTakenOutInTheEditor()
        NewGroup("Tools", espTechnologyType.espMillEndMill, espTechnologyType.espLatheTurning)

        ' The editor opens on the existing group; removing the lathe type from the included grid
        ' must update the scheme and the main grid, and set the unsaved flag.
        AnswerDialogs(Sub() form.EditGroupButton.PerformClick(),
                      Sub(dialog)
                          SelectTypes(Editor(dialog).IncludedTypesGrid, espTechnologyType.espLatheTurning)
                          Editor(dialog).RemoveButton.PerformClick()
                          dialog.Close()
                      End Sub)

        Assert.Equal({espTechnologyType.espMillEndMill}, Scheme().Groups("Tools").TechnologyTypes.ToArray())
        Assert.Equal({espTechnologyType.espMillEndMill}, GridTypes(form.TechnologyTypesGrid))
        Assert.True(Designer.Main.unsavedChanges)
    End Sub

    <Fact>
    Public Sub Editor_FiltersByPresetAndText_AndSelectsAll()
        ' Filled inside the dialog answer and compared after the dialog closes, since the preset's
        ' list is what Select All adds.
        Dim available As New List(Of espTechnologyType)
        AnswerDialogs(Sub() form.NewGroupButton.PerformClick(), Type("Turning"),
                      Sub(dialog)
                          With Editor(dialog)
                              ' The preset is found by its resource text among the filter items.
                              .FilterSelection.SelectedIndex = .FilterSelection.Items.IndexOf(Designer.My.Resources.TurningTools)
                              Raise(.FilterSelection, "OnSelectionChangeCommitted")
                              available.AddRange(GridTypes(.AvailableTypesGrid))
                              Assert.Contains(espTechnologyType.espLatheTurning, available)
                              Assert.DoesNotContain(espTechnologyType.espMillEndMill, available)

                              ' Typing a command name narrows the list to its one type.
                              ' OnTextUpdate is raised by hand, as typing would raise it.
                              TypeInto(.FilterSelection, TechnologyTypeDescriptorUtilities.GetTypeDescriptor(espTechnologyType.espLatheTurning).MenuCommand)
                              Raise(.FilterSelection, "OnTextUpdate")
                              Assert.Equal({espTechnologyType.espLatheTurning}, GridTypes(.AvailableTypesGrid))

                              ' Back to the preset, so Select All covers its whole list.
                              .FilterSelection.SelectedIndex = .FilterSelection.Items.IndexOf(Designer.My.Resources.TurningTools)
                              Raise(.FilterSelection, "OnSelectionChangeCommitted")
                              .AvailableTypesGrid.Focus()
                              .SelectAllMenuItem.PerformClick()
                              Assert.Equal(.AvailableTypesGrid.Rows.Count, .AvailableTypesGrid.SelectedRows.Count)
                              .AddButton.PerformClick()
                              dialog.Close()
                          End With
                      End Sub)

        ' Compared sorted, because the order the group stores its types in is not what this test
        ' checks.
        Assert.Equal(available.OrderBy(Function(type) type).ToArray(), Scheme().Groups("Turning").TechnologyTypes.OrderBy(Function(type) type).ToArray())
    End Sub

    <Fact>
    Public Sub EmptyGroup_BecomesTheDefaultGroupWhenTheUserAgrees()
        ' The editor is closed with no types and HideSettings checked; the question that follows
        ' is answered Yes, which makes the group the default.
        AnswerDialogs(Sub() form.NewGroupButton.PerformClick(), Type("Everything Else"),
                      Sub(dialog)
                          Editor(dialog).HideSettings.Checked = True
                          dialog.Close()
                      End Sub,
                      Click("Yes"))

        Assert.Equal("Everything Else", Scheme().DefaultGroupName)
        Assert.True(Scheme().Groups("Everything Else").HideCustomSettingsWithEmptyCaption)
        ' The captions frame shows the default-group title from the resources instead of the
        ' group's name.
        Assert.Equal(Designer.My.Resources.CustomCaptionsDefaultGroup, form.CustomCaptionsGroup.Text)
    End Sub

    <Fact>
    Public Sub CaptionsEditedForALanguage_AreSavedBesideTheMachineProject()
        NewGroup("Milling", espTechnologyType.espMillEndMill)
        ' SelectedValue takes an espLanguage value, so the list is bound to language values.
        form.LanguageSelection.SelectedValue = espLanguage.espLangDeutsch
        Raise(form.LanguageSelection, "OnSelectionChangeCommitted")
        Dim captions = CType(form.CustomCaptionsGrid.SelectedObject, CustomSettingCaptionsLocalizable)
        Assert.Equal(espLanguage.espLangDeutsch, captions.Language)

        Dim project As String = Path.Combine(folder, "Lathe.mprj")
        ' Save As takes a machine project path, and the scheme is written beside it as the
        ' project's name plus _CustomCaptions.xml: Lathe.mprj gives Lathe_CustomCaptions.xml,
        ' which the title shows in brackets.
        AnswerDialogs(Sub() form.SaveAsButton.PerformClick(), ChooseFile(project))
        Assert.False(Designer.Main.unsavedChanges)
        Assert.EndsWith("[Lathe_CustomCaptions.xml]", form.Text)

        ' A caption typed after the first save; Save writes to the same file without asking.
        Dim items = form.CustomCaptionsGrid.SelectedGridItem.Parent.GridItems
        ' The value is set while its row is selected, and the next line moves to another row;
        ' after that move the edit must count as unsaved.
        form.CustomCaptionsGrid.SelectedGridItem = items(0)
        items(0).PropertyDescriptor.SetValue(captions, "Kühlmitteldruck")
        form.CustomCaptionsGrid.SelectedGridItem = items(1)
        Assert.True(Designer.Main.unsavedChanges)
        ' The preview shows it before it is saved.
        form.TechnologyTypesGrid.Rows(0).Selected = True
        form.ViewTechnologyInch.PerformClick()
        Pump()
        Assert.Equal("Kühlmitteldruck", Designer.Main.technologyViewer.Panel1.Controls(0).Controls("CustomSetting1").Text)

        Dim saved As String = Path.Combine(folder, "Lathe_CustomCaptions.xml")
        ' Deleted first, so the file read back can only come from this Save, which must write to
        ' the same file without opening a dialog.
        File.Delete(saved)
        form.SaveButton.PerformClick()

        Dim read As CustomSettingCaptionsSchemeLocalizable = Nothing
        Assert.True(SerializationUtilities.TryReadXml(saved, read))
        ' The caption is found by group, then language, then setting name.
        Assert.Equal("Kühlmitteldruck", read.Groups("Milling").LocalizedCaptions(espLanguage.espLangDeutsch).CaptionDictionary("CustomSetting1"))
        Assert.False(Designer.Main.unsavedChanges)

        ' Reopened, the preview shows the caption.
        AnswerDialogs(Sub() form.OpenButton.PerformClick(), ChooseFile(saved))
        form.TechnologyTypesGrid.Rows(0).Selected = True
        form.ViewTechnologyInch.PerformClick()
        Pump()
        Assert.Equal("Kühlmitteldruck", Designer.Main.technologyViewer.Panel1.Controls(0).Controls("CustomSetting1").Text)
    End Sub

    <Fact>
    Public Sub OpenAndNew_LoadASchemeAndStartAnEmptyOne()
        Dim scheme As New CustomSettingCaptionsSchemeLocalizable()
        ' The group that AddGroup returns is wrapped into a localizable group and added to Groups
        ' under its name; an English caption for CustomSetting2 follows.
        Dim group As New CustomSettingCaptionsGroupLocalizable(scheme.AddGroup("Turning"), False)
        scheme.Groups.Add(group.Name, group)
        group.AddCaptions(espLanguage.espLangEnglish).TrySetCaption("CustomSetting2", "Bar Feeder")
        Dim schemeFile As String = Path.Combine(folder, "Lathe_CustomCaptions.xml")
        SerializationUtilities.SerializeDataContract(scheme, schemeFile)

        AnswerDialogs(Sub() form.OpenButton.PerformClick(), ChooseFile(schemeFile))

        Assert.Equal({"Turning"}, Designer.Main.activeCaptionsScheme.Groups.Keys.ToArray())
        Assert.Equal("Bar Feeder", CType(form.CustomCaptionsGrid.SelectedObject, CustomSettingCaptionsLocalizable).CustomSetting2)
        Assert.EndsWith("[Lathe_CustomCaptions.xml]", form.Text)

        ' With nothing unsaved, New Scheme asks nothing; the title shows the NewScheme resource
        ' text.
        form.NewSchemeMenuItem.PerformClick()
        Assert.Empty(Designer.Main.activeCaptionsScheme.Groups)
        Assert.EndsWith("[" & Designer.My.Resources.NewScheme & "]", form.Text)
    End Sub

    <Fact>
    Public Sub OpenLegacyScheme_ImportsTheSameFileOfEveryLocaleFolder()
        ' The same file name, Shop.xml, sits in an en and a de folder, each with a caption naming
        ' its locale. Opening the en file must bring in the de one as the German captions.
        For Each locale In {"en", "de"}
            Dim legacy As New CustomSettingCaptionsScheme()
            Dim group As New CustomSettingCaptionsGroup(legacy.AddGroup("Milling"), True)
            legacy.Groups.Add(group.Name, group)
            CType(group.Captions, CustomSettingCaptions).CustomSetting1 = "Caption " & locale
            Directory.CreateDirectory(Path.Combine(folder, locale))
            SerializationUtilities.SerializeDataContract(legacy, Path.Combine(folder, locale, "Shop.xml"))
        Next

        ' Opening a file in the older format shows a message, confirmed with OK.
        AnswerDialogs(Sub() form.OpenButton.PerformClick(), ChooseFile(Path.Combine(folder, "en", "Shop.xml")), Click("OK"))

        Dim captions = Designer.Main.activeCaptionsScheme.Groups("Milling").LocalizedCaptions
        Assert.Equal("Caption en", captions(espLanguage.espLangEnglish).CaptionDictionary("CustomSetting1"))
        Assert.Equal("Caption de", captions(espLanguage.espLangDeutsch).CaptionDictionary("CustomSetting1"))
        Assert.True(Designer.Main.activeCaptionsScheme.Groups("Milling").HideCustomSettingsWithEmptyCaption)
    End Sub

    <Fact>
    Public Sub Preview_ShowsTheCaptionsOnTheTechnologyPageInInchAndMetric()
        ' Two types, so the grid has a second row for the part where the preview follows the
        ' chosen row.
        NewGroup("Milling", espTechnologyType.espMillEndMill, espTechnologyType.espLatheTurning)
        CType(form.CustomCaptionsGrid.SelectedObject, CustomSettingCaptionsLocalizable).TrySetCaption("CustomSetting1", "Spindle Probe")
        form.TechnologyTypesGrid.Rows(0).Selected = True

        ' Pump after each click lets the viewer build its page before its controls are read.
        form.ViewTechnologyInch.PerformClick()
        Pump()
        Dim viewer = Designer.Main.technologyViewer
        Assert.True(viewer.Visible)
        Dim page = viewer.Panel1.Controls(0)
        Assert.Equal("Spindle Probe", page.Controls("CustomSetting1").Text)
        Assert.Equal("Inch", page.Controls("UnitValue").Text)

        form.ViewTechnologyMetric.PerformClick()
        Pump()
        Assert.Equal("Metric", viewer.Panel1.Controls(0).Controls("UnitValue").Text)

        ' The open preview follows the row clicked, and New Scheme hides it.
        page = viewer.Panel1.Controls(0)
        form.TechnologyTypesGrid.Rows(1).Selected = True
        Pump()
        Assert.NotSame(page, viewer.Panel1.Controls(0))
        ' New Scheme with unsaved changes asks to save, and No discards them. The old scheme's
        ' groups are removed here because Dispose cleans only the scheme active at its end, and
        ' their types must go back to the shared pool.
        Dim previous = Scheme()
        AnswerDialogs(Sub() form.NewSchemeMenuItem.PerformClick(), Click("No"))
        For Each group In previous.Groups.Values.ToList()
            previous.RemoveGroup(group)
        Next
        Assert.False(viewer.Visible)
    End Sub

    <Fact>
    Public Sub WindowPlaceAndSize_AreKeptForTheNextRun()
        ' The place and size are set, the form is closed, and the settings are reloaded from
        ' storage. A new form must read back what was saved at close.
        form.Location = New Drawing.Point(40, 30)
        form.Size = New Drawing.Size(700, 420)
        form.Close()
        Pump()
        Designer.My.MySettings.Default.Reload()

        ' Never shown: the size and location asserted are those the form takes from the settings
        ' when it is built.
        Using nextRun As New Designer.StartupForm()
            Assert.Equal(New Drawing.Size(700, 420), nextRun.Size)
            Assert.Equal(New Drawing.Point(40, 30), nextRun.Location)
        End Using
    End Sub

    <Fact>
    Public Sub OpenWithUnsavedChanges_OffersToSaveThemFirst()
        NewGroup("Milling", espTechnologyType.espMillEndMill)
        Dim edited = Scheme()
        Dim other As String = Path.Combine(folder, "Mill_CustomCaptions.xml")
        SerializationUtilities.SerializeDataContract(New CustomSettingCaptionsSchemeLocalizable(), other)

        ' Yes saves first; with no file yet, Save asks for a project, where Lathe.mprj gives
        ' Lathe_CustomCaptions.xml. Then the file to open is chosen.
        AnswerDialogs(Sub() form.OpenButton.PerformClick(), Click("Yes"), ChooseFile(Path.Combine(folder, "Lathe.mprj")), ChooseFile(other))

        Dim saved As CustomSettingCaptionsSchemeLocalizable = Nothing
        Assert.True(SerializationUtilities.TryReadXml(Path.Combine(folder, "Lathe_CustomCaptions.xml"), saved))
        Assert.Equal({"Milling"}, saved.Groups.Keys.ToArray())
        Assert.EndsWith("[Mill_CustomCaptions.xml]", form.Text)
        Assert.False(Designer.Main.unsavedChanges)
        ' The saved scheme is no longer the active one, so its group is removed here to return its
        ' type to the pool.
        edited.RemoveGroup(edited.Groups("Milling"))
    End Sub

    <Fact>
    Public Sub SaveAfterOpeningALegacyScheme_AsksForTheFile()
        Dim lathe As String = Path.Combine(folder, "Lathe_CustomCaptions.xml")
        SerializationUtilities.SerializeDataContract(New CustomSettingCaptionsSchemeLocalizable(), lathe)
        Dim legacy As New CustomSettingCaptionsScheme()
        Dim group As New CustomSettingCaptionsGroup(legacy.AddGroup("Milling"), True)
        legacy.Groups.Add(group.Name, group)
        Dim legacyFile As String = Path.Combine(folder, "Shop.xml")
        SerializationUtilities.SerializeDataContract(legacy, legacyFile)
        ' Opening the Lathe file first gives the form a file name. After the older-format file is
        ' opened, Save must ask for a project again, and the Lathe file must keep no groups.
        AnswerDialogs(Sub() form.OpenButton.PerformClick(), ChooseFile(lathe))
        AnswerDialogs(Sub() form.OpenButton.PerformClick(), ChooseFile(legacyFile), Click("OK"))

        AnswerDialogs(Sub() form.SaveButton.PerformClick(), ChooseFile(Path.Combine(folder, "Shop.mprj")))

        Dim read As CustomSettingCaptionsSchemeLocalizable = Nothing
        Assert.True(SerializationUtilities.TryReadXml(Path.Combine(folder, "Shop_CustomCaptions.xml"), read))
        Assert.Equal({"Milling"}, read.Groups.Keys.ToArray())
        Assert.True(SerializationUtilities.TryReadXml(lathe, read))
        Assert.Empty(read.Groups)
    End Sub

    ''' <summary>The editor is closed; Cancel at the prompt leaves it open, so it is closed again.</summary>
    Private Shared Sub CloseTwice(dialog As Form)
        dialog.Close()
        dialog.Close()
    End Sub

    <Fact>
    Public Sub EmptyGroupWithNoDefault_CancelGoesBackToTheEditor_NoDiscardsTheGroup()
        ' The prompt is answered with Spare and the editor is closed with no types. Cancel at the
        ' question keeps the editor open, so CloseTwice's second Close brings the question again,
        ' and No then drops the group without making it the default.
        AnswerDialogs(Sub() form.NewGroupButton.PerformClick(), Type("Spare"), AddressOf CloseTwice, Click("Cancel"), Click("No"))

        Assert.Empty(Scheme().Groups)
        Assert.Null(Scheme().DefaultGroupName)
    End Sub

    <Fact>
    Public Sub EmptyGroupWhileAnotherIsDefault_CancelGoesBackToTheEditor_OkDiscardsTheGroup()
        ' The first group becomes the default. The second empty group is then met with a question
        ' answered OK, since a default exists, and OK discards it.
        AnswerDialogs(Sub() form.NewGroupButton.PerformClick(), Type("Everything Else"), Sub(dialog) dialog.Close(), Click("Yes"))

        AnswerDialogs(Sub() form.NewGroupButton.PerformClick(), Type("Spare"), AddressOf CloseTwice, Click("Cancel"), Click("OK"))

        Assert.Equal({"Everything Else"}, Scheme().Groups.Keys.ToArray())
        Assert.Equal("Everything Else", Scheme().DefaultGroupName)
    End Sub

    ''' <summary>Opens a saved scheme with the groups Milling and Turning, each with a caption.</summary>
    Private Sub OpenMillingAndTurning()
        Dim saved As New CustomSettingCaptionsSchemeLocalizable()
        For Each name In {"Milling", "Turning"}
            ' Each group is built as in the open test, with a caption for CustomSetting2 that
            ' names the group.
            Dim group As New CustomSettingCaptionsGroupLocalizable(saved.AddGroup(name), False)
            saved.Groups.Add(name, group)
            Dim captions = group.AddCaptions(espLanguage.espLangEnglish)
            captions.TrySetCaption("CustomSetting2", name & " Caption")
            ' A caption the file does not hold reads back as Nothing.
            captions.TrySetCaption("CustomSetting1", Nothing)
        Next
        Dim schemeFile As String = Path.Combine(folder, "Lathe_CustomCaptions.xml")
        SerializationUtilities.SerializeDataContract(saved, schemeFile)
        ' After opening, Milling is the chosen group, as the delete test's result of Turning
        ' shows.
        AnswerDialogs(Sub() form.OpenButton.PerformClick(), ChooseFile(schemeFile))
    End Sub

    <Fact>
    Public Sub DeleteGroup_ShowsAGroupThatIsLeft()
        OpenMillingAndTurning()

        ' Deleting the chosen Milling must leave Turning chosen, with its caption in the grid.
        AnswerDialogs(Sub() form.DeleteGroupMenuItem.PerformClick(), Click("OK"))

        Assert.Equal({"Turning"}, Scheme().Groups.Keys.ToArray())
        Assert.Equal("Turning", form.TechnologyTypeGroupSelection.Text)
        Assert.Equal("Turning Caption", CType(form.CustomCaptionsGrid.SelectedObject, CustomSettingCaptionsLocalizable).CustomSetting2)
    End Sub

    ''' <summary>Closing the window asks to save the changes; No closes it.</summary>
    Private Sub CloseAnsweringNo()
        ' Closing with changes asks to save; No closes without saving, and IsDisposed shows that
        ' the form really closed.
        AnswerDialogs(Sub() form.Close(), Click("No"))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub DeleteGroup_AsksToSaveOnClose()
        OpenMillingAndTurning()
        AnswerDialogs(Sub() form.DeleteGroupMenuItem.PerformClick(), Click("OK"))

        CloseAnsweringNo()
    End Sub

    <Fact>
    Public Sub RenameGroup_AsksToSaveOnClose()
        OpenMillingAndTurning()
        AnswerDialogs(Sub() form.RenameGroupMenuItem.PerformClick(), Type("End Mills"))

        CloseAnsweringNo()
    End Sub

    <Fact>
    Public Sub CaptionEnteredInTheGrid_AsksToSaveOnClose()
        OpenMillingAndTurning()
        ' Entered in the selected row, as the grid enters a typed caption; no other row is chosen.
        Dim row = form.CustomCaptionsGrid.SelectedGridItem.Parent.GridItems(0)
        form.CustomCaptionsGrid.SelectedGridItem = row
        row.GetType().GetMethod("SetValue").Invoke(row, {"Spindle Probe", Nothing})
        Assert.Equal("Spindle Probe", CType(form.CustomCaptionsGrid.SelectedObject, CustomSettingCaptionsLocalizable).CustomSetting1)

        CloseAnsweringNo()
    End Sub

    <Fact>
    Public Sub ArrowKeyInTheCaptionGridWithNoGroup_DoesNothing()
        ' The grid is entered and a released Down key is sent with no group loaded. OnKeyUp is
        ' protected, so it is called through reflection, and no grid item may end up selected.
        Raise(form.CustomCaptionsGrid, "OnEnter")
        form.GetType().GetMethod("OnKeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form, {New KeyEventArgs(Keys.Down)})

        Assert.Null(form.CustomCaptionsGrid.SelectedGridItem)
    End Sub

    <Fact>
    Public Sub MovingOffAnUnsetCaption_FlagsNoChange()
        ' CustomSetting1 was saved as Nothing in OpenMillingAndTurning. Moving off that row
        ' without typing must not set the unsaved flag.
        OpenMillingAndTurning()
        Dim rows = form.CustomCaptionsGrid.SelectedGridItem.Parent.GridItems
        form.CustomCaptionsGrid.SelectedGridItem = rows(0)
        form.CustomCaptionsGrid.SelectedGridItem = rows(1)

        Assert.False(Designer.Main.unsavedChanges)
    End Sub

    <Fact>
    Public Sub NewDefaultGroup_AsksToSaveOnClose()
        ' A new empty group made the default counts as a change, so closing must ask to save.
        AnswerDialogs(Sub() form.NewGroupButton.PerformClick(), Type("Everything Else"), Sub(dialog) dialog.Close(), Click("Yes"))

        CloseAnsweringNo()
    End Sub

End Class
