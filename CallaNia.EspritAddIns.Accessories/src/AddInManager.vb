' Connects an add-in to the host's ribbon, command events, panes and document events, as one part
' of the partial AddInManager class. RefreshRibbon builds the ribbon groups and buttons, recording
' each button in allCommandButtons and each integer command id in addedCommandIds. Ribbon clicks
' arrive through ribbon_OnButtonClick and add-in commands through addIn_OnCommand; both check the
' license before passing the key to RunCommand. Document and application events keep the notes
' editor, document locking, file naming after a merge and a temporary UVW axis display in step
' with the user, using shared flags such as ignoreNextOnDocumentMergeEvent and
' temporaryShowUVWAxis. Options dialog results create or discard the helper managers held in
' fields, and ToggleFourViews swaps the document's windows for four generated views and back.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports ESPRIT.NetApi.Constants
Imports ESPRIT.NetApi.Framework
Imports ESPRIT.NetApi.Ribbon
Imports ESPRIT.TechPageGUI
Imports EspritConstants

Partial Public Class AddInManager

#Region "Constants"

    ''' <summary>
    ''' Key under which the notes editor pane is looked up, added and matched in pane notifications.
    ''' </summary>
    Const notesEditorPaneKey As String = "CallaNia.EspritAddIns.NotesEditor"

    ''' <summary>
    ''' Passed to ShowNotLicensedMessage by both the ribbon click path and the add-in command path.
    ''' </summary>
    Const licenseBit As EspritAnnex.LicensedAccessory = CType(82, EspritAnnex.LicensedAccessory)

    ''' <summary>
    ''' Every ribbon key built here starts with this prefix, and ribbon_OnButtonClick ignores clicks
    ''' whose key does not.
    ''' </summary>
    Const commandPrefix As String = "Accessories."
    ''' <summary>
    ''' Begins with commandPrefix, so About keys pass the first filter in ribbon_OnButtonClick and
    ''' are then told apart by this longer prefix.
    ''' </summary>
    Const commandPrefixAboutAccessories As String = "Accessories.About"

#End Region

#Region "Class-level Fields"

    ''' <summary>
    ''' Read by both command paths and by the command-run handler; when False, commands show the
    ''' licensing message instead of running.
    ''' </summary>
    Private ReadOnly licensed As Boolean

    Dim application As Esprit.Application
    Dim document As Esprit.Document
    Dim graphicsCollection As Esprit.GraphicsCollection

    Dim addIn As EspritCommands.AddIn

    ''' <summary>
    ''' Cookie that addIn_OnCommand compares against to tell this add-in's own CommandUserId
    ''' commands from ribbon command ids, which arrive with cookie -1.
    ''' </summary>
    Private ReadOnly myCookie As Integer
    Private ReadOnly myCommands As List(Of Integer)

    ''' <summary>
    ''' Tracks whether the pane notification handler is attached, so the add and remove helpers can
    ''' be paired around pane activation.
    ''' </summary>
    Dim OnPaneNotifyChangeHandlerAdded As Boolean

    Dim customParameterManager As CustomParameterManager
    Dim diameterPropertyManager As DiameterPropertyManager
    Dim espritDocumentLockerManager As EspritDocumentLockerManager
    Dim expressionEditor As ExpressionEditor
    Dim freeFormFeatureCopier As FreeFormFeatureCopier
    Dim notesEditor As NotesEditor
    Dim notesEditorPane As Esprit.Pane
    Dim operationPropertiesManager As OperationPropertiesManager
    Dim selectionAssistant As SelectionAssistant
    Dim selectionManager As SelectionManager
    Dim splitFaceManager As SplitFaceManager
    Dim turningPulloutManager As TurningPulloutManager

    ''' <summary>
    ''' Set when the notes editor pane is closed from the user interface; ShowOptionsDialog reads
    ''' and clears it to reuse the existing pane instead of building a new editor.
    ''' </summary>
    Dim userClosedNotesEditor As Boolean
    ''' <summary>
    ''' Passed to VBAProjectManager.UpdateName after each save so it can show the new document name.
    ''' </summary>
    Dim vbaProjectMgr As Form

#End Region

#Region "Ribbon Interface Fields"

    ''' <summary>
    ''' Maps each full command key (prefix included) to its ribbon item; ribbon_OnButtonClick uses
    ''' it to find the button to mark as checked while its command runs.
    ''' </summary>
    Private ReadOnly allCommandButtons As Dictionary(Of String, IRibbonItem)
    ''' <summary>
    ''' Buttons whose Enabled state waits until a document is available; help and About buttons are
    ''' enabled at once and never land here.
    ''' </summary>
    Private ReadOnly docCommandButtons As List(Of IRibbonItem)
    Private ribbon As IRibbon

    Dim AccessoriesGroup As IRibbonGroup
    Dim AccessoriesPackHelpGroup As IRibbonGroup
    Dim AnalysisAccessoriesGroup As IRibbonGroup
    Dim DimensioningGroup As IRibbonGroup
    Dim FeatureAccessoriesGroup As IRibbonGroup
    Dim FeatureShapesGroup As IRibbonGroup
    Dim LayersAndPlanesGroup As IRibbonGroup
    Dim ToolingGroup As IRibbonGroup
    Dim TransformationGroup As IRibbonGroup
    Dim ViewAccessoriesGroup As IRibbonGroup

    ''' <summary>
    ''' Groups created by RefreshRibbon; the beta-only ones stay Nothing unless the BetaTester
    ''' setting is on.
    ''' </summary>
    Dim addedRibbonGroups As List(Of IRibbonGroup)
    ''' <summary>
    ''' Maps the integer CommandId the host assigns to each ribbon button to that button's key, so
    ''' addIn_OnCommand can turn a numeric command back into the same key a ribbon click would give.
    ''' </summary>
    Dim addedCommandIds As Dictionary(Of Integer, String)

#End Region

#Region "Public Interface"

    ''' <summary>
    ''' Rebuilds the ribbon groups and the command id map by running RefreshRibbon again.
    ''' </summary>
    Friend Sub Reconnect()
        RefreshRibbon()
    End Sub

#End Region

