' Drives a Windows Forms front end that runs one of four batch tasks over the machine tools of the
' active test configuration on a BackgroundWorker and shows the outcome. A button click hides and
' disables this form behind a log viewer, then passes a PostTestAutomationTask value to the
' worker. DoWork runs the matching loop, which hands each machine tool's method to
' ProcessMachineTool or ProcessMachineToolOutput, and all feedback travels back as ReportProgress
' codes that ProgressChanged routes to three log panes. RunWorkerCompleted reads the task value
' back from e.Result, opens logs, comparison results and the workbooks manager, and restores the
' form. The active configuration and its machine tool list come from ConfigurationManager and are
' bound to the form's lists. A parent folder holding machine tools must be found before any of
' this starts, or the program ends.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class StartUpForm

    ''' <summary>
    ''' Shared, so it is built with the current AppDomain the first time the class is used, before
    ''' any constructor body runs; the constructor refuses to continue if it is missing.
    ''' </summary>
    Private Shared ReadOnly espritAssemblyResolver As New Global.CallaNia.AnnexLibraries.EspritAssemblyResolver(AppDomain.CurrentDomain)
    ''' <summary>
    ''' The numeric values travel through the BackgroundWorker as the work argument and come back as
    ''' e.Result, and they also index logDescriptions, so the numbers have to suit both uses.
    ''' </summary>
    Private Enum PostTestAutomationTask
        GenerateOutput = 0
        CompareOutput = 1
        CopyToBaseline = 2
        UpdateReports = 3
    End Enum
    ''' <summary>
    ''' Cancelled is returned only when CheckProgress reports cancellation before a machine tool is
    ''' processed; every other path, including a disabled tool, gives Completed.
    ''' </summary>
    Private Enum TaskResult
        Cancelled = -1
        Completed = 0
    End Enum
    ''' <summary>
    ''' Matches parameterless MachineTool methods such as UpdateReports; the output variant also
    ''' receives the list of enabled output file types.
    ''' </summary>
    Public Delegate Sub ProcessMachineToolDelegate()
    Public Delegate Sub ProcessMachineToolOutputDelegate(outputTypes As List(Of OutputFileType))

    Public Sub New()
        If (espritAssemblyResolver Is Nothing) Then
            Throw New NullReferenceException("espritAssemblyResolver")
        End If
        ' The culture is set before InitializeComponent, so the resource managers and CultureInfo
        ' defaults already hold it when the designer code builds the controls.
        SetDefaultCulture(EspritUtilities.GetCurrentCulture)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Initialize()
    End Sub

