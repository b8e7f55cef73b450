' Shows a dialog with the ESPRIT release, version and license key, plus the file version of the
' assembly that constructed it. Each value sits in a text box that selects its whole contents on
' click or focus for copying. The constructor fills the values and optionally enables a
' check-for-updates link and a help manager, while OnLoad applies localized captions and the
' window icon. Each time the dialog becomes visible its size and location are restored from
' My.Settings, and each time it is hidden they are written back and saved.
Imports System.Diagnostics
Imports System.Reflection
Imports ESPRIT
Imports CallaNia.AnnexLibraries

Public Class VersionInfoDialog

  Private ReadOnly checkForUpdatesURL As String
  Private ReadOnly locationSizeManager As UtilityAnnex.FormManager
  Private ReadOnly helpManager As HelpManager

  ''' <summary>
  ''' Frees the native handle made by Bitmap.GetHicon in OnLoad, because Icon.FromHandle does not
  ''' take ownership of it.
  ''' </summary>
  Private Declare Function DestroyIcon Lib "user32.dll" (hIcon As IntPtr) As Boolean

  ''' <summary>
  ''' Every argument is optional. A blank URL hides the update button, no help manager leaves F1 to
  ''' the base form, and no settings object makes the FormManager use My.Settings.
  ''' </summary>
  Public Sub New(Optional checkForUpdatesURL As String = vbNullString,
                 Optional groupAddInVersionText As String = vbNullString,
                 Optional helpManager As HelpManager = Nothing,
                 Optional settings As System.Configuration.ApplicationSettingsBase = Nothing)

    Me.InitializeComponent()

    If (settings Is Nothing) Then
      settings = My.Settings
    End If

    Me.locationSizeManager = New UtilityAnnex.FormManager(Me, settings, False)

    Me.txtEspritRelease.Text = ApplicationUtilities.GetReleaseString()
    Me.txtEspritVersion.Text = ApplicationUtilities.GetVersionString()
    Me.txtLicense.Text = EspritManager.Application.LicenseKey

    If Not String.IsNullOrWhiteSpace(checkForUpdatesURL) Then
      Me.checkForUpdatesURL = checkForUpdatesURL
    Else
      Me.btnCheckForUpdates.Visible = False
    End If

    ' The two-argument If only replaces Nothing, which is the default, with the resource caption.
    ' Any other string, even an empty one, is used as given.
    Me.grpAddInVersion.Text = If(groupAddInVersionText, My.Resources.VersionInformationAddInVersion)

    Me.helpManager = helpManager

    ' GetCallingAssembly reports the assembly that called this constructor, so the version shown
    ' is the add-in's rather than this library's.
    Dim executingAssemblyPath As String = Assembly.GetCallingAssembly.Location
    Dim fileVersion As FileVersionInfo = Nothing

    ' A missing or unreadable file is swallowed here, and txtAddInVersion then keeps its designer
    ' text.
    Try
      fileVersion = FileVersionInfo.GetVersionInfo(executingAssemblyPath)
    Catch ex As Exception
    End Try

    If fileVersion IsNot Nothing Then

      Dim versionStrings As String() = fileVersion.FileVersion.Split(New String() {"."}, StringSplitOptions.None)
      If versionStrings.Count >= 3 Then
        Me.txtAddInVersion.Text = String.Join(".", versionStrings.Take(3))
      Else
        Me.txtAddInVersion.Text = fileVersion.FileVersion
      End If

    End If

  End Sub

  ''' <summary>
  ''' When a help manager was supplied, this opens the VersionInformation topic and marks the event
  ''' handled. The base call runs in either case.
  ''' </summary>
  Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
    If Me.helpManager IsNot Nothing Then
      Me.helpManager.ShowHelpAt(Me, "VersionInformation", Nothing)
      hevent.Handled = True
    End If
    MyBase.OnHelpRequested(hevent)
  End Sub

  Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
    MyBase.OnKeyDown(e)

    ' Escape works from any focused control because OnLoad sets KeyPreview.
    If e.KeyCode = Keys.Escape Then
      Me.Close()
    End If

  End Sub

  Protected Overrides Sub OnLoad(e As EventArgs)

    MyBase.OnLoad(e)

    Me.AutoSize = False

    Me.btnCheckForUpdates.Text = My.Resources.VersionInformationCheckForUpdates
    Me.grpEspritVersion.Text = My.Resources.VersionInformationESPRITVersion

    ' From major version 2023 the release and version group captions switch to the EDGE resources,
    ' replacing the version caption set just above.
    If EspritManager.Application.MajorVersion >= 2023 Then
      Me.grpEspritRelease.Text = My.Resources.ESPRIT_EDGE_Release
      Me.grpEspritVersion.Text = My.Resources.ESPRIT_EDGE_Version
    End If

    ' Me.Icon receives a clone, so the temporary Icon can be disposed and the native handle
    ' destroyed. The Finally block runs even if cloning throws, and DestroyIcon is only called on
    ' Win32NT platforms.
    Dim hIcon As IntPtr = My.Resources.VersionInformation16.GetHicon()
    Try
      Using tempIcon As Icon = Icon.FromHandle(hIcon)
        Me.Icon = DirectCast(tempIcon.Clone(), Icon)
      End Using
    Finally
      If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
    End Try
    Me.KeyPreview = True
    Me.Text = My.Resources.VersionInformationToolTip

  End Sub

  ''' <summary>
  ''' Layout is restored on every show and saved on every hide, so repeated Show/Hide cycles keep
  ''' the last position. Both run before the base raises VisibleChanged.
  ''' </summary>
  Protected Overrides Sub OnVisibleChanged(e As EventArgs)
    If Me.Visible Then
      GetSettings()
    Else
      SaveLayout()
    End If
    MyBase.OnVisibleChanged(e)
  End Sub

  Private Sub GetSettings()

    Dim settings = My.Settings

    ' An empty size (the setting's default) keeps the designed size.
    If Not settings.VersionInfoDialogSize.IsEmpty Then Me.Size = settings.VersionInfoDialogSize
    UtilityAnnex.FormUtilities.ValidateScreenLocation(Me, settings.VersionInfoDialogLocation)

  End Sub

  ''' <summary>
  ''' Writes to My.Settings rather than the settings object given to the constructor, and calls Save
  ''' on every hide.
  ''' </summary>
  Private Sub SaveLayout()

    Dim settings = My.Settings

    settings.VersionInfoDialogSize = Me.Size
    settings.VersionInfoDialogLocation = Me.Location

    settings.Save()

  End Sub