#Region "Help File Fields"

    Const helpFileName As String = "Accessories.chm"

    ''' <summary>
    ''' Full help file path used by the locking prompt in PromptToLock.
    ''' </summary>
    ReadOnly helpFilePath As String

    Const helpFileLicensingTopic As String = "Source\Accessories.htm#Licensing"
    Const helpFileLockingTopic As String = "Source\Accessories.htm#ESPRITFileLocking"
    Const helpFileStandardViewsTopic As String = "Source\Accessories.htm#StandardViewsrelativetoActiveWorkPlane"

    ''' <summary>
    ''' Backing field for HelpFileNames; filled on the first read and shared by all instances.
    ''' </summary>
    Shared _HelpFileNames As Dictionary(Of HelpId, String)

    ''' <summary>
    ''' Lazily builds the map from HelpId to a help file path relative to the program folder;
    ''' entries starting with two parent references point outside that folder. LaunchHelp and
    ''' AddSplitButtonInfo both combine these with the program folder.
    ''' </summary>
    Private Shared ReadOnly Property HelpFileNames As Dictionary(Of HelpId, String)
        Get
            If _HelpFileNames Is Nothing Then
                _HelpFileNames = New Dictionary(Of HelpId, String) From {
                    {HelpId.AccessoriesHelp, "Extensions\Accessories\Accessories.chm"},
                    {HelpId.eMergeHelp, "Extensions\eMerge\eMerge.chm"},
                    {HelpId.EspritFileManagerHelp, "..\..\ESPRIT File Manager\EspritFileManager.chm"},
                    {HelpId.MeasurePlusHelp, "Extensions\MeasurePlus\MeasurePlus.chm"},
                    {HelpId.PostTestAutomationHelp, "..\..\ESPRIT Post Test Automation\PostTestAutomation.chm"},
                    {HelpId.SolidPropertiesHelp, "Extensions\SolidProperties\SolidProperties.chm"},
                    {HelpId.UltraPostCompilerHelp, "..\..\ESPRIT Ultra Post Compiler\UltraPostCompiler.pdf"}
                }
            End If

            Return _HelpFileNames
        End Get
    End Property

#End Region

#Region "Command Fields"

    ''' <summary>
    ''' Set when command 3227 runs and cleared after command 3234 is handled; 3234 only checks
    ''' AutoChainChecker when this is False.
    ''' </summary>
    Private autoChainCommandRemainedActive As Boolean
    Private autoChainPending As Boolean
    Private fourViewsActive As Boolean
    ''' <summary>
    ''' True only while ToggleTemporaryShowUVWAxis has turned the UVW axis on; the next command run
    ''' turns it off again.
    ''' </summary>
    Private temporaryShowUVWAxis As Boolean
    ''' <summary>
    ''' Window states saved by HWND before four views are shown, so each original window can be
    ''' restored when they are removed.
    ''' </summary>
    Private previousWindowState As Dictionary(Of Integer, espWindowState)
    ''' <summary>
    ''' HWNDs of windows created by AddWindow; ToggleFourViews removes exactly these windows when
    ''' switching back.
    ''' </summary>
    Private fourViews As List(Of Integer)
    ''' <summary>
    ''' Pane keys in order of activation, most recent last, without duplicates; persisted to
    ''' settings by DisableNotesEditor and replayed by EnableNotesEditor.
    ''' </summary>
    Private lastActivatedPaneKeys As List(Of String)
    ''' <summary>
    ''' One-shot flag set by a command and consumed by the next merge event, which then skips its
    ''' renaming logic.
    ''' </summary>
    Private ignoreNextOnDocumentMergeEvent As Boolean

#End Region

#Region "Command Type Definitions"

    Private Enum HelpId
        AccessoriesHelp
        eMergeHelp
        EspritFileManagerHelp
        MeasurePlusHelp
        PostTestAutomationHelp
        SolidPropertiesHelp
        UltraPostCompilerHelp
    End Enum

    ''' <summary>
    ''' User ids for commands sent with this add-in's own cookie. The tab members are cast straight
    ''' to MainRibbonTab by value, so their order decides which tab each one activates and they must
    ''' stay first and contiguous.
    ''' </summary>
    Private Enum CommandUserId
        ActivateRibbonTabHome
        ActivateRibbonTabManipulation
        ActivateRibbonTabGeometry
        ActivateRibbonTabDimensioning
        ActivateRibbonTabModeling
        ActivateRibbonTabFeature
        ActivateRibbonTabTooling
        ActivateRibbonTabTurning
        ActivateRibbonTabMilling
        ActivateRibbonTabFreeForm
        ActivateRibbonTabEDM
        ActivateRibbonTabAdditive
        ActivateRibbonTabAnalysis
        ActivateRibbonTabSimulation
        DisablePlungeMilling
        EnablePlungeMilling
        IgnoreNextOnDocumentMergeEvent
        SelectionManagerActivateSelections
        SelectionManagerAppendSelection
        SelectionManagerCreateOrUpdateSelection
        ScratchCommand
    End Enum

#End Region

