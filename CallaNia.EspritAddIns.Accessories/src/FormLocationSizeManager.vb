' Saves and restores a form's location and size in application settings. The setting names are
' built from the form's Name, so a form named MainDialog uses MainDialogLocation and
' MainDialogSize. Settings are read when the form becomes visible, and written and saved when it
' is hidden or starts closing; FormClosed detaches all three handlers. Because CallByName reaches
' the settings by name, a missing property shows up only at run time. A separate shared helper
' toggles a picture box in a dialog's layout panel and adjusts the form's height to match.
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports System.Diagnostics
Imports System.Windows.Forms

Public Class FormLocationSizeManager
  Private ReadOnly managedForm As Form
  Private ReadOnly locationPropertyName As String
  Private ReadOnly sizePropertyName As String

  Public Sub New(form As Form)
    managedForm = form
    locationPropertyName = managedForm.Name & "Location"
    sizePropertyName = managedForm.Name & "Size"
    ' The form's Name is read once, above, so it must already be set when the manager is created.
    AddHandler managedForm.FormClosing, AddressOf Parent_FormClosing
    AddHandler managedForm.VisibleChanged, AddressOf Parent_VisibleChanged
    AddHandler managedForm.FormClosed, AddressOf Parent_FormClosed
  End Sub

  Private Sub Parent_FormClosing(sender As Object, e As FormClosingEventArgs)
    SaveSettings()
  End Sub

  Private Sub Parent_FormClosed(sender As Object, e As FormClosedEventArgs)
    RemoveHandler managedForm.FormClosing, AddressOf Parent_FormClosing
    RemoveHandler managedForm.VisibleChanged, AddressOf Parent_VisibleChanged
    RemoveHandler managedForm.FormClosed, AddressOf Parent_FormClosed
  End Sub

  Private Sub Parent_VisibleChanged(sender As Object, e As EventArgs)
    If managedForm.Visible Then GetSettings() Else SaveSettings()
  End Sub

  Private Sub GetSettings()
    ' The form's Size is passed ByRef, so VB copies a successful read straight back into the form.
    Dim settingsAreValid As Boolean = TryGetSize(managedForm.Size)
    If Not settingsAreValid AndAlso
       managedForm.MinimumSize.Height > 0 AndAlso managedForm.MinimumSize.Width > 0 Then
      'If a new form or new release, set to default minimum size.
      managedForm.Size = managedForm.MinimumSize
    End If

    Dim location As Point
    ' A stored location of (-1, -1) counts as no saved location and leaves the form where it is;
    ' either way, the final position goes through ValidateScreenLocation.
    If TryGetLocation(location) Then
      managedForm.Location = location
    End If
    FormUtilities.ValidateScreenLocation(managedForm, managedForm.Location)
  End Sub

  Public Shared Sub HideShowDialogPicture(parentTableLayoutPanel As TableLayoutPanel, pictureBox As PictureBox, hideShowPictureMenuItem As ToolStripMenuItem)
    ' The height removed or restored is the picture's height plus its top and bottom margins, for
    ' example 120 + 3 + 3 = 126 pixels.
    Dim deltaHeight As Integer = pictureBox.Height + pictureBox.Margin.Bottom + pictureBox.Margin.Top
    Dim controls As TableLayoutControlCollection = parentTableLayoutPanel.Controls
    ' The panel's direct parent must be the Form itself, or this cast throws.
    Dim parentForm As Form = CType(parentTableLayoutPanel.Parent, Form)
    If controls.Contains(pictureBox) Then
      hideShowPictureMenuItem.Text = My.Resources.ShowDialogPicture
      ' The minimum is lowered before the height is cut; otherwise the new Size would sit below
      ' the current minimum and be clamped back up.
      parentForm.MinimumSize = New Size(parentForm.MinimumSize.Width, parentForm.MinimumSize.Height - deltaHeight)
      controls.Remove(pictureBox)
      parentForm.Size = New Size(parentForm.Size.Width, parentForm.Size.Height - deltaHeight)
    Else
      ' When showing the picture, only the minimum grows. A MinimumSize above the current height
      ' pulls the form up to it, so no explicit resize follows.
      hideShowPictureMenuItem.Text = My.Resources.HideDialogPicture
      parentForm.MinimumSize = New Size(parentForm.MinimumSize.Width, parentForm.MinimumSize.Height + deltaHeight)
      controls.Add(pictureBox)
    End If
  End Sub

  Private Sub SaveSettings()
    TrySetLocation()
    TrySetSize()
    My.Settings.Save()
  End Sub

  Private Function TryGetLocation(ByRef returnLocation As Point) _
      As Boolean
    Try
      ' An absent settings property or a value of another type throws here; the error is logged
      ' under the setting name and False is returned.
      returnLocation = CType(CallByName(My.Settings, locationPropertyName, CallType.Get), Point)
      Return Not (returnLocation.X = -1 AndAlso returnLocation.Y = -1)
    Catch exception As System.Exception
      My.Application.Log.WriteException(exception, TraceEventType.Error, locationPropertyName)
      Return False
    End Try
  End Function

  Private Function TryGetSize(ByRef returnSize As Size) _
      As Boolean
    Try
      returnSize = CType(CallByName(My.Settings, sizePropertyName, CallType.Get), Size)
      Return True
    Catch exception As System.Exception
      My.Application.Log.WriteException(exception, TraceEventType.Error, sizePropertyName)
      Return False
    End Try
  End Function

  Private Sub TrySetLocation()
    ' A missing settings property makes this call throw, which leaves SaveSettings before
    ' My.Settings.Save runs.
    CallByName(My.Settings, locationPropertyName, CallType.Set, managedForm.Location)
  End Sub

  Private Sub TrySetSize()
    CallByName(My.Settings, sizePropertyName, CallType.Set, managedForm.Size)
  End Sub

End Class
