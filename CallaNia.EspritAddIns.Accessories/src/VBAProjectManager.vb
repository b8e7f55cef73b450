' Compares the VBA project of a shared global file with the VBA project of the active document and
' shows them side by side in two list boxes. The user can copy, delete or export selected
' components or references between the two. Each refresh reloads both projects and reads every
' component and reference into slot 0 of paired dictionary arrays. For filtered views it sorts
' items by name into common, identical and unique sets, where slot 0 holds global entries and slot
' 1 holds local ones. The chosen set goes into slot 1 of the source arrays and is bound to the
' lists. Copy, delete and export reread the projects first, act on the active list's selection,
' then refresh.
Imports System.IO
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports VBIDE = Microsoft.Vbe.Interop

''' <summary>
''' This class defines the form to manage macros, modules, class modules, user forms and code between multiple files.
''' </summary>
Friend Class VBAProjectManager
  Inherits Form

#Region " Constructors "

  Public Sub New()
    InitializeComponent()
  End Sub

#End Region

#Region " Fields "

  Private formManager As FormManager
  ''' <summary>
  ''' Bound to cboComponentType as Key/Value pairs. Code elsewhere compares the combo's
  ''' SelectedIndex directly with ComponentType values, so the insertion order here must match the
  ''' enum order (References is index 5).
  ''' </summary>
  Private ReadOnly ComponentTypeCaption As Dictionary(Of ComponentType, String) =
    New Dictionary(Of ComponentType, String) From {
        {ComponentType.AllModules, My.Resources.VbaAllModuleTypes},
        {ComponentType.ClassModules, My.Resources.VbaClassModules},
        {ComponentType.Designers, My.Resources.VbaDesigners},
        {ComponentType.Forms, My.Resources.VbaForms},
        {ComponentType.StandardModules, My.Resources.VbaStandardModules},
        {ComponentType.References, My.Resources.VbaReferencesOnly}
        }
  ''' <summary>
  ''' Bound to cboComponentFilter the same way. SelectedIndex is compared with ComponentFilter
  ''' values, so this order must match that enum's order.
  ''' </summary>
  Private ReadOnly ComponentFilterCaption As Dictionary(Of ComponentFilter, String) =
    New Dictionary(Of ComponentFilter, String) From {
        {ComponentFilter.All, My.Resources.VbaFilterAllItems},
        {ComponentFilter.CommonNotIdentical, My.Resources.VbaFilterCommonNotIdentical},
        {ComponentFilter.IdenticalOnly, My.Resources.VbaFilterIdenticalOnly},
        {ComponentFilter.UniqueToEachProject, My.Resources.VbaFilterUniqueToEachProject}
        }
  ''' <summary>
  ''' The list box the user last released a key or mouse button on. Context-menu actions act on its
  ''' SelectedItems.
  ''' </summary>
  Private activeList As ListBox
  Private exportFolder As String
  ''' <summary>
  ''' True when activeList is the global list. Copy sends items to the opposite project, and delete
  ''' removes them from this same one.
  ''' </summary>
  Private globalListActive As Boolean
  ''' <summary>
  ''' Kept in step with the type combo showing References. It decides which comparison RefreshLists
  ''' runs and whether Export is offered.
  ''' </summary>
  Private referencesActive As Boolean
  Private globalProject As VBIDE.VBProject
  Private localProject As VBIDE.VBProject
  ''' <summary>
  ''' Two-slot arrays. Slot 0 holds everything read from the project, and slot 1 holds the filtered
  ''' view that RefreshLists binds. With filter All, both slots refer to the same dictionary.
  ''' </summary>
  Private ReadOnly globalComponents(1) As Dictionary(Of String, VBIDE.VBComponent)
  Private ReadOnly localComponents(1) As Dictionary(Of String, VBIDE.VBComponent)
  Private ReadOnly globalReferences(1) As Dictionary(Of String, VBIDE.Reference)
  Private ReadOnly localReferences(1) As Dictionary(Of String, VBIDE.Reference)
  ''' <summary>
  ''' Each array pairs slot 0 (global-project entries) with slot 1 (local-project entries).
  ''' ClearDictionaries creates them on first use, and the Find methods refill them.
  ''' </summary>
  Private commonComponents, identicalComponents, uniqueComponents As Dictionary(Of String, VBIDE.VBComponent)()
  Private commonReferences, identicalReferences, uniqueReferences As Dictionary(Of String, VBIDE.Reference)()
  ''' <summary>
  ''' The last non-blank document name passed in. GetProjects shows it as the local group caption.
  ''' </summary>
  Private localProjectFileName As String

#End Region

#Region " Properties "

  ''' <summary>
  ''' Creates the shortcut key click actions once and stores them in the private _ShortcutKeyClickActions field.
  ''' Returns the _ShortcutKeyClickActions dictionary field.
  ''' </summary>
  Private ReadOnly Property ShortcutKeyClickActions As Dictionary(Of Keys, Action)
    Get
      ' Built once, on first access, from the context menu items. Later calls return the same
      ' dictionary.
      If _ShortcutKeyClickActions Is Nothing Then
        FormControlUtilities.AddShortcutKeyClickActions(mnuProjectListBoxContext.Items, _ShortcutKeyClickActions)
      End If
      Return _ShortcutKeyClickActions
    End Get
  End Property
  Private _ShortcutKeyClickActions As Dictionary(Of Keys, Action)

#End Region

#Region " Ancestor overrides "

  ''' <summary>
  ''' Saves the current settings and cancels the close if the close reason is UserClosing.
  ''' </summary>
  Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
    ' Settings are saved on every close. A user close becomes a Hide, so this instance and its
    ' fields survive until the next show; other close reasons let the form close.
    MyBase.OnFormClosing(e)
    SaveSettings()
    If e.CloseReason = CloseReason.UserClosing Then
      e.Cancel = True
      Hide()
    End If
  End Sub
  ''' <summary>
  ''' Handled is set before the base call, so the request counts as answered by the add-in's own
  ''' help.
  ''' </summary>
  Protected Overrides Sub OnHelpRequested(ByVal hevent As HelpEventArgs)
    Connect.HelpManager.ShowHelp(Me)
    hevent.Handled = True
    MyBase.OnHelpRequested(hevent)
  End Sub

  ''' <summary>
  ''' Makes settings adjustments and populates list boxes.
  ''' </summary>
  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)

    ' The caption shows in the combo and the enum key is the value. Restoring SelectedIndex from
    ' settings relies on the caption order matching the enum.
    With cboComponentType
      .DisplayMember = "Value"
      .ValueMember = "Key"
      .DataSource = ComponentTypeCaption.ToList
      .SelectedIndex = My.Settings.VBAProjectManagerComponentType
      ' Set here so the first refresh already knows whether references are shown; Export is hidden
      ' for references.
      referencesActive = .SelectedIndex = ComponentType.References
      mnuExport.Available = Not referencesActive
    End With
    With cboComponentFilter
      .DisplayMember = "Value"
      .ValueMember = "Key"
      .DataSource = ComponentFilterCaption.ToList
      .SelectedIndex = My.Settings.VBAProjectManagerComponentFilter
    End With

    Icon = My.Resources.VbaProjectManager
    formManager = New FormManager(Me, My.Settings, True)
    exportFolder = My.Settings.VBAProjectManagerExportFolder
    ' Falls back to the folder that contains the global project file when the saved export folder
    ' is blank or no longer exists.
    If String.IsNullOrWhiteSpace(exportFolder) OrElse Not Directory.Exists(exportFolder) Then exportFolder = Path.GetDirectoryName(ApplicationUtilities.GetFileDirectory(EspritConstants.espFileType.espTECH))
  End Sub
  Protected Overrides Sub OnShown(ByVal e As EventArgs)
    MyBase.OnShown(e)
    ' The form stays disabled while loading; RefreshLists sets Enabled back to True only when it
    ' completes. With no document, the name passed is Nothing and the stored local name is kept.
    Enabled = False
    Try
      RefreshLists(EspritAddIn.Document?.Name)
    Catch ex As Exception
    End Try
  End Sub
  Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
    If Visible Then GetSettings()
    MyBase.OnVisibleChanged(e)
  End Sub
  Private Sub GetSettings()
    ' Only adjusts MinimumSize for the resource culture whose LCID is 1031.
    Dim settings As My.MySettings = My.Settings
    ' Temporary workaround. The LCIDs should be part of the CultureInfo class.
    If My.Resources.Culture IsNot Nothing AndAlso My.Resources.Culture.LCID = 1031 Then MinimumSize = New Size(400, 225)
  End Sub
  ''' <summary>
  ''' Saves application settings.
  ''' </summary>
  Private Sub SaveSettings()
    With My.Settings
      ' Indexes are stored rather than captions; OnLoad assigns them back as SelectedIndex.
      .VBAProjectManagerComponentFilter = cboComponentFilter.SelectedIndex
      .VBAProjectManagerComponentType = cboComponentType.SelectedIndex
      .VBAProjectManagerExportFolder = exportFolder
      .Save()
    End With
  End Sub