#Region "Addin Command Handlers"

    ''' <summary>
    ''' Dispatches host commands: cookie -1 carries a ribbon CommandId that is looked up in
    ''' addedCommandIds, while this add-in's cookie carries a CommandUserId value. Any other cookie
    ''' is ignored.
    ''' </summary>
    Private Sub addIn_OnCommand(Cookie As Integer, UserId As Integer)

        If Cookie = -1 Then
            Dim itemKey As String = Nothing

            ' addedCommandIds is built in RefreshRibbon. CommandIds not found here are
            ' ignored. Unlicensed, a command shows the licensing message and runs nothing, as a
            ' ribbon click does.
            If addedCommandIds.TryGetValue(UserId, itemKey) Then
                If Not licensed Then
                    ApplicationUtilities.ShowNotLicensedMessage(licenseBit, helpFileName, helpFileLicensingTopic, Nothing)
                Else
                    RunCommand(itemKey)
                End If
            End If
        ElseIf Cookie = myCookie Then
            ' The plunge milling cases only change and save the setting; no other state changes
            ' here.
            Select Case CType(UserId, CommandUserId)
                Case CommandUserId.DisablePlungeMilling
                    With My.Settings
                        .EnablePlungeMilling = False
                        .Save()
                    End With
                Case CommandUserId.EnablePlungeMilling
                    With My.Settings
                        .EnablePlungeMilling = True
                        .Save()
                    End With
                Case CommandUserId.IgnoreNextOnDocumentMergeEvent
                    ignoreNextOnDocumentMergeEvent = True
                Case CommandUserId.SelectionManagerActivateSelections
                    Dim selections As List(Of String) = Nothing

                    ' ActivateSelections fills the list of selection names; the selection manager
                    ' window is refreshed only when the call succeeds and that window still exists
                    ' and is not being disposed.
                    If SelectionManager.ActivateSelections(selections) AndAlso Not selectionManager.IsNullOrDisposingOrDisposed() Then
                        selectionManager.RefreshList(selections.ToArray(), False, True)
                    End If
                Case CommandUserId.SelectionManagerAppendSelection
                    ' An empty or whitespace name means nothing was appended, so the list is left
                    ' unchanged.
                    Dim selectionName As String = SelectionManager.AppendSelection()

                    If Not String.IsNullOrWhiteSpace(selectionName) AndAlso Not selectionManager.IsNullOrDisposingOrDisposed() _
                        Then selectionManager.RefreshList(New String() {selectionName}, True, False)
                Case CommandUserId.SelectionManagerCreateOrUpdateSelection
                    Dim selectionName As String = SelectionManager.CreateOrUpdateSelection()

                    If Not String.IsNullOrWhiteSpace(selectionName) AndAlso Not selectionManager.IsNullOrDisposingOrDisposed() _
                        Then selectionManager.RefreshList(New String() {selectionName}, True, False)
                ' Covers the fourteen tab members; for example ActivateRibbonTabTurning has value
                ' 7, so MainRibbonTab value 7 is passed.
                Case CommandUserId.ActivateRibbonTabHome To CommandUserId.ActivateRibbonTabSimulation
                    RibbonUtilities.ActivateTab(CType(UserId, EspritAnnex.MainRibbonTab))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' This handler is used to check if the Auto Chain command that precipitated this BeforeCommandRun event is new.
    ''' If it is the user can be warned that continued Auto Chaining may damage circular references were in place
    ''' previously between faces that no longer exist.
    ''' </summary>
    ''' <param name="nCmdId">Identifies the command to be run.</param>
    ''' <param name="nAuxId">Sub-command ID for the command to be run.</param>
    ''' <param name="bOverride">If True, command will not run.</param>
    Private Sub application_BeforeCommandRun(nCmdId As Integer, nAuxId As Integer, ByRef bOverride As Boolean)

        ' Nothing here runs without an open document, so the flags keep their values until a
        ' command runs with one.
        If document IsNot Nothing Then
            ' Any command run ends the temporary UVW axis display started by
            ' ToggleTemporaryShowUVWAxis.
            If temporaryShowUVWAxis Then
                application.Configuration.ShowUVWAxis = False
                temporaryShowUVWAxis = False
            End If

            ' A document that was temporarily unlocked is relocked before the next command, with
            ' the command id passed along.
            If espritDocumentLockerManager IsNot Nothing AndAlso espritDocumentLockerManager.TemporaryUnlock _
                Then espritDocumentLockerManager.TryRelock("BeforeCommandRun", nCmdId)

            Select Case nCmdId
                Case 3227
                    autoChainCommandRemainedActive = True
                Case 3234
                    ' The check applies only when command 3227 did not run before it and the
                    ' document's group holds no items, and only when at least one of the two
                    ' related settings is on.
                    If Not autoChainCommandRemainedActive AndAlso document.Group.Count = 0 Then
                        If My.Settings.PromptForOldAutoChainConfirmation OrElse My.Settings.AutoSavePriorToOldAutoChain Then
                            ' Unlicensed, the handler returns before the flags below are reset, so
                            ' autoChainPending is not set for this run.
                            If Not licensed Then Return

                            ' A True result from the checker sets bOverride, which stops the
                            ' command from running.
                            bOverride = AutoChainChecker.AbortOldAutoChain()
                        End If
                    End If

                    autoChainCommandRemainedActive = False
                    autoChainPending = True
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Handles both pane activate and pane remove notifications.
    ''' </summary>
    Private Sub application_OnPaneNotifyChange(paneKey As String, _
                                               action As espPaneNotifyChangeType)

        ' On action 14 the key is moved to the end of lastActivatedPaneKeys: removing then adding
        ' keeps one entry per key, so activating A in [A, B, C] gives [B, C, A].
        If action = CType(14, espPaneNotifyChangeType) Then
            If lastActivatedPaneKeys Is Nothing Then
                lastActivatedPaneKeys = New List(Of String)
            Else
                lastActivatedPaneKeys.Remove(paneKey)
            End If

            lastActivatedPaneKeys.Add(paneKey)

            ' Remembers that the notes editor tab is showing so the setting matches the pane.
            If paneKey = notesEditorPaneKey Then My.Settings.ProjectManagerShowNotesEditorTab = True
        ElseIf paneKey = notesEditorPaneKey AndAlso action = CType(2, espPaneNotifyChangeType) Then
            My.Settings.ProjectManagerShowNotesEditorTab = False
            userClosedNotesEditor = True
        End If

    End Sub

#End Region

#Region "Document Event Handlers"

    ''' <summary>
    ''' Keeps the notes editor's temporary name and the VBA project manager in step with the name
    ''' the document was just saved under.
    ''' </summary>
    Private Sub document_AfterDocumentSave()

        If notesEditor IsNot Nothing Then notesEditor.TempEditName = document.Name
        VBAProjectManager.UpdateName(vbaProjectMgr)

    End Sub

    ''' <summary>
    ''' Also called by DisableNotesEditor so unsaved notes are written before the editor is
    ''' detached.
    ''' </summary>
    Private Sub document_BeforeDocumentSave()

        ' Save notes to file. If "Copy text to document properties" option is checked,
        ' copy notes to document properties.
        If notesEditor IsNot Nothing AndAlso notesEditor.Modified Then
            notesEditor.SaveNotes()

            ' Each line feed in the editor text becomes a CR LF pair before it is stored in the
            ' document properties.
            If notesEditor.mnuCopyTextToProperties.Checked Then _
                document.DocumentProperties.Notes = notesEditor.rtbNotes.Text.Replace(ControlChars.Lf, vbCrLf)
        End If

    End Sub

    ''' <summary>
    ''' Renames a blank document after the first CAD file merged into it, unless a command asked to
    ''' skip this one event.
    ''' </summary>
    Private Sub document_OnDocumentMerge(FileName As String)

        If ignoreNextOnDocumentMergeEvent Then
            ' The flag is cleared before returning, so only one merge event is skipped per
            ' command.
            ignoreNextOnDocumentMergeEvent = False

            Return
        End If

        ' If the document being merged into is just the blank default document, then the first CAD file's name
        ' is assigned to the document's name.
        If document.CadFiles.Count = 1 AndAlso String.IsNullOrWhiteSpace(document.FileName) Then
            ' With this setting on, merging D:\Jobs\Bracket.step names the document
            ' D:\Jobs\Bracket.esprit and saves it there at once.
            If My.Settings.DefaultFilenameToSameFolderAsCadFile Then
                document.FileName = IO.Path.ChangeExtension(FileName, ".esprit")
                document.SaveAs(document.FileName)
            Else
                ' Get ESPRIT's default process directory.
                Dim defaultDirectory As String = EspritManager.Configuration.GetFileDirectory(CType(0, espFileType), CType(0, espFileLocationType))

                ' If directory exists, change .Name property of the document.
                If IO.Directory.Exists(defaultDirectory) Then
                    Dim newEspritFilename As String = IO.Path.ChangeExtension(IO.Path.GetFileName(FileName), ".esprit")

                    document.FileName = IO.Path.Combine(defaultDirectory, newEspritFilename)
                End If
            End If
        End If

    End Sub

#End Region

