' Connects the eMerge add-in to the host. It registers five commands under one cookie, adds an
' Export and an Import ribbon button, and sends both command and button events to the same Export
' and Import paths. Those paths prepare one shared eMergeManager and show it modally through
' RunCommand. The auto commands read path lists from text files in the host's temp folder and
' report to the output window without a dialog. The commandActive flags set by RunCommand block
' further commands and clicks while a dialog is open, and no command does anything until
' SetDocument has supplied a document.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports ESPRIT.NetApi.Ribbon
Imports System.IO
Imports System.Windows.Forms

Public Class AddInManager

    ''' <summary>
    ''' The accessory bit is checked once in the constructor and is also passed to the not-licensed
    ''' message.
    ''' </summary>
    Private Const licenseBit As LicensedAccessory = LicensedAccessory.eMerge
    ''' <summary>
    ''' Fixed for the life of the instance; an unlicensed user still gets the commands and buttons,
    ''' but every invocation only shows the licensing message.
    ''' </summary>
    Private ReadOnly licensed As Boolean
    ''' <summary>
    ''' Values are the user ids given to addIn.AddCommand and received back in addIn_OnCommand;
    ''' Export (1) and Import (2) also map to ribbon button indexes 0 and 1 through RunCommand's
    ''' commandId - 1.
    ''' </summary>
    Private Enum CommandId
        Export = 1
        Import = 2
        AutoExport = 3
        AutoImport = 4
        AutoImportRebuildOperations = 5
    End Enum

    Private addIn As EspritCommands.AddIn
    Private ReadOnly application As Esprit.Application
    Private document As Esprit.Document
    Private ReadOnly commandPrefix As String
    ''' <summary>
    ''' The host command handle for each id, kept so Disconnect can delete them all.
    ''' </summary>
    Private ReadOnly commands As Dictionary(Of CommandId, Integer)
    ''' <summary>
    ''' True only while RunCommand shows the dialog for that id; only the Export and Import entries
    ''' are ever set to True.
    ''' </summary>
    Private ReadOnly commandActive As Dictionary(Of CommandId, Boolean)
    ''' <summary>
    ''' Created lazily by the first command that needs it and reused by later commands until
    ''' Disconnect disposes it.
    ''' </summary>
    Friend eMergeManager As eMergeManager
    ''' <summary>
    ''' Identifies this add-in's commands; OnCommand events carrying any other cookie are ignored.
    ''' </summary>
    Private ReadOnly myCookie As Integer

    ''' <summary>
    ''' Assigning this WithEvents field hooks ribbon_OnButtonClick to that ribbon, and setting it to
    ''' Nothing in Disconnect unhooks it.
    ''' </summary>
    Private WithEvents ribbon As IRibbon
    Private eMergeGroup As IRibbonGroup
    ''' <summary>
    ''' Two slots: index 0 is the Export button and index 1 is the Import button.
    ''' </summary>
    Private ReadOnly eMergeButton() As IRibbonButton

    Private Const helpFileName As String = "eMerge.chm"
    Private Const helpFileTopic As String = "Source\eMerge.htm#Licensing"

    ''' <summary>
    ''' The licence is read once from the host for the accessory bit. Every command is registered
    ''' under this add-in's cookie, and the ribbon group is built after the settings are upgraded.
    ''' </summary>
    Public Sub New(espritApplication As Esprit.Application)
        application = espritApplication
        licensed = ApplicationUtilities.AccessoryLicensed(licenseBit)
        addIn = application.AddIn
        myCookie = addIn.GetCookie()
        commandPrefix = My.Resources.AddInFriendlyName & "."
        commands = New Dictionary(Of CommandId, Integer)
        commandActive = New Dictionary(Of CommandId, Boolean)
        ' Command names are the friendly name, a dot and the enum name; for example, id 4 is
        ' registered as that prefix followed by AutoImport.
        For Each id As CommandId In [Enum].GetValues(GetType(CommandId))
            commands.Add(id, addIn.AddCommand(myCookie, id, commandPrefix & id.ToString))
            commandActive.Add(id, False)
        Next
        AddHandler addIn.OnCommand, AddressOf addIn_OnCommand
        ' An upper bound of 1 gives the two slots that RefreshRibbon fills.
        eMergeButton = New IRibbonButton(1) {}
        UpgradeSettings()
        RefreshRibbon()
    End Sub

    ''' <summary>
    ''' Removes the command handler, the ribbon group and the commands (last, as the host asks),
    ''' and disposes the manager dialog.
    ''' </summary>
    Public Sub Disconnect()
        RemoveHandler addIn.OnCommand, AddressOf addIn_OnCommand
        ribbon = Nothing
        RibbonUtilities.RemoveGroup(eMergeGroup)
        If eMergeManager IsNot Nothing Then
            eMergeManager.Dispose()
            eMergeManager = Nothing
        End If
        AddInUtilities.DeleteCommands(addIn, commands.Values)
    End Sub

    ''' <summary>
    ''' Re-reads the host ribbon and adds the group and buttons again; the commands registered in
    ''' the constructor are left untouched.
    ''' </summary>
    Public Sub Reconnect()
        RefreshRibbon()
    End Sub

    ''' <summary>
    ''' The keys set here must match the Select Case keys in ribbon_OnButtonClick, and the button
    ''' order must match the CommandId - 1 indexing in RunCommand.
    ''' </summary>
    Private Sub RefreshRibbon()
        ribbon = application.Ribbon
        eMergeGroup = RibbonUtilities.AddAccessoriesGroup(My.Resources.eMergeToolbarName, Nothing)
        With eMergeGroup.Items
            eMergeButton(0) = .AddButton("eMerge.Export", My.Resources.ExportButtonCaption, True, My.Resources.Export64)
            eMergeButton(1) = .AddButton("eMerge.Import", My.Resources.ImportButtonCaption, True, My.Resources.Import64)
        End With
    End Sub

    ''' <summary>
    ''' Called for commands of every add-in; it acts only when the cookie is this add-in's and a
    ''' document is set. Export and Import use the interactive paths, and the three auto commands
    ''' run unattended from files in the host temp folder.
    ''' </summary>
    Private Sub addIn_OnCommand(cookie As Integer, userId As Integer)
        If cookie = myCookie AndAlso Document IsNot Nothing Then
            If Not licensed Then
                ApplicationUtilities.ShowNotLicensedMessage(licenseBit, helpFileName, helpFileTopic, Nothing)
                Return
            End If

            If commandActive(CommandId.Export) OrElse commandActive(CommandId.Import) Then
                ' While Export or Import is active, all other commands are ignored
                Return
            End If

            Select Case CType(userId, CommandId)
                Case CommandId.Export
                    Export()

                Case CommandId.Import
                    [Import]()

                Case CommandId.AutoExport
                    ' The file's first line is the export target path and any further lines are
                    ' ignored; a missing file, an empty file or a blank first line only produces
                    ' an output-window message.
                    Dim autoExportFilePath As String = Path.Combine(application.TempDir, "eMerge.AutoExport.txt")
                    If File.Exists(autoExportFilePath) Then
                        If eMergeManager Is Nothing Then
                            eMergeManager = New eMergeManager
                        End If

                        Dim lines() As String = File.ReadAllLines(autoExportFilePath)
                        If lines.Length > 0 AndAlso Not String.IsNullOrWhiteSpace(lines(0)) Then
                            Dim machineName As String = Nothing
                            ' machineName starts as Nothing, and whatever it holds after this call
                            ' is written to the output line together with the path.
                            eMergeManager.AutoExport(Document, lines(0), machineName)
                            OutputWindowUtilities.WriteLine(String.Join(": ", My.Resources.AddInFriendlyName, machineName, lines(0)))
                            eMergeManager.Close()
                        Else
                            OutputWindowUtilities.WriteLine(String.Join(": ", My.Resources.AddInFriendlyName, My.Resources.AutoExportInvalidPathError))
                        End If
                    Else
                        OutputWindowUtilities.WriteLine(String.Join(": ", My.Resources.AutoExportErrorFileDoesNotExist, autoExportFilePath))
                    End If
                Case CommandId.AutoImport
                    ' Both auto-import ids share one routine and differ only in the
                    ' rebuildOperations flag.
                    AutoImport(Document, False)
                Case CommandId.AutoImportRebuildOperations
                    AutoImport(Document, True)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Only keys starting with "eMerge." are handled; clicks on other ribbon buttons pass through
    ''' untouched.
    ''' </summary>
    Private Sub ribbon_OnButtonClick(sender As Object, e As ButtonClickEventArgs) Handles ribbon.OnButtonClick
        If Document IsNot Nothing AndAlso e.Key.StartsWith("eMerge.") Then
            If Not licensed Then
                ApplicationUtilities.ShowNotLicensedMessage(licenseBit, helpFileName, helpFileTopic, Nothing)
                Return
            End If

            If commandActive(CommandId.Export) OrElse commandActive(CommandId.Import) Then
                ' Button clicks while commands are running are ignored
                Return
            End If

            Select Case e.Key
                Case "eMerge.Export"
                    Export()
                Case "eMerge.Import"
                    [Import]()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Each line of eMerge.AutoImport.txt in the temp folder is a package path, imported into the
    ''' given document in file order; a line that reports failure does not stop the lines after it.
    ''' </summary>
    Private Sub AutoImport(document As Esprit.Document, Optional rebuildOperations As Boolean = False)
        Dim autoImportFilePath As String = Path.Combine(application.TempDir, "eMerge.AutoImport.txt")
        If File.Exists(autoImportFilePath) Then
            If eMergeManager Is Nothing Then
                eMergeManager = New eMergeManager
            End If

            Dim lines() As String = File.ReadAllLines(autoImportFilePath)
            For Each line As String In lines
                ' Blank lines are skipped silently, while non-blank paths that do not exist are
                ' reported and skipped.
                If File.Exists(line) Then
                    Dim result As String = If(eMergeManager.AutoImport(Document, line, rebuildOperations), My.Resources.AutoImportSucceeded, My.Resources.AutoImportFailed)
                    OutputWindowUtilities.WriteLine(String.Join(": ", My.Resources.AddInFriendlyName, result, line))
                ElseIf Not String.IsNullOrWhiteSpace(line) Then
                    OutputWindowUtilities.WriteLine(String.Join(": ", My.Resources.AddInFriendlyName, My.Resources.AutoImportErrorFileDoesNotExist, line))
                End If
            Next
        Else
            OutputWindowUtilities.WriteLine(String.Join(": ", My.Resources.AutoImportErrorFileDoesNotExist, autoImportFilePath))
        End If
    End Sub

    ''' <summary>
    ''' Gets a saved path before exporting. An untitled document must be saved, and the user can
    ''' cancel at the prompt or in the save itself. For a modified document, Yes saves, No continues
    ''' without saving and Cancel drops the export.
    ''' </summary>
    Private Sub Export()
        Dim path As String = Document.DocumentProperties.Path
        If String.IsNullOrWhiteSpace(path) Then
            ' Untitled document (probably). Try to mimic OLE server behavior: prompt to save the doc, then prompt to save it.
            If MessageBox.Show(EspritAddIn.ApplicationWindow, My.Resources.NeedSaveUnsavedEspritEdge,
                               My.Resources.eMergeAddInCaption, MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                Return
            End If

            Document.Save()
            path = Document.DocumentProperties.Path
            ' If there is still no path, the save did not produce a file, so the export ends
            ' without a message.
            If String.IsNullOrWhiteSpace(path) Then
                Return
            End If
        ElseIf Not Document.Saved Then
            Dim result As DialogResult = MessageBox.Show(EspritAddIn.ApplicationWindow, My.Resources.NeedSaveDirtyEspritEdge,
                                                         My.Resources.eMergeAddInCaption, MessageBoxButtons.YesNoCancel)
            If result = DialogResult.Cancel Then
                Return
            ElseIf result = DialogResult.Yes Then
                ' The read-only attribute is cleared first so that Save can write over the
                ' existing file.
                FileUtilities.ClearReadOnly(path)
                Document.Save()
            End If
        End If

        If eMergeManager Is Nothing Then
            eMergeManager = New eMergeManager()
        End If
        ' Export passes Nothing here, where Import passes the chosen package file.
        eMergeManager.SetDocument(Document, Nothing)

        RunCommand(CommandId.Export)
    End Sub

    Private Sub [Import]()
        ' A blank result ends Import without any message.
        Dim fileName As String = FileUtilities.GetOpenFileName(".emp", My.Resources.SelectFileForImport,
                                                 My.Settings.DefaultFileName, My.Resources.EspritMergePackageEspritEdge, False)
        If Not String.IsNullOrWhiteSpace(fileName) Then
            If eMergeManager Is Nothing Then
                eMergeManager = New eMergeManager()
            End If
            eMergeManager.SetDocument(Document, fileName)
            ' SetDocument can leave the manager's dialog result at Cancel, and then nothing
            ' further is shown.
            If eMergeManager.DialogResult <> DialogResult.Cancel Then
                ' ImportPackageOpened has three states: Nothing shows the empty-archive message,
                ' False shows the cannot-open message, and only True goes on to the dialog.
                If Not eMergeManager.ImportPackageOpened.HasValue Then

                    MessageBox.Show(EspritAddIn.ApplicationWindow, My.Resources.EmptyArchiveEspritEdge,
                                    My.Resources.eMergeAddInCaption)
                    Return
                End If

                If Not eMergeManager.ImportPackageOpened.Value Then
                    MessageBox.Show(EspritAddIn.ApplicationWindow, My.Resources.UnableToOpenError,
                                    My.Resources.eMergeAddInCaption)
                    Return
                End If

                RunCommand(CommandId.Import)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks the command active and checks its ribbon button for as long as the modal dialog is
    ''' open; for example, Import (2) checks eMergeButton(1). Exceptions from the dialog are logged
    ''' under the command name instead of propagating, so the flag and the check mark are cleared
    ''' afterwards.
    ''' </summary>
    Private Sub RunCommand(commandId As CommandId)
        commandActive(commandId) = True
        eMergeButton(commandId - 1).Checked = True
        Try
            eMergeManager.ShowDialog(EspritAddIn.ApplicationWindow)
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Error, commandId.ToString)
        End Try
        commandActive(commandId) = False
        eMergeButton(commandId - 1).Checked = False
    End Sub

    ''' <summary>
    ''' Receives the current document or Nothing; the buttons are enabled only while a document is
    ''' set, matching the Document checks in both event handlers.
    ''' </summary>
    Friend Sub SetDocument(document As Esprit.Document)
        Me.document = document
        Dim isEnabled As Boolean = document IsNot Nothing
        eMergeButton(0).Enabled = isEnabled
        eMergeButton(1).Enabled = isEnabled
    End Sub

    ''' <summary>
    ''' Upgrade copies user settings saved by an earlier application version. Clearing NeedUpgrade
    ''' and saving stops this from running again on later starts, and PreviousLanguage is reset in
    ''' the same step.
    ''' </summary>
    Private Sub UpgradeSettings()
        With My.Settings
            If .NeedUpgrade Then
                .Upgrade()
                .NeedUpgrade = False
                .PreviousLanguage = Nothing
                .Save()
            End If
        End With
    End Sub
End Class
