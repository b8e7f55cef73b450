' A form that lets the user view and toggle which output types, part files and post processors
' take part in the active test configuration, one machine tool at a time. Choosing a machine tool
' binds the three checked lists to that tool's bindable collections and redraws their check
' states. Ticking an item writes its Enabled flag back to the configuration and clears the main
' form's test configuration selection. Size, location, window state and splitter distance are read
' from My.Settings on construction and saved on every close. A user close only hides the form, so
' the same instance is shown again through the Show overloads.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

Friend Class ConfigurationDetails
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Runs after InitializeComponent so the saved size and location replace the designer
        ' defaults.
        GetSettings()
        Icon = My.Resources.MachineTool1
        '
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Set only when MachineToolSelection changes index, and read by the part file and post
    ''' processor handlers, so it is Nothing until a machine tool has been selected.
    ''' </summary>
    Private currentMachineTool As MachineTool
    ''' <summary>
    ''' Raised while RefreshLists sets check states in code, so those changes are not written back
    ''' to the configuration and do not clear the main form's selection.
    ''' </summary>
    Private ignoreItemCheckEvent As Boolean
    ''' <summary>
    ''' Setting SelectedIndex before showing fires SelectedIndexChanged, which loads that tool's
    ''' lists. If the index is already selected, no event fires and the lists stay as they were.
    ''' </summary>
    Friend Overloads Sub Show(ByVal selectedIndex As Integer)
        MachineToolSelection.SelectedIndex = selectedIndex
        MyBase.Show()
    End Sub
    Friend Overloads Sub Show(ByVal selectedIndex As Integer, ByVal owner As IWin32Window)
        MachineToolSelection.SelectedIndex = selectedIndex
        MyBase.Show(owner)
    End Sub
    ''' <summary>
    ''' Hides and saves on every close reason. A user close is then cancelled to keep the instance
    ''' alive, while other reasons, such as application exit, let it close after saving.
    ''' </summary>
    Private Sub ConfigurationDetails_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Hide()
        SaveSettings()
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
    End Sub

    Private Sub ConfigurationDetails_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F5 Then Main.mainForm.RefreshData()
    End Sub
    ''' <summary>
    ''' Runs on every show, not only the first, so the saved splitter distance is applied again each
    ''' time the form reappears.
    ''' </summary>
    Private Sub ConfigurationDetails_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then
            ValidateScreenLocation(Me)
            SplitContainer1.SplitterDistance = My.Settings.ConfigurationDetailsSplitterDistance
        End If
    End Sub
    Private Sub GetSettings()
        With My.Settings
            Size = .ConfigurationDetailsSize
            ValidateScreenLocation(Me, .ConfigurationDetailsLocation, .ConfigurationDetailsWindowState)
        End With
    End Sub
    Friend Sub SaveSettings()
        With My.Settings
            .ConfigurationDetailsSplitterDistance = SplitContainer1.SplitterDistance
            .ConfigurationDetailsSize = Size
            .ConfigurationDetailsLocation = Location
            .ConfigurationDetailsWindowState = WindowState
            .Save()
        End With
    End Sub
    Private Sub AnyCheckedListBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OutputTypesList.KeyUp, PostProcessorList.KeyUp, PartFilesList.KeyUp
        CheckedListBoxKeyUp(sender, e)
    End Sub
    ''' <summary>
    ''' The shared context menu relabels its open item for the list it was opened on. Output types
    ''' have no file to open, so the item is hidden for them.
    ''' </summary>
    Private Sub ContextMenuCommon_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuCommon.Opening
        With OpenItem
            Select Case True
                Case CType(sender, ContextMenuStrip).SourceControl Is PostProcessorList
                    .Text = My.Resources.EditPost
                    .Visible = True
                Case CType(sender, ContextMenuStrip).SourceControl Is PartFilesList
                    .Text = My.Resources.OpenFile
                    .Visible = True
                Case CType(sender, ContextMenuStrip).SourceControl Is OutputTypesList
                    .Visible = False
            End Select
        End With
    End Sub
    Private Sub DisableAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisableAll.Click
        UncheckAllListItems(CType(GetSource(sender), CheckedListBox))
    End Sub

    Private Sub EnableAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableAll.Click
        CheckAllListItems(CType(GetSource(sender), CheckedListBox), True)
    End Sub
    Private Sub MachineToolSelection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MachineToolSelection.SelectedIndexChanged
        currentMachineTool = ConfigurationManager.ActiveTestConfiguration.MachineToolsBindable(MachineToolSelection.SelectedIndex)
        SetListDataSources()
        RefreshLists()
    End Sub
    ''' <summary>
    ''' Does nothing unless exactly one item is selected. A ".esprit" path opens in Esprit, and the
    ''' shared manager is created on first use. Any other path goes to the shell, and a
    ''' Win32Exception (for example, a file type with no associated program) is swallowed so the
    ''' form stays usable.
    ''' </summary>
    Private Sub OpenItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenItem.Click
        With CType(GetSource(sender), CheckedListBox)
            If .SelectedItems.Count <> 1 Then Exit Sub
            Dim path As String = CType(.SelectedItem, IPostTestElement).Path
            If HasExtension(path, ".esprit") Then
                If Main.EspritManager Is Nothing Then Main.EspritManager = Global.CallaNia.AnnexLibraries.EspritAnnex.EspritManager.GetEspritManager(EspritApplicationManager.EspritApplication)
                Dim fileSpec As String = path
                Dim openedDoc As Esprit.Document = Nothing
                EspritApplicationManager.TryOpenDocument(fileSpec, openedDoc)
            Else
                Try
                    Process.Start(path)
                Catch ex As Win32Exception
                End Try
            End If
        End With
    End Sub
    ''' <summary>
    ''' ItemCheck fires before the box changes, so NewValue gives the new state. Checked is 1, so
    ''' Enabled becomes True, and Unchecked is 0, so it becomes False. For example, ticking row 2
    ''' sets PostOutputTypesBindable(2).Enabled to True.
    ''' </summary>
    Private Sub OutputTypesList_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles OutputTypesList.ItemCheck
        If ignoreItemCheckEvent Then Exit Sub
        With e
            ConfigurationManager.ActiveTestConfiguration.PostOutputTypesBindable(.Index).Enabled = Convert.ToBoolean(CInt(.NewValue))
        End With
        ClearTestConfigurationSelection()
    End Sub

    ''' <summary>
    ''' The row index is used directly against currentMachineTool's collection, so this list must be
    ''' bound to that same collection for the indexes to match.
    ''' </summary>
    Private Sub PartFilesList_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles PartFilesList.ItemCheck
        If ignoreItemCheckEvent Then Exit Sub
        With e
            currentMachineTool.PartFilesBindable(.Index).Enabled = Convert.ToBoolean(CInt(.NewValue))
        End With
        ClearTestConfigurationSelection()
    End Sub

    Private Sub PostProcessorList_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles PostProcessorList.ItemCheck
        If ignoreItemCheckEvent Then Exit Sub
        With e
            currentMachineTool.PostProcessorsBindable(.Index).Enabled = Convert.ToBoolean(CInt(.NewValue))
        End With
        ClearTestConfigurationSelection()
    End Sub
    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click
        Main.mainForm.RefreshData()
    End Sub
    Sub ClearTestConfigurationSelection()
        Main.mainForm.ClearTestConfigurationSelection()
    End Sub
    ''' <summary>
    ''' The guard flag wraps all three redraws. Output types come from the configuration, and the
    ''' other two lists come from the current machine tool.
    ''' </summary>
    Private Sub RefreshLists()
        ignoreItemCheckEvent = True

        RefreshList(Of PostOutputType, BindingList(Of PostOutputType))(ConfigurationManager.ActiveTestConfiguration.PostOutputTypesBindable, OutputTypesList)
        With currentMachineTool
            RefreshList(Of PartFile, BindingList(Of PartFile))(.PartFilesBindable, PartFilesList)
            RefreshList(Of PostProcessor, BindingList(Of PostProcessor))(.PostProcessorsBindable, PostProcessorList)
        End With

        ignoreItemCheckEvent = False
    End Sub
    ''' <summary>
    ''' Binds the machine tool selector first, then the three lists for whichever machine tool is
    ''' current.
    ''' </summary>
    Friend Sub SetDataSources()
        SetSelectionDataSources()
        SetListDataSources()
    End Sub
    ''' <summary>
    ''' Output types belong to the whole active configuration, while part files and post processors
    ''' belong to the selected machine tool. Each list displays the items' Name.
    ''' </summary>
    Private Sub SetListDataSources()
        SetDataSource(ConfigurationManager.ActiveTestConfiguration.PostOutputTypesBindable, OutputTypesList, "Name")
        With currentMachineTool
            SetDataSource(.PartFilesBindable, PartFilesList, "Name")
            SetDataSource(.PostProcessorsBindable, PostProcessorList, "Name")
        End With
    End Sub
    Private Sub SetSelectionDataSources()
        With ConfigurationManager.ActiveTestConfiguration
            SetDataSource(.MachineToolsBindable, MachineToolSelection, "Name")
        End With
    End Sub
End Class