#Region "Variables"

    ''' <summary>
    ''' Created on first request and kept for the form's lifetime; disposed in FormClosing.
    ''' </summary>
    Private activeConfigurationDetails As ConfigurationDetails
    ''' <summary>
    ''' Set by ShowLogViewer when it hides the details window for a run, so
    ''' ReturnInterfaceToInitialState knows to show it again, after which it is cleared.
    ''' </summary>
    Private configurationDetailsWereOpen As Boolean
    ''' <summary>
    ''' Raised while RefreshLists rebinds the list so that ItemCheck events from the rebinding do
    ''' not write back into the machine tools' Enabled flags.
    ''' </summary>
    Private ignoreItemCheckEvent As Boolean
    Private differenceLog As CallaNia.AnnexLibraries.Forms.DifferenceLog
    Private logViewer As LogViewer
    Private optionsDialog As OptionsDialog
    Private workbooksManager As WorkbooksManager
    ''' <summary>
    ''' Set when the user confirms aborting by closing the window during a run; RunWorkerCompleted
    ''' then closes the form once the worker has stopped.
    ''' </summary>
    Private closeAfterEscapePending As Boolean
    ''' <summary>
    ''' Rebuilt at the start of every comparison run on the worker thread and read by
    ''' RunWorkerCompleted to fill the difference log.
    ''' </summary>
    Private allExcelComparisonResults As List(Of ITextFileComparisonResults)
    ''' <summary>
    ''' Last result details worksheet found during a comparison run; it is activated when the run
    ''' completes.
    ''' </summary>
    Private lastLoggedResultDetails As Microsoft.Office.Interop.Excel.Worksheet
    ''' <summary>
    ''' Tab the workbooks manager showed last, reused when ShowWorkbooksManager is called without a
    ''' tab.
    ''' </summary>
    Private lastSelectTab As Integer

#End Region

#Region "Subroutines"

#Region "General"

    ''' <summary>
    ''' Order matters: settings are upgraded before GetSettings reads them, and the parent folder
    ''' and data sources are checked before anything else uses the active configuration. Either
    ''' check failing runs End, which stops the program at once, so FormClosing and SaveSettings do
    ''' not run. Registering BackgroundWorker1 and this form on Main lets the button handlers and
    ''' the processing helpers reach them through Main.
    ''' </summary>
    Private Sub Initialize()
        My.Application.Log.Clear()
        UpgradeSettings()
        If Not (PostTestAutomationParentIsValid()) Then
            End
        End If
        If Not (SetDataSources()) Then
            End
        End If
        GetSettings()
        PostTestUtilities.SetComparisonColors()
        VerificationSheetUtilities.SetHeaderColors()
        PostTestUtilities.SetDefaultSubHeaders()
        Main.BackgroundWorker = BackgroundWorker1
        Main.mainForm = Me
        Me.Icon = My.Resources.NCCode
    End Sub

    ''' <summary>
    ''' Returns True whenever the user answers Yes, whether or not a task is running; only a busy
    ''' worker gets the message and the cancellation request. Code 2 adds the default aborting text
    ''' as a new PartFileLog item, while code 5 writes a caller's message into that log's last
    ''' comment, as ProgressChanged shows.
    ''' </summary>
    Friend Function ConfirmEscape(Optional abortingMessage As String = Nothing) As Boolean
        If (MessageBox.Show(Me, My.Resources.ConfirmAbort & Environment.NewLine & My.Resources.ConfirmAbort1 _
                            , My.Application.Info.Description, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes) Then
            With BackgroundWorker1
                If (.IsBusy) Then
                    If (String.IsNullOrWhiteSpace(abortingMessage)) Then
                        .ReportProgress(2, My.Resources.UserAborting)
                    Else
                        .ReportProgress(5, abortingMessage)
                    End If
                    ' CancelAsync only raises CancellationPending; the running work decides when
                    ' to stop, and RunWorkerCompleted still fires afterwards.
                    .CancelAsync()
                End If
            End With
            Return True
        Else
            Return False
        End If
    End Function

  ''' <summary>
  ''' A user close during a run is always cancelled here. If the abort is confirmed,
  ''' closeAfterEscapePending makes RunWorkerCompleted call Close again, and by then the worker is
  ''' idle so this handler takes the cleanup branch. Cleanup disposes the lazily created windows,
  ''' saves settings, and disposes EspritApplicationManager and the Excel application manager.
  ''' </summary>
  Private Sub StartUp_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
    If (BackgroundWorker1.IsBusy AndAlso e.CloseReason = CloseReason.UserClosing) Then
      If (ConfirmEscape()) Then
        closeAfterEscapePending = True
      End If
      e.Cancel = True
    Else
      If (activeConfigurationDetails IsNot Nothing) Then
        activeConfigurationDetails.Dispose()
      End If
      If (differenceLog IsNot Nothing) Then
        differenceLog.Dispose()
      End If
      If (logViewer IsNot Nothing) Then
        logViewer.Dispose()
      End If
      If (optionsDialog IsNot Nothing) Then
        optionsDialog.Dispose()
      End If
      If (workbooksManager IsNot Nothing) Then
        workbooksManager.Dispose()
      End If
      SaveSettings()
      EspritApplicationManager.Dispose()
      ExcelApplicationManagerProvider.ExcelApplicationManager.Dispose()
    End If
  End Sub

  ''' <summary>
  ''' F5 reloads the same way as the Refresh menu item.
  ''' </summary>
  Private Sub StartUpForm_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
    If (e.KeyCode = Keys.F5) Then
      RefreshData()
    End If
  End Sub

  ''' <summary>
  ''' Setting the text to "Last User" after the lists are filled fires TextChanged, which enables
  ''' OpenConfiguration only if a configuration under that name exists and keeps SaveConfiguration
  ''' disabled for that name.
  ''' </summary>
  Private Sub StartUpForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    RefreshLists()
    TestConfigurationSelection.Text = "Last User"
  End Sub

  ''' <summary>
  ''' Reads back what SaveSettings stored. The workbooks manager menu items and the Update Reports
  ''' button are visible only while EnableZaldaNoGroupFunctions is set. The stored location and
  ''' window state go through ValidateScreenLocation rather than being assigned directly.
  ''' </summary>
  Private Sub GetSettings()
    With My.Settings
      IncrementalBaselineCheckBox.Checked = .IncrementalBaseline
      ShowWorkbooksManagerMenuItem.Visible = .EnableZaldaNoGroupFunctions
      ShowWorkbooksManagerMenuItem1.Visible = .EnableZaldaNoGroupFunctions
      UpdateReportsButton.Visible = .EnableZaldaNoGroupFunctions
      Me.Size = .StartUpFormSize
      FormUtilities.ValidateScreenLocation(Me, .StartUpFormLocation, .StartUpFormWindowState)
    End With
  End Sub

  ''' <summary>
  ''' Called from FormClosing's cleanup branch; the size, location and window state stored here are
  ''' what GetSettings applies at the next start.
  ''' </summary>
  Friend Sub SaveSettings()
    ConfigurationManager.UpdateLastUserConfiguration() 'Sub is called before form is closed, so do this here rather than on IncrementalBaselineCheckBox.CheckedChanged.
    With My.Settings
      .IncrementalBaseline = IncrementalBaselineCheckBox.Checked
      .StartUpFormSize = Me.Size
      .StartUpFormLocation = Me.Location
      .StartUpFormWindowState = Me.WindowState
      .Save()
    End With
  End Sub

  ''' <summary>
  ''' NeedUpgrade is cleared and saved right after the upgrade, so the copy from earlier settings
  ''' happens only once.
  ''' </summary>
  Private Sub UpgradeSettings()
    With My.Settings
      If (.NeedUpgrade) Then
        .Upgrade()
        ' Mono's settings provider writes a setting still at its default as blank, which is read
        ' back as blank: each setting is written with its value.
        For Each setting As System.Configuration.SettingsProperty In .Properties
          .Item(setting.Name) = .Item(setting.Name)
        Next
        .NeedUpgrade = False
        .Save()
      End If
    End With
  End Sub

#End Region

  ''' <summary>
  ''' Only MachineToolsList is wired to this handler, which passes the key to
  ''' Main.CheckedListBoxKeyUp.
  ''' </summary>
  Private Sub AnyCheckedListBox_KeyUp(sender As Object, e As KeyEventArgs) Handles MachineToolsList.KeyUp
    Main.CheckedListBoxKeyUp(sender, e)
  End Sub

  ''' <summary>
  ''' Runs on the worker thread. The argument is the PostTestAutomationTask value a button passed to
  ''' RunWorkerAsync; an unknown value runs nothing but is still returned. Storing the task in
  ''' e.Result is what lets RunWorkerCompleted tell which task ended.
  ''' </summary>
  Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
    'Do all the real work here because trying to use the GUI to provide feedback from a parallel thread
    'can lead to strange behavior even with Control.Invoke()
    Dim task As Integer = Convert.ToInt32(e.Argument)
    Select Case task
      Case PostTestAutomationTask.GenerateOutput
        GenerateOutput()
      Case PostTestAutomationTask.CompareOutput
        CompareOutput()
      Case PostTestAutomationTask.CopyToBaseline
        CopyToBaseline()
      Case PostTestAutomationTask.UpdateReports
        UpdateReports()
    End Select
    e.Result = task
  End Sub

  ''' <summary>
  ''' ProgressChanged runs on the thread that started the worker, so the log controls can be updated
  ''' directly here. The percentage is a routing code, not a percentage: each code picks a log pane
  ''' and an action. Codes read with ToString carry a plain message, and the DirectCast codes carry
  ''' a string array. For example, ProcessMachineTool sends 7 with a tool's count strings before its
  ''' work and 9 with the same array after it, which start and stop that row in OutputFilesLog.
  ''' </summary>
  Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
    'The GUI only needs to provide feedback from the parallel thread
    With e
      Select Case .ProgressPercentage
        Case PostTestUtilities.ProgressReportingLevel.Result
          OutputFilesLog.AddItem(DirectCast(.UserState, String()))
        Case PostTestUtilities.ProgressReportingLevel.Warning
          PartFileLog.AddItem(DirectCast(.UserState, String()))
        Case 2
          PartFileLog.AddItem(.UserState.ToString)
        Case PostTestUtilities.ProgressReportingLevel.PostProcessor
          PostProcessorLog.AddItem(DirectCast(.UserState, String()))
        Case PostTestUtilities.ProgressReportingLevel.CoreTask
          OutputFilesLog.ModifyLastComment(.UserState.ToString)
        Case 5
          PartFileLog.ModifyLastComment(.UserState.ToString)
        Case PostTestUtilities.ProgressReportingLevel.CoreSubtask
          PostProcessorLog.ModifyLastComment(.UserState.ToString)
        Case 7
          OutputFilesLog.StartProcessing(DirectCast(.UserState, String()))
        Case PostTestUtilities.ProgressReportingLevel.PartFile
          PartFileLog.StartProcessing(DirectCast(.UserState, String()))
        Case 9
          OutputFilesLog.StopProcessing(DirectCast(.UserState, String()))
        Case PostTestUtilities.ProgressReportingLevel.PartFileCompleted
          PartFileLog.StopProcessing(DirectCast(.UserState, String()))
      End Select
    End With
  End Sub

  ''' <summary>
  ''' On an error the UI is restored and the message shown, and nothing else from the run is opened.
  ''' Otherwise e.Result holds the task value set in DoWork. logViewer is never Nothing here because
  ''' every button creates it in ShowLogViewer before starting the worker.
  ''' ReturnInterfaceToInitialState runs before any pending close, so the form is enabled again when
  ''' Close is called.
  ''' </summary>
  Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
    If (e.Error IsNot Nothing) Then
      ReturnInterfaceToInitialState()
      MessageBox.Show(Me, e.Error.Message, My.Application.Info.Description, MessageBoxButtons.OK)
      If (closeAfterEscapePending) Then
        Me.Close()
      End If
      Exit Sub
    End If
    Dim result As Integer = Convert.ToInt32(e.Result)
    If (result = PostTestAutomationTask.CompareOutput) Then
      'Only show the comparison log if any setup errors have been dismissed
      If (differenceLog Is Nothing) Then
        differenceLog = New CallaNia.AnnexLibraries.Forms.DifferenceLog(My.Resources.ComparisonLogTitleEspritEdge, Me.Icon)
        differenceLog.HelpProvider1.HelpNamespace = "PostTestAutomation.chm"
      End If
      ' Results are added only when this run produced any; an empty run makes no call, leaving the
      ' log as it was.
      If (allExcelComparisonResults.Any) Then
        differenceLog.AddResults(allExcelComparisonResults)
      End If
      With logViewer
        ' With both OpenLogInExcel and AutomaticallyCloseLogViewer set, the viewer is hidden;
        ' otherwise it stays open and its columns become resizable.
        If (OpenLogInExcel AndAlso AutomaticallyCloseLogViewer) Then
          .Hide()
        Else
          .SetColumnsResizable()
        End If
      End With
      If (My.Settings.EnableZaldaNoGroupFunctions) Then
        ShowWorkbooksManager(0)
      End If
      ' The Try keeps a failure to activate the worksheet from escaping the completion handler.
      If (lastLoggedResultDetails IsNot Nothing) Then
        Try
          lastLoggedResultDetails.Activate()
        Catch ex As Exception
          'There is no obvious way to handle this exception, so shouldn't ever get here in practice.
        End Try
      End If
    Else
      ' For the other tasks, the log for the finished task, found through logDescriptions(result),
      ' is opened in Excel only when OpenLogInExcel is set; on success the workbooks manager opens
      ' on tab 2.
      If (OpenLogInExcel) Then
        If (LogDataUtilities.TryOpenLog(logDescriptions(result))) Then
          If (My.Settings.EnableZaldaNoGroupFunctions) Then
            ShowWorkbooksManager(2)
          End If
        Else

        End If
        With logViewer
          If (AutomaticallyCloseLogViewer) Then
            .Hide()
          Else
            .SetColumnsResizable()
          End If
        End With
      End If
      ' For UpdateReports this follows the tab 2 request above, so when the Excel log also opened,
      ' tab 1 is the one left selected, subject to ShowWorkbooksManager's fallback rules.
      If (result = PostTestAutomationTask.UpdateReports) Then
        If (My.Settings.EnableZaldaNoGroupFunctions) Then
          ShowWorkbooksManager(1)
        End If
      End If
    End If
    ReturnInterfaceToInitialState()
    If (closeAfterEscapePending) Then
      Me.Close()
    End If
  End Sub

  ''' <summary>
  ''' Runs on the worker thread. Each enabled tool's CompareOutput fills its ExcelComparisonResults,
  ''' which are gathered across tools in list order. With SortByPartFile, each tool's batch is
  ''' ordered by File1.FileName only within its own block, so tool A's a and b still come before
  ''' tool B's a. A tool whose WorkbookManager(False) returns a manager marks the run as logged, and
  ''' the last result details sheet found is kept for activation.
  ''' </summary>
  Private Sub CompareOutput()
    allExcelComparisonResults = New List(Of ITextFileComparisonResults)
    Dim outputFileTypes As List(Of OutputFileType) = ConfigurationManager.ActiveTestConfiguration.GetEnabledOutputFileTypes
    Dim isOutputResultsLogged As Boolean
    For Each machineTool In ConfigurationManager.ActiveTestConfiguration.MachineToolsBindable
      With machineTool
        If (ProcessMachineToolOutput(machineTool, AddressOf .CompareOutput, outputFileTypes) = TaskResult.Cancelled) Then
          'If a break is triggered on an error report immediately, remember to reset the progress bar.
          Exit For
        ElseIf (.ExcelComparisonResults IsNot Nothing) Then
          If (.ExcelComparisonResults.Any) Then
            If (SortByPartFile) Then
              allExcelComparisonResults.AddRange(.ExcelComparisonResults.OrderBy(Function(item) item.File1.FileName))
            Else
              allExcelComparisonResults.AddRange(.ExcelComparisonResults)
            End If
          End If
        End If
        ' Reached for every tool visited, enabled or not, because it sits outside the Enabled test
        ' made in ProcessMachineToolOutput.
        Dim workBookManager As ExcelWorkBookManager = .WorkbookManager(False)
        If (workBookManager IsNot Nothing) Then
          isOutputResultsLogged = True
          Dim newResultDetailsWorksheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
          If (workBookManager.TryGetWorksheet(My.Resources.ResultDetailsWorksheetName, newResultDetailsWorksheet, True)) Then
            lastLoggedResultDetails = newResultDetailsWorksheet
          End If
        End If
      End With
    Next
    If Not (isOutputResultsLogged) Then
      'If none of the machine tools were enabled log the latest tolerance settings
      LogDataUtilities.TryOpenLog(logDescriptions(PostTestAutomationTask.CompareOutput))
    End If
  End Sub

  ''' <summary>
  ''' ShowLogViewer hides and disables this form first, so a second task cannot be started from it
  ''' while the worker is busy.
  ''' </summary>
  Private Sub CompareOutputButton_Click(sender As Object, e As EventArgs) Handles CompareOutputButton.Click
    ShowLogViewer(logDescriptions(PostTestAutomationTask.CompareOutput))
    Main.BackgroundWorker.RunWorkerAsync(PostTestAutomationTask.CompareOutput)
  End Sub

  ''' <summary>
  ''' Same loop shape as the other tasks, passing the enabled output file types to each tool's
  ''' CopyToBaseline; a cancellation stops the loop at the tool where it is seen.
  ''' </summary>
  Private Sub CopyToBaseline()
    Dim outputFileTypes As List(Of OutputFileType) = ConfigurationManager.ActiveTestConfiguration.GetEnabledOutputFileTypes
    For Each machineTool In ConfigurationManager.ActiveTestConfiguration.MachineToolsBindable
      If (ProcessMachineToolOutput(machineTool, AddressOf machineTool.CopyToBaseline, outputFileTypes) = TaskResult.Cancelled) Then
        Exit For
      End If
    Next
  End Sub

  Private Sub CopyToBaselineButton_Click(sender As Object, e As EventArgs) Handles CopyToBaselineButton.Click
    ShowLogViewer(logDescriptions(PostTestAutomationTask.CopyToBaseline))
    Main.BackgroundWorker.RunWorkerAsync(PostTestAutomationTask.CopyToBaseline)
  End Sub

  Private Sub DisableAll_Click(sender As Object, e As EventArgs) Handles DisableAll.Click
    ' The list box is found through FormControlUtilities.GetSource from the sender rather than
    ' named directly.
    Dim machineTools As CheckedListBox = DirectCast(FormControlUtilities.GetSource(sender), CheckedListBox)
    FormControlUtilities.UncheckAllListItems(machineTools)
  End Sub

  Private Sub EnableAll_Click(sender As Object, e As EventArgs) Handles EnableAll.Click
    Dim machineTools As CheckedListBox = DirectCast(FormControlUtilities.GetSource(sender), CheckedListBox)
    FormControlUtilities.CheckAllListItems(machineTools)
  End Sub

 ''' <summary>
 ''' The output path is chosen once per run. When NCCodeOutputFileTypeEnabled is true every enabled
 ''' tool runs GenerateOutputWithNCCode, otherwise GenerateNonNCCodeOutput, both with the same
 ''' outputFileTypes variable. Logging from EspritApplicationManager goes to PartFileLog.AddItem for
 ''' the whole run. Logging and processing are stopped after the loop, also when a cancellation ends
 ''' it early.
 ''' </summary>
 Private Sub GenerateOutput()
    EspritApplicationManager.StartLogging(AddressOf PartFileLog.AddItem, True)
    Dim outputFileTypes As List(Of OutputFileType) = Nothing
    If (ConfigurationManager.ActiveTestConfiguration.NCCodeOutputFileTypeEnabled(outputFileTypes)) Then
      For Each machineTool In ConfigurationManager.ActiveTestConfiguration.MachineToolsBindable
        If (ProcessMachineToolOutput(machineTool, AddressOf machineTool.GenerateOutputWithNCCode, outputFileTypes) = TaskResult.Cancelled) Then
          Exit For
        End If
      Next
    Else
      For Each machineTool In ConfigurationManager.ActiveTestConfiguration.MachineToolsBindable
        If (ProcessMachineToolOutput(machineTool, AddressOf machineTool.GenerateNonNCCodeOutput, outputFileTypes) = TaskResult.Cancelled) Then
          Exit For
        End If
      Next
    End If
    EspritApplicationManager.StopLogging()
    EspritApplicationManager.StopProcessing()
  End Sub

  Private Sub GenerateOutputButton_Click(sender As Object, e As EventArgs) Handles GenerateOutputButton.Click
    ShowLogViewer(logDescriptions(PostTestAutomationTask.GenerateOutput))
    Main.BackgroundWorker.RunWorkerAsync(PostTestAutomationTask.GenerateOutput)
  End Sub

  ''' <summary>
  ''' Pushes the checkbox into ConfigurationManager at once; the persisted setting is written only
  ''' by SaveSettings.
  ''' </summary>
  Private Sub IncrementalBaselineCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles IncrementalBaselineCheckBox.CheckedChanged
    ConfigurationManager.IncrementalBaseline = IncrementalBaselineCheckBox.Checked
  End Sub

  Private Sub MachineToolsList_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles MachineToolsList.ItemCheck
    'ItemCheck event fires before other event and before a list item is checked or unchecked.
    'Enabling or disabling an item here will trigger this method again leading to
    'infinite recursion unless the event firing is interrupted.
    If (ignoreItemCheckEvent) Then Exit Sub
    With e
      ' The index addresses MachineToolsBindable directly because SetDataSources binds the list
      ' box to that same list. NewValue is a CheckState: Unchecked (0) gives False, while Checked
      ' (1) and Indeterminate (2) give True.
      ConfigurationManager.ActiveTestConfiguration.MachineToolsBindable(.Index).Enabled = Convert.ToBoolean(.NewValue)
    End With
    ' BeginInvoke posts the call to run after this event returns and the check state has changed,
    ' so SetButtonsEnabled then sees the new CheckedItems. After any manual check change the
    ' configuration name is cleared.
    Me.BeginInvoke(New MethodInvoker(AddressOf ClearTestConfigurationSelection))
  End Sub

  Private Sub MachineToolsList_SelectedValueChanged(sender As Object, e As EventArgs) Handles MachineToolsList.SelectedValueChanged
    ' Button availability depends on the selected and checked tools, so it is recomputed on every
    ' selection change.
    SetButtonsEnabled()
  End Sub

  Private Sub OpenConfiguration_Click(sender As Object, e As EventArgs) Handles OpenConfiguration.Click
    Dim configurationName As String = TestConfigurationSelection.Text
    Dim postTestConfiguration As PostTestConfiguration = Nothing
    ' A name found in PostTestConfigurations with a Nothing value is loaded through
    ' TryOpenConfiguration first; an unknown name or a failed load leaves everything unchanged.
    If (Not ConfigurationManager.PostTestConfigurations.TryGetValue(configurationName, postTestConfiguration)) Then Exit Sub
    If (postTestConfiguration Is Nothing) Then
      If (Not ConfigurationManager.TryOpenConfiguration(configurationName, postTestConfiguration)) Then Exit Sub
    End If
    DisableForms()
    'This is a bit confusing because we're simply making a selection, not setting a configuration, but we need to set this to a new reference.
    ConfigurationManager.ActiveTestConfiguration = postTestConfiguration
    ' If no folder with machine tools is obtained, the form closes instead of being enabled again.
    If Not (SetDataSources()) Then
      Me.Close()
      Exit Sub
    End If
    EnableForms()
    RefreshLists()
    If (ConfigurationDetailsVisible()) Then
      UpdateConfigurationDetails()
    End If
    'Do this after everything else in case the original selection is reset by
    'events triggered elsewhere
    TestConfigurationSelection.Text = ConfigurationManager.ActiveTestConfiguration.Name
  End Sub

  Private Sub OpenFolder_Click(sender As Object, e As EventArgs) Handles OpenFolder.Click
    'Only open folder if a single machine tool is selected
    If (MachineToolsList.SelectedItems.Count <> 1) Then Exit Sub
    Dim path As String = DirectCast(MachineToolsList.SelectedItem, MachineTool).Path
    ' Process.Start on a folder path opens it in the shell's file browser.
    System.Diagnostics.Process.Start(path)
  End Sub

  Private Sub OptionsButton_Click(sender As Object, e As EventArgs) Handles OptionsButton.Click
    ShowOptionsDialog()
  End Sub

  Private Sub RefreshToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshToolStripMenuItem.Click
    RefreshData()
  End Sub

  Private Sub ReselectMachinesParentFolderMenuItem_Click(sender As Object, e As EventArgs) Handles ReselectMachinesToolsFolderMenuItem.Click, ReselectMachinesToolsFolderMenuItem2.Click
    ' The current parent is saved and cleared before validation; if validation fails, the old
    ' value is put back and nothing is reloaded.
    Dim selectedFolder As String = PostTestAutomationParent
    PostTestAutomationParent = String.Empty
    If (PostTestAutomationParentIsValid()) Then
      RefreshData()
    Else
      PostTestAutomationParent = selectedFolder
    End If
  End Sub

  ''' <summary>
  ''' Overwriting an existing name needs a Yes, and declining returns before the forms are disabled.
  ''' After a successful save the combo box is rebound to the refreshed configuration list and its
  ''' text is set back, since rebinding can replace the text. On failure the saved configurations
  ''' folder is shown in the error message.
  ''' </summary>
  Private Sub SaveConfiguration_Click(sender As Object, e As EventArgs) Handles SaveConfiguration.Click
    Dim configurationName As String = TestConfigurationSelection.Text
    'If configuration already exists obtain confirmation before overwriting
    If (ConfigurationManager.PostTestConfigurations.ContainsKey(configurationName)) Then
      If (MessageBox.Show(Me, StringUtilities.SafeFormat(My.Resources.ConfigurationAlreadyExists, "{0} already exists.", configurationName) _
                          & Environment.NewLine & My.Resources.OverwriteConfiguration _
                          , My.Resources.ConfirmOverwrite, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No) Then
        Exit Sub
      End If
    End If
    DisableForms()

    If (ConfigurationManager.TrySaveConfiguration(configurationName)) Then
      'The dialog result should not be checked as nothing can be done to trap the exception that
      'would be thrown if the save failed.
      ConfigurationManager.SaveActiveTestConfiguration()
      Main.SetDataSource(ConfigurationManager.PostTestConfigurationsBindable, TestConfigurationSelection, "Name")
      TestConfigurationSelection.Text = configurationName
    Else
      MessageBox.Show(Me, My.Resources.ErrorSavingConfigurationMessage & Environment.NewLine & ConfigurationManager.SavedConfigurationsFolder _
                      , My.Resources.ErrorSavingConfigurationCaption, MessageBoxButtons.OK)
    End If
    EnableForms()
  End Sub

  Private Sub ShowComparisonLogMenuItem_Click(sender As Object, e As EventArgs) Handles ShowComparisonLogMenuItem.Click, ShowComparisonLogMenuItem1.Click
    ' The difference log exists only after a comparison has completed, so before that this item
    ' does nothing.
    If (differenceLog IsNot Nothing) Then
      differenceLog.Show()
    End If
  End Sub

  Private Sub ShowConfigurationDetails_Click(sender As Object, e As EventArgs) Handles ShowConfigurationDetails.Click
    ' The details window is created once. If already visible it is only focused, otherwise
    ' UpdateConfigurationDetails binds and shows it.
    If (activeConfigurationDetails Is Nothing) Then
      activeConfigurationDetails = New ConfigurationDetails
    End If
    If (activeConfigurationDetails.Visible) Then
      activeConfigurationDetails.Focus()
    Else
      UpdateConfigurationDetails()
    End If
  End Sub

  Private Sub ShowWorkbooksManager_Click(sender As Object, e As EventArgs) Handles ShowWorkbooksManagerMenuItem.Click, ShowWorkbooksManagerMenuItem1.Click
    ShowWorkbooksManager()
  End Sub

  Private Sub TestConfigurationSelection_TextChanged(sender As Object, e As EventArgs) Handles TestConfigurationSelection.TextChanged
    With TestConfigurationSelection
      OpenConfiguration.Enabled = ConfigurationManager.PostTestConfigurations.ContainsKey(.Text)
      SaveConfiguration.Enabled = (Not String.IsNullOrWhiteSpace(.Text)) AndAlso (.Text <> "Last User")
    End With
  End Sub

  ''' <summary>
  ''' Uses ProcessMachineTool, the variant without output types, because the tool's UpdateReports
  ''' takes no arguments.
  ''' </summary>
  Private Sub UpdateReports()
    For Each machineTool In ConfigurationManager.ActiveTestConfiguration.MachineToolsBindable
      If (ProcessMachineTool(machineTool, AddressOf machineTool.UpdateReports) = TaskResult.Cancelled) Then
        'If a break is triggered on an error report immediately, remember to reset the progress bar.
        Exit For
      End If
    Next
  End Sub

  Private Sub UpdateReports_Click(sender As Object, e As EventArgs) Handles UpdateReportsButton.Click
    ShowLogViewer(logDescriptions(PostTestAutomationTask.UpdateReports))
    Main.BackgroundWorker.RunWorkerAsync(PostTestAutomationTask.UpdateReports)
  End Sub

#Region "Helpers"

  Private Sub ClearLogs()
    PartFileLog.Clear()
    PostProcessorLog.Clear()
    OutputFilesLog.Clear()
  End Sub

  ''' <summary>
  ''' Also reached through BeginInvoke from ItemCheck; recomputing the buttons here reflects the
  ''' finished check change.
  ''' </summary>
  Friend Sub ClearTestConfigurationSelection()
    TestConfigurationSelection.Text = String.Empty
    SetButtonsEnabled()
  End Sub

  Private Function ConfigurationDetailsVisible() As Boolean
    ' Nothing means the window was never opened, which counts as not visible.
    If (activeConfigurationDetails Is Nothing) Then Return False
    Return activeConfigurationDetails.Visible
  End Function

  Public Sub DisableForms()
    EnableForms(False)
  End Sub

  ''' <summary>
  ''' Only this form and the details window follow the flag; other windows are left as they are.
  ''' </summary>
  Public Sub EnableForms(Optional enable As Boolean = True)
    If (activeConfigurationDetails IsNot Nothing) Then activeConfigurationDetails.Enabled = enable
    Me.Enabled = enable
  End Sub

  ''' <summary>
  ''' Returns four strings: the tool name, then descriptions of its enabled part file count, its
  ''' enabled post processor count and the configuration's enabled output type count. Each is built
  ''' from a count plus the singular and plural resource words. The same array goes out with codes 7
  ''' and 9.
  ''' </summary>
  Private Function GetSelectionCountStrings(machineTool As MachineTool) As String()
    Dim optionTotals As Integer() = {machineTool.GetEnabledPartFileCount, machineTool.GetEnabledPostProcessorCount, ConfigurationManager.ActiveTestConfiguration.GetEnabledOutputTypeCount}
    Return {machineTool.Name _
                , LogDataUtilities.GetCountDescription(optionTotals(0), My.Resources.OutputTextPart, My.Resources.OutputTextParts) _
                , LogDataUtilities.GetCountDescription(optionTotals(1), My.Resources.OutputTextPost, My.Resources.OutputTextPosts) _
                , LogDataUtilities.GetCountDescription(optionTotals(2), My.Resources.OutputTextOutputType, My.Resources.OutputTextOutputTypes)}
  End Function

  ''' <summary>
  ''' Disabled tools are skipped. With LogMachineToolsSkipped set, each disabled tool adds a
  ''' five-column Result row: its name, All three times, then MachineToolNotEnabled. For an enabled
  ''' tool, a cancellation seen by CheckProgress returns Cancelled before any work; otherwise the
  ''' row is opened with code 7, the work runs, and code 9 closes the row.
  ''' </summary>
  Private Function ProcessMachineTool(machineTool As MachineTool, process As ProcessMachineToolDelegate) As TaskResult
    With machineTool
      If (.Enabled) Then 'Only machine tools with any part files enabled will be set to enabled.
        Dim selectionCountStrings As String() = GetSelectionCountStrings(machineTool)
        If (CheckProgress(7, selectionCountStrings)) Then Return TaskResult.Cancelled
        process.Invoke()
        Main.BackgroundWorker.ReportProgress(9, selectionCountStrings)
      ElseIf (LogMachineToolsSkipped) Then
        Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, {.Name, My.Resources.All, My.Resources.All, My.Resources.All, My.Resources.MachineToolNotEnabled})
      End If
    End With
    Return TaskResult.Completed
  End Function

  ''' <summary>
  ''' Same flow as ProcessMachineTool, passing outputTypes through to the tool's method.
  ''' </summary>
  Private Function ProcessMachineToolOutput(machineTool As MachineTool, process As ProcessMachineToolOutputDelegate, outputTypes As List(Of OutputFileType)) As TaskResult
    With machineTool
      If (.Enabled) Then 'Only machine tools with any part files enabled will be set to enabled.
        Dim selectionCountStrings As String() = GetSelectionCountStrings(machineTool)
        If (CheckProgress(7, selectionCountStrings)) Then Return TaskResult.Cancelled
        process.Invoke(outputTypes)
        Main.BackgroundWorker.ReportProgress(9, selectionCountStrings)
      ElseIf (LogMachineToolsSkipped) Then
        Main.BackgroundWorker.ReportProgress(PostTestUtilities.ProgressReportingLevel.Result, {.Name, My.Resources.All, My.Resources.All, My.Resources.All, My.Resources.MachineToolNotEnabled})
      End If
    End With
    Return TaskResult.Completed
  End Function

  Friend Sub RefreshData()
    ' Each control's enabled state is recorded first and handed back to SetControlsEnabled at the
    ' end. The current check state is stored as the last user configuration before
    ' ActiveTestConfiguration is reset. If SetDataSources fails, the form closes and the states
    ' are not handed back.
    Dim enabledStates As Dictionary(Of Control, Boolean) = FormControlUtilities.DisableAllControls(Me)
    ConfigurationManager.UpdateLastUserConfiguration()
    DisableForms()
    ConfigurationManager.ActiveTestConfiguration = Nothing
    TestConfigurationSelection.Text = ConfigurationManager.ActiveTestConfiguration.Name
    If Not (SetDataSources()) Then
      Me.Close()
      Exit Sub
    End If
    EnableForms()
    RefreshLists()
    If (ConfigurationDetailsVisible()) Then
      UpdateConfigurationDetails()
    End If
    FormControlUtilities.SetControlsEnabled(Me, enabledStates)
  End Sub

  Private Sub RefreshLists()
    ' Rebinding can raise ItemCheck; with this flag set, those events change no Enabled flag and
    ' clear no selection. The buttons and the first enabled selection are then set from the
    ' reloaded list.
    ignoreItemCheckEvent = True
    With ConfigurationManager.ActiveTestConfiguration
      Main.RefreshList(Of MachineTool, BindingList(Of MachineTool))(.MachineToolsBindable, MachineToolsList)
    End With
    SetButtonsEnabled()
    SetMachineToolSelection()
    ignoreItemCheckEvent = False
  End Sub

  ''' <summary>
  ''' Undoes ShowLogViewer: shows and enables the form, and shows the details window only if this
  ''' run hid it.
  ''' </summary>
  Private Sub ReturnInterfaceToInitialState()
    Me.Enabled = True
    Me.Show()
    If (configurationDetailsWereOpen) Then
      With activeConfigurationDetails
        .Enabled = True
        .Show()
      End With
      configurationDetailsWereOpen = False
    End If
  End Sub

  ''' <summary>
  ''' Logs are cleared for every run, but the viewer's title and column defaults are reset only when
  ''' it was not already visible. A visible details window is hidden, disabled and remembered in
  ''' configurationDetailsWereOpen. This form then stays disabled and hidden until
  ''' ReturnInterfaceToInitialState.
  ''' </summary>
  Private Sub ShowLogViewer(text As String)
    ClearLogs()
    If (logViewer Is Nothing) Then
      logViewer = New LogViewer
    End If
    'BringToFront has to come before Show
    With logViewer
      If Not (.Visible) Then
        .BringToFront()
        .SetColumnDefaults()
        .Text = text
        .Show(Me)
        .Focus()
      End If
    End With
    If (activeConfigurationDetails IsNot Nothing) Then
      With activeConfigurationDetails
        If (.Visible) Then
          configurationDetailsWereOpen = True
          .Enabled = False
          .Hide()
        End If
      End With
    End If
    Me.Enabled = False
    Me.Hide()
  End Sub

  Private Sub ShowOptionsDialog()
    ' ShowDialog blocks until the options dialog closes; a dialog that is already visible is left
    ' alone.
    If (optionsDialog Is Nothing) Then
      optionsDialog = New OptionsDialog
    End If
    'BringToFront has to come before ShowDialog
    With optionsDialog
      If Not (.Visible) Then
        .BringToFront()
        .ShowDialog(Me)
      End If
    End With
  End Sub

  ''' <summary>
  ''' A value of -1 reuses lastSelectTab. Tabs 0 and 1 fall back when their list is empty: 0 moves
  ''' to 1 if verification reports exist, else to 2; 1 moves to 0 if comparison reports exist, else
  ''' to 2; tab 2 is never redirected. For example, a comparison with no comparison reports and
  ''' three verification reports opens tab 1. A manager that is already visible has its data sources
  ''' reloaded instead of being shown again, and the tab finally chosen is stored for next time.
  ''' </summary>
  Private Sub ShowWorkbooksManager(Optional selectTab As Integer = -1)
    If (selectTab = -1) Then
      selectTab = lastSelectTab
    End If
    If (workbooksManager Is Nothing) Then
      workbooksManager = New WorkbooksManager
    End If
    'BringToFront has to come before Show
    With workbooksManager
      If Not (.Visible) Then
        .BringToFront()
        .Show(Me)
      Else
        .SetDataSources()
      End If
      If (selectTab = 0 AndAlso .ComparisonReportList.Items.Count = 0) Then
        If (.VerificationReportsList.Items.Count > 0) Then
          selectTab = 1
        Else
          selectTab = 2
        End If
      ElseIf (selectTab = 1 AndAlso .VerificationReportsList.Items.Count = 0) Then
        If (.ComparisonReportList.Items.Count > 0) Then
          selectTab = 0
        Else
          selectTab = 2
        End If
      End If
      lastSelectTab = selectTab
      workbooksManager.SelectTab(selectTab)
      .Refresh()
    End With
  End Sub

  ''' <summary>
  ''' Decides the four action buttons from the checked tools only. When the NC code output type is
  ''' enabled, Update Reports needs a checked tool with an enabled part, and the output buttons need
  ''' such a tool that also has an enabled post processor. Otherwise, the first checked tool with an
  ''' enabled part turns on Update Reports, and the output buttons follow whether any output type is
  ''' enabled. For example, with NC code enabled and one checked tool with parts but no enabled post
  ''' processor, only Update Reports is enabled.
  ''' </summary>
  Private Sub SetButtonsEnabled()
    Dim anyOutputFileTypesEnabled As Boolean = (ConfigurationManager.ActiveTestConfiguration.GetEnabledOutputTypeCount > 0)
    Dim updateReportsEnabled As Boolean = False
    Dim outputCreationEnabled As Boolean = False
    Dim outputFileTypes As List(Of OutputFileType) = Nothing
    ' AndAlso skips NCCodeOutputFileTypeEnabled when no output type is enabled, so the second
    ' branch runs and outputCreationEnabled ends False.
    Dim enableNCCodeOutput As Boolean = anyOutputFileTypesEnabled AndAlso ConfigurationManager.ActiveTestConfiguration.NCCodeOutputFileTypeEnabled(outputFileTypes)
    If (enableNCCodeOutput) Then
      For Each machineTool As MachineTool In MachineToolsList.CheckedItems
        With machineTool
          If (.HasEnabledPart) Then
            updateReportsEnabled = True
            If (.HasEnabledPostProcessor) Then
              outputCreationEnabled = True
              Exit For
            End If
          End If
        End With
      Next
    Else
      For Each machineTool As MachineTool In MachineToolsList.CheckedItems
        With machineTool
          If (.HasEnabledPart) Then
            updateReportsEnabled = True
            outputCreationEnabled = anyOutputFileTypesEnabled
            Exit For
          End If
        End With
      Next
    End If
    GenerateOutputButton.Enabled = outputCreationEnabled
    CompareOutputButton.Enabled = outputCreationEnabled
    CopyToBaselineButton.Enabled = outputCreationEnabled
    UpdateReportsButton.Enabled = updateReportsEnabled
  End Sub

  ''' <summary>
  ''' While the active configuration has no machine tools, the parent folder is cleared and
  ''' validated again and the list reread. False comes from a failed validation, and both callers
  ''' then end or close the program. Only after that are the combo box and the machine tool list
  ''' bound.
  ''' </summary>
  Private Function SetDataSources() As Boolean
    Dim machineTools As BindingList(Of MachineTool) = ConfigurationManager.ActiveTestConfiguration.MachineToolsBindable
    While Not (machineTools.Any)
      PostTestAutomationParent = String.Empty
      If (Not PostTestAutomationParentIsValid()) Then
        Return False
      End If
      machineTools = ConfigurationManager.ActiveTestConfiguration.MachineToolsBindable
    End While
    Main.SetDataSource(ConfigurationManager.PostTestConfigurationsBindable, TestConfigurationSelection, "Name")
    Main.SetDataSource(machineTools, MachineToolsList, "Name")
    Return True
  End Function

  ''' <summary>
  ''' Selects the first enabled tool; with no enabled tool the selection is left as it is.
  ''' </summary>
  Private Sub SetMachineToolSelection()
    With ConfigurationManager.ActiveTestConfiguration
      With .MachineToolsBindable
        For index As Integer = 0 To .Count - 1
          If (.Item(index).Enabled) Then
            MachineToolsList.SelectedItem = .Item(index)
            Exit For
          End If
        Next
      End With
    End With
  End Sub

  ''' <summary>
  ''' A machine tool is a child folder with at least one .esprit file under its part file folder and
  ''' at least one .asc or .pst file under its post processor folder. The path must exist, or
  ''' GetDirectories throws. The parent folder's setter keeps the root as "" or "C:"; the separator
  ''' added makes it name the root folder.
  ''' </summary>
  Public Function HasMachineTools(path As String) As Boolean
    'Look for a child folder containing a part file folder with at least one ESPRIT file
    'and a post processor folder with at least one ASC or PST file.
    For Each childFolder As String In IO.Directory.GetDirectories(path & IO.Path.DirectorySeparatorChar)
      Dim partFileFolder As String = childFolder & RelativeESPRITPartFilesFolder
      If Not (System.IO.Directory.Exists(partFileFolder)) Then
        Continue For
      End If
      ' The Where keeps only names that end in .esprit in any letter case, so the file name itself
      ' decides, not the pattern alone.
      If Not (IO.Directory.GetFiles(partFileFolder, "*.esprit").Where(Function(item) item.EndsWith(".esprit", StringComparison.OrdinalIgnoreCase)).Any) Then
        Continue For
      End If
      Dim postProcessorFolder As String = childFolder & RelativePostProcessorFilesFolder
      If Not (System.IO.Directory.Exists(postProcessorFolder)) Then
        Continue For
      End If
      ' Either an .asc or a .pst file is enough, and the first qualifying child folder ends the
      ' search.
      If (IO.Directory.GetFiles(postProcessorFolder, "*.asc").Any) Then
        Return True
      End If
      If (IO.Directory.GetFiles(postProcessorFolder, "*.pst").Any) Then
        Return True
      End If
    Next
    Return False
  End Function

  ''' <summary>
  ''' True when the chosen parent or one of its ancestors contains machine tools, and the first such
  ''' folder becomes PostTestAutomationParent. Starting at C:\a\b with tools only under C:\a, the
  ''' loop moves to C:\a and stops. On reaching the root without a match, the original path is
  ''' restored and the user may retry with a new folder, which becomes the new starting point.
  ''' Cancel, or a failed folder request, returns False.
  ''' </summary>
  Public Function PostTestAutomationParentIsValid() As Boolean
    If Not (TryGetPostTestAutomationParentFolder()) Then
      Return False
    End If
    If (HasMachineTools(PostTestAutomationParent)) Then
      Return True
    End If
    Dim previousPath As String = PostTestAutomationParent
    ' Both the root and the current path pass through UnSlashEnd, so they are compared in the same
    ' form.
    Dim pathRoot As String = PathNameUtilities.UnSlashEnd(IO.Path.GetPathRoot(PostTestAutomationParent))
    Do
      If (PathNameUtilities.UnSlashEnd(PostTestAutomationParent) <> pathRoot) Then
        PostTestAutomationParent = IO.Directory.GetParent(PostTestAutomationParent).FullName
      Else
        PostTestAutomationParent = previousPath
        Dim promptString As String = My.Resources.NoMachineToolFoldersFound & Environment.NewLine & previousPath & Environment.NewLine & Environment.NewLine _
          & My.Resources.FolderSelectionInstructions & Environment.NewLine & Environment.NewLine _
          & My.Resources.TryAgainPrompt
        If (MessageBox.Show(Me, promptString, My.Resources.InvalidParentFolder, MessageBoxButtons.RetryCancel) = Windows.Forms.DialogResult.Cancel) Then
          Return False
        Else
          PostTestAutomationParent = String.Empty
          If Not (TryGetPostTestAutomationParentFolder()) Then
            Return False
          End If
          previousPath = PostTestAutomationParent
        End If
      End If
    Loop Until HasMachineTools(PostTestAutomationParent)
    Return True
  End Function

  ''' <summary>
  ''' Sets the culture on both resource managers, then on CultureInfo's user default fields through
  ''' reflection. The four names are tried one at a time. A name the running runtime does not define
  ''' makes InvokeMember throw, which is caught, so whichever fields exist get set. The culture
  ''' passed as the target plays no part for static fields.
  ''' </summary>
  Private Sub SetDefaultCulture(culture As CultureInfo)
    Global.CallaNia.AnnexLibraries.ProgramAnnex.ResourcesManager.SetCulture(culture)
    Global.CallaNia.AnnexLibraries.UtilityAnnex.ResourcesManager.SetCulture(culture)
    Dim cultureArray() As Object = {culture}
    Dim bindingFlags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.SetField
    Dim cultureType As Type = GetType(CultureInfo)
    Dim fieldNames() As String = {"s_userDefaultCulture", "s_userDefaultUICulture", "m_userDefaultCulture", "m_userDefaultUICulture"}
    For Each fieldName As String In fieldNames
      Try
        cultureType.InvokeMember(fieldName, bindingFlags, Nothing, culture, cultureArray)
      Catch
        'If the field cannot be set just use the current default
      End Try
    Next
  End Sub

  ''' <summary>
  ''' Needs activeConfigurationDetails to exist, which both callers ensure. The index shown is the
  ''' selected tool, or the first enabled one when the selected tool is disabled; if none is
  ''' enabled, the selected index stays. With no selection, index 0 is used. For example, with tool
  ''' 2 selected but disabled and tool 1 the first enabled, the details open at 1.
  ''' </summary>
  Private Sub UpdateConfigurationDetails()
    Dim selectedIndex As Integer = MachineToolsList.SelectedIndex
    If (selectedIndex >= 0) Then
      Dim machineTool As MachineTool = DirectCast(MachineToolsList.SelectedItem, MachineTool)
      If Not (machineTool.Enabled) Then
        'If the selected tool is not enabled find the first one that is from top to bottom.
        For machineToolsIndex As Integer = 0 To MachineToolsList.Items.Count - 1
          machineTool = DirectCast(MachineToolsList.Items(machineToolsIndex), MachineTool)
          If (machineTool.Enabled) Then
            selectedIndex = machineToolsIndex
            Exit For
          End If
        Next
      End If
    End If
    If (selectedIndex < 0) Then
      selectedIndex = 0
    End If
    With activeConfigurationDetails
      .BringToFront()
      'Reattach any changed machine tool state sizes, etc.
      .SetDataSources()
      'Show the ConfigurationDetails form.
      .Show(selectedIndex)
    End With
  End Sub

#End Region

#End Region

End Class
