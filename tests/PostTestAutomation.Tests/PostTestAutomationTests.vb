Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports PTA = CallaNia.Applications.PostTestAutomation

''' <summary>
''' The program's jobs on the test configuration, driven through its main form.
''' </summary>
<TestCaseOrderer("CallaNia.Tests.PostTestAutomation.JobOrderer", "CallaNia.Tests.PostTestAutomation")>
Public Class PostTestAutomationTests
    Implements IClassFixture(Of ProgramFixture)

    ''' <summary>
    ''' xUnit builds a new instance of this class for every test but passes the same fixture each
    ''' time, so the form, the active configuration and the files on disk carry over from one test
    ''' to the next; the tests rely on the order set by the orderer attribute, and several of them
    ''' read what an earlier one left behind.
    ''' </summary>
    Private ReadOnly program As ProgramFixture
    Private ReadOnly form As PTA.StartUpForm
    Private ReadOnly startSelection As String
    ''' <summary>
    ''' The generated output lands here in one subfolder per kind (Mill, CL File Listings,
    ''' Technology, Machine Setup), as the later asserts read it; the baseline folder below takes
    ''' the same layout when F copies it.
    ''' </summary>
    Private ReadOnly testOutput As String = Path.Combine(TestConfiguration.MachineToolFolder, "Test Output")
    Private ReadOnly baseline As String = Path.Combine(TestConfiguration.MachineToolFolder, "Baseline Output")

    ''' <summary>
    ''' Runs before every test. It checks Mill again and enables exactly these five output types, so
    ''' a test that changes them (B adds espNCCodeLong, G keeps only standard NC code) does not
    ''' carry that change into the next test.
    ''' </summary>
    Public Sub New(fixture As ProgramFixture)
        program = fixture
        form = fixture.Form
        startSelection = fixture.StartSelection
        program.Run(Sub()
                        TestConfiguration.EnableMachineTool(form)
                        TestConfiguration.EnableOutputTypes(PTA.OutputFileType.espNCCodeStandard, PTA.OutputFileType.espNCCodeViewClfile,
                                                            PTA.OutputFileType.MachineSetup, PTA.OutputFileType.ProcessTechnology, PTA.OutputFileType.ToolLibrary)
                    End Sub)
    End Sub

    ''' <summary>
    ''' Looked up on each call rather than kept in a field, so it follows whichever configuration is
    ''' active; B replaces the active configuration by opening Nightly.
    ''' </summary>
    Private Shared Function Mill() As PTA.MachineTool
        Return PTA.ConfigurationManager.ActiveTestConfiguration.MachineToolsBindable(0)
    End Function

    <Fact>
    Public Sub A_StartAndRefresh_KeepTheLastUserConfiguration()
        program.Run(Sub()
                    ' The fixture read the selection right after the form was first shown, before
                    ' any test could change it.
                    Assert.Equal("Last User", startSelection)
                    Assert.Equal({"Mill"}, form.MachineToolsList.Items.Cast(Of PTA.MachineTool)().Select(Function(tool) tool.Name))
                    ' Plate is switched off before the refresh and switched back on at the end,
                    ' because the later jobs expect output for both parts.
                    Mill().PartFilesBindable.First(Function(part) part.FriendlyName = "Plate").Enabled = False

                    form.RefreshData()

                    ' The file sits one folder above the common application data path. Prepare
                    ' deleted it before the form was made, so finding it shows the program wrote
                    ' it again.
                    Dim lastUser As String = Path.Combine(Application.CommonAppDataPath, "..", "LastUserConfiguration.xml")
                    Assert.True(File.Exists(lastUser))
                    ' The refresh keeps the changed flag on Plate and leaves Bracket as it was.
                    Assert.False(Mill().PartFilesBindable.First(Function(part) part.FriendlyName = "Plate").Enabled)
                    Assert.True(Mill().PartFilesBindable.First(Function(part) part.FriendlyName = "Bracket").Enabled)
                    Mill().PartFilesBindable.First(Function(part) part.FriendlyName = "Plate").Enabled = True
                    End Sub)
    End Sub

    <Fact>
    Public Sub B_SaveAndOpen_KeepANamedConfigurationOnDisk()
        program.Run(Sub()
                    ' The typed name becomes the configuration's name when Save is clicked.
                    form.TestConfigurationSelection.Text = "Nightly"
                    form.SaveConfiguration.PerformClick()
                    ' Pump runs the message loop for 300 ms, so the click's handlers can finish
                    ' writing the file before the check.
                    TestConfiguration.Pump()
                    Dim saved As String = Path.Combine(PTA.ConfigurationManager.SavedConfigurationsFolder, "Nightly.xml")
                    Assert.True(File.Exists(saved))

                    ' Saving under a name that exists asks first; No keeps the file as it was.
                    TestConfiguration.EnableOutputTypes(PTA.OutputFileType.espNCCodeLong)
                    ' This save adds a sixth output type, espNCCodeLong. A Yes would write it into
                    ' Nightly.xml. The assert below expects only the constructor's five types,
                    ' which shows that No left the file as it was.
                    TestConfiguration.AnswerDialog(Sub() form.SaveConfiguration.PerformClick(), Sub(dialog) TestConfiguration.ClickButton(dialog, "No"))
                    ' As at the next start, the saved configurations are known by name and read from disk.
                    PTA.ConfigurationManager.PostTestConfigurations = Nothing
                    ' The text is cleared first, so setting it to "Nightly" is a real change;
                    ' setting the text it already holds would raise no change.
                    form.TestConfigurationSelection.Text = String.Empty
                    form.TestConfigurationSelection.Text = "Nightly"
                    form.OpenConfiguration.PerformClick()
                    TestConfiguration.Pump()

                    Assert.Equal("Nightly", PTA.ConfigurationManager.ActiveTestConfiguration.Name)
                    ' Assert.Equal on the two sequences compares order as well as members. The
                    ' expected order is the order of the types in the output-type list, whatever
                    ' order the constructor gave them in.
                    Assert.Equal({PTA.OutputFileType.espNCCodeStandard, PTA.OutputFileType.espNCCodeViewClfile, PTA.OutputFileType.MachineSetup, PTA.OutputFileType.ProcessTechnology, PTA.OutputFileType.ToolLibrary},
                                 PTA.ConfigurationManager.ActiveTestConfiguration.GetEnabledOutputFileTypes().ToArray())
                    End Sub)
    End Sub

    <Fact>
    Public Sub C_Dialogs_ShowTheConfigurationDetailsAndKeepTheOptions()
        program.Run(Sub()
                    form.ShowConfigurationDetails.PerformClick()
                    TestConfiguration.Pump()
                    ' Single throws unless exactly one details form is open. Closing it at the end
                    ' of this block keeps later lookups of open forms unambiguous.
                    Dim details As PTA.ConfigurationDetails = Application.OpenForms.OfType(Of PTA.ConfigurationDetails)().Single()
                    Assert.True(details.Visible)
                    Assert.Equal({"Bracket", "Plate"}, details.PartFilesList.Items.Cast(Of PTA.PartFile)().Select(Function(part) part.FriendlyName))
                    Assert.Equal({"Mill"}, details.PostProcessorList.Items.Cast(Of PTA.PostProcessor)().Select(Function(post) post.FriendlyName))
                    details.Close()

                    ' Closing the dialog keeps what was chosen and gives the main form back; the dialog opens
                    ' again, and what is chosen there the second time is kept in turn.
                    TestConfiguration.AnswerDialog(Sub() form.OptionsButton.PerformClick(),
                                                   Sub(dialog)
                                                       ' The timer in AnswerDialog hands over the modal
                                                       ' options dialog. The option is clicked, and Close
                                                       ' ends the modal loop, so the PerformClick on the
                                                       ' Options button returns.
                                                       DirectCast(dialog, PTA.OptionsDialog).OptionRebuildAlways.PerformClick()
                                                       dialog.Close()
                                                   End Sub)
                    ' The choice goes both into the program's shared flag and into the saved user
                    ' settings.
                    Assert.True(PTA.Main.RebuildAlways)
                    Assert.True(PTA.My.MySettings.Default.RebuildAlways)
                    ' The main form is enabled again once the modal dialog has closed.
                    Assert.True(form.Enabled)
                    TestConfiguration.AnswerDialog(Sub() form.OptionsButton.PerformClick(),
                                                   Sub(dialog)
                                                       ' The second choice turns RebuildAlways back to
                                                       ' False, so the asserts below also show the dialog
                                                       ' did not simply keep its first value.
                                                       DirectCast(dialog, PTA.OptionsDialog).OptionRebuildOlderFileVersionsOnly.PerformClick()
                                                       dialog.Close()
                                                   End Sub)
                    Assert.False(PTA.My.MySettings.Default.RebuildAlways)
                    Assert.True(PTA.My.MySettings.Default.RebuildOlderFileVersions)
                    End Sub)
    End Sub

    <Fact>
    Public Sub D_Escape_AbortsTheFirstRun()
        program.Run(Sub()
                    ' The first run compiles the post and makes each part's CL file: Esc in the log viewer,
                    ' answered Yes at once, stops it before the second part.
                    Dim escaped As Boolean = False
                    ' RunTask calls this action on every 20 ms poll while the task runs. The
                    ' escaped flag makes it act only on the first poll.
                    TestConfiguration.RunTask(form, form.GenerateOutputButton,
                                              Sub()
                                                  If escaped Then Return
                                                  escaped = True
                                                  Dim logViewer As PTA.LogViewer = Application.OpenForms.OfType(Of PTA.LogViewer)().Single()
                                                  ' OnKeyUp is protected on Control, so it is reached
                                                  ' through reflection to raise the key-up of Esc on
                                                  ' the log viewer with no real keyboard. The
                                                  ' confirmation that follows is answered Yes by
                                                  ' AnswerDialog's timer.
                                                  TestConfiguration.AnswerDialog(Sub() GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                                                                     Invoke(logViewer, {New KeyEventArgs(Keys.Escape)}),
                                                                                 Sub(dialog) TestConfiguration.ClickButton(dialog, "Yes"))
                                              End Sub)

                    ' The log text is the failure message, so a failed assert shows what the run
                    ' logged.
                    Assert.True(PTA.PartFileLog.Items.Any(Function(item) item.Comment = PTA.My.Resources.UserAborting), TestConfiguration.LogText())
                    ' Plate.nc is missing because the abort came before Plate was posted. E
                    ' generates the output again.
                    Assert.False(File.Exists(Path.Combine(testOutput, "Mill", "Plate.nc")), TestConfiguration.LogText())
                    End Sub)
    End Sub

    <Fact>
    Public Sub E_GenerateOutput_PostsEachPartWithItsLookupTableAndWritesListingMachineSetupProcessAndToolFiles()
        program.Run(Sub()
                    ' The output types are the constructor's five.
                    TestConfiguration.RunTask(form, form.GenerateOutputButton)

                    Dim bracketNc As String = Path.Combine(testOutput, "Mill", "Bracket.nc")
                    Assert.True(File.Exists(bracketNc), TestConfiguration.LogText())
                    ' The tool's name comes from the lookup table kept beside the cached CL file; the post's
                    ' procedures go out at the start of the job and at each tool change (LOAD).
                    Dim bracketLines As String() = File.ReadAllLines(bracketNc)
                    ' Contains matches a whole line of the array, not part of a line.
                    Assert.Contains("N20 T1 M6 (Drill D6)", bracketLines)
                    ' Index 2 is the third line of the file.
                    Assert.Equal("G21 G90 G17", bracketLines(2))
                    ' Array.IndexOf finds the first tool-change line, and minus one gives the line
                    ' just before it. The Contains above already ensured the line exists, so
                    ' IndexOf does not return -1 here.
                    Assert.Equal("G91 G28 Z0", bracketLines(Array.IndexOf(bracketLines, "N20 T1 M6 (Drill D6)") - 1))
                    Assert.True(File.Exists(Path.Combine(TestConfiguration.MachineToolFolder, "Part Files", ".CL", "Bracket.lookup")))
                    Assert.Contains("T1 M6", File.ReadAllText(Path.Combine(testOutput, "Mill", "Plate.nc")))
                    Assert.Contains("LOAD/TOOL,2", File.ReadAllText(Path.Combine(testOutput, "CL File Listings", "Bracket.txt")))
                    Assert.Contains("FEDRAT/400", File.ReadAllText(Path.Combine(testOutput, "Technology", "Bracket.prc")))
                    Assert.Contains("End mill D10", File.ReadAllText(Path.Combine(testOutput, "Technology", "Bracket.etl")))
                    ' ReadAllLines makes this a match on a whole line, while the XML check below
                    ' matches a substring of the whole text.
                    Assert.Contains("MachineFileName=Mill.mprj", File.ReadAllLines(Path.Combine(testOutput, "Machine Setup", "Bracket.ems")))
                    Assert.Contains("<MachineFileName>Mill.mprj</MachineFileName>", File.ReadAllText(Path.Combine(testOutput, "Machine Setup", "Bracket.xml")))
                    ' The output log records that Plate was posted through the Mill post.
                    Assert.Contains(PTA.OutputFilesLog.Items, Function(item) item.PartFileName = "Plate" AndAlso item.PostFileName = "Mill")
                    End Sub)
    End Sub

    <Fact>
    Public Sub F_CopyToBaseline_CopiesTheTestOutputOrIncrementally()
        program.Run(Sub()
                    ' Generated again rather than trusting E's files, so the copy below starts
                    ' from complete output.
                    TestConfiguration.RunTask(form, form.GenerateOutputButton)
                    TestConfiguration.RunTask(form, form.CopyToBaselineButton)

                    ' The copied NC code has the same text as the output, not just the same file
                    ' name.
                    Assert.Equal(File.ReadAllText(Path.Combine(testOutput, "Mill", "Plate.nc")), File.ReadAllText(Path.Combine(baseline, "Mill", "Plate.nc")))
                    Assert.True(File.Exists(Path.Combine(baseline, "CL File Listings", "Bracket.txt")))
                    Assert.True(File.Exists(Path.Combine(baseline, "Technology", "Plate.etl")))
                    Assert.True(File.Exists(Path.Combine(baseline, "Machine Setup", "Plate.xml")))
                    Dim incremental As String = Path.Combine(TestConfiguration.MachineToolFolder, "Baseline Output Incremental")
                    ' A plain copy does not make the incremental folder.
                    Assert.False(Directory.Exists(incremental))

                    form.IncrementalBaselineCheckBox.Checked = True
                    ' Finally clears the check box even if the task throws, so later tests see a
                    ' plain copy setting.
                    Try
                        TestConfiguration.RunTask(form, form.CopyToBaselineButton)
                    Finally
                        form.IncrementalBaselineCheckBox.Checked = False
                    End Try
                    ' With the box checked, the copy goes to the incremental folder instead of the
                    ' baseline.
                    Assert.True(File.Exists(Path.Combine(incremental, "Mill", "Bracket.nc")))
                    End Sub)
    End Sub

    <Fact>
    Public Sub G_CompareOutput_WritesTheWorkbookAndListsTheDifferences()
        program.Run(Sub()
                    ' The baseline is the output of F; one feed of Bracket's baseline is changed.
                    Dim bracketBaseline As String = Path.Combine(baseline, "Mill", "Bracket.nc")
                    ' Replace changes every F400 in the baseline file. The output itself is
                    ' unchanged, so Bracket's files now differ.
                    File.WriteAllText(bracketBaseline, File.ReadAllText(bracketBaseline).Replace("F400", "F350"))
                    ' Only standard NC code is enabled for this comparison; the constructor
                    ' restores the five types for the next test.
                    TestConfiguration.EnableOutputTypes(PTA.OutputFileType.espNCCodeStandard)

                    TestConfiguration.RunTask(form, form.CompareOutputButton)

                    ' The comparison leaves the difference log open after the task returns.
                    Dim differenceLog As PTA.CallaNia.AnnexLibraries.Forms.DifferenceLog = Application.OpenForms.OfType(Of PTA.CallaNia.AnnexLibraries.Forms.DifferenceLog)().Single()
                    Assert.True(differenceLog.Visible)
                    ' Identical files are only logged; the differing ones go to the workbook and the log form.
                    Assert.Contains(PTA.OutputFilesLog.Items, Function(item) item.PartFileName = "Plate" AndAlso item.Comment = PTA.My.Resources.ComparisonFilesIdentical)
                    ' Single shows that only one comparison result is kept for the workbook.
                    ' Plate's files are identical and were only logged.
                    Dim bracket As CallaNia.AnnexLibraries.ProgramAnnex.ITextFileComparisonResults = Mill().ExcelComparisonResults.Single()
                    Assert.Equal("Bracket.nc", bracket.File1.FileName)
                    Assert.True(bracket.DifferencesOnlyOfType(CallaNia.AnnexLibraries.ProgramAnnex.NcCodeComparisonResult.BlockFeedSpeedChange), TestConfiguration.LogText())
                    ' Starts as Nothing and is set through TryGetWorksheet's ByRef argument.
                    Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
                    Assert.True(bracket.TryGetWorksheet(sheet))
                    Assert.Equal("Bracket", sheet.Name)
                    ' Find returns the first cell holding the text. The changed feed is written
                    ' into Bracket's sheet.
                    Assert.Contains("F350", CStr(sheet.Cells.Find("F350").Value))
                    ' At least two rows means the grid shows more than a single file comparison
                    ' row.
                    Assert.True(differenceLog.FileComparisonsGrid.RowCount >= 2)
                    ' The difference shows in its kind's colour, the default of a first start, and every column
                    ' is wide enough for its texts.
                    Assert.Equal(CStr(PTA.My.MySettings.Default.Properties("FeedSpeedChangeColor").DefaultValue), differenceLog.DifferenceGrid.Rows(0).Cells("Difference").Style.BackColor.Name)
                    ' Every visible column of both grids must be at least as wide as its widest
                    ' formatted cell text or header, measured by TextRenderer in the grid's font.
                    ' Concat adds the header, so Max always has one text even when a grid has no
                    ' rows.
                    For Each grid As DataGridView In {differenceLog.FileComparisonsGrid, differenceLog.DifferenceGrid}
                        For Each column As DataGridViewColumn In grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(shown) shown.Visible)
                            Dim texts As IEnumerable(Of String) = grid.Rows.Cast(Of DataGridViewRow)().Select(Function(row) CStr(row.Cells(column.Index).FormattedValue)).Concat({column.HeaderText})
                            ' The message names the column and its width, so a failure shows which
                            ' column is too narrow.
                            Assert.True(column.Width >= texts.Max(Function(text) TextRenderer.MeasureText(text, grid.Font).Width), column.HeaderText & ": " & column.Width)
                        Next
                    Next

                    ' The workbooks manager shows the machine tool's comparison workbook.
                    Dim workbooks As PTA.WorkbooksManager = Application.OpenForms.OfType(Of PTA.WorkbooksManager)().Single()
                    ' One machine tool is enabled, so one comparison workbook is listed.
                    Assert.Equal(1, workbooks.ComparisonReportList.Items.Count)
                    End Sub)
    End Sub

    <Fact>
    Public Sub H_UpdateReports_PutsTheBaselineNCCodeInTheVerificationWorkbooks()
        program.Run(Sub()
                    ' Reports are built from the baseline that F copied and G edited.
                    TestConfiguration.RunTask(form, form.UpdateReportsButton)

                    ' The baseline is F's output, posted from the cached CL file and its cached lookup table.
                    Dim sheetPath As String = Path.Combine(TestConfiguration.MachineToolFolder, "Updated Verification Sheets", "Bracket.xlsx")
                    ' The sheet file is written under Updated Verification Sheets, named after the
                    ' part.
                    Assert.True(File.Exists(sheetPath), TestConfiguration.LogText())
                    ' The file is read as plain text. As I's setup shows, each line holds one
                    ' cell: row, tab, column, tab, then s: and the text.
                    Assert.Contains("N20 T1 M6 (Drill D6)", File.ReadAllText(sheetPath))
                    ' The header names the host's build that the installer registered.
                    Assert.Matches(Text.RegularExpressions.Regex.Escape(PTA.My.Resources.HeaderTextBuildTested) & " .*B20\.0\.1\.0", File.ReadAllText(sheetPath))
                    End Sub)
    End Sub

    <Fact>
    Public Sub I_UpdateReports_AlignsTheNewCodeByWholeNNumbersBesideTheAcceptedSheet()
        program.Run(Sub()
                    ' H's sheet, accepted beside the part, as an older post wrote it: the part's name on a
                    ' line of its own without N10 (N100 follows later), and a "%" noted in the comments.
                    Dim updated As String = Path.Combine(TestConfiguration.MachineToolFolder, "Updated Verification Sheets", "Bracket.xlsx")
                    ' The accepted sheet is H's output with the "N10 (Bracket)" cell rewritten to
                    ' "(Bracket)", plus one more cell at row 29, column 2 holding "%". Each cell
                    ' line ends with vbLf like the rest of the file.
                    File.WriteAllText(Path.Combine(TestConfiguration.MachineToolFolder, "Part Files", "Bracket.xlsx"),
                                      File.ReadAllText(updated).Replace("s:N10 (Bracket)", "s:(Bracket)") & "29" & vbTab & "2" & vbTab & "s:%" & vbLf)

                    ' The update now finds an accepted sheet beside the part and lays the new code
                    ' out against it.
                    TestConfiguration.RunTask(form, form.UpdateReportsButton)

                    ' The new code goes in column 3 beside the old code; N10 is not found and stays on its line.
                    Dim cells As String() = File.ReadAllLines(updated)
                    ' The N10 line lands in row 8, the row that holds "(Bracket)" in the accepted
                    ' sheet. The N20 tool change lands in row 10, in column 3.
                    Assert.Contains("8" & vbTab & "3" & vbTab & "s:N10 (Bracket)", cells)
                    Assert.Contains("10" & vbTab & "3" & vbTab & "s:N20 T1 M6 (Drill D6)", cells)
                    End Sub)
    End Sub

End Class