#Region "Control Event Handlers"

#Region "TextBoxes - Used to copy information to the clipboard"

  Private Sub AnyTextBox_ClickOrEnter(sender As Object, e As EventArgs) Handles txtAddInVersion.Click,
                                                                                txtAddInVersion.Enter,
                                                                                txtEspritVersion.Click,
                                                                                txtEspritVersion.Enter,
                                                                                txtEspritRelease.Click,
                                                                                txtEspritRelease.Enter,
                                                                                txtLicense.Click,
                                                                                txtLicense.Enter

    ' The cast assumes that only the TextBoxes listed in Handles are wired to this handler.
    DirectCast(sender, TextBox).SelectAll()

  End Sub

#End Region

  Private Sub btnCheckForUpdates_Click(sender As Object, e As EventArgs) Handles btnCheckForUpdates.Click

    Try

      ' The button is hidden when no URL was given, so this only runs with a non-blank value,
      ' which the shell opens in its default handler.
      Process.Start(Me.checkForUpdatesURL)

    Catch ex As Exception
      'Don't bother reporting failure to the user.
    End Try

  End Sub

#End Region

  ''' <summary>
  ''' Shared, so a host can read the help text without constructing the dialog.
  ''' </summary>
  Public Shared ReadOnly Property HelpString() As String
    Get
      Return My.Resources.VersionInformationHelpString
    End Get
  End Property

  ''' <summary>
  ''' This is the same resource that OnLoad uses as the window title, so the tooltip and the title
  ''' match.
  ''' </summary>
  Public Shared ReadOnly Property ToolTip() As String
    Get
      Return My.Resources.VersionInformationToolTip
    End Get
  End Property

End Class
