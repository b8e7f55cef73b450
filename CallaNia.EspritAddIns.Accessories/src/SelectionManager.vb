' Hosts a Windows Forms window that lists the named selections held by SelectionsManager. From it
' the user can activate, save, append to, replace, rename and delete those selections against the
' ESPRIT document's group and active selection set. Click handlers route into private methods that
' call SelectionsManager and then RefreshList, which re-sorts, rebinds the list box and recomputes
' which buttons and menu items are enabled. Handlers for SelectionsManager.SelectionsChanged are
' detached around calls that would otherwise trigger a nested refresh. Shared entry points read
' selection names from a text file in the ESPRIT temp folder, and shared flags let group change
' notifications be suppressed.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' The sort choice and the "more" toggle persist in My.Settings between sessions, and the extra
''' buttons are removed from TableLayoutPanel1 rather than hidden when collapsed.
''' </summary>
Friend Class SelectionManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Name of the single list item last confirmed by HasActiveSelection; Append and Replace act on
    ''' it, so it is only meaningful right after that check returns True.
    ''' </summary>
    Private activeSelectionName As String
    Private document As Esprit.Document
    ''' <summary>
    ''' Set from the current document's group by ActivateSelections and counted by
    ''' GroupOrSelectionIsActive.
    ''' </summary>
    Private Shared group As Esprit.Group ' Shared so I don't get multiple events per change
    ''' <summary>
    ''' One-shot arm set by RefreshList when asked; the next group change after it clears both flags
    ''' and is itself ignored.
    ''' </summary>
    Private Shared ignoreGroupOnChangedClearNext As Boolean ' Shared so I don't get multiple events per change
    ''' <summary>
    ''' While True, group_OnChanged skips updating the New button; ActivateSelections sets it before
    ''' clearing the group.
    ''' </summary>
    Private Shared ignoreGroupOnChanged As Boolean ' Shared so I don't get multiple events per change
    Private selectionSet As Esprit.SelectionSet
    Private formManager As FormManager

    ''' <summary>
    ''' Saves the selections and UI state on close. The sort order is stored as a code: 1 ascending,
    ''' -1 descending, 2 numeric, 0 unsorted; the nested If checks ascending first, so it wins if
    ''' several items are checked.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        MyBase.OnFormClosing(e)

        ' Save the selections
        SelectionsManager.SaveSelections()

        ' Settings
        With My.Settings
            .SelectionManagerMoreChecked = chkMore.Checked
            .SelectionManagerSortOrder = If(mnuSortAscending.Checked, 1, If(mnuSortDescending.Checked, -1, If(mnuSortNumerically.Checked, 2, 0)))
            .Save()
        End With
    End Sub

    ''' <summary>
    ''' Sets Handled before passing the event on, so later handlers can see that help was already
    ''' shown.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Connect.HelpManager.ShowHelp(Me)
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    ''' <summary>
    ''' Restores the icon, the form layout through FormManager, and the saved "more" and sort
    ''' settings; any other sort code, including 0, leaves all three sort items unchecked.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)


        ' Set the form icon
        Dim hIcon As IntPtr = My.Resources.SelectionManager16.GetHicon
        ' GetHicon creates an unmanaged handle that Icon.FromHandle does not own, so a managed
        ' clone is kept and the raw handle is released afterwards.
        Using handleIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(hIcon)
            Icon = CType(handleIcon.Clone(), System.Drawing.Icon)
        End Using
        ' DestroyIcon lives in user32.dll, so it is only called on the NT platform; the cloned
        ' Icon no longer depends on the handle.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)

        ' Manage the form
        formManager = New FormManager(Me, My.Settings, True)

        Me.chkMore.Checked = My.Settings.SelectionManagerMoreChecked

        Select Case My.Settings.SelectionManagerSortOrder
            Case 1
                mnuSortAscending.Checked = True
            Case -1
                mnuSortDescending.Checked = True
            Case 2
                mnuSortNumerically.Checked = True
        End Select

        ' Hide the more buttons
        If Not chkMore.Checked Then
            ' The checkbox already holds the saved value here, so calling the handler while it is
            ' unchecked runs its collapse branch and strips the extra buttons from the panel.
            More_Click(chkMore, Nothing)
        End If
    End Sub

    Private Sub selectionsManager_SelectionsChanged()
        RefreshList()
    End Sub

