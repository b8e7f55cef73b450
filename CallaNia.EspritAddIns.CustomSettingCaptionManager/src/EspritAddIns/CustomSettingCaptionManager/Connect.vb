' Registers the add-in with the host through a MEF export of IExtension, and supplies the
' metadata, settings and events that the EspritAddIn base class works with. The connection manager
' is created on first access. Because it is declared WithEvents, its AddInConnect and
' DocumentInitialize events reach the handlers below. On connect, the host's configured language
' is stored for caption lookup. On each document initialization, Main.SetDocument loads and
' applies the caption scheme for that document.
Imports System.ComponentModel.Composition
Imports System.Reflection
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.Applications
Imports ESPRIT.NetApi.Extensions
Imports Esprit

Namespace EspritAddIns.CustomSettingCaptionManager
<Export(GetType(IExtension))>
<ExportMetadata("SupportBuild", 20)>
Public NotInheritable Class Connect
    Inherits EspritAddIn

    Private WithEvents _ConnectionManager As IConnectionManager

    Protected Overrides ReadOnly Property ConnectionManager As CallaNia.AnnexLibraries.IConnectionManager
        Get
            ' Assigning the WithEvents field is what attaches this class's Handles methods to the
            ' manager's events.
            If _ConnectionManager Is Nothing Then _ConnectionManager = New CallaNia.AnnexLibraries.EspritAnnex.ConnectionManager
            Return _ConnectionManager
        End Get
    End Property

    Public Overrides ReadOnly Property Description As String
        Get
            Return My.Resources.AddInDescription
        End Get
    End Property

    Public Overrides ReadOnly Property FriendlyName As String
        Get
            Return My.Resources.AddInFriendlyName
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return Assembly.GetExecutingAssembly.GetName.Name
        End Get
    End Property

    Public Overrides ReadOnly Property OutputWindowTraceLevel As System.Diagnostics.TraceLevel
        Get
            Return My.MySettings.Default.OutputWindowTraceLevel
        End Get
    End Property

    Protected Overrides Property PreviousLanguage As Integer?
        Get
            Dim previousLanguageValue As Integer
            ' A stored value that does not parse as an integer yields Nothing, because the getter
            ' then ends without a Return.
            If Integer.TryParse(My.MySettings.Default.PreviousLanguage, previousLanguageValue) Then Return previousLanguageValue
        End Get
        Set(value As Integer?)
            ' Nothing is ignored rather than stored; any other value is saved to settings at once.
            If value.HasValue Then
                With My.MySettings.Default
                    .PreviousLanguage = value
                    .Save()
                End With
            End If
        End Set
    End Property

    Protected Overrides Property ResourcesCulture As Globalization.CultureInfo
        Get
            Return My.Resources.Culture
        End Get
        Set(value As Globalization.CultureInfo)
            My.Resources.Culture = value
        End Set
    End Property

    Private Sub _ConnectionManager_AddInConnect(espritApplication As Esprit.Application) Handles _ConnectionManager.AddInConnect
        ' Read when choosing localized captions; until this runs, the language keeps its default
        ' value.
        CustomSettingCaptionManagement.ActiveLanguage = espritApplication.Configuration.Language
    End Sub

    Private Sub _ConnectionManager_DocumentInitialize(espritDocument As Esprit.Document, fileName As String) Handles _ConnectionManager.DocumentInitialize

        ' A document event that arrives without a document is ignored.
        If espritDocument Is Nothing Then Exit Sub
        Main.SetDocument()
    End Sub
End Class
End Namespace