#Region "Event Handlers for Notes Editor"

    ''' <summary>
    ''' Copies the notes at the moment the option is checked, with the same line ending conversion
    ''' used on save; unchecking copies nothing.
    ''' </summary>
    Private Sub notesEditor_mnuCopyTextToProperties_CheckedChanged(sender As Object, e As EventArgs)

        If notesEditor.mnuCopyTextToProperties.Checked Then _
            document.DocumentProperties.Notes = notesEditor.rtbNotes.Text.Replace(ControlChars.Lf, vbCrLf)

    End Sub

    ''' <summary>
    ''' Marks the document as changed so saved notes are part of the document's unsaved state.
    ''' </summary>
    Private Sub notesEditor_NotesSaved(sender As Object, e As EventArgs)

        document.Saved = False

    End Sub

#End Region

#Region "Ribbon Interface Methods"

    ''' <summary>
    ''' Adds an always enabled About button to a group. The static counter gives each call a
    ''' distinct key, for example Accessories.About1 then Accessories.About2, because
    ''' allCommandButtons.Add throws on a duplicate key; the count carries on across later
    ''' RefreshRibbon calls.
    ''' </summary>
    Private Function AddAboutButton(ribbonItems As IRibbonItems) As IRibbonButton
        Dim toolTip As String = My.Resources.AboutAccessoriesToolTip

        Static cw As Integer
        cw += 1

        Dim iconBitmap As Bitmap = My.Resources.E_32
        Dim commandId As String = commandPrefixAboutAccessories & cw
        Dim result As IRibbonButton = RibbonUtilities.AddButton(ribbonItems, commandId, toolTip, iconBitmap, True)

        allCommandButtons.Add(commandId, result)

        result.Enabled = True

        Return result
    End Function

    ''' <summary>
    ''' Adds a button with an explicit caption and icon. Document-dependent buttons are left to be
    ''' enabled later through docCommandButtons; the others are enabled at once.
    ''' </summary>
    Private Function AddButton(ribbonItems As IRibbonItems, key As String, caption As String,
                               iconBitmap As Bitmap, Optional dependentOnDocument As Boolean = True) _
                            As IRibbonButton
        Dim commandId As String = commandPrefix & key
        Dim result As IRibbonButton = RibbonUtilities.AddButton(ribbonItems, commandId, caption, iconBitmap, True)

        allCommandButtons.Add(commandId, result)

        If dependentOnDocument Then
            ' defer setting Enabled property until document is known to be available

            docCommandButtons.Add(result)
        Else
            result.Enabled = True
        End If

        Return result
    End Function

    ''' <summary>
    ''' Adds a button whose tooltip and icon come from resources named after the id; if no bitmap
    ''' resource matches, the warning icon is used instead.
    ''' </summary>
    Private Function AddButton(ribbonItems As IRibbonItems, id As String, Optional dependentOnDocument As Boolean = True) _
        As IRibbonButton

        Dim toolTip As String = GetToolTip(id)
        Dim iconBitmap As Bitmap = GetButtonBitmap(id)

        If iconBitmap Is Nothing Then iconBitmap = My.Resources.Warning.ToBitmap()

        Dim commandId As String = commandPrefix & id
        Dim result As IRibbonButton = RibbonUtilities.AddButton(ribbonItems, commandId, toolTip, iconBitmap, True)

        allCommandButtons.Add(commandId, result)

        If dependentOnDocument Then
            ' defer setting Enabled property until document is known to be available

            docCommandButtons.Add(result)
        Else
            result.Enabled = True
        End If

        Return result
    End Function

    ''' <summary>
    ''' Help buttons share one icon and are always enabled, since help does not need a document.
    ''' </summary>
    Private Function AddHelpButton(ribbonItems As IRibbonItems, id As String) As IRibbonButton
        Dim toolTip As String = GetToolTip(id)
        Dim iconBitmap As Bitmap = My.Resources.AccessoriesHelp32
        Dim commandId As String = commandPrefix & id
        Dim result As IRibbonButton = RibbonUtilities.AddButton(ribbonItems, commandId, toolTip, iconBitmap, True)

        allCommandButtons.Add(commandId, result)

        result.Enabled = True

        Return result
    End Function

    ''' <summary>
    ''' Adds a split button whose entries come from buttonInfo; only the split button itself is
    ''' stored in allCommandButtons and enablement follows the same document rule as AddButton.
    ''' </summary>
    Private Function AddSplitButton(ribbonItems As IRibbonItems, key As String,
                                    buttonInfo As List(Of IRibbonButtonInfo),
                                    Optional dependentOnDocument As Boolean = True) _
                                    As IRibbonSplitButton
        Dim commandId As String = commandPrefix & key
        Dim result As IRibbonSplitButton = RibbonUtilities.AddSplitButton(ribbonItems, commandId, buttonInfo, True)

        allCommandButtons.Add(commandId, result)

        If dependentOnDocument Then
            ' defer setting Enabled property until document is known to be available

            docCommandButtons.Add(result)
        Else
            result.Enabled = True
        End If

        Return result
    End Function

    ''' <summary>
    ''' Adds a help entry only when its file exists under the program folder, so the help split
    ''' button lists just the help files that are installed.
    ''' </summary>
    Private Sub AddSplitButtonInfo(splitButtonInfo As List(Of IRibbonButtonInfo), helpFileId As HelpId, caption As String)
        If IO.File.Exists(IO.Path.Combine(EspritRegistryUtilities.GetEspritProgFolder(), HelpFileNames.Item(helpFileId))) Then _
            splitButtonInfo.Add(GetButtonInfo(helpFileId.ToString(), My.Resources.AccessoriesHelp32, caption))
    End Sub

    Private Function GetButtonInfo(key As String, iconBitmap As Bitmap,
                                   Optional caption As String = Nothing) As IRibbonButtonInfo
        Return RibbonUtilities.CreateButtonInfo(commandPrefix & key, iconBitmap, caption)
    End Function

    ''' <summary>
    ''' Tries the resource named id plus 32, then id itself; if neither exists the id string is the
    ''' fallback, which TryCast turns into Nothing. For ExpressionEditor it first looks for
    ''' ExpressionEditor32.
    ''' </summary>
    Private Function GetButtonBitmap(id As String) As Bitmap
        Return TryCast(If(My.Resources.ResourceManager.GetObject(id & "32", My.Resources.Culture),
                          If(My.Resources.ResourceManager.GetObject(id, My.Resources.Culture),
                             id)), Bitmap)
    End Function

    ''' <summary>
    ''' Tries the resource named id plus ToolTip, then id, and finally returns the id itself, so a
    ''' tooltip is never Nothing; SaveAllProcesses first looks for SaveAllProcessesToolTip.
    ''' </summary>
    Private Function GetToolTip(id As String) As String
        Return If(My.Resources.ResourceManager.GetString(id & "ToolTip", My.Resources.Culture),
                  If(My.Resources.ResourceManager.GetString(id, My.Resources.Culture),
                     id))
    End Function

    ''' <summary>
    ''' Builds the add-in's ribbon groups, some in the shared accessories area and some on existing
    ''' tabs found by key, then maps the host's integer command ids to item keys. Groups for the
    ''' dimensioning, feature shape, transformation and view accessories are only created when the
    ''' BetaTester setting is on.
    ''' </summary>
    Private Sub RefreshRibbon()
        ' create ribbon groups and add commands to them

        ribbon = DirectCast(application.Ribbon, IRibbon)
        AddHandler ribbon.OnButtonClick, AddressOf ribbon_OnButtonClick

        AccessoriesGroup = RibbonUtilities.AddAccessoriesGroup(My.Resources.AccessoriesToolbarName, Nothing)

        Dim items As IRibbonItems = AccessoriesGroup.Items

        AddButton(items, "Options", My.Resources.AccessoriesAddInOptionsToolTip, My.Resources.AccessoriesAddInOptions32)
        AddButton(items, "ExpressionEditor")

        Dim splitButtonInfo As New List(Of IRibbonButtonInfo) From
            {
                GetButtonInfo("PackAndSaveAsNewName", My.Resources.PackAndSaveAsNewName32, My.Resources.PackAndSaveAsNewNameToolTip),
                GetButtonInfo("SaveAsNewName", My.Resources.SaveAsNewName32, My.Resources.SaveAsNewNameToolTip)
            }
        AddSplitButton(items, "SaveAsNewNameCommands", splitButtonInfo)

        AddButton(items, "SaveAllProcesses")

        splitButtonInfo = New List(Of IRibbonButtonInfo) From
            {
                GetButtonInfo("SelectionManager", My.Resources.SelectionManager32, My.Resources.SelectionManagerToolTip),
                GetButtonInfo("SelectionAssistant", My.Resources.SelectionAssistant32, My.Resources.SelectionAssistantToolTip)
            }
        AddSplitButton(items, "ManagerDialogs", splitButtonInfo)

        AddButton(items, "VbaProjectManager")

        AddButton(items, "VersionInformation")

        AccessoriesPackHelpGroup = RibbonUtilities.AddAccessoriesGroup(My.Resources.AccessoriesHelpHelpString, Nothing)

        items = AccessoriesPackHelpGroup.Items

        ' do not make these dependent on an open document

        AddButton(items, "AccessoriesHelp", My.Resources.AccessoriesHelpHelpString,
                  My.Resources.AccessoriesHelp32, False)

        ' Filled only with help files that exist, so the number of entries depends on what is
        ' installed.
        splitButtonInfo = New List(Of IRibbonButtonInfo)
        AddSplitButtonInfo(splitButtonInfo, HelpId.eMergeHelp, My.Resources.eMergeHelpHelpString)
        AddSplitButtonInfo(splitButtonInfo, HelpId.EspritFileManagerHelp, My.Resources.EspritFileManagerHelpHelpStringEspritEdge)
        AddSplitButtonInfo(splitButtonInfo, HelpId.MeasurePlusHelp, My.Resources.MeasurePlusHelpHelpString)
        AddSplitButtonInfo(splitButtonInfo, HelpId.PostTestAutomationHelp, My.Resources.PostTestAutomationHelpHelpString)
        AddSplitButtonInfo(splitButtonInfo, HelpId.SolidPropertiesHelp, My.Resources.SolidPropertiesHelpHelpString)
        AddSplitButton(items, "AccessoriesPackHelp", splitButtonInfo, False)

        ' The group is added to whatever tab this key finds; the tab must exist for Groups.Add to
        ' be reached.
        Dim tab As IRibbonTab = ribbon.FindRibbonTab("Tab.Evaluate")

        AnalysisAccessoriesGroup = tab.Groups.Add("Accessories.Analysis", My.Resources.AnalysisAccessoriesToolbarName)

        items = AnalysisAccessoriesGroup.Items

        AddButton(items, "BoundingBoxGroup")
        AddButton(items, "CurvatureDisplayEvenBands")
        AddButton(items, "CurvatureDisplayLogarithmic")
        AddButton(items, "ZebraDisplayRandomized")
        AddButton(items, "OpenAnalysisParameters")
        AddButton(items, "SaveAnalysisParameters")

        AddHelpButton(items, "AnalysisAccessoriesHelp")
        AddAboutButton(items)

        tab = ribbon.FindRibbonTab("Tab.Feature")

        FeatureAccessoriesGroup = tab.Groups.Add("Accessories.Features", My.Resources.FeatureAccessoriesToolbarName)

        items = FeatureAccessoriesGroup.Items

        AddButton(items, "CloneFreeFormFeature")
        AddButton(items, "MirrorFreeFormFeature")
        AddButton(items, "CreateFeatureSet")
        AddButton(items, "RemoveFromFeatureSet")
        AddHelpButton(items, "FeatureAccessoriesHelp")
        AddAboutButton(items)

        LayersAndPlanesGroup = RibbonUtilities.AddAccessoriesGroup(My.Resources.LayersAndPlanesAccessoriesToolbarName, Nothing)

        items = LayersAndPlanesGroup.Items

        AddButton(items, "SwapLayers", My.Resources.SwapLayersToolTip, My.Resources.SwapLayers32)
        AddButton(items, "CopyWorkPlaneToPoints", My.Resources.CopyWorkPlaneToPointsToolTip,
                  My.Resources.CopyWorkPlaneToPoints32)

        splitButtonInfo = New List(Of IRibbonButtonInfo) From
            {
                GetButtonInfo("FlipPlaneUtoVtoW", My.Resources.FlipPlaneUtoVtoW32, My.Resources.FlipPlaneUtoVtoWToolTip),
                GetButtonInfo("FlipPlaneWtoVtoU", My.Resources.FlipPlaneWtoVtoU32, My.Resources.FlipPlaneWtoVtoUToolTip),
                GetButtonInfo("ReverseWU", My.Resources.ReverseWU32, My.Resources.ReverseWUToolTip),
                GetButtonInfo("ReverseWV", My.Resources.ReverseWV32, My.Resources.ReverseWVToolTip)
            }
        AddSplitButton(items, "FlipPlane", splitButtonInfo)

        splitButtonInfo = New List(Of IRibbonButtonInfo) From
            {
                GetButtonInfo("RotatePlanePlus90", My.Resources.RotatePlanePlus9032, My.Resources.RotatePlanePlus90ToolTip),
                GetButtonInfo("RotatePlaneMinus90", My.Resources.RotatePlaneMinus9032, My.Resources.RotatePlaneMinus90ToolTip)
            }
        AddSplitButton(items, "RotatePlane", splitButtonInfo)

        tab = ribbon.FindRibbonTab("Tab.Tooling")

        ToolingGroup = tab.Groups.Add("Accessories.Tooling", My.Resources.ToolingToolbarName)

        items = ToolingGroup.Items

        AddButton(items, "PlotCustomToolGeometry")
        AddButton(items, "RemoveUnusedTools")
        AddButton(items, "ShowToolUsageDialog")
        AddHelpButton(items, "ToolingAccessoriesHelp")
        AddAboutButton(items)

        If My.Settings.BetaTester Then
            tab = ribbon.FindRibbonTab("Tab.Dimensioning")

            DimensioningGroup = tab.Groups.Add("Accessories.Dimensioning", My.Resources.DimensioningAccessoriesToolbarName)

            items = DimensioningGroup.Items

            splitButtonInfo = New List(Of IRibbonButtonInfo) From
                {
                    GetButtonInfo("CenterLineDimension", My.Resources.CenterLineDimension32, My.Resources.CenterLineDimensionToolTip),
                    GetButtonInfo("CoordinateDimension", My.Resources.CoordinateDimension32, My.Resources.CoordinateDimensionToolTip),
                    GetButtonInfo("ModifyText", My.Resources.ModifyText32, My.Resources.ModifyTextToolTip),
                    GetButtonInfo("MoveDimensionText", My.Resources.MoveDimensionText32, My.Resources.MoveDimensionTextToolTip)
                }
            AddSplitButton(items, "DimensioningCommands", splitButtonInfo)

            splitButtonInfo = New List(Of IRibbonButtonInfo) From
                {
                    GetButtonInfo("OpenDimensioningParameters", My.Resources.OpenDimensioningParameters32, My.Resources.OpenDimensioningParametersToolTip),
                    GetButtonInfo("SaveDimensioningParameters", My.Resources.SaveDimensioningParameters32, My.Resources.SaveDimensioningParametersToolTip),
                    GetButtonInfo("ScaleDimensioningParameters", My.Resources.ScaleDimensioningParameters32, My.Resources.ScaleDimensioningParametersToolTip)
                }
            AddSplitButton(items, "DimensioningParameters", splitButtonInfo)

            FeatureShapesGroup = RibbonUtilities.AddAccessoriesGroup(My.Resources.FeatureShapesToolbarName, Nothing)

            TransformationGroup = RibbonUtilities.AddAccessoriesGroup(My.Resources.TransformationToolbarName, Nothing)

            items = TransformationGroup.Items

            splitButtonInfo = New List(Of IRibbonButtonInfo) From
                {
                    GetButtonInfo("SplitAll", My.Resources.SplitAll32, My.Resources.SplitAllToolTip),
                    GetButtonInfo("SimpleSplit", My.Resources.SimpleSplit32, My.Resources.SimpleSplitToolTip),
                    GetButtonInfo("ResetArcs", My.Resources.ResetArcs32, My.Resources.ResetArcsToolTip)
                }
            AddSplitButton(items, "TransformationCommands1", splitButtonInfo)

            AddButton(items, "XYSymmetry", My.Resources.XYSymmetryToolTip, My.Resources.XYSymmetry32)

            ViewAccessoriesGroup = RibbonUtilities.AddAccessoriesGroup("View Accessories", Nothing)
            AddFeatureShapesAndViewButtons()
        End If

        ' record the command ids of the commands in the added ribbon groups

        addedRibbonGroups = New List(Of IRibbonGroup) From {AccessoriesGroup, AccessoriesPackHelpGroup,
                                                            AnalysisAccessoriesGroup, DimensioningGroup,
                                                            FeatureAccessoriesGroup, FeatureShapesGroup,
                                                            LayersAndPlanesGroup, ToolingGroup,
                                                            TransformationGroup, ViewAccessoriesGroup}

        addedCommandIds = New Dictionary(Of Integer, String)

        For Each addedRibbonGroup As IRibbonGroup In addedRibbonGroups
            If addedRibbonGroup IsNot Nothing Then
                ' Items of type 0 are recorded directly; items of type 4 are treated as split
                ' buttons and each of their entries is recorded, since those entries carry their
                ' own command ids. Dictionary.Add throws if two items share a command id.
                For Each itm As IRibbonItem In addedRibbonGroup.Items
                    Select Case itm.ItemType
                        Case CType(0, RibbonItemType)
                            addedCommandIds.Add(itm.CommandId, itm.Key)
                        Case CType(4, RibbonItemType)
                            Dim splitbutton = DirectCast(itm, IRibbonSplitButton)

                            For Each selItem As IRibbonButton In splitbutton.Items
                                addedCommandIds.Add(selItem.CommandId, selItem.Key)
                            Next
                    End Select
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs a clicked add-in button: clicks from other keys are ignored, unlicensed clicks show the
    ''' licensing message, and the button stays checked while its command runs.
    ''' </summary>
    Private Sub ribbon_OnButtonClick(sender As Object, e As ButtonClickEventArgs)

        If Not e.Key.StartsWith(commandPrefix) Then Return

        If Not licensed Then
            ApplicationUtilities.ShowNotLicensedMessage(licenseBit, helpFileName, helpFileLicensingTopic, Nothing)

            Return
        End If

        Dim button As IRibbonButton = Nothing

        Dim item As IRibbonItem = Nothing

        If allCommandButtons.TryGetValue(e.Key, item) Then
            button = TryCast(item, IRibbonButton)

            If button IsNot Nothing Then button.Checked = True
        End If

        ' About keys show the version dialog; every other key goes to RunCommand unchanged, prefix
        ' included.
        If e.Key.StartsWith(commandPrefixAboutAccessories) Then
            ShowVersionInformation()
        Else
            RunCommand(e.Key)
        End If

        If button IsNot Nothing Then button.Checked = False
        ' After a command, an untitled document whose locker has set a read-only caption gets that
        ' caption put back on the application window.
        If document IsNot Nothing AndAlso espritDocumentLockerManager IsNot Nothing AndAlso
           espritDocumentLockerManager.ReadonlyCaptionSet AndAlso
           String.IsNullOrWhiteSpace(document.FileName) Then _
               application.Caption = espritDocumentLockerManager.ReadonlyCaption
    End Sub

    ''' <summary>
    ''' Shows the version dialog modally over the application window and disposes it when closed.
    ''' </summary>
    Friend Sub ShowVersionInformation()
        Using VERSION_INFO_DIALOG As New VersionInfoDialog(Connect.UpdateURL,
                                                           My.Resources.VersionInformationAccessoriesVersion,
                                                           Connect.HelpManager,
                                                           My.Settings)
            VERSION_INFO_DIALOG.ShowDialog(EspritManager.ApplicationWindow)
        End Using
    End Sub