#End Region

#Region " Control event handlers "

#Region " Drop down lists "

  Private Sub cboComponentFilter_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cboComponentFilter.SelectionChangeCommitted
    'acts like the form is being loaded again because the lists get filled in the same way
    RefreshLists()
  End Sub

  Private Sub cboComponentType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cboComponentType.SelectionChangeCommitted
    ' Same test as comparing with ComponentType.References, whose value is 5.
    referencesActive = cboComponentType.SelectedIndex = 5
    'acts like the form is being loaded again because the lists get filled in the same way
    mnuExport.Available = Not referencesActive
    RefreshLists()
  End Sub

#End Region

#Region " List boxes "

  ''' <summary>
  ''' Each key or mouse release makes this list the active one and re-evaluates the menu item states
  ''' from its selection.
  ''' </summary>
  Private Sub lstGlobalProject_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lstGlobalProject.KeyUp
    SetActiveList(lstGlobalProject)
    CommonKeyUp(e)
  End Sub

  Private Sub lstGlobalProject_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstGlobalProject.MouseUp
    SetActiveList(lstGlobalProject)
  End Sub

  Private Sub lstLocalProject_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lstLocalProject.KeyUp
    SetActiveList(lstLocalProject)
    CommonKeyUp(e)
  End Sub

  Private Sub lstLocalProject_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstLocalProject.MouseUp
    SetActiveList(lstLocalProject)
  End Sub
  ''' <summary>
  ''' KeyData includes modifiers, so Ctrl+A and A are different keys. A match runs the same action
  ''' as clicking that menu item, and Handled stops further processing.
  ''' </summary>
  Private Sub CommonKeyUp(ByRef e As KeyEventArgs)
    Dim action As Action = Nothing
    If ShortcutKeyClickActions.TryGetValue(e.KeyData, action) Then
      action.Invoke()
      e.Handled = True
    End If
  End Sub

