' Provides a dialog for editing the text of an Esprit dimension or notes object that the user
' picks through a SelectionSetHandler. The OnAdd handler takes the first picked object, records it
' in either selectedNotes or selectedDimension, and shows the matching editor: a multi-line text
' box for notes or a property grid bound to an IDimensionText for dimensions. Apply, Reset and
' Undo then branch on which of the two fields is set. For notes, each text line maps to one note
' in the collection, and UpdateNotes adds, removes and shifts notes so the count matches. Settings
' are read on load and saved on closing.
Option Explicit On
Option Infer Off
Option Strict On


Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class ModifyText

#Region "Constructors"

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

#Region "Private Fields"

    ''' <summary>
    ''' At most one of selectedDimension and selectedNotes is set at a time, because OnAdd clears
    ''' both before matching; the button handlers test selectedNotes first.
    ''' </summary>
    Private selectedDimension As Esprit.Dimension = Nothing
    Private selectedNotes As Esprit.Notes = Nothing

    ''' <summary>
    ''' Rebuilt from selectedDimension by SetDimensionText on each dimension pick and on Reset, so
    ''' edits left in the grid are dropped.
    ''' </summary>
    Private dimensionText As IDimensionText
    Private formManager As FormManager
    ''' <summary>
    ''' Notes text captured when the object is picked, with lines joined by vbNewLine; Reset and
    ''' Undo restore this, not the text of the last Apply.
    ''' </summary>
    Private originalText As String

#End Region

#Region "Private Properties"

    Private WithEvents SelectionSetHandler As SelectionSetHandler

#End Region

#Region "Protected Methods"

    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        ' Settings are saved after the base closing logic has run.
        SaveSettings()
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Connect.HelpManager.ShowHelp(Me)
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' GetHicon creates an unmanaged handle that the Icon from FromHandle does not own, so a
        ' clone is kept and the handle is freed with DestroyIcon.
        Dim hIcon As IntPtr = My.Resources.ModifyText16.GetHicon
        Me.Icon = CType(Icon.FromHandle(hIcon).Clone(), Icon)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
        ' The form starts with the notes text box showing; the grid's row is collapsed to zero
        ' height until a dimension is picked.
        With TableLayoutPanel1
            .Controls.Remove(propDimensionText)
            .RowStyles(.GetRow(propDimensionText)).Height = 0
        End With
        formManager = New FormManager(Me, My.MySettings.Default, True)
        GetSettings()
    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        ' The handler accepts only dimension and notes objects and shows its prompt in txtPrompt;
        ' it is created in OnShown so that the form is visible first.
        SelectionSetHandler = New SelectionSetHandler(Me, My.Resources.ModifyDimensionNoteTextPrompt, {EspritConstants.espDigitizeType.espDIM, EspritConstants.espDigitizeType.espNotes}, txtPrompt)
        SelectionSetHandler.ProcessGroupedItems()
    End Sub

#End Region

