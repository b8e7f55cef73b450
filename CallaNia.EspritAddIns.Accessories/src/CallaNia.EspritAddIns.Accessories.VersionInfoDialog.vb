' Shows the host application's version and this add-in's file version in text boxes, with a button
' that opens an update page. OnLoad fills the captions, the icon and both version strings.
' OnVisibleChanged restores size and location from settings each time the dialog is shown and
' saves them when it is hidden, so the layout carries over between showings. Help requests go to
' the add-in's help manager when one exists.
Imports System.Linq
Imports System.Windows.Forms

Public Class VersionInfoDialog
  Friend Property updateURL As String = "https://ew.callania.com/Machine/Search?tabId=26"

  Private Declare Function DestroyIcon Lib "user32.dll" (hIcon As IntPtr) As Boolean

  ''' <summary>
  ''' Handled is set before the base call so the request counts as answered; with no help manager it
  ''' is left for the base to process.
  ''' </summary>
  Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
    If Connect.HelpManager IsNot Nothing Then
      Connect.HelpManager.ShowHelpAt(Me, "VersionInformation", Nothing)
      hevent.Handled = True
    End If
    MyBase.OnHelpRequested(hevent)
  End Sub

  Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
    MyBase.OnKeyDown(e)
    If e.KeyCode = Keys.Escape Then Me.Close()
  End Sub

  Protected Overrides Sub OnLoad(e As EventArgs)
    MyBase.OnLoad(e)
    btnCheckForUpdates.Text = My.Resources.VersionInformationCheckForUpdates
    grpEspritVersion.Text = My.Resources.VersionInformationESPRITVersion
    ' GetHicon creates an unmanaged handle that Icon.FromHandle does not take ownership of. The
    ' icon is therefore cloned into a separate copy before the handle is released with
    ' DestroyIcon, and that release happens only on NT-family platforms.
    Dim hIcon As IntPtr = My.Resources.VersionInformation16.GetHicon
    Using handleIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(hIcon)
      Icon = CType(handleIcon.Clone(), System.Drawing.Icon)
    End Using
    If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
    KeyPreview = True
    Text = My.Resources.VersionInformation

    With AnnexLibraries.EspritAddIn.Application
      txtEspritVersion.Text = String.Join(".", .MajorVersion, .MinorVersion, .ReleaseNumber, .BuildNumber)
    End With

    ' Reads the file version of the file this dialog's assembly was loaded from. If the lookup
    ' throws, the add-in version box keeps its designer text.
    Dim location As String = System.Reflection.Assembly.GetAssembly(Me.GetType).Location
    Dim locationVersionInfo As FileVersionInfo = Nothing
    Try
      locationVersionInfo = FileVersionInfo.GetVersionInfo(location)
    Catch exception As Exception

    End Try
    If locationVersionInfo IsNot Nothing Then
      Dim versionParts = locationVersionInfo.FileVersion.Split(New String() {"."}, StringSplitOptions.None)
      If versionParts.Count >= 3 Then
        txtAddInVersion.Text = String.Join(".", versionParts.Take(3))
      Else
        txtAddInVersion.Text = locationVersionInfo.FileVersion
      End If
    End If
  End Sub

  Protected Overrides Sub OnVisibleChanged(e As EventArgs)
    ' Restoring on every show, rather than once in OnLoad, lets each reopening of a hidden dialog
    ' pick up the layout saved when it was last hidden.
    If Me.Visible Then GetSettings() Else SaveLayout()
    MyBase.OnVisibleChanged(e)
  End Sub

  Private Sub GetSettings()
    With My.Settings
      Me.Size = .VersionInfoDialogSize
      AnnexLibraries.UtilityAnnex.FormUtilities.ValidateScreenLocation(Me, .VersionInfoDialogLocation)
    End With
  End Sub

  Private Sub SaveLayout()
    With My.Settings
      .VersionInfoDialogSize = Size
      .VersionInfoDialogLocation = Location
      .Save()
    End With
  End Sub

  Private Sub AnyTextBox_ClickOrEnter(sender As Object, e As EventArgs) Handles txtAddInVersion.Click,
                                                                                txtAddInVersion.Enter,
                                                                                txtEspritVersion.Click,
                                                                                txtEspritVersion.Enter
    ' Selecting everything on click or focus leaves the whole version string ready to copy in one
    ' step.
    CType(sender, TextBox).SelectAll()
  End Sub

  Private Sub btnCheckForUpdates_Click(sender As Object, e As EventArgs) Handles btnCheckForUpdates.Click
    Try
      ' Any failure to open the address is reported in a warning box titled with the dialog's
      ' caption, rather than propagating out of the click handler.
      Process.Start(updateURL)
    Catch exception As Exception
      MessageBox.Show(Me, exception.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Try
  End Sub

End Class
