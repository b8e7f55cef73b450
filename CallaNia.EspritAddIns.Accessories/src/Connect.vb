' Registers an add-in with the ESPRIT host through a MEF export and ties it to the host's
' lifecycle events. A connection manager, created lazily on first read, raises connect,
' disconnect, document-initialize and shutdown events. On connect, the handlers upgrade settings
' if needed, create or reconnect an AddInManager and build a shared help manager; on disconnect or
' shutdown they release them. The previous language is stored in settings as text. An out-of-date
' add-in can prompt the user to open an update page.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports System.Reflection
Imports CallaNia.AnnexLibraries.UtilityAnnex.ModelessFormAssistant
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries
Imports Esprit
Imports System.Globalization
Imports System.ComponentModel.Composition

<Export(GetType(ESPRIT.NetApi.Extensions.IExtension))>
<ExportMetadata("SupportBuild", 20)>
Public NotInheritable Class Connect
    Inherits EspritAddIn

    Friend Shared ReadOnly UpdateURL As String = "https://vendor.example/MachineSearch/FeatureDetails/935"

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to whichever instance is assigned
    ''' here.
    ''' </summary>
    Private WithEvents _ConnectionManager As CallaNia.AnnexLibraries.IConnectionManager
    Private addInManager As AddInManager

    Private Shared _HelpManager As EspritAnnex.HelpManager

    Protected Overrides ReadOnly Property ConnectionManager As CallaNia.AnnexLibraries.IConnectionManager
        Get
            ' The first read creates the manager and later reads return the same instance, so the
            ' event handlers stay attached to one object.
            If _ConnectionManager Is Nothing Then
                _ConnectionManager = New EspritAnnex.ConnectionManager()
            End If
            Return _ConnectionManager
        End Get
    End Property

    Public Overrides ReadOnly Property Description() As String
        Get
            Return My.Resources.AddInDescriptionEspritEdge
        End Get
    End Property

    Public Overrides ReadOnly Property FriendlyName() As String
        Get
            Return My.Resources.AddInFriendlyName
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return Assembly.GetExecutingAssembly().GetName().Name
        End Get
    End Property

    Public Overrides ReadOnly Property OutputWindowTraceLevel As System.Diagnostics.TraceLevel
        Get
            Return My.Settings.OutputWindowTraceLevel
        End Get
    End Property

    Protected Overrides Property PreviousLanguage As Integer?
        Get
            Dim result As Integer
            ' Any text that fails to parse, including a cleared setting, yields Nothing; for
            ' example, "1033" yields 1033.
            If Integer.TryParse(My.Settings.PreviousLanguage, result) Then
                Return result
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' A Nothing value is ignored, so this setter never clears the stored language; only
            ' UpgradeSettings does.
            If value.HasValue Then
                With My.Settings
                    .PreviousLanguage = CStr(value.Value)
                    .Save()
                End With
            End If
        End Set
    End Property

    Protected Overrides Property ResourcesCulture As CultureInfo
        Get
            Return My.Resources.Culture
        End Get
        Set(ByVal value As CultureInfo)
            My.Resources.Culture = value
        End Set
    End Property

    Friend Shared ReadOnly Property HelpManager As EspritAnnex.HelpManager
        Get
            Return _HelpManager
        End Get
    End Property

    Private Sub _ConnectionManager_AddInConnect(espritApplication As Esprit.Application) Handles _ConnectionManager.AddInConnect
        ' Runs first so the code below reads upgraded settings.
        UpgradeSettings()

        ' Disconnect and shutdown both set the manager to Nothing, so Reconnect runs only when
        ' connect fires again without either of those events in between.
        If addInManager Is Nothing Then
            addInManager = New AddInManager(espritApplication)
        Else
            addInManager.Reconnect()
        End If

        SetDefaultOwner(ApplicationWindow)
        ' This help manager is shared, so HelpManager returns Nothing before the first connect and
        ' after a disconnect.
        _HelpManager = New EspritAnnex.HelpManager(Me, "Source\Accessories.htm", Nothing)

        If AddInUtilities.AddInNeedsUpdating(My.Settings) Then
            Dim warning As String = My.Resources.AddInNeedsUpdatingEspritEdge
            Dim prompt As String = AddInUtilities.GetAddInNeedsUpdatingPrompt(My.Resources.AddInFriendlyName, warning, My.Resources.AddInNeedsUpdatingOpenVersionInformationPrompt)
            ' Only OK opens the update page and then shows version information; Cancel skips both.
            If HelpManager.ShowWarning(prompt, "VersionInformation", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                System.Diagnostics.Process.Start(UpdateURL)
                addInManager.ShowVersionInformation()
            End If
        End If

    End Sub

    Private Sub _ConnectionManager_AddInDisconnect() Handles _ConnectionManager.AddInDisconnect
        _HelpManager = Nothing
        If addInManager IsNot Nothing Then
            addInManager.Disconnect()
            addInManager = Nothing
        End If
    End Sub

    Private Sub _ConnectionManager_DocumentInitialize(ByVal espritDocument As Esprit.Document, ByVal fileName As String) Handles _ConnectionManager.DocumentInitialize
        addInManager.SetDocument()
        DisplayOptionsFormatter.Invalidate()
    End Sub

    Private Sub _ConnectionManager_EspritApplicationShutdown() Handles _ConnectionManager.EspritApplicationShutdown
        ' Drops the reference without calling Disconnect, unlike the disconnect handler.
        addInManager = Nothing
    End Sub

    Private Sub UpgradeSettings()
        With My.Settings
            If .NeedUpgrade Then
                ' True only on Windows with a major version of 5 or lower; it is set before
                ' Upgrade, so a value copied from older settings replaces it.
                .PromptForOldAutoChainConfirmation = System.Environment.OSVersion.Version.Major <= 5
                .Upgrade()
                .NeedUpgrade = False
                ' Clearing the language after the upgrade makes PreviousLanguage return Nothing
                ' until it is set again.
                .PreviousLanguage = Nothing
                .Save()
            End If
        End With
    End Sub

End Class