#Region "Events"

    Private Sub Activate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActivate.Click, btnActivate.Click
        ActivateSelections()
    End Sub

    Private Sub Append_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAppend.Click, mnuAppend.Click
        ' HasActiveSelection also stores the name, so Append works on exactly the one selected
        ' list item.
        If HasActiveSelection() Then
            SelectionsManager.Append(Me.activeSelectionName, Nothing)
        End If
    End Sub

    Private Sub Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click, btnDelete.Click
        DeleteSelections()
    End Sub

    Private Sub mnuCopyExpression_Click(sender As Object, e As EventArgs) Handles mnuCopyExpression.Click

        ' Builds one expression from every selected name and puts it on the clipboard in quoted
        ' form; with nothing selected, an empty list is passed on.
        Clipboard.SetText(StringUtilities.QuoteMe(SelectionsManager.GetTechnologyExpression(GetSelectedSelectionNames())))

    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        Connect.HelpManager.ShowHelp(Me)
    End Sub

    Private Sub New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click, btnNew.Click
        SaveNewSelection()
    End Sub

    Private Sub Properties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProperties.Click, btnProperties.Click
        CheckProperties()
    End Sub

    Private Sub Rename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRename.Click, btnRename.Click
        RenameSelection()
    End Sub

    Private Sub Replace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReplace.Click, btnReplace.Click
        ReplaceSelection()
    End Sub

    Private Sub More_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMore.Click
        ' Collapsing removes the seven buttons from TableLayoutPanel1; expanding re-adds them in a
        ' fixed order, which becomes their layout order.
        Dim c As TableLayoutControlCollection = Me.TableLayoutPanel1.Controls
        If Me.chkMore.Checked Then

            ' minSize(1) is the wider entry, leaving room for the button column.
            MinimumSize = minSize(1)

            c.Add(btnActivate)
            c.Add(btnNew)
            c.Add(btnAppend)
            c.Add(btnDelete)
            c.Add(btnRename)
            c.Add(btnReplace)
            c.Add(btnProperties)

        Else

            c.Remove(btnActivate)
            c.Remove(btnNew)
            c.Remove(btnAppend)
            c.Remove(btnDelete)
            c.Remove(btnRename)
            c.Remove(btnReplace)
            c.Remove(btnProperties)

            MinimumSize = minSize(0)

            ' Inside the With, plain Width is the form's width and .Width is the button's, so the
            ' form shrinks by one button column; a 75 pixel button with 3 pixel margins narrows it
            ' by 81 pixels.
            With btnActivate
                Width -= .Margin.Left + .Width + .Margin.Right
            End With

        End If
    End Sub

    Private Sub SavedSelections_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSavedSelections.DoubleClick
        ActivateSelections()
    End Sub

    Private Sub SavedSelections_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSavedSelections.SelectedIndexChanged
        SetButtonEnabledStates()
    End Sub


    Private Sub SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        With lstSavedSelections
            For index As Integer = 0 To .Items.Count - 1
                .SetSelected(index, True)
            Next
        End With
    End Sub

    ''' <summary>
    ''' The sort items act like radio buttons: checking one unchecks the other two, and the current
    ''' list selection is passed to RefreshList so it survives the re-sort. If a click leaves the
    ''' item unchecked, nothing is re-sorted.
    ''' </summary>
    Private Sub mnuSortAscending_Click(sender As Object, e As EventArgs) Handles mnuSortAscending.Click
        If mnuSortAscending.Checked Then
            mnuSortDescending.Checked = False
            mnuSortNumerically.Checked = False

            ' Sort the list
            RefreshList(GetSelectedSelectionNames())
        End If
    End Sub

    Private Sub mnuSortDescending_Click(sender As Object, e As EventArgs) Handles mnuSortDescending.Click
        If mnuSortDescending.Checked Then
            mnuSortAscending.Checked = False
            mnuSortNumerically.Checked = False

            ' Sort the list
            RefreshList(GetSelectedSelectionNames())
        End If
    End Sub

    Private Sub mnuSortNumerically_Click(sender As Object, e As EventArgs) Handles mnuSortNumerically.Click
        If mnuSortNumerically.Checked Then
            mnuSortAscending.Checked = False
            mnuSortDescending.Checked = False

            ' Sort the list
            RefreshList(GetSelectedSelectionNames())
        End If
    End Sub


    ''' <summary>
    ''' ActivateSelections sets ignoreGroupOnChanged, and RefreshList with clearIgnoreGroupOnChanged
    ''' arms ignoreGroupOnChangedClearNext. The next change after that is swallowed while both flags
    ''' reset, so changes made while activating do not toggle the New button.
    ''' </summary>
    Private Sub group_OnChanged()
        If ignoreGroupOnChanged Then
            If ignoreGroupOnChangedClearNext Then
                ignoreGroupOnChanged = False
                ignoreGroupOnChangedClearNext = False
            End If
            Return
        End If

        btnNew.Enabled = GroupOrSelectionIsActive()
        mnuNew.Enabled = btnNew.Enabled
    End Sub

    Private Sub selectionSet_OnAdd(ByRef objects As System.Array, digitizedInfo As System.Object)
        SelectionSet_OnSelectionChanged()
    End Sub

    Private Sub selectionSet_OnRemove(ByRef objects As System.Array)
        SelectionSet_OnSelectionChanged()
    End Sub

    ''' <summary>
    ''' Applies the same New, Append and Replace rules as SetButtonEnabledStates whenever the ESPRIT
    ''' selection set gains or loses objects.
    ''' </summary>
    Private Sub SelectionSet_OnSelectionChanged()
        btnNew.Enabled = GroupOrSelectionIsActive()
        mnuNew.Enabled = btnNew.Enabled

        Dim enabled As Boolean = (lstSavedSelections.SelectedItems.Count = 1 AndAlso GroupOrSelectionIsActive())
        btnAppend.Enabled = enabled
        mnuAppend.Enabled = enabled
        btnReplace.Enabled = enabled
        mnuReplace.Enabled = enabled
    End Sub

