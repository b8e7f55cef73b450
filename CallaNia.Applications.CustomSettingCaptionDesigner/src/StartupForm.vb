Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritConstants
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading

Partial Friend Class StartupForm

#Region " Private Fields "

    ''' <summary>
    ''' the path to the XML file that was most recently opened or saved by the user; Nothing for a
    ''' new scheme or one imported from the legacy format.
    ''' </summary>
    Private activeXmlFilePath As String

    ''' <summary>
    ''' The path to the default folder for data files. 
    ''' </summary>
    Private dataFolder As String

    ''' <summary>
    ''' The pop-up form used to edit technology type groups.
    ''' </summary>
    Private technologyTypeGroupEditor As TechnologyTypeGroupEditor

    ''' <summary>
    ''' Dictionary of languages supported for this application.
    ''' </summary>
    Private _Languages As Dictionary(Of String, espLanguage)

    ''' <summary>
    ''' Dictionary of localized language names that clients see as an initial default.
    ''' </summary>
    Private _LanguageNames As Dictionary(Of espLanguage, String)

    ''' <summary>
    ''' set when minimizing hid the technology viewer.
    ''' </summary>
    Private technologyViewerWasVisible As Boolean

    ''' <summary>
    ''' the value of the selected caption item at the time it was selected.
    ''' </summary>
    Private oldSelectionValue As String

    ''' <summary>
    ''' true while the caption grid has focus; it gates the wrap-around key handling.
    ''' </summary>
    Private customCaptionsGridEntered As Boolean

    ''' <summary>
    ''' index of the last committed group selection, used to select it again after a new group is
    ''' abandoned.
    ''' </summary>
    Private previousGroupSelectionIndex As Integer?

#End Region

#Region " Private Shared Fields "

    ''' <summary>
    ''' This instance is used to resolve 'annex' assemblies whose names have the format
    ''' '...Annex, Version=x.y.z.b, Culture=neutral, PublicKeyToken=c7a359a025c95dfb'.
    ''' The 'resolution' is actually an assembly load: the resolver's AssemblyResolve
    ''' handler locates and loads an 'annex' assembly matching the requested specs.
    ''' 
    ''' Note: Since this is used purely to make a call to an instance method that registers
    ''' the AssemblyResolve event, it doesn't actually need to be declared as a duty of the
    ''' form... it could just as well be in the entry point routine itself. 
    ''' </summary>
    Private Shared ReadOnly espritAssemblyResolver As New Global.CallaNia.AnnexLibraries.EspritAssemblyResolver(AppDomain.CurrentDomain)

#End Region

#Region " Private Properties "

    ''' <summary>
    ''' Gets a dictionary of languages supported for this application.
    ''' </summary>
    ''' <value>The supported languages.</value>
    Private ReadOnly Property Languages As Dictionary(Of String, espLanguage)
        Get
            ' the keys are localized resource names, so the culture has to be set before first
            ' access; two languages with the same translated name would make this initializer
            ' throw.
            If _Languages Is Nothing Then
                _Languages = New Dictionary(Of String, espLanguage) From {
                    {My.Resources.LanguageBulgarian, espLanguage.espLangBulgarian},
                    {My.Resources.LanguageChinesePrc, espLanguage.espLangChinesePrc},
                    {My.Resources.LanguageChineseTaiwan, espLanguage.espLangChineseTaiwan},
                    {My.Resources.LanguageCzech, espLanguage.espLangCzech},
                    {My.Resources.LanguageDutchNetherlands, espLanguage.espLangDutchNetherlands},
                    {My.Resources.LanguageEnglish, espLanguage.espLangEnglish},
                    {My.Resources.LanguageFrench, espLanguage.espLangFrench},
                    {My.Resources.LanguageGerman, espLanguage.espLangDeutsch},
                    {My.Resources.LanguageHungarian, espLanguage.espLangHungarian},
                    {My.Resources.LanguageItalian, espLanguage.espLangItalian},
                    {My.Resources.LanguageJapanese, espLanguage.espLangJapanese},
                    {My.Resources.LanguageKorean, espLanguage.espLangKorean},
                    {My.Resources.LanguagePolish, espLanguage.espLangPolish},
                    {My.Resources.LanguagePortugueseBrazil, espLanguage.espLangPortugueseBrazil},
                    {My.Resources.LanguageRussian, espLanguage.espLangRussian},
                    {My.Resources.LanguageSpanish, espLanguage.espLangSpanish},
                    {My.Resources.LanguageSwedish, espLanguage.espLangSwedish},
                    {My.Resources.LanguageTurkish, espLanguage.espLangTurkish}
                }
            End If
            Return _Languages
        End Get
    End Property

    ''' <summary>
    ''' Gets a dictionary of localized language names that clients see as an initial default. 
    ''' </summary>
    Private ReadOnly Property LanguageNames As Dictionary(Of espLanguage, String)
        Get
            If _LanguageNames Is Nothing Then
                ' the reverse map works because each espLanguage appears only once in Languages.
                _LanguageNames = Languages.ToDictionary(Of espLanguage, String)(Function(item) item.Value, Function(item) item.Key)
            End If
            Return _LanguageNames
        End Get
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' The default constructor.
    ''' </summary>
    Public Sub New()
        ' referencing the shared resolver makes the constructor depend on it being created, so its
        ' AssemblyResolve handler is registered before SetDefaultCulture and InitializeComponent
        ' use annex types.
        If espritAssemblyResolver Is Nothing Then Throw New NullReferenceException(NameOf(espritAssemblyResolver))

        ' set the default culture 
        SetDefaultCulture(EspritUtilities.GetCurrentCulture())

        ' instantiate controls
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call. 
        Initialize()
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Initializes the settings, the language selection and the controls.
    ''' </summary>
    Private Sub Initialize()

        My.Application.Log.Clear(Nothing)

        ' the open and save dialogs start in the data folder of the host's installation.
        dataFolder = Path.Combine(If(EspritRegistryUtilities.GetInstallPath(), String.Empty), My.Resources.DataFolder)

        ' settings are upgraded before they are read, so the restored size and position come from
        ' the upgraded values.
        UpgradeSettings()

        GetSettings()

        ' each item is a key/value pair: the key is the displayed name, the value the espLanguage.
        LanguageSelection.DataSource = Languages.ToList()
        LanguageSelection.DisplayMember = "Key"
        LanguageSelection.ValueMember = "Value"

        ' sets the default language to English
        LanguageSelection.SelectedValue = espLanguage.espLangEnglish

        ' no scheme is open at start, so editing, saving and preview stay off.
        SetEditControlsEnabled(False)
        SetSaveControlsEnabled(False)
        SetViewTechnologyControlsVisible(False)
        SetFormFileNameDisplay(My.Resources.NewScheme)

    End Sub

    Private Sub Startup_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' when the user cancels or the save fails, the close is cancelled and no settings are
        ' saved.
        If unsavedChanges AndAlso Not TrySaveChanges() Then
            e.Cancel = True
            Exit Sub
        End If

        ' save settings
        SaveSettings()

        ' the editor and viewer save their own settings only when they were created.
        If technologyTypeGroupEditor IsNot Nothing Then technologyTypeGroupEditor.SaveSettings()
        If Main.technologyViewer IsNot Nothing Then Main.technologyViewer.SaveSettings()

    End Sub

    Private Sub StartupForm_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles MyBase.HelpRequested
        HelpUtilities.LaunchHelp(HelpProvider1, Thread.CurrentThread.CurrentUICulture)
        hlpevent.Handled = True
    End Sub

    Private Sub StartupForm_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        ' this processing is required to prevent the property grid control's
        ' default behavior from moving the cursor to the next row in a loop
        ' when the Return button is enabled, increasing the likelihood for 
        ' user error.
        If customCaptionsGridEntered Then

            Select Case e.KeyCode
                Case Keys.Up, Keys.Down, Keys.Return

                    ' gets the selected item index in order to make the grid loop and allow the
                    ' user to specify a caption for every custom setting in the group.
                    Dim itemIndex = GetSelectedItemIndex()

                    If itemIndex Is Nothing Then Exit Select

                    ' only the siblings of the selected item are cycled, so wrapping stays within
                    ' its parent.
                    Dim items = CustomCaptionsGrid.SelectedGridItem.Parent.GridItems

                    If e.KeyCode = Keys.Up Then

                        ' goes to the bottom of the list if the currently selected item is
                        ' the item at the top.
                        If itemIndex.Value > 0 Then
                            CustomCaptionsGrid.SelectedGridItem = items(itemIndex.Value - 1)
                        Else
                            ' for example with 5 items, Up on index 0 selects index 4, and Down or
                            ' Return on index 4 selects index 0.
                            CustomCaptionsGrid.SelectedGridItem = items(items.Count - 1)
                        End If

                    Else

                        ' goes to the top of the list if the currently selected item is
                        ' the item at the bottom.
                        If itemIndex.Value < items.Count - 1 Then
                            CustomCaptionsGrid.SelectedGridItem = items(itemIndex.Value + 1)
                        Else
                            CustomCaptionsGrid.SelectedGridItem = items(0)
                        End If

                    End If

            End Select

        End If

    End Sub

    Private Sub StartupForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If WindowState = FormWindowState.Minimized Then

            If Main.technologyViewer IsNot Nothing Then

                With Main.technologyViewer
                    If .Visible Then
                        ' remembered so the viewer is shown again when the window is restored.
                        technologyViewerWasVisible = True
                        .Hide()
                    End If
                End With

            End If

        Else

            If technologyViewerWasVisible Then Main.technologyViewer.Show(Me)

        End If
    End Sub

    ''' <summary>
    ''' Restores the user's last splitter distance when the form becomes visible.
    ''' </summary>
    Private Sub Startup_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged

        ' the splitter is set once the form is shown at its restored size; a distance that leaves
        ' the second panel narrower than its minimum makes SplitterDistance throw.
        If Visible Then

            ' gets settings to enable window positioning and other window settings
            Dim currentSettings = My.Settings

            ' restore the user's last splitter distance
            SplitContainer1.SplitterDistance = currentSettings.VerticalSplitterDistance

        End If
    End Sub

    Private Sub GetSettings()

        ' keeps the captions panel at least 325 pixels wide when the splitter moves.
        SplitContainer1.Panel2MinSize = 325

        ' gets settings to enable window positioning and other window settings
        Dim currentSettings = My.Settings

        ' sets the start location for the form
        If currentSettings.StartupFormLocation.X <> 0 OrElse currentSettings.StartupFormLocation.Y <> 0 Then
            StartPosition = FormStartPosition.Manual
            Location = currentSettings.StartupFormLocation
        Else
            StartPosition = FormStartPosition.WindowsDefaultLocation
        End If

        ' sets the size of the form
        Size = currentSettings.StartupFormSize

        ' checks that the form is displayed within the screen area
        FormUtilities.ValidateScreenLocation(Me, currentSettings.StartupFormLocation, currentSettings.StartupFormWindowState)

    End Sub

    Friend Sub SaveSettings()

        ' gets settings to enable window positioning and other window settings
        Dim currentSettings = My.Settings

        ' saves application settings for future use
        currentSettings.VerticalSplitterDistance = SplitContainer1.SplitterDistance
        currentSettings.StartupFormSize = New Size(Width, Height)
        currentSettings.StartupFormLocation = New Point(Left, Top)
        currentSettings.StartupFormWindowState = WindowState

        ' persist (ie save) the settings
        currentSettings.Save()

    End Sub

    ''' <summary>
    ''' Performs an upgrade if needed.
    ''' When an application is upgraded the previous setting has to be read into the current setting. 
    ''' By default the setting is initialized to the last stored value, not the default. 
    ''' </summary>
    Private Sub UpgradeSettings()

        ' avoids late binding of My.Settings property
        Dim settings = My.Settings
        ' the previous version's settings are copied once, and the cleared flag is saved so the
        ' upgrade does not run again.
        If settings.NeedUpgrade Then
            settings.Upgrade()
            settings.NeedUpgrade = False
            settings.Save()
        End If

    End Sub

    Private Sub CustomCaptionsGrid_Enter(sender As Object, e As EventArgs) Handles CustomCaptionsGrid.Enter
        customCaptionsGridEntered = True
    End Sub

    Private Sub CustomCaptionsGrid_Leave(sender As Object, e As EventArgs) Handles CustomCaptionsGrid.Leave
        customCaptionsGridEntered = False
    End Sub

    Private Sub CustomCaptionsGrid_SelectedGridItemChanged(sender As Object, e As SelectedGridItemChangedEventArgs) Handles CustomCaptionsGrid.SelectedGridItemChanged

        If e.OldSelection IsNot Nothing Then
            ' changes are detected per item by comparing its text when it is left with the text
            ' captured when it was selected.
            If e.OldSelection.Value?.ToString() <> oldSelectionValue Then
                ' flags the scheme as changed when the value of the
                ' previously selected item differs from its value on selection
                unsavedChanges = True
            End If
        End If

        If e.NewSelection IsNot Nothing Then
            ' captured here so the next selection change can tell whether this item was edited.
            oldSelectionValue = e.NewSelection.Value?.ToString()
        End If
    End Sub

    Private Sub CustomCaptionsGrid_PropertyValueChanged(sender As Object, e As PropertyValueChangedEventArgs) Handles CustomCaptionsGrid.PropertyValueChanged
        ' a caption entered in the grid is flagged at once, also while its row stays selected.
        unsavedChanges = True
    End Sub

    Private Sub DeleteGroupMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteGroupMenuItem.Click

        ' prompts the user to confirm deleting of the currently selected group.
        If MessageBox.Show(Me, My.Resources.ConfirmDelete, StringUtilities.SafeFormat(My.Resources.DeleteGroup, "Delete Group: {0}", activeCaptionsGroup.Name), MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK Then Exit Sub

        With activeCaptionsScheme

            ' the default group name is cleared when that group is deleted, so the scheme never
            ' names a missing group.
            If activeCaptionsGroup.Name = .DefaultGroupName Then .DefaultGroupName = Nothing

            .RemoveGroup(activeCaptionsGroup)

            ' the first group left, if any, becomes the active group, as after opening a scheme.
            activeCaptionsGroup = .Groups.Values.FirstOrDefault()

            ' flags the deletion, so closing or opening another scheme asks to save it.
            unsavedChanges = True

            ' enables the save menu items only if there's at least one 
            ' group remains in the scheme. 
            SetSaveControlsEnabled(.Groups.Any())

        End With

        ' sets the data source for the groups combo box
        SetDataSource()

    End Sub

    Private Sub EditGroup_Click(sender As Object, e As EventArgs) Handles EditGroupButton.Click, EditGroupMenuItem.Click
        ' the active technology type group is set only for the modal editor call and cleared
        ' afterwards.
        activeTechnologyTypeGroup = activeCaptionsGroup
        technologyTypeGroupModified = False
        ShowTechnologyTypeGroupEditor()

        ' the lists are rebuilt only when the editor flagged a change.
        If technologyTypeGroupModified Then SetDataSource()

        activeTechnologyTypeGroup = Nothing
    End Sub

    Private Function GetSelectedItemIndex() As Integer?

        ' gets the selected grid item
        Dim selectedItem = CustomCaptionsGrid.SelectedGridItem
        If selectedItem Is Nothing Then Return Nothing

        ' gets the label of the selected item
        Dim selectedItemLabel = selectedItem.Label

        ' gets the collection of all items in the property grid
        Dim propertyGridItems = selectedItem.Parent.GridItems

        ' gets the index of the selected item in the custom settings caption grid.
        For i = 0 To propertyGridItems.Count - 1
            ' items are matched by label, so when two siblings share a label the first one's index
            ' is returned.
            If propertyGridItems(i).Label = selectedItemLabel Then
                Return i
            End If
        Next

        ' Nothing here is a null Integer?, not zero, and makes the key handler do nothing.
        Return Nothing

    End Function

    Private Sub LanguageSelection_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles LanguageSelection.SelectionChangeCommitted
        If activeCaptionsGroup IsNot Nothing Then
            ' this line updates the property grid when the selected language is changed.
            SetSelectedObject()
        End If
    End Sub

    Private Sub NewGroup_Click(sender As Object, e As EventArgs) Handles NewGroupButton.Click, NewGroupMenuItem.Click

        ' prompts the user to specify a group name 
        Dim groupName = InputBox(My.Resources.EnterGroupName, My.Resources.AddTechnologyTypeGroup)

        ' if the user canceled the input dialog or does not specify a 
        ' group name, no further action is necessary.
        If String.IsNullOrWhiteSpace(groupName) Then Exit Sub

        With activeCaptionsScheme

            ' checks that the group name is unique
            If .Groups.ContainsKey(groupName) Then
                MessageBox.Show(Me, My.Resources.GroupExists)
                Exit Sub
            End If

            ' cleared so no old group stays active while the new group is being set up.
            activeCaptionsGroup = Nothing

            ' creates a new technology type group
            activeTechnologyTypeGroup = .AddGroup(groupName)

            ' makes the technology type group editor available so that the
            ' group name and technology types can be specified.
            ShowTechnologyTypeGroupEditor()

            ' when the editor leaves no technology type group, the group selected before is
            ' selected again if its index still exists.
            If activeTechnologyTypeGroup IsNot Nothing Then

                ' initialize hide settings.
                Dim hideCustomSettingsWithEmptyCaption = technologyTypeGroupEditor.HideSettings.CheckState = CheckState.Checked

                ' groups holding only custom cycles get the custom-cycle caption group.
                If TechnologyTypeUtilities.ContainsOnlyCustomCycles(activeTechnologyTypeGroup.TechnologyTypes) Then
                    activeCaptionsGroup = New CustomSettingCaptionsGroupForCustomCycleLocalizable(activeTechnologyTypeGroup, hideCustomSettingsWithEmptyCaption)
                Else
                    activeCaptionsGroup = New CustomSettingCaptionsGroupLocalizable(activeTechnologyTypeGroup, hideCustomSettingsWithEmptyCaption)
                End If

                .Groups.Add(groupName, activeCaptionsGroup)

                ' flags the new group, also when no technology type was added to it.
                unsavedChanges = True

            ElseIf previousGroupSelectionIndex.HasValue Then

                Dim groups = .Groups
                ' the stored index is checked against the current count, since groups may have
                ' been removed since it was stored.
                If groups.Count > previousGroupSelectionIndex.Value Then
                    activeCaptionsGroup = groups.ElementAt(previousGroupSelectionIndex.Value).Value
                End If

            End If

            ' sets the data source for the groups combo box
            SetDataSource()

            ' enables the save menu items
            SetSaveControlsEnabled(True)

        End With

    End Sub

    Private Sub NewSchemeMenuItem_Click(sender As Object, e As EventArgs) Handles NewSchemeMenuItem.Click

        ' asks the user whether to save the current document, if changes were made
        If unsavedChanges Then
            If Not TrySaveChanges() Then
                Exit Sub
            End If
        End If

        ' creates a new custom caption scheme object
        activeCaptionsScheme = New CustomSettingCaptionsSchemeLocalizable()

        ' resets the active XML file path to force the user to 
        ' request a file path on the next save.
        activeXmlFilePath = Nothing

        ' updates the form file name display
        SetFormFileNameDisplay(My.Resources.NewScheme)

        ' sets the data source for the groups combo box
        SetDataSource()

        ' sets the unsaved changes flag to False since we can not have
        ' unsaved changes to a fresh scheme. 
        unsavedChanges = False

    End Sub

    Private Function GetLanguage(localeFolderName As String) As espLanguage?

        ' only the listed folder names map to a language; region folders are matched only where
        ' listed, so 'pt' alone returns Nothing.
        Select Case localeFolderName.ToLower()
            Case "bg" : Return espLanguage.espLangBulgarian
            Case "cs" : Return espLanguage.espLangCzech
            Case "de" : Return espLanguage.espLangDeutsch
            Case "en" : Return espLanguage.espLangEnglish
            Case "es" : Return espLanguage.espLangSpanish
            Case "fr" : Return espLanguage.espLangFrench
            Case "hu" : Return espLanguage.espLangHungarian
            Case "it" : Return espLanguage.espLangItalian
            Case "ja" : Return espLanguage.espLangJapanese
            Case "ko" : Return espLanguage.espLangKorean
            Case "nl-nl" : Return espLanguage.espLangDutchNetherlands
            Case "pl" : Return espLanguage.espLangPolish
            Case "pt-br" : Return espLanguage.espLangPortugueseBrazil
            Case "ru" : Return espLanguage.espLangRussian
            Case "sv" : Return espLanguage.espLangSwedish
            Case "tr" : Return espLanguage.espLangTurkish
            Case "zh-cn" : Return espLanguage.espLangChinesePrc
            Case "zh-tw" : Return espLanguage.espLangChineseTaiwan
            Case Else : Return Nothing
        End Select

    End Function

    Private Sub OpenButton_Click(sender As Object, e As EventArgs) Handles OpenButton.Click, OpenSchemeMenuItem.Click

        ' asks the user whether to save the current document, if changes were made
        If unsavedChanges AndAlso Not TrySaveChanges() Then Exit Sub

        ' specifies the initial file or folder as the data folder if the path to the active file is not defined.
        Dim initialFileOrDirectory = If(String.IsNullOrWhiteSpace(activeXmlFilePath), dataFolder + Path.DirectorySeparatorChar, activeXmlFilePath)

        ' show the user the XML file dialog 
        Dim xmlFile = FileUtilities.GetOpenFileName(".xml", My.Resources.OpenCustomSettingCaptionsScheme, initialFileOrDirectory, Nothing, False)

        ' exit the sub if the XML file is not defined or is defined poorly
        If String.IsNullOrWhiteSpace(xmlFile) Then Exit Sub

        ' set the active captions' scheme
        Dim captionsSchemeLocalizable As CustomSettingCaptionsSchemeLocalizable
        Dim captionsScheme As CustomSettingCaptionsScheme
        ' the localized format is tried first, then the legacy one-language format; if both fail
        ' the current scheme is left unchanged.
        If SerializationUtilities.TryReadXml(xmlFile, captionsSchemeLocalizable) Then
            activeXmlFilePath = xmlFile
            activeCaptionsScheme = captionsSchemeLocalizable
        ElseIf SerializationUtilities.TryReadXml(xmlFile, captionsScheme) Then

            ' creates a new activeCaptionsScheme
            activeCaptionsScheme = New CustomSettingCaptionsSchemeLocalizable()

            ' resets the active XML file path to force the user to 
            ' request a file path on the next save.
            activeXmlFilePath = Nothing

            ' the xml file uses the legacy format (previous to 2012 Q4 release).
            ' the same file is looked up for other languages so that all the
            ' custom settings can be localized in various languages.

            Dim xmlFileName = Path.GetFileName(xmlFile)

            ' gets the folder of the selected file
            Dim directoryInfo = Directory.GetParent(xmlFile)

            ' if the parent folder has the name 'en' get its parent folder
            If directoryInfo.Name.Equals("en", StringComparison.OrdinalIgnoreCase) Then
                ' a file in an 'en' folder is searched from the parent, so sibling locale folders
                ' are found; for example Captions\en\x.xml also finds Captions\de\x.xml.
                directoryInfo = directoryInfo.Parent
            End If

            ' gets all files in the parent folder and sub folders so long as they 
            ' match the name of the currently selected legacy xml file. This should locate
            ' the same legacy file if it exists for other languages. 
            Dim legacySchemes As New List(Of espLanguage)
            ' the selected file itself is among the results, so it is imported under its own
            ' folder's language when that folder is a known locale.
            For Each legacyFile In directoryInfo.GetFiles(xmlFileName, SearchOption.AllDirectories)

                ' gets the language of the folder, or nothing if it is not a known locale.
                Dim language = GetLanguage(legacyFile.Directory.Name.ToLower())

                Dim legacyScheme As CustomSettingCaptionsScheme = Nothing
                ' files in folders that are not a known locale, or that cannot be read as legacy
                ' schemes, are skipped.
                If language IsNot Nothing AndAlso SerializationUtilities.TryReadXml(legacyFile.FullName, legacyScheme) Then

                    ' enables migrating captions made in previous versions (previous to 2012 Q4 release) 
                    ' so that they include a localized name.
                    ImportLegacyScheme(legacyScheme, language.Value)
                    legacySchemes.Add(language.Value)
                End If
            Next

            ' gets the language of the parent folder, or the selected language if there's none.
            Dim defaultLanguage = GetLanguage(directoryInfo.Name.ToLower())
            ' for example C:\Data\x.xml has the parent 'Data', which is no locale, so the language
            ' chosen in the combo box is used.
            If defaultLanguage Is Nothing Then defaultLanguage = CType(LanguageSelection.SelectedValue, espLanguage)
            ' skipping a language already imported keeps the selected file's captions from being
            ' added twice under the same language.
            If Not legacySchemes.Contains(defaultLanguage.Value) Then

                ' enables migrating captions made in previous versions (previous to 2012 Q4 release) 
                ' so that they include a localized name.
                ImportLegacyScheme(captionsScheme, defaultLanguage.Value)
                legacySchemes.Add(defaultLanguage.Value)
            End If

            ' notifies clients that the legacy file was detected
            If legacySchemes.Any() Then

                ' defines the list of language display names for the custom setting captions 
                Dim legacyLanguages = My.Resources.LegacyFormatXmlFileDetectedMessage & vbCr & vbLf
                legacySchemes.ForEach(Sub(item) legacyLanguages += vbCr & vbLf & LanguageNames(item))

                ' displays the list of language display names to the user
                MessageBox.Show(Me, legacyLanguages, My.Resources.LegacyFormatXmlFileDetectedCaption)
            Else

                ' displays an error message to the user
                MessageBox.Show(Me, My.Resources.LegacyFormatXmlFileDetectedError, My.Resources.LegacyFormatXmlFileDetectedCaption)
            End If

        Else
            MessageBox.Show(Me, My.Resources.UnableToReadFile, My.Application.Info.Title)
            Exit Sub
        End If

        ' gets the custom setting caption groups collection
        Dim customSettingCaptionGroups = activeCaptionsScheme.Groups

        ' if the custom setting caption groups collection has any groups
        ' set the active captions group to the first entry
        If customSettingCaptionGroups.Any() Then

            activeCaptionsGroup = customSettingCaptionGroups.First().Value

            SetEditControlsEnabled(False)

        Else
            ' otherwise, the collection is empty and one needs to be created
            activeCaptionsGroup = Nothing
        End If

        ' assign the data source to the controls, so they are populated with the correct values
        ' and associate the correct element in the datasource to the control
        SetDataSource()

        ' add the XML file name (without path) to the top of the form.
        SetFormFileNameDisplay(Path.GetFileName(activeXmlFilePath))

        ' enables the save functions
        SetSaveControlsEnabled(True)

        ' the scheme just read has no unsaved changes.
        unsavedChanges = False

    End Sub

    Private Sub RenameGroupMenuItem_Click(sender As Object, e As EventArgs) Handles RenameGroupMenuItem.Click

        ' prompts the user to input a group name
        Dim groupName = InputBox(My.Resources.EnterGroupName, My.Resources.AddTechnologyTypeGroup, activeCaptionsGroup.Name)

        ' exits the subroutine if nothing is specified
        If String.IsNullOrWhiteSpace(groupName) Then Exit Sub

        ' exits the subroutine re-naming would result in no change
        If groupName = activeCaptionsGroup.Name Then Exit Sub

        With activeCaptionsScheme.Groups

            ' displays an error message and exits the subroutine if the
            ' new group name specifies an existing group.
            If .ContainsKey(groupName) Then
                MessageBox.Show(Me, My.Resources.GroupExists, My.Application.Info.Title)
                Exit Sub
            End If

            Dim oldGroupName = activeCaptionsGroup.Name
            ' the dictionary key cannot change in place, so the entry is removed and added again
            ' under the new name.
            .Remove(oldGroupName)

            ' renaming the group involves removing and reinserting the group 
            ' to use the groups dictionary. 
            activeCaptionsGroup.Name = groupName
            .Add(groupName, activeCaptionsGroup)

            ' if the user renames the default group, stores the new name as
            ' the name of the default group.
            If activeCaptionsScheme.DefaultGroupName = oldGroupName Then
                activeCaptionsScheme.DefaultGroupName = groupName
            End If

            ' flags the new name, so closing or opening another scheme asks to save it.
            unsavedChanges = True

            ' updates the displayed property values
            SetDataSource()

        End With


    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click, SaveSchemeMenuItem.Click
        Save()
    End Sub

    Private Sub SaveAsButton_Click(sender As Object, e As EventArgs) Handles SaveAsButton.Click, SaveAsMenuItem.Click
        SaveAs(activeXmlFilePath)
    End Sub

    Private Sub TechnologyTypesGrid_SelectionChanged(sender As Object, e As EventArgs) Handles TechnologyTypesGrid.SelectionChanged

        ' the preview follows the selection only while the viewer is open.
        If Main.technologyViewer Is Nothing OrElse Not Main.technologyViewer.Visible Then Exit Sub

        ' views the newly selected technology type
        ViewTechnology(Me, TechnologyTypesGrid, lastPreviewUnit)

    End Sub

    Private Sub TechnologyTypeGroupSelection_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles TechnologyTypeGroupSelection.SelectionChangeCommitted

        ' the combo box text is the group's key in the scheme.
        If activeCaptionsScheme.Groups.TryGetValue(TechnologyTypeGroupSelection.Text, activeCaptionsGroup) Then

            ' sets the display information of the selected group
            SetSelectedObject()

            ' updates the current group selection index
            previousGroupSelectionIndex = TechnologyTypeGroupSelection.SelectedIndex

        Else

            ' clears the group selection.
            activeTechnologyTypeGroup = Nothing

            ' disables the 'Modify' button.
            EditGroupButton.Enabled = False

            ' nulls the previous group selection index.
            previousGroupSelectionIndex = Nothing

        End If

    End Sub

    Private Sub ViewTechnologyInch_Click(sender As Object, e As EventArgs) Handles ViewTechnologyInch.Click
        ViewTechnology(Me, TechnologyTypesGrid, espUnitType.espInch)
    End Sub

    Private Sub ViewTechnologyMetric_Click(sender As Object, e As EventArgs) Handles ViewTechnologyMetric.Click
        ViewTechnology(Me, TechnologyTypesGrid, espUnitType.espMetric)
    End Sub

    ''' <summary>
    ''' Enables migrating captions made in previous versions (previous to 2012 Q4 release) 
    ''' so that they include a localized name.
    ''' </summary>
    Private Sub ImportLegacyScheme(legacyScheme As CustomSettingCaptionsScheme, language As espLanguage)

        ' gets the collection of previous captions
        For Each legacyItem In legacyScheme.Groups

            ' stores a pointer that indicates the group.
            Dim legacyGroup = legacyItem.Value

            ' groups are matched by key across language files, so every language's captions end up
            ' in one shared group.
            Dim localizableGroup As ICustomSettingCaptionsGroupLocalizable

            ' checks whether the active scheme contains a matching technology type
            ' group. If not, the group is added to the active scheme.
            If Not activeCaptionsScheme.Groups.ContainsKey(legacyItem.Key) Then

                ' gets the legacy technology types
                With legacyGroup

                    ' add the group 
                    Dim technologyTypeGroup = activeCaptionsScheme.AddGroup(legacyItem.Key)

                    ' add the technology types to the group 
                    activeCaptionsScheme.AddTechnologyTypes(technologyTypeGroup, .TechnologyTypes.ToList())

                    ' the localizable group keeps the legacy group's kind and its
                    ' hide-empty-caption setting.
                    If TypeOf legacyGroup Is CustomSettingCaptionsGroupForCustomCycle Then
                        ' creates a localized custom setting captions group for custom cycle
                        localizableGroup = New CustomSettingCaptionsGroupForCustomCycleLocalizable(technologyTypeGroup, legacyGroup.HideCustomSettingsWithEmptyCaption)
                    ElseIf TypeOf legacyGroup Is CustomSettingCaptionsGroup Then
                        ' creates a localized custom setting captions group
                        localizableGroup = New CustomSettingCaptionsGroupLocalizable(technologyTypeGroup, legacyGroup.HideCustomSettingsWithEmptyCaption)
                    End If

                    activeCaptionsScheme.Groups.Add(legacyItem.Key, localizableGroup)

                End With
            Else

                ' gets the matching localized custom setting captions group.
                localizableGroup = activeCaptionsScheme.Groups(legacyItem.Key)

            End If

            ' adds custom settings in the current language to the 
            ' custom setting captions group.
            Dim localizedCaptions = localizableGroup.AddCaptions(language)
            ' captions are keyed like the legacy dictionary; each entry goes into the language
            ' added for this file.
            legacyGroup.Captions.CaptionDictionary.ToList().ForEach(Sub(entry) localizedCaptions.TrySetCaption(entry.Key, entry.Value))

        Next

    End Sub

    Private Function TrySaveChanges() As Boolean

        Select Case MessageBox.Show(Me, My.Resources.SaveChangesMessage, My.Resources.SaveChangesCaption, MessageBoxButtons.YesNoCancel)
            Case Windows.Forms.DialogResult.Yes
                ' a failed or cancelled save returns False, which also cancels the close, the new
                ' scheme or the open that asked for it.
                Return Save()
            Case Windows.Forms.DialogResult.No
                Return True
            Case Windows.Forms.DialogResult.Cancel
                Return False
        End Select

        ' any result other than Yes or No is treated like Cancel.
        Return False

    End Function

    Private Function Save() As Boolean

        ' asks for a file path if the active file path is not defined
        If String.IsNullOrWhiteSpace(activeXmlFilePath) Then Return SaveAs()

        ' an existing path is saved without asking.
        Return Save(activeXmlFilePath)
    End Function

    ''' <summary>
    ''' Asks the user for a machine project and saves the active, localized scheme for it.
    ''' </summary>
    ''' <param name="defaultPath">The initial file or folder of the save dialog.</param>
    ''' <returns>True if the scheme was saved.</returns>
    Private Function SaveAs(Optional defaultPath As String = Nothing) As Boolean

        ' specifies the initial file or folder as the data folder if the path is not defined.
        If (String.IsNullOrWhiteSpace(defaultPath)) Then defaultPath = dataFolder + Path.DirectorySeparatorChar

        ' show the user the file dialog 
        Dim xmlFile = FileUtilities.GetSaveFileName(".mprj", My.Resources.SaveSchemeSelectMachineProject, defaultPath, Nothing, False, False)
        ' the dialog picks a machine project (.mprj), and the captions file path is derived from
        ' it rather than being the chosen file.
        xmlFile = Global.CallaNia.Applications.CustomSettingCaptionManagement.GetCustomSettingCaptionsPath(xmlFile)

        ' exit the sub if the XML file is not defined or is defined poorly
        If Not String.IsNullOrWhiteSpace(xmlFile) Then Return Save(xmlFile)

        Return False

    End Function

    Private Function Save(xmlFileToSave As String) As Boolean

        ' the scheme is serialized to a temporary file first, so a serialization failure never
        ' touches the target file.
        Dim tempFile As String = Path.GetTempFileName
        Try
            SerializationUtilities.SerializeDataContract(activeCaptionsScheme, tempFile)
        Catch ex As Exception
            MessageBox.Show(Me, My.Resources.UnableToGenerateXmlOutput, My.Application.Info.Title)
            Return False
        End Try

        ' the target is replaced only after serialization succeeded; the active path, title and
        ' unsaved flag change only on success.
        If FileUtilities.TryOverwriteFile(tempFile, xmlFileToSave) Then

            activeXmlFilePath = xmlFileToSave
            SetFormFileNameDisplay(Path.GetFileName(activeXmlFilePath))
            unsavedChanges = False
            Return True

        Else

            MessageBox.Show(Me, My.Resources.UnableToWriteToSelectedFile, My.Application.Info.Title)
            Return False

        End If

    End Function

    Private Sub SetDataSource()

        ' if the active captions scheme contains a captions group, set the data source
        ' so that the front end (group selection combo box and analogous) displays
        ' values that reflect the back end (i.e. the captions scheme and group objects.

        Dim groups = activeCaptionsScheme.Groups

        If groups.Any Then

            ' the combo box lists the group names in dictionary order.
            TechnologyTypeGroupSelection.DataSource = groups.Keys.ToList()
            If activeCaptionsGroup IsNot Nothing Then

                ' passing the captions group to the values list search for the index. 
                TechnologyTypeGroupSelection.SelectedIndex = groups.Values.ToList().IndexOf(activeCaptionsGroup)

                ' updates the selected Captions Group
                SetSelectedObject()

            Else

                ' disables the Modify button and the Custom settings caption grid
                ClearSelectedObject()

            End If

        Else

            ' clears the controls when no group is available in the scheme.
            TechnologyTypeGroupSelection.DataSource = Nothing

            ' disables the Modify button and the Custom settings caption grid
            ClearSelectedObject()

        End If

    End Sub

    Private Sub SetEditControlsEnabled(Optional enabled As Boolean = True)
        DeleteGroupMenuItem.Enabled = enabled
        EditGroupButton.Enabled = enabled
        EditGroupMenuItem.Enabled = enabled
        RenameGroupMenuItem.Enabled = enabled
    End Sub

    Private Sub SetFormFileNameDisplay(fileName As String)
        ' the title reads as the resource title followed by " - [name]".
        Text = My.Resources.CustomSettingCaptionDesignerTitle & " - [" & fileName + "]"
    End Sub

    Private Sub SetSaveControlsEnabled(Optional enabled As Boolean = True)
        SaveButton.Enabled = enabled
        SaveAsButton.Enabled = enabled
        SaveSchemeMenuItem.Enabled = enabled
        SaveAsMenuItem.Enabled = enabled
    End Sub

    ''' <summary>
    ''' Clears the controls.
    ''' </summary>
    Private Sub ClearSelectedObject()
        CustomCaptionsGrid.SelectedObject = Nothing
        TechnologyTypesGrid.DataSource = Nothing
        SetEditControlsEnabled(False)
        SetViewTechnologyControlsVisible(False)
        ' the viewer is hidden only when it exists and is showing.
        If Main.technologyViewer Is Nothing OrElse Not Main.technologyViewer.Visible Then Exit Sub
        Main.technologyViewer.Hide()
    End Sub

    ''' <summary>
    ''' Sets the default culture.
    ''' </summary>
    Private Sub SetDefaultCulture(culture As CultureInfo)

        'Sets the default culture for this thread and it's children.
        ResourcesManager.SetCulture(culture)

        'Set the default culture.
        Dim parameters = New Object() {culture}
        ' SetField with Static and NonPublic writes the private shared field, so the instance
        ' passed as target is ignored.
        Dim flags = BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.SetField
        Dim type = GetType(CultureInfo)
        ' the list holds two spellings of each private CultureInfo field; a name the running
        ' runtime does not have throws, the empty Catch swallows it, and the loop still tries the
        ' rest.
        Dim fields = New String() {"s_userDefaultCulture", "s_userDefaultUICulture", "m_userDefaultCulture", "m_userDefaultUICulture"}
        For Each field In fields
            Try
                type.InvokeMember(field, flags, Nothing, culture, parameters)
            Catch
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Associates the selected object in a grid with a given element from the groups collection. 
    ''' </summary>
    Private Sub SetSelectedObject()

        ' gets the captions group for the currently selected group.
        With activeCaptionsGroup

            ' sets the default group name to the captions group box title
            CustomCaptionsGroup.Text = If(.Name = activeCaptionsScheme.DefaultGroupName, My.Resources.CustomCaptionsDefaultGroup, My.Resources.CustomCaptions)

            ' gets or adds the captions for the selected language.
            Dim selectedFormat As ICustomSettingCaptionsLocalizable = Nothing
            ' the combo box is bound to key/value pairs, so SelectedValue is the espLanguage.
            Dim language = CType(LanguageSelection.SelectedValue, espLanguage)
            ' the preview shows the captions of this language.
            Global.CallaNia.Applications.CustomSettingCaptionManagement.ActiveLanguage = language
            ' captions for a language are created the first time that language is shown for the
            ' group.
            If Not .LocalizedCaptions.TryGetValue(language, selectedFormat) Then
                selectedFormat = .AddCaptions(language)
            End If

            CustomCaptionsGrid.SelectedObject = selectedFormat

            ' used to initialize the technology types datagrid view.
            TechnologyTypesGrid.DataSource = TechnologyTypeDescriptorUtilities.GetTypeDescriptors(.TechnologyTypes)

            ' enables the edit controls
            SetEditControlsEnabled()

            ' shows the view technology controls if the group has technology types
            SetViewTechnologyControlsVisible(.TechnologyTypes.Any)

        End With

    End Sub

    ''' <summary>
    ''' Sets the visible status of the preview technology buttons.
    ''' </summary>
    ''' <param name="enabled">True to show the buttons.</param>
    Private Sub SetViewTechnologyControlsVisible(Optional enabled As Boolean = True)
        ViewTechnologyInch.Visible = enabled
        ViewTechnologyMetric.Visible = enabled
    End Sub

    ''' <summary>
    ''' Displays the 'Technologies Group Editor' form.
    ''' </summary>
    Private Sub ShowTechnologyTypeGroupEditor()

        If technologyTypeGroupEditor Is Nothing Then
            technologyTypeGroupEditor = New TechnologyTypeGroupEditor()
        End If

        With technologyTypeGroupEditor

            ' ShowDialog on an already visible form throws, so a visible editor is not shown
            ' again.
            If .Visible Then Exit Sub

            .BringToFront()

            ' the StartupForm is more interesting than the
            ' TechnologyTypeGroupEditor form and should always
            ' have the focus.
            ShowInTaskbar = False

            ' displays the TechnologyTypeEditor.
            .ShowDialog(Me)

            ' restored after the modal editor closes.
            ShowInTaskbar = True

        End With


    End Sub

#End Region

End Class
