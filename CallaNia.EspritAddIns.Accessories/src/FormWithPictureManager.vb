Imports System.Drawing
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritConstants

''' <summary>
''' Adds a handler that ends the running command when a modeless form closes.
''' </summary>
Public Class FormWithPictureManager
    Inherits FormManager

    ''' <summary>
    ''' Only modeless forms get the closing handler that ends the command.
    ''' </summary>
    Public Sub New(ByVal form As Form, Optional ByVal modeless As Boolean = False)
        MyBase.New(form, My.Settings, modeless)
        If modeless Then
            RemoveHandler form.FormClosing, AddressOf form_FormClosing ' In case of multiple calls which add and remove handlers
            AddHandler form.FormClosing, AddressOf form_FormClosing
        End If
    End Sub

    ' When the form is closed, it is running a command. Therefore it should call EndOfCommand because Esprit does not call it automatically and needs it so it can terminate its own transaction.
    Private Sub form_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        EspritManager.Application.RunCommand(espCommands.espEndOfCommand)
        EspritManager.Application.RunCommand(espCommands.espModificationFinished)
        ' The handler is detached after the first close, so the commands run once per form.
        RemoveHandler form.FormClosing, AddressOf form_FormClosing
    End Sub

#Region "Display Dialog Picture Handling"
    ''' <summary>
    ''' Adds or hides dialog picture, adjusting the form size accordingly.
    ''' </summary>
    ''' <param name="parentTableLayoutPanel">parent table layout panel containing the picture box</param>
    ''' <param name="pictureBox">picture box to be shown / hidden</param>
    ''' <param name="hideShowPictureMenuItem">menu item to update to reflect whether it is shown or hidden</param>
    Public Shared Sub HideShowDialogPicture(ByVal parentTableLayoutPanel As TableLayoutPanel, ByVal pictureBox As PictureBox, ByVal hideShowPictureMenuItem As ToolStripMenuItem)
        ' Margins are included. A 120-pixel picture with top and bottom margins of 3 gives 126.
        Dim deltaHeight As Integer = pictureBox.Height + pictureBox.Margin.Bottom + pictureBox.Margin.Top

        ' Adjust form height by adding / removing picture box
        Dim controls As TableLayoutControlCollection = parentTableLayoutPanel.Controls
        Dim parentForm As Form = parentTableLayoutPanel.Parent
        If controls.Contains(pictureBox) Then
            hideShowPictureMenuItem.Text = My.Resources.ShowDialogPicture
            ' The minimum is lowered before the form shrinks. Otherwise the new size would be
            ' clamped at the old minimum.
            parentForm.MinimumSize = New Size(parentForm.MinimumSize.Width, parentForm.MinimumSize.Height - deltaHeight)
            controls.Remove(pictureBox)
            parentForm.Size = New Size(parentForm.Size.Width, parentForm.Size.Height - deltaHeight)
        Else
            hideShowPictureMenuItem.Text = My.Resources.HideDialogPicture
            ' Raising the minimum above the current height also grows the form, so no explicit
            ' resize is needed.
            parentForm.MinimumSize = New Size(parentForm.MinimumSize.Width, parentForm.MinimumSize.Height + deltaHeight)
            controls.Add(pictureBox)
        End If
    End Sub
#End Region
End Class