#End Region

#Region "Methods Public Shared"

    ''' <summary>
    ''' Returns False without touching returnSelectionNames when the names file is missing,
    ''' unreadable or holds only blank lines, since the function then ends with no Return. Otherwise
    ''' the group is emptied and each listed saved selection is activated in file order, and only
    ''' names that activated are returned; lines A, blank, B with only B found give {B} and True.
    ''' </summary>
    Public Shared Function ActivateSelections(ByRef returnSelectionNames As List(Of String)) As Boolean
        Dim selectionNames As List(Of String) = Nothing
        If TryReadSelectionNames(selectionNames).GetValueOrDefault Then

            ' Clear the group
            ignoreGroupOnChanged = True
            group = EspritManager.Document.Group
            group.Clear()

            Dim success As Boolean = False
            returnSelectionNames = New List(Of String)
            For Each selectionName As String In selectionNames
                If SelectionsManager.ActivateSavedSelection(selectionName) Then
                    returnSelectionNames.Add(selectionName)
                    success = True
                End If
            Next
            ' With nothing activated, the suppression flag is lifted straight away, so the next
            ' group change updates the New button again.
            If Not success Then
                ignoreGroupOnChanged = False
            End If
            Return success
        End If

    End Function


    ''' <summary>
    ''' Appends to only the first name in the file and returns it, or returns Nothing when there are
    ''' no names.
    ''' </summary>
    Public Shared Function AppendSelection() As String
        Dim selectionNames As List(Of String) = Nothing
        If TryReadSelectionNames(selectionNames).GetValueOrDefault Then

            ' Only do the first
            Dim selectionName As String = selectionNames.First

            ' Append the contents of the selection
            SelectionsManager.Append(selectionName, Nothing)

            ' Return the selection name
            Return selectionName

        End If
    End Function

