' Turns an existing form into a keyboard-driven modeless dialog, and keeps one reusable instance
' per dialog type. The constructor removes the maximize, minimize and taskbar options, turns on
' KeyPreview and hooks KeyDown and KeyUp. FormClosed unhooks all three handlers. KeyDown decides
' which key presses to swallow: Escape closes the form, and Tab and most Enter presses are
' suppressed. KeyUp then moves focus, so both handlers must agree on which keys they act on. The
' shared members create or reuse a dialog through a ByRef field and show it with an explicit owner
' or the default one.
Imports System.Windows.Forms

Public Class ModelessFormAssistant
  Private ReadOnly parent As Form

  Public Sub New(parentForm As Form)
    parent = parentForm
    AddHandler parent.FormClosed, AddressOf ParentForm_FormClosed
    ' Without KeyPreview the form's KeyDown and KeyUp would not fire while a child control has
    ' focus, and none of the key handling below would run.
    parent.KeyPreview = True
    If parent.MaximizeBox Then parent.MaximizeBox = False
    If parent.MinimizeBox Then parent.MinimizeBox = False
    If parent.ShowInTaskbar Then parent.ShowInTaskbar = False
    AddHandler parent.KeyDown, AddressOf Parent_KeyDown
    AddHandler parent.KeyUp, AddressOf Parent_KeyUp
  End Sub

  ''' <summary>
  ''' Detaching every handler here, this one included, drops the form's references to this helper
  ''' once the form has closed.
  ''' </summary>
  Private Sub ParentForm_FormClosed(sender As Object, e As FormClosedEventArgs)
    RemoveHandler parent.KeyDown, AddressOf Parent_KeyDown
    RemoveHandler parent.KeyUp, AddressOf Parent_KeyUp
    RemoveHandler parent.FormClosed, AddressOf ParentForm_FormClosed
  End Sub

  Private Function IsButton(control As Control, Optional ByRef returnButton As Button = Nothing) As Boolean
    returnButton = TryCast(control, Button)
    Return returnButton IsNot Nothing
  End Function

  Private Function IsCheckBox(control As Control, Optional ByRef returnCheckBox As CheckBox = Nothing) As Boolean
    returnCheckBox = TryCast(control, CheckBox)
    Return returnCheckBox IsNot Nothing
  End Function

  Private Function IsTextBox(control As Control, Optional ByRef returnTextBox As TextBox = Nothing) As Boolean
    returnTextBox = TryCast(control, TextBox)
    Return returnTextBox IsNot Nothing
  End Function

  ''' <summary>
  ''' True when Enter belongs to the focused control: a button, or a multiline text box that accepts
  ''' Return. A null ActiveControl fails both casts and yields False.
  ''' </summary>
  Private Function IgnoreEnterKeyEvents() As Boolean
    Dim activeControl As Control = parent.ActiveControl
    Dim activeTextBox As TextBox = Nothing
    Dim activeButton As Button = Nothing
    Return IsButton(activeControl, activeButton) OrElse
           (IsTextBox(activeControl, activeTextBox) AndAlso activeTextBox.AcceptsReturn AndAlso activeTextBox.Multiline)
  End Function

  Private Sub Parent_KeyDown(sender As Object, e As KeyEventArgs)
    Select Case e.KeyCode
      Case Keys.Escape
        ' Turning off validation on the focused control lets the form close even when that
        ' control's current value would fail validation.
        If parent.ActiveControl IsNot Nothing Then parent.ActiveControl.CausesValidation = False
        parent.Close()
      Case Keys.Tab
        ' Suppressing the press keeps the Tab from reaching the control, so the focus move happens
        ' only once, in Parent_KeyUp.
        e.SuppressKeyPress = True
      Case Keys.Enter
        If Not IgnoreEnterKeyEvents() Then e.SuppressKeyPress = True
    End Select
  End Sub

  Private Sub Parent_KeyUp(sender As Object, e As KeyEventArgs)
    Select Case e.KeyCode
      Case Keys.Tab
        ' With Shift held the direction argument is False, so focus moves backwards; plain Tab
        ' moves forward.
        FormControlUtilities.SelectNextControl(parent, parent.ActiveControl, Not e.Shift, True, True, True)
      Case Keys.Enter
        ' Uses the same test as KeyDown, so an Enter left to a button or a multiline text box does
        ' not also move focus.
        If Not IgnoreEnterKeyEvents() Then
          FormControlUtilities.SelectNextControl(parent, parent.ActiveControl, True, True, True, True)
        End If
    End Select
  End Sub

  Private Shared defaultOwner As IWin32Window

  ''' <summary>
  ''' The window that owns the modeless dialogs shown with no owner of their own (the host's
  ''' main window, set when the add-in connects).
  ''' </summary>
  Public Shared Sub SetDefaultOwner(owner As IWin32Window)
    defaultOwner = owner
  End Sub

  ''' <summary>
  ''' Replaces the caller's field with a new instance when it is Nothing, disposing or disposed. A
  ''' closed dialog is rebuilt on next use, while a live one is reused.
  ''' </summary>
  Public Shared Sub GetModelessDialog(Of T As {Form, New})(ByRef form As T)
    If FormUtilities.IsNullOrDisposingOrDisposed(form) Then form = New T
  End Sub

  Public Shared Sub ShowModelessDialog(Of T As {Form, New})(ByRef form As T, owner As IWin32Window)
    GetModelessDialog(form)
    ' An open dialog is brought forward rather than shown again. Showing it with an owner keeps
    ' it above that window.
    If form.Visible Then
      form.BringToFront()
    Else
      ' The shared owner is used only when no owner is passed; if neither is set, Show receives
      ' Nothing.
      form.Show(If(owner, defaultOwner))
    End If
  End Sub

End Class
