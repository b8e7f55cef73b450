' Provides a dialog for moving technology types between an available list and the active group of
' the shared captions scheme, with each list shown as a grid of type descriptors. The constructor
' restores the saved window size and location and binds the filter combo to the preset captions.
' Each time the form is shown, it sets its title and the hide checkbox and rebuilds both grids.
' Add and Remove gather the selected rows' types, pass them to the scheme, rebuild both grids,
' reselect the moved types on the other side and set the change flags. On a user close, an empty
' group is checked against the scheme's default group name, which can cancel the close or clear
' the active group.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritConstants
Imports System.Threading

''' <summary>
''' The form reads and writes shared state it does not own: activeCaptionsScheme,
''' activeTechnologyTypeGroup, activeCaptionsGroup and the two change flags. The scheme and the
''' technology type group must be set before the form is shown, because both are dereferenced
''' without null checks.
''' </summary>
Public Class TechnologyTypeGroupEditor
    ''' <summary>
    ''' Holds the last preset chosen by index. When the combo has no selected index, typed text is
    ''' applied on top of this preset. Until a preset is first applied, it holds the enum's default
    ''' value.
    ''' </summary>
    Private activeFilter As TechnologyTypeDescriptorFilter
    ''' <summary>
    ''' Maps each preset filter to its display caption. The combo lists Values in enumeration order,
    ''' and SetAvailableTypesDataSource maps a combo index back with ElementAt. The two line up only
    ''' because the dictionary is never changed after construction.
    ''' </summary>
    Private ReadOnly presetFilters As Dictionary(Of TechnologyTypeDescriptorFilter, String) = New Dictionary(Of TechnologyTypeDescriptorFilter, String) _
    From {{TechnologyTypeDescriptorFilter.All, My.Resources.All},
          {TechnologyTypeDescriptorFilter.AllTools, My.Resources.AllTools},
          {TechnologyTypeDescriptorFilter.MillingTools, My.Resources.MillingTools},
          {TechnologyTypeDescriptorFilter.TurningTools, My.Resources.TurningTools},
          {TechnologyTypeDescriptorFilter.AllOperations, My.Resources.AllOperations},
          {TechnologyTypeDescriptorFilter.SolidMill, My.Resources.SolidMill},
          {TechnologyTypeDescriptorFilter.SolidMillTurn, My.Resources.SolidMillTurn},
          {TechnologyTypeDescriptorFilter.SolidMillAndSolidMillTurn, My.Resources.SolidMillAndSolidMillTurn},
          {TechnologyTypeDescriptorFilter.SolidTurnAndSolidMillTurn, My.Resources.SolidTurnAndSolidMillTurn},
          {TechnologyTypeDescriptorFilter.SolidMold, My.Resources.SolidMold},
          {TechnologyTypeDescriptorFilter.SolidWire, My.Resources.SolidWire},
          {TechnologyTypeDescriptorFilter.CommonMachiningSolidMill, My.Resources.CommonMachiningSolidMill},
          {TechnologyTypeDescriptorFilter.CommonMachiningSolidTurn, My.Resources.CommonMachiningSolidTurn},
          {TechnologyTypeDescriptorFilter.SolidMillTraditional, My.Resources.SolidMillTraditional},
          {TechnologyTypeDescriptorFilter.SolidMillProduction, My.Resources.SolidMillProduction},
          {TechnologyTypeDescriptorFilter.SolidMillFreeForm, My.Resources.SolidMillFreeForm},
          {TechnologyTypeDescriptorFilter.SolidMillMold, My.Resources.SolidMillMold},
          {TechnologyTypeDescriptorFilter.SolidMillMold5Axis, My.Resources.SolidMillMold5Axis},
          {TechnologyTypeDescriptorFilter.SolidTurn, My.Resources.SolidTurn},
          {TechnologyTypeDescriptorFilter.SolidMillTurnTraditionalAndProduction, My.Resources.SolidMillTurnTraditionalAndProduction},
          {TechnologyTypeDescriptorFilter.SolidMillTurnFreeForm, My.Resources.SolidMillTurnFreeForm},
          {TechnologyTypeDescriptorFilter.SolidMillTurnMold, My.Resources.SolidMillTurnMold},
          {TechnologyTypeDescriptorFilter.SolidMillTurnMold5Axis, My.Resources.SolidMillTurnMold5Axis},
          {TechnologyTypeDescriptorFilter.SolidWireGold, My.Resources.SolidWireGold},
          {TechnologyTypeDescriptorFilter.SolidWirePlatinum, My.Resources.SolidWirePlatinum},
          {TechnologyTypeDescriptorFilter.CommonMachiningSolidWire, My.Resources.CommonMachiningSolidWire},
          {TechnologyTypeDescriptorFilter.SolidWirePartSetup, My.Resources.SolidWirePartSetup},
          {TechnologyTypeDescriptorFilter.SolidWireAgie, My.Resources.SolidWireAgie},
          {TechnologyTypeDescriptorFilter.SolidWireAgieVision, My.Resources.SolidWireAgieVision},
          {TechnologyTypeDescriptorFilter.SolidWireCharmilles, My.Resources.SolidWireCharmilles},
          {TechnologyTypeDescriptorFilter.SolidWireCharmillesFanuc, My.Resources.SolidWireCharmillesFanuc},
          {TechnologyTypeDescriptorFilter.SolidWireCharmillesMillennium, My.Resources.SolidWireCharmillesMillennium},
          {TechnologyTypeDescriptorFilter.SolidWireCharmillesOrange, My.Resources.SolidWireCharmillesOrange},
          {TechnologyTypeDescriptorFilter.SolidWireFanuc, My.Resources.SolidWireFanuc},
          {TechnologyTypeDescriptorFilter.SolidWireGeneric, My.Resources.SolidWireGeneric},
          {TechnologyTypeDescriptorFilter.SolidWireMakino, My.Resources.SolidWireMakino},
          {TechnologyTypeDescriptorFilter.SolidWireMitsubishi, My.Resources.SolidWireMitsubishi},
          {TechnologyTypeDescriptorFilter.SolidWireOnaArionAricut, My.Resources.SolidWireOnaArionAricut},
          {TechnologyTypeDescriptorFilter.SolidWireOnaPrima, My.Resources.SolidWireOnaPrima},
          {TechnologyTypeDescriptorFilter.SolidWireSodick, My.Resources.SolidWireSodick}}

    Sub New()
        InitializeComponent()
        GetSettings()
        FilterSelection.DataSource = presetFilters.Values.ToList
        ' Starts on the first preset. The grids themselves are filled only when the form becomes
        ' visible.
        FilterSelection.SelectedIndex = 0
        Me.Icon = My.Resources.CustomSettingCaptionDesigner
    End Sub

    Private Sub TechnologyTypeGroupEditor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closes not started by the user, such as an owner or application shutdown, skip every
        ' prompt and leave the default group name unchanged.
        If e.CloseReason <> CloseReason.UserClosing Then
            Return
        End If

        If activeTechnologyTypeGroup.TechnologyTypes.Any() Then
            If activeTechnologyTypeGroup.Name = activeCaptionsScheme.DefaultGroupName Then
                ' If this group is the default group but is no longer empty, the default group name needs to be reset
                activeCaptionsScheme.DefaultGroupName = Nothing
            End If
        Else
            ' An empty group leads to one of three cases: with no default name yet, the user gets
            ' a Yes/No/Cancel prompt; with another group already the default, an OK/Cancel prompt;
            ' and when this group is already the default, the form closes silently.
            If String.IsNullOrWhiteSpace(activeCaptionsScheme.DefaultGroupName) Then
                ' If no default group name is defined - make this group the default group (if the user wants to)
                Select Case MessageBox.Show(Me, My.Resources.MakeDefaultGroupMessage, My.Resources.MakeDefaultGroupCaption, MessageBoxButtons.YesNoCancel)
                    ' Yes records this empty group's name as the scheme default. If types are
                    ' later added to it, the branch above clears that name again.
                    Case DialogResult.Yes
                        activeCaptionsScheme.DefaultGroupName = activeTechnologyTypeGroup.Name
                    Case DialogResult.Cancel
                        ' Cancel keeps the dialog open so types can still be added to the empty group.
                        e.Cancel = True
                    Case DialogResult.No
                        ' No lets the dialog close with the active group cleared.
                        activeTechnologyTypeGroup = Nothing
                End Select
            ElseIf activeCaptionsScheme.DefaultGroupName <> activeTechnologyTypeGroup.Name Then
                ' Prompt the user to see if they want to proceed with the group made empty
                If MessageBox.Show(Me, My.Resources.DefaultGroupAlreadyExistsMessage, My.Resources.DefaultGroupAlreadyExistsCaption, MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                    ' Cancel keeps the dialog open, because another group is already the default and
                    ' this one is still empty.
                    e.Cancel = True
                Else
                    ' OK lets the dialog close with the active group cleared; an empty group
                    ' that is already the default closes without any prompt.
                    activeTechnologyTypeGroup = Nothing
                End If
            End If
        End If
    End Sub

    Private Sub TechnologyTypeGroupEditor_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        ' Opens help for the current UI culture through the startup form's help provider. Marking
        ' the event handled stops it from bubbling to a parent control.
        HelpUtilities.LaunchHelp(StartupForm.HelpProvider1, Thread.CurrentThread.CurrentUICulture, CType(Nothing, Process))
        hlpevent.Handled = True
    End Sub

    Private Sub TechnologyTypeGroupEditor_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    End Sub

    Private Sub TechnologyTypeGroupEditor_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            ' The title and grids are refreshed on every show, so reopening the form reflects
            ' whichever group is active at that moment.
            Me.Text = $"{My.Resources.TechnologyGroupEditor} - [{activeTechnologyTypeGroup.Name}]"
            If activeCaptionsGroup IsNot Nothing Then
                ' Setting CheckState raises CheckedChanged, which writes the same value back to
                ' the captions group.
                HideSettings.CheckState = If(activeCaptionsGroup.HideCustomSettingsWithEmptyCaption, CheckState.Checked, CheckState.Unchecked)
            End If

            SetAvailableTypesDataSource()
            SetIncludedTypesDataSource()
        End If
    End Sub

    Private Sub GetSettings()
        Dim settings = My.Settings
        ' The size is applied directly, while the stored location and window state are passed with
        ' the form to FormUtilities.ValidateScreenLocation.
        Me.Size = settings.TechnologyTypeGroupEditorSize
        FormUtilities.ValidateScreenLocation(Me,
                                                 settings.TechnologyTypeGroupEditorLocation,
                                                 settings.TechnologyTypeGroupEditorWindowState)
    End Sub

    Friend Sub SaveSettings()
        Dim settings = My.Settings
        ' The size is stored only in the Normal state, so a maximized or minimized size never
        ' replaces the restored size. Location and window state are stored every time.
        If Me.WindowState = FormWindowState.Normal Then settings.TechnologyTypeGroupEditorSize = Me.Size
        settings.TechnologyTypeGroupEditorLocation = Me.Location
        settings.TechnologyTypeGroupEditorWindowState = Me.WindowState
        settings.Save()
    End Sub

    Private Sub AddButton_Click(sender As Object, e As EventArgs) Handles AddButton.Click
        Dim technologyTypes = New List(Of espTechnologyType)
        With technologyTypes
            ' Each selected row is bound to a TechnologyTypeDescriptor, whose TechnologyType is
            ' collected. With nothing selected the list would be empty, but the selection handler
            ' keeps the button disabled in that case.
            For Each dataGridViewRow As DataGridViewRow In AvailableTypesGrid.SelectedRows
                .Add(CType(dataGridViewRow.DataBoundItem, TechnologyTypeDescriptor).TechnologyType)
            Next
        End With

        ' The scheme performs the move. Both grids are then rebuilt from its new state, and the
        ' added types are reselected in the included grid; for example, adding two types leaves
        ' exactly those two rows selected there.
        activeCaptionsScheme.AddTechnologyTypes(activeTechnologyTypeGroup, technologyTypes)
        SetAvailableTypesDataSource()
        SetIncludedTypesDataSource()
        SetTypesSelected(IncludedTypesGrid, technologyTypes)

        ' Marks the group as modified and the session as having unsaved changes.
        technologyTypeGroupModified = True
        unsavedChanges = True
    End Sub

    Private Sub AvailableTypesGrid_SelectionChanged(sender As Object, e As EventArgs) Handles AvailableTypesGrid.SelectionChanged
        AddButton.Enabled = AvailableTypesGrid.SelectedRows.Count > 0
    End Sub

    Private Sub FilterSelection_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles FilterSelection.SelectionChangeCommitted
        ' Picking a preset from the list replaces the active filter.
        SetAvailableTypesDataSource()
    End Sub

    Private Sub FilterSelection_TextUpdate(sender As Object, e As EventArgs) Handles FilterSelection.TextUpdate
        ' Typed text refilters the available grid on each keystroke.
        SetAvailableTypesDataSource()
    End Sub

    Private Sub HideSettings_CheckedChanged(sender As Object, e As EventArgs) Handles HideSettings.CheckedChanged
        If activeCaptionsGroup IsNot Nothing Then
            ' The checkbox only reflects a captions group, so without one, toggling it changes
            ' nothing.
            activeCaptionsGroup.HideCustomSettingsWithEmptyCaption = HideSettings.CheckState = CheckState.Checked
        End If
    End Sub

    Private Sub IncludedTypesGrid_SelectionChanged(sender As Object, e As EventArgs) Handles IncludedTypesGrid.SelectionChanged
        RemoveButton.Enabled = IncludedTypesGrid.SelectedRows.Count > 0
    End Sub

    Private Sub RemoveButton_Click(sender As Object, e As EventArgs) Handles RemoveButton.Click
        Dim technologyTypes = New List(Of espTechnologyType)
        With technologyTypes
            For Each dataGridViewRow As DataGridViewRow In IncludedTypesGrid.SelectedRows
                .Add(CType(dataGridViewRow.DataBoundItem, TechnologyTypeDescriptor).TechnologyType)
            Next
        End With

        ' Mirrors the add path: removed types return to the available grid and are reselected
        ' there, provided the current filter still shows them.
        activeCaptionsScheme.RemoveTechnologyTypes(activeTechnologyTypeGroup, technologyTypes)
        SetAvailableTypesDataSource()
        SetIncludedTypesDataSource()
        SetTypesSelected(AvailableTypesGrid, technologyTypes)

        technologyTypeGroupModified = True
        unsavedChanges = True
    End Sub

    Private Sub SelectAllMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllMenuItem.Click
        ' GetSource resolves the grid the context menu was opened on. If that yields nothing, the
        ' focused grid is used, and when neither is a grid the click does nothing.
        Dim dataGridView = CType(FormControlUtilities.GetSource(sender), DataGridView)

        If dataGridView Is Nothing Then dataGridView = TryCast(ActiveControl, DataGridView)

        If dataGridView IsNot Nothing Then
            dataGridView.SelectAll()
        End If
    End Sub

    Private Sub SetAvailableTypesDataSource()
        With activeCaptionsScheme
            ' A non-negative index picks a preset. An index of -1 means free text, which is passed
            ' as an extra filter together with the last preset; for example, choosing a preset and
            ' then typing text narrows that preset's list.
            If FilterSelection.SelectedIndex >= 0 Then
                activeFilter = presetFilters.ElementAt(FilterSelection.SelectedIndex).Key
                AvailableTypesGrid.DataSource = TechnologyTypeDescriptorUtilities.GetTypeDescriptors(.AvailableTechnologyTypes, activeFilter)
            Else
                AvailableTypesGrid.DataSource = TechnologyTypeDescriptorUtilities.GetTypeDescriptors(.AvailableTechnologyTypes, activeFilter, FilterSelection.Text)
            End If
        End With
    End Sub

    Private Sub SetIncludedTypesDataSource()
        ' Included types come from the captions group when one is active; otherwise they come from
        ' the technology type group itself.
        If activeCaptionsGroup IsNot Nothing Then
            IncludedTypesGrid.DataSource = TechnologyTypeDescriptorUtilities.GetTypeDescriptors(activeCaptionsGroup.TechnologyTypes)
        Else
            IncludedTypesGrid.DataSource = TechnologyTypeDescriptorUtilities.GetTypeDescriptors(activeTechnologyTypeGroup.TechnologyTypes)
        End If
    End Sub

    Private Sub SetTypesSelected(dataGridView As DataGridView, technologyTypes As List(Of espTechnologyType))
        ' Every row is visited, so rows whose type is not in the list are deselected while
        ' matching rows are selected. A type hidden by the filter simply has no row to select.
        For Each dataGridViewRow As DataGridViewRow In dataGridView.Rows
            dataGridViewRow.Selected = technologyTypes.Contains(CType(dataGridViewRow.DataBoundItem, TechnologyTypeDescriptor).TechnologyType)
        Next
    End Sub
End Class