#End Region

#Region "Command Methods"

    ''' <summary>
    ''' Creates a window, records its HWND in fourViews so ToggleFourViews can remove it later,
    ''' applies the view through the delegate, then fits and refreshes so the new view shows the
    ''' whole model.
    ''' </summary>
    Private Function AddWindow(caption As String, viewDelegate As Action(Of Esprit.Window)) _
                              As Esprit.Window
        Dim newWindow As Esprit.Window = document.Windows.Add(caption)

        fourViews.Add(newWindow.HWND)

        viewDelegate(newWindow)

        newWindow.Fit()
        newWindow.Refresh()

        Return newWindow
    End Function

    ''' <summary>
    ''' Always discards any existing manager and builds a new one only when the setting is on, so
    ''' each call starts from a fresh instance.
    ''' </summary>
    Private Sub CheckStatusAdvancedOperationProperties()
        If operationPropertiesManager IsNot Nothing Then
            operationPropertiesManager.Disconnect()
            operationPropertiesManager = Nothing
        End If

        If My.Settings.ShowAdvancedOperationProperties Then _
            operationPropertiesManager = New OperationPropertiesManager
    End Sub

    ''' <summary>
    ''' Unlike the method above, an existing manager is kept when the setting stays on; it is
    ''' disabled and dropped only when the setting is off.
    ''' </summary>
    Private Sub CheckStatusSplitFaceAutomation()
        If My.Settings.SplitFaceAutomationTNG Then
            If splitFaceManager Is Nothing Then _
                splitFaceManager = New SplitFaceManager
        ElseIf splitFaceManager IsNot Nothing Then
            splitFaceManager.Disable()

            splitFaceManager = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Saves the pane activation order, writes pending notes and detaches the editor from its pane.
    ''' The pane reference is kept unless disconnect is True, so a later EnableNotesEditor can reuse
    ''' the same pane.
    ''' </summary>
    Private Sub DisableNotesEditor(Optional disconnect As Boolean = False)
        If lastActivatedPaneKeys IsNot Nothing Then
            ' store a serialized version of the lastActivatedPaneKeys list in the My.Settings property

            My.Settings.LastActivatedPaneKeys = EncodeStringArray(lastActivatedPaneKeys)
            My.Settings.Save()
        End If

        ' if Notes Editor Pane is visible clear tab controls and set Visible to false
        If notesEditorPane IsNot Nothing Then
            ' Reuses the save handler so modified notes are saved and optionally copied to the
            ' document properties before the control is removed.
            If document IsNot Nothing Then document_BeforeDocumentSave()

            PaneUtilities.ResetControl(notesEditorPane)
            If disconnect Then notesEditorPane = Nothing
        End If

        If notesEditor IsNot Nothing Then
            ' set My.Settings property to the Checked state of the menu item, then save the settings

            My.Settings.NotesEditorCopyTextToDocumentProperties = notesEditor.mnuCopyTextToProperties.Checked
            My.Settings.Save()

            ' remove Notes Editor handlers
            RemoveHandler notesEditor.mnuCopyTextToProperties.CheckedChanged, AddressOf notesEditor_mnuCopyTextToProperties_CheckedChanged
            ' Handlers are removed before the editor reference is dropped so the old editor can no
            ' longer call back into this class.
            RemoveHandler notesEditor.NotesSaved, AddressOf notesEditor_NotesSaved
            notesEditor = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Releases the shared guard taken by EditTechnologyActive; callers must run this when their
    ''' technology editing ends or later attempts will keep being refused.
    ''' </summary>
    Public Shared Sub ClearEditTechnologyActive()
        _EditTechnologyActive = False
        editTechnologyHelpTopic = Nothing
    End Sub

    Private Sub DisableFreeFormFeatureCopier()
        If freeFormFeatureCopier IsNot Nothing Then
            freeFormFeatureCopier.Disconnect()

            freeFormFeatureCopier = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Shared across all instances, so only one technology edit can hold the guard at a time.
    ''' </summary>
    Shared _EditTechnologyActive As Boolean
    Shared editTechnologyHelpTopic As String

    ''' <summary>
    ''' Returns False and takes the guard, storing the caller's help topic, when no edit is active;
    ''' otherwise shows an error that uses the help topic of the edit already holding the guard and
    ''' returns True.
    ''' </summary>
    Public Shared Function EditTechnologyActive(helpTopic As String) As Boolean
        If _EditTechnologyActive Then
            ' report invalid attempt to manage technlogies

            Connect.HelpManager.ShowError(My.Resources.EditTechnologyActive, editTechnologyHelpTopic)

            Return True
        End If

        _EditTechnologyActive = True
        editTechnologyHelpTopic = helpTopic

        Return False
    End Function

    ''' <summary>
    ''' Joins the values with a trailing bar after each one, so [A, B] becomes A|B|; an empty list
    ''' gives Nothing. The split in EnableNotesEditor drops the empty entry left by the last bar.
    ''' </summary>
    Private Function EncodeStringArray(values As List(Of String)) As String
        If values.Any Then
            Dim result As String = Nothing

            values.ForEach(Sub(item As String)
                               result &= item & "|"
                           End Sub)

            Return result
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Always disposes any existing copier first so two copiers are never connected at once.
    ''' </summary>
    Private Sub EnableFreeFormFeatureCopier()
        DisableFreeFormFeatureCopier()

        If My.Settings.EnableFreeFormFeatureCopier Then _
            freeFormFeatureCopier = New FreeFormFeatureCopier
    End Sub

    ''' <summary>
    ''' Requires an open document, since the editor's file path and name come from it. Creates the
    ''' editor, puts it in a reused or newly added pane, then replays the saved pane activation
    ''' order so the pane last active before is active again.
    ''' </summary>
    Private Sub EnableNotesEditor()
        ' initialize Notes Editor
        notesEditor = New NotesEditor(IO.Path.Combine(document.Application.TempDir, "USER\Notes.rtf"), document.Name)

        ' attach check box to 'Copy text to document properties option' menu item if part loaded
        With notesEditor.mnuCopyTextToProperties
            .Checked = My.Settings.NotesEditorCopyTextToDocumentProperties

            AddHandler .CheckedChanged, AddressOf Me.notesEditor_mnuCopyTextToProperties_CheckedChanged
            .Visible = True
        End With

        ' attach NotesEditor.NotesSaved handler to document_NotesSaved so that document.Saved can be set to False.
        AddHandler notesEditor.NotesSaved, AddressOf notesEditor_NotesSaved

        application.Panes.GetActivePane()

        ' get or add the Notes Editor Pane
        If notesEditorPane Is Nothing Then
            With application.Panes
                ' Reuses a pane already registered under the key, otherwise adds one.
                notesEditorPane = If(.Contains(notesEditorPaneKey), .Item(notesEditorPaneKey), .Add(notesEditorPaneKey))
            End With
        End If

        With notesEditorPane
            .Caption = My.Resources.NotesEditorTabCaption
            .SetControl(notesEditor)
            .SetIcon(My.Resources.NotesEditor.Handle.ToInt32)
            .Visible = True
        End With

        ' set the active pane to its LastActiveXXXPane
        If lastActivatedPaneKeys Is Nothing Then
            Dim lastActivatedPaneKeysSetting As String = My.Settings.LastActivatedPaneKeys

            If Not String.IsNullOrWhiteSpace(lastActivatedPaneKeysSetting) Then _
                lastActivatedPaneKeys = lastActivatedPaneKeysSetting.Split({"|"}, StringSplitOptions.RemoveEmptyEntries).ToList
        End If

        If lastActivatedPaneKeys IsNot Nothing Then
            ' The notification handler is detached while replaying, because it edits
            ' lastActivatedPaneKeys and changing that list inside the For Each would throw.
            RemoveHandlerOnPaneNotifyChange()

            ' Panes are activated in stored order, so the one activated last, which is the most
            ' recent, ends up active; keys of missing or hidden panes are skipped.
            For Each paneKey As String In lastActivatedPaneKeys
                With application.Panes
                    If .Contains(paneKey) Then
                        With .Item(paneKey)
                            If .Visible Then .Activate()
                        End With
                    End If
                End With
            Next

            AddHandlerOnPaneNotifyChange()
        End If

    End Sub

    ''' <summary>
    ''' True when the active plane's origin and vectors match the XYZ plane structure.
    ''' </summary>
    Private Function isXYZ() As Boolean
        Dim activePlane As Esprit.Plane = document.ActivePlane
        Dim xyzPlane = PlaneUtilities.GetXYZPlaneStructure()

        Return PlaneUtilities.OriginsAndVectorsMatch(activePlane, xyzPlane)
    End Function

    ''' <summary>
    ''' Opens the help file for the given id from the program folder.
    ''' </summary>
    Private Sub LaunchHelp(helpFileId As HelpId)
        Dim cachedHelp As Process = Nothing

        HelpUtilities.LaunchHelp(IO.Path.Combine(EspritRegistryUtilities.GetEspritProgFolder(), HelpFileNames.Item(helpFileId)),
                                 My.Resources.Culture, cachedHelp)
    End Sub

    Private Sub PromptToLock(path As String)
        Dim text As String = My.Resources.EnableLockOpenEspritFilePrompt0EspritEdge & vbCrLf & vbCrLf &
                             My.Resources.EnableLockOpenEspritFilePrompt1EspritEdge & vbCrLf & vbCrLf &
                             My.Resources.EnableLockOpenEspritFilePrompt2EspritEdge

        ' The answer sets the lock option: Yes turns it on and No turns it off.
        My.Settings.LockOpenEspritFile = (HelpUtilities.ShowMessageBox(EspritAddIn.ApplicationWindow, text,
                                                                       My.Resources.AddInFriendlyName,
                                                                       helpFilePath, helpFileLockingTopic, MessageBoxButtons.YesNo,
                                                                       MessageBoxIcon.None,
                                                                       MessageBoxDefaultButton.Button1) = DialogResult.Yes)

        ' disable (one-time) Lock Now prompt

        My.Settings.PromptForInitialLockOpenEspritFile = False
        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' After OK, some options take effect at once; the rest are applied only when the dialog
    ''' reports that the option changed.
    ''' </summary>
    Private Sub ShowOptionsDialog()
        Using OPTIONS_DIALOG As New OptionsDialog()
            OPTIONS_DIALOG.BringToFront()

            If OPTIONS_DIALOG.ShowDialog(EspritAddIn.ApplicationWindow) = DialogResult.OK Then
                ' option changes that can be made now

                CheckStatusAdvancedOperationProperties()
                CheckStatusSplitFaceAutomation()

                ' Locking follows the option immediately, but only when a locker manager exists.
                If espritDocumentLockerManager IsNot Nothing Then
                    If My.Settings.LockOpenEspritFile Then
                        espritDocumentLockerManager.TryLock()
                    Else
                        espritDocumentLockerManager.UnlockDocument(False)
                    End If
                End If

                ' option changes that require a new document

                If OPTIONS_DIALOG.EnableFreeFormFeatureCopierChanged Then
                    If My.Settings.EnableFreeFormFeatureCopier Then
                        EnableFreeFormFeatureCopier()
                    Else
                        DisableFreeFormFeatureCopier()
                    End If
                End If

                If OPTIONS_DIALOG.ShowNotesEditorTabChanged Then
                    If My.Settings.ProjectManagerShowNotesEditorTab Then
                        ' If the user had closed the pane, the flag is cleared and the existing
                        ' pane is activated without building another editor.
                        If userClosedNotesEditor Then
                            userClosedNotesEditor = False
                        Else
                            EnableNotesEditor()
                        End If

                        notesEditorPane.Activate()
                    Else
                        DisableNotesEditor()
                    End If
                End If

                If OPTIONS_DIALOG.EnableTurningInsertPulloutsChanged Then
                    If My.Settings.EnableTurningInsertPullouts Then
                        ' The manager is created only when missing, but SetDocument is called each
                        ' time the option is turned on.
                        If turningPulloutManager Is Nothing Then _
                        turningPulloutManager = New TurningPulloutManager

                        turningPulloutManager.SetDocument()
                    ElseIf turningPulloutManager IsNot Nothing Then
                        turningPulloutManager.Disconnect()
                        turningPulloutManager = Nothing
                    End If
                End If

                If OPTIONS_DIALOG.DefaultFilenameToFirstCadFileImportedChanged Then _
                    CheckStatusDefaultFilenameToFirstImportedCadFile()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Switches between the document's own windows and four generated views. Turning the views on
    ''' saves and hides every window; turning them off removes the generated windows and restores
    ''' the others.
    ''' </summary>
    Private Sub ToggleFourViews()
        Dim windows As Esprit.Windows

        If fourViewsActive Then
            ' remove constructed fourViews

            windows = document.Windows

            ' Runs from the last index down to 1 because removing a window shifts the indexes of
            ' the windows after it.
            For windowIndex As Integer = windows.Count To 1 Step -1
                With windows(windowIndex)
                    If fourViews.Contains(.HWND) Then
                        windows.Remove(windowIndex)
                    Else
                        ' restored saved windowstate after showing window
                        Dim savedWindowState As espWindowState

                        ' Windows with no saved state, such as ones opened while the views were
                        ' shown, are left as they are.
                        If previousWindowState.TryGetValue(.HWND, savedWindowState) Then
                            .Visible = True
                            .WindowState = savedWindowState
                        End If
                    End If
                End With
            Next

            fourViewsActive = False
        Else
            ' hide and minimize all existing windows in document

            document.SuspendRedraw()

            previousWindowState = New Dictionary(Of Integer, espWindowState)

            For Each win As Esprit.Window In document.Windows
                ' States are keyed by HWND because that is the value the restore branch and
                ' fourViews both use.
                previousWindowState.Add(win.HWND, win.WindowState)

                win.WindowState = CType(-1, espWindowState)
                win.Visible = False
            Next

            ' show 4 windows

            fourViews = New List(Of Integer)

            AddWindow(My.Resources.LocalViewFront, Sub(w As Esprit.Window) WindowUtilities.LocalFrontView(w, True))
            AddWindow(My.Resources.LocalViewTop, Sub(w As Esprit.Window) WindowUtilities.LocalTopView(w, True))
            AddWindow(My.Resources.LocalViewLeft, Sub(w As Esprit.Window) WindowUtilities.LocalLeftView(w, True))
            AddWindow(My.Resources.LocalViewIsometric, Sub(w As Esprit.Window) WindowUtilities.LocalIsometricView(w, True))

            ' Arranges all document windows with arrangement 3 after the four views exist.
            document.Windows.Arrange(CType(3, espWindowArrangement))

            fourViewsActive = True

            ' Calls ResumeRedraw repeatedly until it returns zero or less, so redraw is not left
            ' suspended.
            Do
            Loop While document.ResumeRedraw() > 0
        End If

    End Sub

    ''' <summary>
    ''' Turns the UVW axis on only when it is currently off, and records that so the next command
    ''' run turns it off again; if it is already on, nothing changes.
    ''' </summary>
    Private Sub ToggleTemporaryShowUVWAxis()
        temporaryShowUVWAxis = Not application.Configuration.ShowUVWAxis

        If temporaryShowUVWAxis Then application.Configuration.ShowUVWAxis = True
    End Sub

#End Region

End Class
