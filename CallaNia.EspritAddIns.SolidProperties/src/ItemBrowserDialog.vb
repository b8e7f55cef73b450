' A Windows Forms dialog that keeps a navigable history of IBrowsableItems sets, keyed by their
' Description, and lets the user step through the items of the current set with a wrapping
' one-based numeric index and a matching drop-down. SetBrowsableItems adds a set to the history,
' stores it in Tag, announces it with ParentTagChangeCommitted, and then SetItemIndexValue loads
' its items and syncs the index. The Back and Forward buttons and the history combo switch sets
' through that same Tag, event and load sequence. When the index changes, SelectedIndexChanged is
' raised, and SetSelectedObject shows an item in the property grid. A user close hides the form
' instead of closing it, and each button sets its own DialogResult before closing.
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.UtilityAnnex

Namespace CallaNia.EspritAddIns.SolidProperties
Public Class ItemBrowserDialog


#Region " Fields "

    ''' <summary>
    ''' Bound to HistorySelector, so the combo lists entries in the order they were added. Index 0
    ''' is the oldest entry.
    ''' </summary>
    Private ReadOnly history As New ComponentModel.BindingList(Of KeyValuePair(Of String, IBrowsableItems))
    ''' <summary>
    ''' Holds the descriptions in the same order as history, so an IndexOf here gives the position
    ''' to remove from both lists.
    ''' </summary>
    Private ReadOnly historyKeys As New List(Of String)

#End Region

#Region " Events "

    Public Event ParentTagChangeCommitted(sender As Object, e As EventArgs)
    Public Event SelectedGridItemChanged(sender As Object, e As SelectedGridItemChangedEventArgs)
    Public Event SelectedIndexChanged(sender As Object, e As EventArgs)


#End Region

#Region " Constructors "

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        GetSettings()
        ' Key shows the description, and Value makes SelectedValue return the IBrowsableItems
        ' itself. Both are set before DataSource is assigned.
        HistorySelector.DisplayMember = "Key"
        HistorySelector.ValueMember = "Value"
        HistorySelector.DataSource = history
    End Sub

#End Region

#Region " Overrides "

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Connect.HelpManager.ShowHelpAt(Me, "BrowseSolidSubElements", Nothing)
        ' Marks the help request as served once the add-in's help has been shown.
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

#End Region