#End Region

#End Region

#Region " Menu item event handlers "

#Region " List box context menu "

  Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopy.Click
    ' Projects are reread because either one may have changed while the form was open. If either
    ' project is unusable, the form hides instead of acting.
    If Not GetProjects() Then
      Hide()
      Exit Sub
    End If
    Enabled = False
    ' Copy targets the opposite project: items from the global list go into the local project, and
    ' the reverse.
    Dim diProject = If(globalListActive, localProject, globalProject)
    If cboComponentType.SelectedIndex = ComponentType.References Then
      GetReferences()
      ' Each selected item is a KeyValuePair from the bound list, so its Value is the Reference or
      ' VBComponent handed to the copy helper.
      For Each item As KeyValuePair(Of String, VBIDE.Reference) In activeList.SelectedItems
        VbeUtilities.TryCopyReference(item.Value, diProject, Nothing)
      Next
    Else
      GetComponents()
      For Each item As KeyValuePair(Of String, VBIDE.VBComponent) In activeList.SelectedItems
        VbeUtilities.TryCopyComponent(item.Value, diProject, Nothing)
      Next
    End If
    ' Rebinding both lists shows the copied items and re-enables the form.
    RefreshLists()
  End Sub

  Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDelete.Click
    ' Any answer other than Cancel counts as confirmation.
    If Connect.HelpManager.ShowMessage(Me, My.Resources.VbaProjectManagerConfirmDeleteMessage, My.Resources.VbaProjectManagerConfirmDeleteCaption, MessageBoxButtons.OKCancel) <> DialogResult.Cancel Then
      If Not GetProjects() Then
        Hide()
        Exit Sub
      End If
      Enabled = False
      ' Unlike copy, removal happens in the project that owns the active list.
      Dim diProject = If(globalListActive, globalProject, localProject)
      If cboComponentType.SelectedIndex = ComponentType.References Then
        GetReferences()
        For Each item As KeyValuePair(Of String, VBIDE.Reference) In activeList.SelectedItems
          diProject.References.Remove(item.Value)
        Next
      Else
        GetComponents()
        For Each item As KeyValuePair(Of String, VBIDE.VBComponent) In activeList.SelectedItems
          diProject.VBComponents.Remove(item.Value)
        Next
      End If
      RefreshLists()
    End If
  End Sub

  Private Sub mnuExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExport.Click
    ' Only components can be exported; for references this handler does nothing.
    If cboComponentType.SelectedIndex <> ComponentType.References Then
      Dim folderName As String = FileUtilities.GetSaveToFolderName(My.Resources.VbaSelectFolderForExport, exportFolder)
      ' A blank folder name from the dialog leaves exportFolder unchanged and exports nothing.
      ' Otherwise the folder is remembered and saved on close.
      If Not String.IsNullOrWhiteSpace(folderName) Then
        exportFolder = folderName
        If Not GetProjects() Then
          Hide()
          Exit Sub
        End If
        Enabled = False
        GetComponents()
        For Each item As KeyValuePair(Of String, VBIDE.VBComponent) In activeList.SelectedItems
          VbeUtilities.TryExportComponent(item.Value, folderName)
        Next
        RefreshLists()
      End If
    End If
  End Sub

  Private Sub mnuHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelp.Click
    Connect.HelpManager.ShowHelp(Me)
  End Sub
  Private Sub mnuProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuProperties.Click

  End Sub

  Private Sub mnuRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRefresh.Click
    RefreshLists()
  End Sub

  Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectAll.Click
    FormControlUtilities.SelectAll(activeList)
  End Sub