#Region "Private Methods"

    Private Sub GetSettings()
        Dim s As My.MySettings = My.MySettings.Default
        With mnuAllowNonnumericInput
            ' only available if a dimension is selected
            .Available = False
            .Checked = s.ModifyTextAllowNonNumericInput
        End With
        ' A stored distance of zero or less is treated as no saved value, and the grid keeps its
        ' default splitter.
        If s.ModifyTextDimensionGridSplitterDistance > 0 Then
            FormControlUtilities.MoveSplitterTo(propDimensionText, s.ModifyTextDimensionGridSplitterDistance)
        End If
    End Sub

    Private Sub SaveSettings()
        Dim s As My.MySettings = My.MySettings.Default
        s.ModifyTextAllowNonNumericInput = mnuAllowNonnumericInput.Checked
        Dim maxLabelWidth As Integer
        ' The splitter setting is written only when a label width can be read from the grid.
        If FormControlUtilities.TryGetLabelWidth(propDimensionText, maxLabelWidth) Then
            s.ModifyTextDimensionGridSplitterDistance = maxLabelWidth
        End If
        s.Save()
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub Apply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        btnApply.Enabled = False
        btnReset.Enabled = False
        ' Undo becomes available only once a change has been applied.
        btnUndo.Enabled = True
        If selectedNotes IsNot Nothing Then
            UpdateNotes(selectedNotes, txtNoteText.Text)
        ElseIf selectedDimension IsNot Nothing Then
            dimensionText.UpdateDimension()
        End If
        ' Marks the Esprit document as modified so the change is counted as unsaved.
        If EspritAddIn.Document.Saved Then EspritAddIn.Document.Saved = False
    End Sub

    Private Sub propDimensionText_Enter(sender As Object, e As System.EventArgs) Handles propDimensionText.Enter
        btnApply.Enabled = True
        btnReset.Enabled = True
    End Sub

    Private Sub propDimensionText_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles propDimensionText.PropertyValueChanged
        btnApply.Enabled = True
        btnReset.Enabled = True
    End Sub

    Private Sub mnuAllowNonnumericInput_CheckedChanged(sender As Object, e As EventArgs) Handles mnuAllowNonnumericInput.CheckedChanged
        If dimensionText IsNot Nothing Then
            dimensionText.AllowNonNumericInput = mnuAllowNonnumericInput.Checked
        End If
    End Sub

    Private Sub mnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.Click
        Connect.HelpManager.ShowHelp(Me)
    End Sub

    Private Sub NoteText_TextChanged(sender As Object, e As EventArgs) Handles txtNoteText.TextChanged
        ' Blank or whitespace-only note text cannot be applied, while Reset stays available.
        btnApply.Enabled = Not String.IsNullOrWhiteSpace(txtNoteText.Text)
        btnReset.Enabled = True
    End Sub

    Private Sub Reset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        btnApply.Enabled = False
        btnReset.Enabled = False
        If selectedNotes IsNot Nothing Then
            txtNoteText.Text = originalText
        ElseIf selectedDimension IsNot Nothing Then
            SetDimensionText()
        End If
    End Sub

    ''' <summary>
    ''' For notes this writes originalText back into the model as well as the text box, restoring
    ''' the text from the time of selection.
    ''' </summary>
    Private Sub Undo_Click(sender As Object, e As EventArgs) Handles btnUndo.Click
        btnApply.Enabled = False
        btnReset.Enabled = False
        btnUndo.Enabled = False
        If selectedNotes IsNot Nothing Then
            txtNoteText.Text = originalText
            UpdateNotes(selectedNotes, originalText)
        ElseIf selectedDimension IsNot Nothing Then
            dimensionText.Undo()
        End If
    End Sub

    Private Sub SelectionSetHandler_OnAdd(objects() As Object, DigitizedInfo As Object, ByRef clearSelection As Boolean) Handles SelectionSetHandler.OnAdd
        selectedDimension = Nothing
        selectedNotes = Nothing
        ' Only the first picked object is used; clearSelection is left unchanged if it is neither
        ' notes nor a dimension.
        Dim o As Esprit.GraphicObject = CType(objects(0), Esprit.GraphicObject)
        If GraphicObjectUtilities.IsNotes(o, selectedNotes) Then
            Me.Text = My.Resources.ModifyNoteText
            SwapControls(txtNoteText, propDimensionText)
            mnuAllowNonnumericInput.Available = False
            SetText(selectedNotes)
            clearSelection = False
        ElseIf GraphicObjectUtilities.IsDimension(o, selectedDimension) Then
            Me.Text = My.Resources.ModifyDimensionText
            SwapControls(propDimensionText, txtNoteText)
            SetDimensionText()
            clearSelection = False
        End If
        btnApply.Enabled = False
        btnReset.Enabled = False
        btnUndo.Enabled = False
    End Sub

#End Region