#End Region

#Region "Methods"

    Private Sub CheckProperties()
        If HasActiveSelection() Then
        End If
    End Sub

    ''' <summary>
    ''' Reads names one per line from USER\SelectionNames.txt under the ESPRIT temp directory,
    ''' dropping blank or whitespace lines. The result is True when names remain, False when the
    ''' file held only blanks, and Nothing when the file is absent or reading throws; callers use
    ''' GetValueOrDefault, so False and Nothing both mean no work.
    ''' </summary>
    Private Shared Function TryReadSelectionNames(ByRef returnSelectionNames As List(Of String)) As Boolean?
        Dim fileName As String = IO.Path.Combine(EspritManager.Application.TempDir, "USER\SelectionNames.txt")

        ' If the file exists, read it
        If IO.File.Exists(fileName) Then
            Try
                returnSelectionNames = IO.File.ReadAllLines(fileName).Where(Function(item As String) Not String.IsNullOrWhiteSpace(item)).ToList
                Return returnSelectionNames?.Any
            Catch ex As Exception
                ' Eat it!
            End Try
        End If
    End Function

    ''' <summary>
    ''' Uses the same file contract as AppendSelection, but replaces the first named selection's
    ''' contents and returns its name.
    ''' </summary>
    Public Shared Function CreateOrUpdateSelection() As String
        Dim selectionNames As List(Of String) = Nothing
        If TryReadSelectionNames(selectionNames).GetValueOrDefault Then

            ' Only do the first
            Dim selectionName As String = selectionNames.First

            ' Replace the selection
            SelectionsManager.ReplaceSelection(selectionName, Nothing)

            ' Return the selection name
            Return selectionName

        End If
    End Function

    ''' <summary>
    ''' Each RemoveSelection could otherwise fire SelectionsChanged and rebuild the list mid-loop;
    ''' detaching the handler lets every selected item be removed first, then one RefreshList runs
    ''' with nothing reselected.
    ''' </summary>
    Private Sub DeleteSelections()

        RemoveHandler SelectionsManager.SelectionsChanged, AddressOf selectionsManager_SelectionsChanged

        With lstSavedSelections
            For Each item As Object In .SelectedItems
                SelectionsManager.RemoveSelection(CStr(item))
            Next
        End With

        AddHandler SelectionsManager.SelectionsChanged, AddressOf selectionsManager_SelectionsChanged

        RefreshList()

    End Sub

    ''' <summary>
    ''' List items are the string keys bound in RefreshList, so the cast to String holds.
    ''' </summary>
    Private Function GetSelectedSelectionNames() As List(Of String)
        Return lstSavedSelections.SelectedItems.Cast(Of String).ToList
    End Function

    Private Function GetUniqueSelectionName() As String

        Return SelectionsManager.GetUniqueSelectionName(My.Resources.SelectionManagerSelection)

    End Function

    ''' <summary>
    ''' The nullable comparison yields Nothing when there is no active selection set, and
    ''' Equals(True) turns that into False; group is read directly and must already be assigned.
    ''' </summary>
    Private Function GroupOrSelectionIsActive() As Boolean
        ' Either a selection OR a group
        Return (group.Count > 0) OrElse (document.ActiveSelectionSet?.Count > 0).Equals(True)
    End Function

    ''' <summary>
    ''' Returns True only for exactly one selected item and stores its text in activeSelectionName;
    ''' for zero or several items it returns False and leaves the previous name in place.
    ''' </summary>
    Private Function HasActiveSelection() As Boolean
        ' Check for plurality
        If lstSavedSelections.SelectedItems.Count = 1 Then
            Me.activeSelectionName = lstSavedSelections.SelectedItems.Item(0).ToString
            Return True
        End If
    End Function

    ''' <summary>
    ''' Prompts until the entered name is unused; a blank entry or Cancel on the duplicate warning
    ''' abandons the rename, while OK re-prompts with the same default. The changed event is
    ''' detached during the rename, so the list is rebuilt once with the new name selected.
    ''' </summary>
    Private Sub RenameSelection()
        Dim selectionExpression As String
        If HasActiveSelection() Then
            Dim defaultValue As String = GetUniqueSelectionName()
            Do
                selectionExpression = InputBox(My.Resources.SelectionManagerEnterSelectionName, My.Resources.SelectionManagerRenameSelection, defaultValue)
                If String.IsNullOrWhiteSpace(selectionExpression) Then Exit Sub
                If SelectionsManager.SavedSelectionExists(selectionExpression) Then
                    ' An item with that name already exists
                    If Connect.HelpManager.ShowWarning(Me, My.Resources.SelectionManagerSelectionAlreadyExists, My.Resources.SelectionManagerErrorCaption, MessageBoxButtons.OKCancel, Nothing) = DialogResult.Cancel Then Exit Sub
                Else
                    ' Exit the checking loop
                    Exit Do
                End If
            Loop

            RemoveHandler SelectionsManager.SelectionsChanged, AddressOf selectionsManager_SelectionsChanged

            SelectionsManager.RenameSelection(activeSelectionName, selectionExpression)

            AddHandler SelectionsManager.SelectionsChanged, AddressOf selectionsManager_SelectionsChanged

            ' Refresh the list
            RefreshList(New String() {selectionExpression})

        End If
    End Sub

    Private Sub ReplaceSelection()
        If HasActiveSelection() Then
            SelectionsManager.ReplaceSelection(Me.activeSelectionName, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Yes on the duplicate prompt overwrites the existing selection, No re-prompts since it
    ''' matches no Case, and Cancel or a blank entry aborts. On either way out of the loop, the list
    ''' is rebuilt with the chosen name selected.
    ''' </summary>
    Private Sub SaveNewSelection()
        Dim defaultValue As String = GetUniqueSelectionName()

        Dim selectionName As String
        Do ' Get a selection name that doesn't exist
            selectionName = InputBox(My.Resources.SelectionManagerEnterSelectionName, My.Resources.SelectionManagerSaveSelection, defaultValue)
            If String.IsNullOrWhiteSpace(selectionName) Then Exit Sub
            ' Check for existence
            If SelectionsManager.SavedSelectionExists(selectionName) Then
                Select Case Connect.HelpManager.ShowMessage(Me, My.Resources.SelectionManagerSelectionAlreadyExists & ControlChars.NewLine & My.Resources.SelectionManagerReplaceContentsPrompt, My.Resources.SelectionManagerReplaceSelection, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, Nothing)
                    Case Windows.Forms.DialogResult.Yes
                        SelectionsManager.ReplaceSelection(selectionName, Nothing)
                        Exit Do
                    Case Windows.Forms.DialogResult.Cancel
                        Exit Sub
                End Select
            Else
                RemoveHandler SelectionsManager.SelectionsChanged, AddressOf selectionsManager_SelectionsChanged
                SelectionsManager.SaveSelection(selectionName, Nothing)
                AddHandler SelectionsManager.SelectionsChanged, AddressOf selectionsManager_SelectionsChanged
                Exit Do
            End If
        Loop

        ' Refresh the list
        RefreshList(New String() {selectionName})

    End Sub

    ''' <summary>
    ''' Re-sorts SelectionsManager under the chosen order, rebinds the list to the saved selection
    ''' keys, and reselects only requested names that still exist. It then optionally marks the
    ''' document unsaved and arms the group suppression reset, and finally recomputes enabled
    ''' states.
    ''' </summary>
    Friend Sub RefreshList(Optional ByVal selectionNames As IEnumerable(Of String) = Nothing, Optional ByVal flagDirty As Boolean = True, Optional ByVal clearIgnoreGroupOnChanged As Boolean = False)
        ' Detaching the handler while sorting keeps any SelectionsChanged raised by the sort from
        ' re-entering RefreshList.
        RemoveHandler SelectionsManager.SelectionsChanged, AddressOf selectionsManager_SelectionsChanged

        If mnuSortAscending.Checked Then
            SelectionsManager.SortAscending()
        ElseIf mnuSortDescending.Checked Then
            SelectionsManager.SortDescending()
        ElseIf mnuSortNumerically.Checked Then
            SelectionsManager.SortNumerically()
        End If

        AddHandler SelectionsManager.SelectionsChanged, AddressOf selectionsManager_SelectionsChanged

        Dim savedSelections As Dictionary(Of String, String) = SelectionsManager.GetSavedSelections()

        ' Rebinding replaces every item, so the previous selection is cleared and rebuilt from
        ' selectionNames.
        lstSavedSelections.DataSource = savedSelections.Keys.ToList()

        lstSavedSelections.SelectedItems.Clear()

        If selectionNames IsNot Nothing Then
            For Each name As String In selectionNames
                ' Names are matched against the dictionary keys, so blanks and names deleted
                ' meanwhile are skipped.
                If Not String.IsNullOrWhiteSpace(name) AndAlso savedSelections.ContainsKey(name) Then
                    lstSavedSelections.SelectedItems.Add(name)
                End If
            Next
        End If

        If clearIgnoreGroupOnChanged Then
            ignoreGroupOnChangedClearNext = True
        End If

        ' flagDirty defaults to True, so a refresh marks the ESPRIT document as needing a save
        ' unless the caller passes False.
        If flagDirty Then
            document.Saved = False
        End If

        btnNew.Enabled = GroupOrSelectionIsActive()
        mnuNew.Enabled = btnNew.Enabled

        SetButtonEnabledStates()
    End Sub

    ''' <summary>
    ''' multipleItemsSelected is True for one or more items. With three selected, Activate and
    ''' Delete are enabled, while Properties, Rename, Append and Replace need exactly one, and
    ''' Append and Replace also need a non-empty group or active selection set.
    ''' </summary>
    Private Sub SetButtonEnabledStates()
        Dim itemCount As Integer = lstSavedSelections.SelectedItems.Count
        Dim multipleItemsSelected As Boolean = itemCount > 0
        Dim singleItemSelected As Boolean = itemCount = 1

        btnActivate.Enabled = multipleItemsSelected
        mnuActivate.Enabled = btnActivate.Enabled

        btnDelete.Enabled = multipleItemsSelected
        mnuDelete.Enabled = btnDelete.Enabled

        btnAppend.Enabled = singleItemSelected AndAlso GroupOrSelectionIsActive()
        mnuAppend.Enabled = btnAppend.Enabled

        btnProperties.Enabled = singleItemSelected
        mnuProperties.Enabled = btnProperties.Enabled

        btnRename.Enabled = singleItemSelected
        mnuRename.Enabled = btnRename.Enabled

        btnReplace.Enabled = singleItemSelected AndAlso GroupOrSelectionIsActive()
        mnuReplace.Enabled = btnReplace.Enabled
    End Sub

#End Region

#Region "Resize"
    ''' <summary>
    ''' Releases the icon handle created by GetHicon in OnLoad. More_Click uses the minSize entries
    ''' below: index 0 when the extra buttons are removed and index 1 when they are shown.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    'Determine the minimum size of the form based on this array:
    'The more controls need to be visible for one width and partially offscreen
    'for the second width
    Private ReadOnly minSize() As Size =
        {New Size(144, 225),
       New Size(225, 225)}

#End Region

End Class