#End Region

#End Region

#Region " Private methods "

  ''' <summary>
  ''' ByRef lets the first call create the two-slot array. Later calls clear both slots in place.
  ''' Slot 1 views in RefreshLists may refer to these same dictionaries, so clearing also empties
  ''' those views until they are reassigned.
  ''' </summary>
  Private Sub ClearDictionaries(Of T)(ByRef dictionaryArray As Dictionary(Of String, T)())
    If dictionaryArray Is Nothing Then
      dictionaryArray = {New Dictionary(Of String, T), New Dictionary(Of String, T)}
    Else
      dictionaryArray(0).Clear()
      dictionaryArray(1).Clear()
    End If
  End Sub

  Private Sub ClearLists()
    ' Unbinds both lists before a reload; Disable also uses this.
    lstGlobalProject.DataSource = Nothing
    lstLocalProject.DataSource = Nothing
  End Sub

  ''' <summary>
  ''' Identical components are in both projects and have identical definitions.
  ''' Common components are also in both projects, but their definitions are not identical.
  ''' Unique components exist in the global project only, or in the local project only.
  ''' </summary>
  Private Sub FindIdenticalComponents()
    'should be called after both lists of controls have been set

    ClearDictionaries(commonComponents)
    ClearDictionaries(identicalComponents)
    ClearDictionaries(uniqueComponents)

    ' Matching is by dictionary key. Example: global {A, B, C} and local {B, C, D}, with B's code
    ' equal and C's different. Then identical is {B}/{B}, common is {C}/{C}, local unique is {D},
    ' and the line below leaves global unique as {A}.
    For Each _item As KeyValuePair(Of String, VBIDE.VBComponent) In localComponents(0)
      Dim match As VBIDE.VBComponent = Nothing
      If globalComponents(0).TryGetValue(_item.Key, match) Then
        If Identical(_item.Value, match) Then
          identicalComponents(0).Add(match.Name, match)
          identicalComponents(1).Add(_item.Key, _item.Value)
        Else
          commonComponents(0).Add(match.Name, match)
          commonComponents(1).Add(_item.Key, _item.Value)
        End If
      Else
        uniqueComponents(1).Add(_item.Key, _item.Value)
      End If
    Next
    'next part should catch everything from key and exclude both _common and _identical - what remains is unique to the global class
    uniqueComponents(0) = globalComponents(0).Except(commonComponents(0).ToList).Except(identicalComponents(0).ToList).ToDictionary(Function(_item) _item.Key, Function(_item) _item.Value)
  End Sub

  Private Sub FindIdenticalReferences()
    'should be called after both lists of controls have been set

    ClearDictionaries(commonReferences)
    ClearDictionaries(identicalReferences)
    ClearDictionaries(uniqueReferences)

    ' Same classification as for components, but a match is decided by the Reference overload of
    ' Identical.
    For Each _item As KeyValuePair(Of String, VBIDE.Reference) In localReferences(0)
      Dim match As VBIDE.Reference = Nothing
      If globalReferences(0).TryGetValue(_item.Key, match) Then
        If Identical(_item.Value, match) Then
          identicalReferences(0).Add(match.Name, match)
          identicalReferences(1).Add(_item.Key, _item.Value)
        Else
          commonReferences(0).Add(match.Name, match)
          commonReferences(1).Add(_item.Key, _item.Value)
        End If
      Else
        uniqueReferences(1).Add(_item.Key, _item.Value)
      End If
    Next
    'next part should catch everything from key and exclude both _common and _identical - what remains is unique to the global class
    uniqueReferences(0) = globalReferences(0).Except(commonReferences(0).ToList).Except(identicalReferences(0).ToList).ToDictionary(Function(_item) _item.Key, Function(_item) _item.Value)

  End Sub
  ''' <summary>
  ''' A Nothing project is reported with the multiple-instances message, and a locked
  ''' (password-protected) project cannot be read. Either case returns False so the caller stops;
  ''' caption titles the message box.
  ''' </summary>
  Private Function Accessible(ByVal project As VBIDE.VBProject, caption As String) As Boolean
    If project Is Nothing Then
      Connect.HelpManager.ShowMessage(Me, My.Resources.VbaMultipleInstancesNotSupportedEspritEdge, caption)
      Return False
    End If
    If project.Protection = VBIDE.vbext_ProjectProtection.vbext_pp_locked Then
      Connect.HelpManager.ShowMessage(Me, My.Resources.VbaProjectIsPasswordProtected, caption)
      Return False
    End If
    Return True
  End Function
  ''' <summary>
  ''' Global project is the shared project file and local project is the active document.
  ''' </summary>
  Private Function GetProjects() As Boolean
    ' Captions are cleared first, so a failed load leaves the group boxes blank.
    grpGlobalProject.Text = Nothing
    grpLocalProject.Text = Nothing
    Dim fileName As String = ApplicationUtilities.GetFileDirectory(EspritConstants.espFileType.espTECH)
    ' The global file must exist. When it is read-only, only a warning is shown and globalProject
    ' is not reread.
    If File.Exists(fileName) Then
      If Not FileUtilities.IsReadOnly(fileName) Then
        globalProject = VbeUtilities.GetGlobalProject()
        If Not Accessible(globalProject, My.Resources.VbaUnableToAccessGlobalProject) Then Return False
      Else
        Connect.HelpManager.ShowWarning(Me, My.Resources.VbaGlobalProjectIsReadOnlyWarning, My.Resources.VbaProjectManagerToolTip)
      End If
      grpGlobalProject.Text = Path.GetFileName(VbeUtilities.GetProjectFileName(globalProject))
      If String.IsNullOrWhiteSpace(grpGlobalProject.Text) Then grpGlobalProject.Text = My.Resources.VbaProjectManagerDefaultGlobalProjectName
    Else
      Connect.HelpManager.ShowError(Me, My.Resources.VbaGlobalProjectDoesNotExistError, My.Resources.VbaProjectManagerToolTip)
      Return False
    End If

    ' A local project exists only while a document is open.
    If EspritAddIn.Document IsNot Nothing Then
      localProject = VbeUtilities.GetLocalProject()
      If Not Accessible(localProject, My.Resources.VbaUnableToAccessLocalProject) Then Return False
      grpLocalProject.Text = localProjectFileName
      If String.IsNullOrWhiteSpace(grpLocalProject.Text) Then grpLocalProject.Text = My.Resources.VbaProjectManagerDefaultLocalProjectNameEspritEdge
    Else
      Connect.HelpManager.ShowError(Me, My.Resources.VbaDocumentNullErrorEspritEdge, My.Resources.VbaProjectManagerToolTip)
      Return False
    End If
    Return True
  End Function

  Private Sub GetComponents()
    ' Each call replaces slot 0 with freshly read dictionaries, so the comparisons see the
    ' projects' current state.
    globalComponents(0) = VbeUtilities.GetComponents(globalProject)
    localComponents(0) = VbeUtilities.GetComponents(localProject)
  End Sub

  Private Sub GetReferences()
    globalReferences(0) = VbeUtilities.GetReferences(globalProject)
    localReferences(0) = VbeUtilities.GetReferences(localProject)
  End Sub

  ''' <summary>
  ''' Compares code modules line by line and returns True if the code is identical in both.
  ''' </summary>
  Private Function Identical(ByVal codeModule1 As VBIDE.CodeModule, ByVal codeModule2 As VBIDE.CodeModule) As Boolean
    With codeModule1
      ' The cheap count checks run before reading any text. Lines(1, n) returns all n lines as one
      ' string. Letter case is ignored, so modules differing only in 'Dim x' versus 'dim X' count
      ' as identical.
      If .CountOfDeclarationLines <> codeModule2.CountOfDeclarationLines Then
        Return False
      ElseIf .CountOfLines <> codeModule2.CountOfLines Then
        Return False
      End If
      Return String.Equals(.Lines(1, .CountOfLines), codeModule2.Lines(1, codeModule2.CountOfLines), StringComparison.OrdinalIgnoreCase)
    End With
  End Function

  ''' <summary>
  ''' Returns True if the code and properties are identical.
  ''' </summary>
  Private Function Identical(ByVal component1 As VBIDE.VBComponent, ByVal component2 As VBIDE.VBComponent) As Boolean
    With component1
      ' Type and the exact-case name must both match before the code is compared.
      If .Type <> component2.Type Then
        Return False
      ElseIf Not String.Equals(.Name, component2.Name) Then
        Return False
      End If
      Return Identical(.CodeModule, component2.CodeModule)
    End With
  End Function
  ''' <summary>
  ''' Compares two references on an ingredient by ingredient basis.
  ''' </summary>
  Private Function Identical(ByVal reference1 As VBIDE.Reference, ByVal reference2 As VBIDE.Reference) As Boolean
    With reference1
      ' Every property is compared exactly (ordinal, case-sensitive): GUID, major and minor
      ' version, name, type and full path.
      If Not String.Equals(.Guid, reference2.Guid) Then Return False
      If .Major <> reference2.Major Then Return False
      If .Minor <> reference2.Minor Then Return False
      If Not String.Equals(.Name, reference2.Name) Then Return False
      If .Type <> reference2.Type Then Return False
      Return String.Equals(.FullPath, reference2.FullPath)
    End With
  End Function
  ''' <summary>
  ''' Refreshes the groupbox header for the local project if renaming or first save as.
  ''' </summary>
  Private Sub RefreshLocalProjectFileName(ByVal localProjectFileName As String)
    ' Blank names are ignored, so a document without a name keeps the previous caption.
    If Not String.IsNullOrWhiteSpace(localProjectFileName) Then
      Me.localProjectFileName = localProjectFileName
      grpLocalProject.Text = localProjectFileName
    End If
  End Sub
  ''' <summary>
  ''' Tries to get a new local project file name before refreshing the lists.
  ''' </summary>
  Private Sub RefreshLists(localProjectFileName As String)
    ' Same blank-name rule as RefreshLocalProjectFileName, followed by a full refresh.
    If Not String.IsNullOrWhiteSpace(localProjectFileName) Then
      Me.localProjectFileName = localProjectFileName
    End If
    RefreshLists()
  End Sub

  Private Sub RefreshLists()

    ' Sequence: unbind, reload the projects (hiding the form if either is unusable), read
    ' components and references, choose slot 1 by filter, then bind. Enabled is restored only at
    ' the end.
    ClearLists()

    If Not GetProjects() Then
      Hide()
      Exit Sub
    End If
    Enabled = False

    GetComponents()
    GetReferences()


    ' Only the kind being shown gets a fresh slot 1. The other kind keeps its earlier view, which
    ' is not bound.
    If referencesActive Then
      Select Case cboComponentFilter.SelectedIndex
        Case ComponentFilter.All
          globalReferences(1) = globalReferences(0)
          localReferences(1) = localReferences(0)
        Case ComponentFilter.CommonNotIdentical
          FindIdenticalReferences()
          globalReferences(1) = commonReferences(0)
          localReferences(1) = commonReferences(1)
        Case ComponentFilter.IdenticalOnly
          FindIdenticalReferences()
          globalReferences(1) = identicalReferences(0)
          localReferences(1) = identicalReferences(1)
        Case ComponentFilter.UniqueToEachProject
          FindIdenticalReferences()
          globalReferences(1) = uniqueReferences(0)
          localReferences(1) = uniqueReferences(1)
      End Select
    Else
      Select Case cboComponentFilter.SelectedIndex
        Case ComponentFilter.All
          globalComponents(1) = globalComponents(0)
          localComponents(1) = localComponents(0)
        Case ComponentFilter.CommonNotIdentical
          FindIdenticalComponents()
          globalComponents(1) = commonComponents(0)
          localComponents(1) = commonComponents(1)
        Case ComponentFilter.IdenticalOnly
          FindIdenticalComponents()
          globalComponents(1) = identicalComponents(0)
          localComponents(1) = identicalComponents(1)
        Case ComponentFilter.UniqueToEachProject
          FindIdenticalComponents()
          globalComponents(1) = uniqueComponents(0)
          localComponents(1) = uniqueComponents(1)
      End Select
    End If

    lstGlobalProject.DisplayMember = "Key"
    lstLocalProject.DisplayMember = "Key"
    lstGlobalProject.ValueMember = "Value"
    lstLocalProject.ValueMember = "Value"

    ' AllModules and References bind slot 1 directly. The other types narrow the component view to
    ' one VBE component type.
    Select Case cboComponentType.SelectedIndex
      Case ComponentType.AllModules
        lstGlobalProject.DataSource = globalComponents(1).ToList
        lstLocalProject.DataSource = localComponents(1).ToList
      Case ComponentType.References
        lstGlobalProject.DataSource = globalReferences(1).ToList
        lstLocalProject.DataSource = localReferences(1).ToList
      Case ComponentType.ClassModules
        RefreshLists(VBIDE.vbext_ComponentType.vbext_ct_ClassModule)
      Case ComponentType.Designers
        RefreshLists(VBIDE.vbext_ComponentType.vbext_ct_ActiveXDesigner)
      Case ComponentType.Forms
        RefreshLists(VBIDE.vbext_ComponentType.vbext_ct_MSForm)
      Case ComponentType.StandardModules
        RefreshLists(VBIDE.vbext_ComponentType.vbext_ct_StdModule)
    End Select

    Enabled = True
  End Sub

  Private Sub RefreshLists(ByVal matchingType As VBIDE.vbext_ComponentType)
    ' Example: with Class Modules chosen and slot 1 holding {Module1, Class1, UserForm1}, only
    ' Class1 is bound.
    lstGlobalProject.DataSource = (From item As KeyValuePair(Of String, VBIDE.VBComponent) In globalComponents(1) Where item.Value.Type = matchingType).ToList
    lstLocalProject.DataSource = (From item As KeyValuePair(Of String, VBIDE.VBComponent) In localComponents(1) Where item.Value.Type = matchingType).ToList
  End Sub

  Private Sub SetActiveList(ByVal listBox As ListBox)

    ' Called from every key and mouse release on either list, keeping the active list and the menu
    ' states current.
    activeList = listBox
    globalListActive = listBox Is lstGlobalProject
    SetContextMenuItemsEnabled(listBox)

  End Sub

  ''' <summary>
  ''' Enables context menu items that are valid for the current list box.
  ''' </summary>
  ''' <param name="listBox">The selected list box. This one will be the focused active list.</param>
  Private Sub SetContextMenuItemsEnabled(ByVal listBox As ListBox)
    activeList = listBox
    ' Properties is enabled only for exactly one selected item, and Export never for references.
    ' Counts above one otherwise behave like one.
    Select Case listBox.SelectedItems.Count
      Case Is > 1
        mnuCopy.Enabled = True
        mnuDelete.Enabled = True
        mnuExport.Enabled = Not referencesActive
        mnuProperties.Enabled = False
      Case 0
        mnuCopy.Enabled = False
        mnuDelete.Enabled = False
        mnuExport.Enabled = False
        mnuProperties.Enabled = False
      Case 1
        mnuCopy.Enabled = True
        mnuDelete.Enabled = True
        mnuExport.Enabled = Not referencesActive
        mnuProperties.Enabled = True
    End Select
  End Sub

#End Region

#Region " Friend methods "

  ''' <summary>
  ''' Takes a Form so outside callers need only a Form reference. It does nothing when the form is
  ''' null or being disposed; otherwise it unbinds the lists and disables the form.
  ''' </summary>
  Friend Shared Sub Disable(ByVal vbaProjectManager As Form)
    If FormUtilities.IsNullOrDisposingOrDisposed(vbaProjectManager) Then Exit Sub
    With CType(vbaProjectManager, VBAProjectManager)
      .ClearLists()
      .Enabled = False
    End With
  End Sub

  Friend Shared Sub RefreshLists(ByVal vbaProjectManager As Form)
    If FormUtilities.IsNullOrDisposingOrDisposed(vbaProjectManager) Then Exit Sub
    With CType(vbaProjectManager, VBAProjectManager)
      ' Skipped while the form is hidden. Otherwise the document name is refreshed before the
      ' lists.
      If .Visible Then .RefreshLists(EspritAddIn.Document.Name)
    End With
  End Sub

  Friend Shared Sub UpdateName(ByVal vbaProjectManager As Form)
    If FormUtilities.IsNullOrDisposingOrDisposed(vbaProjectManager) Then Exit Sub
    ' Updates only the local caption after a rename or first save; the lists are not reloaded.
    CType(vbaProjectManager, VBAProjectManager).RefreshLocalProjectFileName(EspritAddIn.Document.Name)
  End Sub

#End Region

#Region " Nested Types "

  ''' <summary>
  ''' Values must follow the order of ComponentFilterCaption, because combo indexes are compared
  ''' with them.
  ''' </summary>
  Private Enum ComponentFilter As Integer
    All
    CommonNotIdentical
    IdenticalOnly
    UniqueToEachProject
  End Enum

  ''' <summary>
  ''' Values must follow the order of ComponentTypeCaption; References is 5.
  ''' </summary>
  Private Enum ComponentType As Integer
    AllModules
    ClassModules
    Designers
    Forms
    StandardModules
    References
  End Enum

#End Region

End Class
