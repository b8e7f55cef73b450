' Shows and edits notes kept in an RTF file at a given path, with formatting commands wired to the
' top menu, the context menu and the toolbar, and can hand the notes to an external editor through
' a copy in the temp folder. A FileSystemWatcher on that temp copy calls Reload, which copies the
' temp file back over the notes file and loads it again. The Modified property mirrors the box's
' own flag through ModifiedChanged, while ClearModified resets both under the
' ignoreModifiedChanged guard. Pending edits are saved when the box loses focus, and toggling
' Enabled either reloads from disk or clears the box and stops watching.
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports System.ComponentModel
Imports System.IO

Public Class NotesEditor
    ''' <summary>
    ''' Raised at the end of every SaveNotes call, after the modified flag has been cleared.
    ''' </summary>
    Public Event NotesSaved(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Replaced on each external-editor open and disposed when the form is disabled; its handlers
    ''' act only on events whose path matches tempPath.
    ''' </summary>
    Private WithEvents fileSystemWatcher As FileSystemWatcher

    ''' <summary>
    ''' Passed to every warning and error dialog so their help links land on this form's topic.
    ''' </summary>
    Private ReadOnly helpBookmarkPath As String = Connect.HelpManager.HelpFileMainTopic & "#" & Me.Name

    ''' <summary>
    ''' Cached reflection accessors for the box's Modified property, used instead of the property
    ''' itself whenever InvokeRequired is true.
    ''' </summary>
    Private ReadOnly rtfPath As String, _
                     getModified As Func(Of Object, Object(), Object), _
                     setModified As Action(Of Object, Object, Object())
    ''' <summary>
    ''' tempPath stays Nothing until the first external-editor open and is reset when the form is
    ''' re-enabled; customColors keeps the dialog's custom colours between calls, and the two
    ''' colours are what the Apply buttons paint with.
    ''' </summary>
    Dim tempPath As String, _
        customColors As Integer() = {}, _
        fontColor As Color, _
        highlightColor As Color

    ''' <summary>
    ''' The guard flag is raised before the box's flag is reset so the resulting ModifiedChanged
    ''' event does not copy a value back into _Modified; off the UI thread the reset goes through
    ''' the reflection setter, and any exception it throws is ignored.
    ''' </summary>
    Private Sub ClearModified()
        _Modified = False
        ignoreModifiedChanged = True
        If rtbNotes.InvokeRequired Then
            Try
                setModified.Invoke(rtbNotes, False, Nothing)
            Catch ex As Exception
            End Try
        Else
            rtbNotes.Modified = False
        End If
        ' Must be lowered again, or later edits would never update Modified.
        ignoreModifiedChanged = False
    End Sub

    Private _Modified As Boolean
    Public ReadOnly Property Modified As Boolean
        Get
            Return _Modified
        End Get
    End Property

    Private _TempEditName As String
    Public Property TempEditName As String
        Get
            Return _TempEditName
        End Get
        Set(value As String)
            ' Invalid characters and any extension are dropped, for example "My Notes.txt" becomes
            ' "My Notes" and then "My Notes.rtf"; a blank result falls back to the base name of
            ' Path.GetTempFileName, which also creates that temp file on disk.
            _TempEditName = Path.GetFileNameWithoutExtension(PathNameUtilities.RemoveInvalidPathCharacters(value))
            If String.IsNullOrWhiteSpace(_TempEditName) Then _TempEditName = Path.GetFileNameWithoutExtension(Path.GetTempFileName)
            _TempEditName = Path.ChangeExtension(_TempEditName, ".rtf")
        End Set
    End Property

    ''' <summary>
    ''' Order matters: the accessors and colours must exist before LoadNotes runs, and TempEditName
    ''' defaults to the notes file's name when none is given.
    ''' </summary>
    Public Sub New(path As String, Optional tempEditName As String = Nothing)
        InitializeComponent()

        Dim rtbNotesProperty = rtbNotes.GetType.GetProperty("Modified")
        getModified = AddressOf rtbNotesProperty.GetValue
        setModified = AddressOf rtbNotesProperty.SetValue

        rtfPath = path

        SetFontColor(Color.Black)
        SetHighlightColor(Color.White)

        Me.TempEditName = If(tempEditName, IO.Path.GetFileName(path))

        If File.Exists(rtfPath) Then LoadNotes()
    End Sub

    ''' <summary>
    ''' Loads and scrolls on the box's thread, then clears the modified state so freshly loaded text
    ''' is not treated as an unsaved change.
    ''' </summary>
    Private Sub LoadNotes()
        If rtbNotes.InvokeRequired Then
            rtbNotes.Invoke(New Action(Of String)(AddressOf rtbNotes.LoadFile), rtfPath)
            rtbNotes.Invoke(New Action(AddressOf rtbNotes.ScrollToCaret))
        Else
            rtbNotes.LoadFile(rtfPath)
            rtbNotes.ScrollToCaret()
        End If

        ClearModified()
    End Sub

    ''' <summary>
    ''' Saves pending edits first so the temp copy can include them, and computes tempPath only once
    ''' per enable cycle.
    ''' </summary>
    Private Sub OpenInExternalEditor()
        If Modified Then SaveNotes()

        If tempPath Is Nothing Then tempPath = Path.Combine(Path.GetTempPath, TempEditName)

        ' Continues when there is no notes file yet, when TryOverwriteFile succeeds with the notes
        ' path first and the temp path second, or when the user answers the already-open warning
        ' with anything but Cancel. Reload passes the same two paths in the opposite order.
        If Not File.Exists(rtfPath) OrElse _
                                    FileUtilities.TryOverwriteFile(rtfPath, tempPath) OrElse _
                                    Connect.HelpManager.ShowWarning(My.Resources.NotesEditorAlreadyOpenMessage, _
                                                                     My.Resources.NotesEditorAlreadyOpenCaption, _
                                                                     helpBookmarkPath, _
                                                                     MessageBoxButtons.OKCancel) <> DialogResult.Cancel Then

            ' An empty file is created so the shell has something to open; Dispose releases the
            ' handle at once.
            If Not File.Exists(tempPath) Then File.Create(tempPath).Dispose()

            If File.Exists(tempPath) Then
                ' Only one watcher is kept, so an earlier one is dropped before the new one
                ' watches the temp folder filtered to TempEditName.
                If fileSystemWatcher IsNot Nothing Then fileSystemWatcher.Dispose()
                fileSystemWatcher = New FileSystemWatcher(Path.GetTempPath, TempEditName) With {.EnableRaisingEvents = True}
                ' Opens the temp file with whatever program the shell associates with .rtf.
                Process.Start(tempPath)
            Else
                Connect.HelpManager.ShowError(My.Resources.NotesEditorUnableToCreateMessage, _
                                                   My.Resources.NotesEditorErrorCaption, _
                                                   helpBookmarkPath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes through Invoke when called off the box's thread, which is the case when Reload is
    ''' reached from watcher events.
    ''' </summary>
    Public Sub SaveNotes()
        If rtbNotes.InvokeRequired Then
            rtbNotes.Invoke(New Action(Of String)(AddressOf rtbNotes.SaveFile), rtfPath)
        Else
            rtbNotes.SaveFile(rtfPath)
        End If

        ClearModified()

        RaiseEvent NotesSaved(Me, EventArgs.Empty)
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Connect.HelpManager.ShowHelp(Me)
    End Sub

    ''' <summary>
    ''' Marking the event handled keeps F1 from also bubbling to parent controls.
    ''' </summary>
    Private Sub NotesEditor_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested, MenuStripTop.HelpRequested, ToolStripContainer1.HelpRequested
        Connect.HelpManager.ShowHelp(Me)
        hlpevent.Handled = True
    End Sub

    Private Sub Open_Click(sender As Object, e As EventArgs) Handles tsmiOpen.Click
        OpenInExternalEditor()
    End Sub

    Private Sub Undo_Click(sender As Object, e As EventArgs) Handles tsmiUndo.Click, cmsUndo.Click
        If rtbNotes.CanUndo Then rtbNotes.Undo()
    End Sub

    Private Sub Redo_Click(sender As Object, e As EventArgs) Handles tsmiRedo.Click, cmsRedo.Click
        If rtbNotes.CanRedo Then rtbNotes.Redo()
    End Sub

    Private Sub Cut_Click(sender As Object, e As EventArgs) Handles tsmiCut.Click, cmsCut.Click
        rtbNotes.Cut()
    End Sub

    Private Sub Copy_Click(sender As Object, e As EventArgs) Handles tsmiCopy.Click, cmsCopy.Click
        rtbNotes.Copy()
    End Sub

    Private Sub Paste_Click(sender As Object, e As EventArgs) Handles tsmiPaste.Click, cmsPaste.Click
        rtbNotes.Paste()
    End Sub

    Private Sub Delete_Click(sender As Object, e As EventArgs) Handles tsmiDelete.Click, cmsDelete.Click
        ' With nothing selected, the character after the caret is selected so Delete acts as a
        ' forward delete: with "abc" and the caret at 1, "b" is removed, leaving "ac". At the end
        ' of the text nothing is selected and nothing is removed.
        If Not rtbNotes.SelectedText.Any AndAlso rtbNotes.SelectionStart < rtbNotes.Text.Length Then rtbNotes.Select(rtbNotes.SelectionStart, 1)
        rtbNotes.SelectedText = String.Empty
    End Sub

    Private Sub SelectAll_Click(sender As Object, e As EventArgs) Handles tsmiSelectAll.Click, cmsSelectAll.Click
        rtbNotes.SelectAll()
    End Sub

    Private Sub Bold_Click(sender As Object, e As EventArgs) Handles tsmiBold.Click, cmsBold.Click, tsbBold.Click
        rtbNotes.SelectionFont = FontUtilities.ToggleBold(rtbNotes.SelectionFont)
    End Sub

    Private Sub Italics_Click(sender As Object, e As EventArgs) Handles tsmiItalics.Click, cmsItalics.Click, tsbItalics.Click
        rtbNotes.SelectionFont = FontUtilities.ToggleItalic(rtbNotes.SelectionFont)
    End Sub

    Private Sub Underline_Click(sender As Object, e As EventArgs) Handles tsmiUnderline.Click, cmsUnderline.Click, tsbUnderline.Click
        rtbNotes.SelectionFont = FontUtilities.ToggleUnderline(rtbNotes.SelectionFont)
    End Sub

    Private Sub StrikeThrough_Click(sender As Object, e As EventArgs) Handles tsmiStrikethrough.Click, cmsStrikethrough.Click, tsbStrikeThrough.Click
        rtbNotes.SelectionFont = FontUtilities.ToggleStrikeOut(rtbNotes.SelectionFont)
    End Sub

    Private Sub UpperCase_Click(sender As Object, e As EventArgs) Handles tsmiUpperCase.Click, cmsUpperCase.Click, tsbUpperCase.Click
        rtbNotes.SelectedText = rtbNotes.SelectedText.ToUpper
    End Sub

    Private Sub LowerCase_Click(sender As Object, e As EventArgs) Handles tsmiLowerCase.Click, cmsLowerCase.Click
        rtbNotes.SelectedText = rtbNotes.SelectedText.ToLower
    End Sub

    Private Sub Capitalize_Click(sender As Object, e As EventArgs) Handles tsmiUpperCapitalize.Click, cmsCapitalize.Click
        ' Lowercasing first matters because ToTitleCase leaves all-capital words unchanged; "HELLO
        ' world" becomes "Hello World".
        rtbNotes.SelectedText = Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(rtbNotes.SelectedText.ToLower)
    End Sub

    Private Sub Bullet_Click(sender As Object, e As EventArgs) Handles tsmiBullet.Click, cmsBullet.Click, tsbBullet.Click
        rtbNotes.SelectionBullet = Not rtbNotes.SelectionBullet
    End Sub

    Private Sub ApplyFontColor_ButtonClick(sender As Object, e As EventArgs) Handles tsbApplyFontColor.ButtonClick, cmsApplyFontColor.Click
        rtbNotes.SelectionColor = fontColor
    End Sub

    Private Sub ApplyHighlightColor_ButtonClick(sender As Object, e As EventArgs) Handles tsbApplyHighlightColor.ButtonClick, cmsApplyHighlightColor.Click
        rtbNotes.SelectionBackColor = highlightColor
    End Sub

    ''' <summary>
    ''' The dialog opens at the selection's colour; only an OK result stores the new colour, and
    ''' SetFontColor also applies it to the selection at once.
    ''' </summary>
    Private Sub ChangeFontColor_Click(sender As Object, e As EventArgs) Handles tsbChangeFontColor.Click, cmsChangeFontColor.Click
        Dim newColor As Color
        If TrySelectColor(rtbNotes.SelectionColor, newColor) Then SetFontColor(newColor)
    End Sub

    Private Sub ChangeHighlightColor_Click(sender As Object, e As EventArgs) Handles tsbChangeHighlightColor.Click, cmsChangeHighlightColor.Click
        Dim newColor As Color
        If TrySelectColor(rtbNotes.SelectionBackColor, newColor) Then SetHighlightColor(newColor)
    End Sub

    ''' <summary>
    ''' Same steps as SetFontColor(Color.Black), written out.
    ''' </summary>
    Private Sub ResetFontColor_Click(sender As Object, e As EventArgs) Handles tsbResetFontColor.Click, cmsResetFontColor.Click
        rtbNotes.SelectionColor = Color.Black
        cmsApplyFontColor.ForeColor = Color.Black
        tsbApplyFontColor.ForeColor = Color.Black
        fontColor = Color.Black
    End Sub

    Private Sub ResetHighlightColor_Click(sender As Object, e As EventArgs) Handles tsbResetHighlightColor.Click, cmsResetHighlightColor.Click
        rtbNotes.SelectionBackColor = Color.White
        cmsApplyHighlightColor.ForeColor = Color.White
        tsbApplyHighlightColor.ForeColor = Color.White
        highlightColor = Color.White
    End Sub

    Private Sub IncreaseTextSize_Click(sender As Object, e As EventArgs) Handles tsbIncreaseTextSize.Click, tsmiIncreaseTextSize.Click, cmsIncreaseTextSize.Click
        TryChangeSelectionFontSize(AddressOf FontUtilities.IncreaseFontSize)
    End Sub

    Private Sub DecreaseTextSize_Click(sender As Object, e As EventArgs) Handles tsbDecreaseTextSize.Click, tsmiDecreaseTextSize.Click, cmsDecreaseTextSize.Click
        TryChangeSelectionFontSize(AddressOf FontUtilities.DecreaseFontSize)
    End Sub

    ''' <summary>
    ''' The delegate receives the selection's current font and its return value becomes the new
    ''' selection font.
    ''' </summary>
    Private Sub TryChangeSelectionFontSize(sizeChanger As Func(Of Font, Font))
        rtbNotes.SelectionFont = sizeChanger.Invoke(rtbNotes.SelectionFont)
    End Sub

    Private Sub WordWrap_Click(sender As Object, e As EventArgs) Handles tsmiWordWrap.Click, cmsToggleWordWrap.Click
        rtbNotes.WordWrap = Not rtbNotes.WordWrap
    End Sub

    Private _ShortcutKeyClickActions As Dictionary(Of Keys, Action)

    ''' <summary>
    ''' Built lazily on first access from the items of the context menu and then the top menu, so
    ''' that keystrokes in the box can trigger the matching menu command.
    ''' </summary>
    Private ReadOnly Property ShortcutKeyClickActions As Dictionary(Of Keys, Action)
        Get
            If _ShortcutKeyClickActions Is Nothing Then
                FormControlUtilities.AddShortcutKeyClickActions(ContextMenuStripRichTextBox.Items, _ShortcutKeyClickActions)
                FormControlUtilities.AddShortcutKeyClickActions(MenuStripTop.Items, _ShortcutKeyClickActions)
            End If

            Return _ShortcutKeyClickActions
        End Get
    End Property

    ''' <summary>
    ''' FileSystemWatcher raises its events on a thread-pool thread because no SynchronizingObject
    ''' is set, which is why LoadNotes, SaveNotes and ClearModified check InvokeRequired.
    ''' </summary>
    Private Sub fileSystemWatcher_Changed(sender As Object, e As FileSystemEventArgs) Handles fileSystemWatcher.Changed
        If e.FullPath.Equals(tempPath, StringComparison.OrdinalIgnoreCase) Then Reload()
    End Sub

    Private Sub fileSystemWatcher_Renamed(sender As Object, e As RenamedEventArgs) Handles fileSystemWatcher.Renamed
        If e.FullPath.Equals(tempPath, StringComparison.OrdinalIgnoreCase) Then Reload()
    End Sub

    ''' <summary>
    ''' Enabling resets the colours, reloads the notes and forgets tempPath so the next open
    ''' recomputes it. Disabling stops watching and empties the box, and clearing the flag keeps
    ''' LostFocus from saving the empty box over the notes file.
    ''' </summary>
    Private Sub NotesEditor_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            SetFontColor(Color.Black)
            SetHighlightColor(Color.White)
            If File.Exists(rtfPath) Then LoadNotes()
            tempPath = Nothing
        Else
            If fileSystemWatcher IsNot Nothing Then fileSystemWatcher.Dispose()
            fileSystemWatcher = Nothing

            rtbNotes.Clear()
            ClearModified()
        End If
    End Sub

    ''' <summary>
    ''' If there are unsaved edits, the user is warned that they conflict with the external changes,
    ''' and Cancel keeps them. Otherwise the temp file is copied back over the notes file and
    ''' loaded, or an error is shown when the temp file is missing or the copy fails.
    ''' </summary>
    Private Sub Reload()
        If Not Modified OrElse Connect.HelpManager.ShowWarning(My.Resources.NotesEditorConflictingChangesMessageEspritEdge, _
                                                        My.Resources.NotesEditorConflictingChangesCaption, _
                                                        helpBookmarkPath, MessageBoxButtons.OKCancel) <> DialogResult.Cancel Then

            If File.Exists(tempPath) AndAlso FileUtilities.TryOverwriteFile(tempPath, rtfPath) Then
                LoadNotes()
            Else
                Connect.HelpManager.ShowError(My.Resources.NotesEditorUnableToReloadMessage, _
                                                             My.Resources.NotesEditorErrorCaption, _
                                                             helpBookmarkPath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' e.KeyData includes the modifier keys, so it must match the shortcut exactly; suppressing the
    ''' key press stops the box from also handling it.
    ''' </summary>
    Private Sub rtbNotes_KeyDown(sender As Object, e As KeyEventArgs) Handles rtbNotes.KeyDown
        Dim keyAction As Action = Nothing
        If ShortcutKeyClickActions.TryGetValue(e.KeyData, keyAction) Then
            keyAction.Invoke()
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' When Enter is released, a CRLF is inserted at the caret or replaces the selection. With the
    ''' text "ab" and the caret at 1, Text becomes "a" &amp; vbCrLf &amp; "b" and SelectionStart is
    ''' set to 2.
    ''' </summary>
    Private Sub rtbNotes_KeyUp(sender As Object, e As KeyEventArgs) Handles rtbNotes.KeyUp
        If e.KeyCode = Keys.Enter Then
            Dim selectionStart = rtbNotes.SelectionStart
            If rtbNotes.SelectionLength = 0 Then
                ' At the end of the text AppendText is used, which leaves the rest of the content
                ' untouched.
                If rtbNotes.Text Is Nothing OrElse selectionStart = rtbNotes.Text.Length Then
                    rtbNotes.AppendText(vbCrLf)
                Else
                    rtbNotes.Text = rtbNotes.Text.Substring(0, selectionStart) & vbCrLf & rtbNotes.Text.Substring(selectionStart)
                    rtbNotes.SelectionStart = selectionStart + 1
                End If
            Else
                rtbNotes.Text = rtbNotes.Text.Substring(0, selectionStart) & vbCrLf & rtbNotes.Text.Substring(selectionStart + rtbNotes.SelectionLength)
                rtbNotes.SelectionStart = selectionStart + 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Autosaves only when there are unsaved changes, so focus changes after a load or a save do
    ''' not rewrite the file.
    ''' </summary>
    Private Sub rtbNotes_LostFocus(sender As Object, e As EventArgs) Handles rtbNotes.LostFocus
        If Modified Then SaveNotes()
    End Sub

    Private ignoreModifiedChanged As Boolean

    ''' <summary>
    ''' Off the UI thread the flag is read through the reflection getter; if that read throws,
    ''' _Modified keeps its previous value.
    ''' </summary>
    Private Sub rtbNotes_ModifiedChanged(sender As Object, e As EventArgs) Handles rtbNotes.ModifiedChanged
        If Not ignoreModifiedChanged Then
            Try
                _Modified = If(rtbNotes.InvokeRequired, CBool(getModified.Invoke(rtbNotes, Nothing)), rtbNotes.Modified)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Tints both Apply buttons so their text shows the current colour, and stores the colour for
    ''' later Apply clicks.
    ''' </summary>
    Private Sub SetFontColor(newColor As Color)
        rtbNotes.SelectionColor = newColor
        cmsApplyFontColor.ForeColor = newColor
        tsbApplyFontColor.ForeColor = newColor
        fontColor = newColor
    End Sub

    Private Sub SetHighlightColor(newColor As Color)
        rtbNotes.SelectionBackColor = newColor
        cmsApplyHighlightColor.ForeColor = newColor
        tsbApplyHighlightColor.ForeColor = newColor
        highlightColor = newColor
    End Sub

    ''' <summary>
    ''' Returns True and sets returnColor only when the dialog ends with OK; on Cancel, returnColor
    ''' is left unchanged.
    ''' </summary>
    Private Function TrySelectColor(currentColor As Color, ByRef returnColor As Color) As Boolean
        Dim result = False

        Using selectColorDialog As New ColorDialog
            With selectColorDialog
                .AllowFullOpen = True
                .AnyColor = False
                .Color = currentColor
                ' customColors starts as an empty array, so the first dialog opens collapsed, and
                ' later dialogs open expanded with the remembered colours.
                If customColors.Any Then
                    .CustomColors = customColors
                    .FullOpen = True
                End If
                .SolidColorOnly = True

                If .ShowDialog(Me) = DialogResult.OK Then
                    returnColor = .Color
                    result = True
                End If

                ' Custom colours are kept even when the dialog is cancelled.
                customColors = .CustomColors
            End With
        End Using

        Return result
    End Function
End Class