#Region " Privates "

    Private Sub GetSettings()
        With My.Settings
            Me.Size = .ItemBrowserDialogSize
            FormUtilities.ValidateScreenLocation(Me, .ItemBrowserDialogLocation)
        End With
    End Sub

    Private Sub SaveSettings()
        With My.Settings
            .ItemBrowserDialogSize = Me.Size
            .ItemBrowserDialogLocation = Me.Location
            .Save()
        End With
    End Sub

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        Call SaveSettings()
        ' Settings are saved on every close. A user close is cancelled and the form is hidden, so
        ' the instance and its history survive for the next showing. Other close reasons proceed
        ' normally.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        Else
            MyBase.OnFormClosing(e)
        End If
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        ' Clears any result left from the previous close each time the form is shown again.
        If Me.Visible Then Me.DialogResult = Windows.Forms.DialogResult.None
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub BackButton_Click(sender As Object, e As EventArgs) Handles BackButton.Click
        ' Changing SelectedIndex in code does not raise SelectionChangeCommitted, so the shared
        ' handler is called directly.
        If HistorySelector.SelectedIndex <> 0 Then
            HistorySelector.SelectedIndex -= 1
            HistorySelector_SelectionChangeCommitted()
        End If
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' Restores the first history entry as Tag and announces it, so the host is left with the
        ' starting set.
        Me.Tag = history.Item(0).Value
        RaiseEvent ParentTagChangeCommitted(Me, EventArgs.Empty)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        ' Close, Cancel and Select each set a different DialogResult (Ignore, Cancel, Retry)
        ' before closing.
        Me.DialogResult = Windows.Forms.DialogResult.Ignore
        Me.Close()
    End Sub

    Private Sub ForwardButton_Click(sender As Object, e As EventArgs) Handles ForwardButton.Click
        If HistorySelector.SelectedIndex < (history.Count - 1) Then
            HistorySelector.SelectedIndex += 1
            HistorySelector_SelectionChangeCommitted()
        End If

    End Sub

    Private Sub HistorySelector_SelectionChangeCommitted()
        ' The form is disabled while it switches sets, and SetItemIndexValue enables it again. For
        ' example, with three entries and index 1 selected, both navigation buttons end up
        ' enabled.
        Me.Enabled = False
        With HistorySelector
            BackButton.Enabled = (.SelectedIndex > 0)
            ForwardButton.Enabled = (.SelectedIndex < (history.Count - 1))
            Dim browsableItems = CType(.SelectedValue, IBrowsableItems)
            Me.Tag = browsableItems
            RaiseEvent ParentTagChangeCommitted(Me, EventArgs.Empty)
            SetItemIndexValue(browsableItems)
        End With
    End Sub

    Private Sub HistorySelector_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles HistorySelector.SelectionChangeCommitted
        Call HistorySelector_SelectionChangeCommitted()
    End Sub

    ''' <summary>
    ''' Element 0 tracks the Up key and element 1 tracks the Down key.
    ''' </summary>
    Private ReadOnly arrowKeyAtLimit(0 To 1) As Boolean

    Private Sub ItemSelector_KeyDown(sender As Object, e As KeyEventArgs) Handles ItemSelector.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' This is recorded on KeyDown, before the combo moves, so KeyUp can tell that the
                ' key was pressed while already at an end. For example, with 5 items at index 5,
                ' Down wraps the index to 1.
                arrowKeyAtLimit(0) = (ItemIndex.Value = 1D)
            Case Keys.Down
                arrowKeyAtLimit(1) = (ItemIndex.Value = ItemSelector.Items.Count)
        End Select
    End Sub

    Private Sub ItemSelector_KeyUp(sender As Object, e As KeyEventArgs) Handles ItemSelector.KeyUp
        Select Case e.KeyCode
            Case Keys.Down
                If arrowKeyAtLimit(1) Then
                    ItemIndex.Value = 1D
                    arrowKeyAtLimit(1) = False
                End If
            Case Keys.Up
                If arrowKeyAtLimit(0) Then
                    ItemIndex.Value = ItemSelector.Items.Count
                    arrowKeyAtLimit(0) = False
                End If
        End Select
    End Sub

    Private Sub ItemIndex_EnterOrMouseUp(sender As Object, e As EventArgs) Handles ItemIndex.Enter, ItemIndex.MouseUp
        FormControlUtilities.SelectAllText(ItemIndex)
    End Sub

    Private Sub ItemIndex_ValueChanged(sender As Object, e As EventArgs) Handles ItemIndex.ValueChanged
        With ItemIndex
            Dim currentValue = .Value
            ' Minimum and Maximum act as sentinels just outside the valid range. SetItemIndexValue
            ' sets Maximum to the item count plus one, so reaching either sentinel wraps to the
            ' opposite end. Assigning Value raises this handler again, which then takes the last
            ' branch.
            If currentValue = .Minimum Then
                .Value = .Maximum - 1D
            ElseIf currentValue = .Maximum Then
                .Value = .Minimum + 1D
            ElseIf (ItemSelector.Items.Count > 0) Then
                ' The grid is cleared so it does not keep showing the previous item's properties
                ' while the host reacts to SelectedIndexChanged.
                ItemProperties.SelectedObject = Nothing
                ItemSelector.SelectedIndex = Convert.ToInt32(ItemIndex.Value) - 1
                RaiseEvent SelectedIndexChanged(Me, e)
            End If
        End With
    End Sub

    Private Sub ItemProperties_SelectedGridItemChanged(sender As Object, e As SelectedGridItemChangedEventArgs) Handles ItemProperties.SelectedGridItemChanged
        ' Ignores the change when there was no previous grid selection.
        If e.OldSelection Is Nothing Then Exit Sub
        RaiseEvent SelectedGridItemChanged(sender, e)
    End Sub

    Private Sub ItemTags_DrawItem(sender As Object, e As DrawItemEventArgs) Handles ItemSelector.DrawItem
        ' An index of -1 is drawn when the combo has no item to paint.
        If e.Index < 0 Then Exit Sub
        Dim comboSource = CType(sender, ComboBox)
        Using sf As New Drawing.StringFormat With {.Alignment = Drawing.StringAlignment.Far}
            e.Graphics.DrawString(comboSource.Items.Item(e.Index).ToString, e.Font, Drawing.Brushes.Black, e.Bounds, sf)
        End Using
    End Sub

    Private Sub ItemTags_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ItemSelector.SelectionChangeCommitted
        ' ItemSelector is zero-based and ItemIndex is one-based.
        ItemIndex.Value = ItemSelector.SelectedIndex + 1
    End Sub

    Private Sub SelectButton_Click(sender As Object, e As EventArgs) Handles SelectButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub

#End Region

#Region " Publics "

    Public Sub SetBrowsableItems(browsableItems As IBrowsableItems, Optional clearHistory As Boolean = False)
        Me.Enabled = False

        Dim description = browsableItems.Description

        If clearHistory Then
            history.Clear()
            historyKeys.Clear()
        Else
            ' A set whose description is already in the history is removed and added again at the
            ' end, so each description appears only once.
            Dim index = historyKeys.IndexOf(description)
            If index >= 0 Then
                history.RemoveAt(index)
                historyKeys.RemoveAt(index)
            End If
        End If

        history.Add(New KeyValuePair(Of String, IBrowsableItems)(description, browsableItems))
        historyKeys.Add(description)

        With HistorySelector
            ' Always selects the newly added last entry.
            .SelectedIndex = history.Count - 1
            BackButton.Enabled = (.SelectedIndex > 0)
            ForwardButton.Enabled = (.SelectedIndex < (history.Count - 1))
        End With

        Me.Tag = browsableItems
        ' When the history has just been cleared, the event is not raised.
        If Not clearHistory Then
            RaiseEvent ParentTagChangeCommitted(Me, EventArgs.Empty)
        End If
        SetItemIndexValue(browsableItems)
    End Sub

    Public Sub SetItemIndexValue(browsableItems As IBrowsableItems)
        Me.Enabled = True

        ' Items is a member of the BrowsableItems class, which every browsable item derives from.
        With CType(browsableItems, BrowsableItems)
            Me.ItemTypeLabel.Text = .ItemDescription
            Me.ItemSelector.DataSource = .Items
            Me.ItemsCount.Text = .Items.Count.ToString

            ' Count plus one is the upper wrap sentinel used by ItemIndex_ValueChanged.
            Dim maximumValue As Decimal = .Items.Count + 1
            ' Maximum is raised first when the stored index would not fit, so the Value assignment
            ' below stays inside the control's range.
            If .SelectedItemIndex >= ItemIndex.Maximum Then
                Me.ItemIndex.Maximum = maximumValue
            End If

            If Me.ItemIndex.Value <> .SelectedItemIndex Then
                Me.ItemIndex.Value = .SelectedItemIndex
            Else
                ' If Value is unchanged, ValueChanged will not fire, so the handler is called
                ' directly to push the selection into the newly bound item list.
                ItemIndex_ValueChanged(Nothing, EventArgs.Empty)
            End If

            ' The final maximum is applied only after Value is set, and it may be lower than the
            ' one set above.
            If Me.ItemIndex.Maximum <> maximumValue Then Me.ItemIndex.Maximum = maximumValue
            Me.ItemSelector.Enabled = (.Items.Count > 1)
            Me.ItemIndex.Enabled = Me.ItemSelector.Enabled
        End With
    End Sub

    Public Sub SetSelectedObject(selectedObject As ISolidEntityData)
        With ItemProperties
            .SelectedObject = selectedObject
            ' Expands every grid item so all properties are visible without clicking.
            .ExpandAllGridItems()
        End With

        Call FormControlUtilities.SelectAllText(Me.ItemIndex)
    End Sub

#End Region

End Class

End Namespace