#Region "Private Methods"

    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    Private Sub SetDimensionText()
        dimensionText = DimensionTextBase.GetDimensionText(selectedDimension)
        ' The current menu choice is pushed into every newly built IDimensionText, as the menu
        ' handler only updates the existing one.
        dimensionText.AllowNonNumericInput = mnuAllowNonnumericInput.Checked
        mnuAllowNonnumericInput.Available = True
        propDimensionText.SelectedObject = dimensionText
        ' Focus moves to the prompt box, away from the grid, so that its Enter event, which
        ' enables Apply and Reset, fires only when the user goes back into it.
        txtPrompt.Select()
    End Sub

    Private Sub SetText(ByVal notes As Esprit.Notes)
        selectedNotes = notes
        ' An empty collection yields an empty string; otherwise notes 1 to Count are joined in
        ' order, one per line.
        If selectedNotes.Count = 0 Then
            originalText = String.Empty
        Else
            With selectedNotes
                originalText = CType(.Item(1), Esprit.INote).String
                For i As Integer = 2 To .Count
                    originalText &= vbNewLine & CType(.Item(i), Esprit.INote).String
                Next i
            End With
        End If
        txtNoteText.Text = originalText
    End Sub

    Private Sub SwapControls(addControl As Control, removeControl As Control)
        With TableLayoutPanel1
            ' Layout is suspended so the removal, addition and row height changes are applied in a
            ' single layout pass.
            .SuspendLayout()
            With .Controls
                .Remove(removeControl)
                .Add(addControl)
            End With
            Dim addControlRow As Integer = .GetRow(addControl)
            Dim removeControlRow As Integer = .GetRow(removeControl)
            With .RowStyles
                .Item(removeControlRow).Height = 0
                .Item(addControlRow).Height = 100
            End With
            .ResumeLayout()
        End With
    End Sub

    Private Sub UpdateNotes(ByVal notes As Esprit.Notes, ByVal text As String)
        ' Splitting keeps empty entries, so blank lines keep their own notes and empty text still
        ' gives one line.
        Dim lines() As String = text.Split(New String() {vbNewLine}, StringSplitOptions.None)
        Dim linesCount As Integer = lines.Count
        With notes
            Dim notesCount As Integer = .Count
            Dim diff As Integer = linesCount - notesCount
            If diff <> 0 Then
                ' Notes are removed from the last index down to linesCount + 1, so the indices
                ' still to be removed stay valid.
                If diff < 0 Then ' remove extra notes
                    For i As Integer = notesCount To linesCount + 1 Step -1
                        .Remove(i)
                    Next i
                End If
                ' The first note's height is the line spacing; the shift is diff line heights
                ' along the collection's (Vx, Vy, Vz) vector.
                Dim n As Esprit.Note = .Item(1)
                Dim d As Double = (DirectCast(n, Esprit.INote).Height)
                Dim p As Double = d * diff
                Dim offset() As Double = { _
                    p * .Vx, _
                    p * .Vy, _
                    p * .Vz _
                }
                ' shift existing to make room for new lines
                For i As Integer = 1 To .Count
                    With .Item(i)
                        .X += offset(0)
                        .Y += offset(1)
                        .Z += offset(2)
                    End With
                Next i
                If diff > 0 Then ' create the extra notes
                    offset = New Double() { _
                        d * .Vx, _
                        d * .Vy, _
                        d * .Vz _
                    }
                    ' Each new note is placed one line height below the note at index i - 1 and
                    ' given the first note's font.
                    For i As Integer = notesCount + 1 To linesCount
                        Dim m As Esprit.Note = .Item(i - 1)
                        Dim a As Esprit.Note = .Add()
                        FontUtilities.ChangeFont(DirectCast(a, Esprit.INote).Font, DirectCast(n, Esprit.INote).Font)
                        With a
                            .X = m.X - offset(0)
                            .Y = m.Y - offset(1)
                            .Z = m.Z - offset(2)
                        End With
                    Next i
                End If
            End If
            ' Note count now equals linesCount, so each line is written to the note with the same
            ' position.
            For i As Integer = 1 To linesCount
                DirectCast(.Item(i), Esprit.INote).String = lines(i - 1)
            Next i
            ' Refreshes the document so the changed notes are redrawn.
            DirectCast(.Document, Esprit.IDualDocument).Refresh()
        End With
    End Sub

#End Region

End Class
