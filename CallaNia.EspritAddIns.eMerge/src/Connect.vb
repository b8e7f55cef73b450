Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.Wizards
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit
Imports System.Reflection
Imports ESPRIT.NetApi.Extensions
Imports System.ComponentModel.Composition


''' <summary>
''' The Connect class.  Implements the Connection Manager.
''' </summary>
<Export(GetType(IExtension))>
<ExportMetadata("SupportBuild", 20)>
Public NotInheritable Class Connect
    Inherits EspritAddIn

#Region "AddIn members (private)"

    Private WithEvents _ConnectionManager As IConnectionManager
    Private addInManager As AddInManager
    Private Shared _HelpManager As HelpManager

#End Region

#Region "Constructors (public)"

    ''' <summary>
    ''' MEF creates the exported instance through this public parameterless constructor.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region "Auxiliary properties (notification) (public)"

    ''' <summary>
    ''' Get the ConnectionManager for this IExtension.  Create one if necessary.
    ''' </summary>
    ''' <returns>The ConnectionManager for this application.</returns>
    Protected Overrides ReadOnly Property ConnectionManager As IConnectionManager
        Get
            ' Assigning this WithEvents field is what attaches the Handles methods below, so the
            ' lazily created manager is the one whose events reach this class.
            If _ConnectionManager Is Nothing Then
                _ConnectionManager = New CallaNia.AnnexLibraries.EspritAnnex.ConnectionManager
            End If
            Return _ConnectionManager
        End Get
    End Property

#End Region

#Region "AddIn properties (public)"

    ''' <summary>
    ''' Get a short description of the AddIn.
    ''' </summary>
    ''' <returns>A short, mildly descriptive description.</returns>
    Public Overrides ReadOnly Property Description As String
        Get
            Return My.Resources.AddInDescriptionEspritEdge
        End Get
    End Property

    ''' <summary>
    ''' Get a more user-friendly name for the AddIn (language-specific).
    ''' </summary>
    ''' <returns>The name to display for this plug-in.</returns>
    Public Overrides ReadOnly Property FriendlyName As String
        Get
            Return My.Resources.AddInFriendlyName
        End Get
    End Property

    ''' <summary>
    ''' Get the name of the AddIn, which should be unique among all AddIns created for Esprit.
    ''' </summary>
    ''' <returns>The unique name for this plug-in.</returns>
    Public Overrides ReadOnly Property Name As String
        Get
            ' The assembly name doubles as the add-in name and the key for the config folder
            ' lookup, so renaming the assembly changes both.
            Return Assembly.GetExecutingAssembly.GetName.Name
        End Get
    End Property

    ''' <summary>
    ''' Get the level of engagement set for Output Window messages for this AddIn.
    ''' </summary>
    ''' <returns>The desired level of engagement for Output Window messages.</returns>
    ''' <remarks>The default definition is Application Settings/OutputWindowTraceLevel, or Settings/OutputWindowTraceLevel.</remarks>
    Public Overrides ReadOnly Property OutputWindowTraceLevel As TraceLevel
        Get
            Return My.Settings.OutputWindowTraceLevel
        End Get
    End Property

    ''' <summary>
    ''' The stored setting is a string. Empty or non-numeric text reads back as Nothing, and "7"
    ''' reads back as 7.
    ''' </summary>
    Protected Overrides Property PreviousLanguage As Integer?
        Get
            Dim lang As Integer?
            Dim langout As Integer
            If Integer.TryParse(My.Settings.PreviousLanguage, langout) Then
                lang = langout
            End If
            Return lang
        End Get
        Set(value As Integer?)
            ' Setting Nothing leaves the stored value as it was. Any other value is saved straight
            ' away.
            If value.HasValue Then
                Dim sett = My.Settings
                sett.PreviousLanguage = CStr(value.Value)
                sett.Save()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set the locale to use to get resources.
    ''' </summary>
    ''' <returns>The CultureInfo of the project resources to load.</returns>
    ''' <remarks>MANDATORY IMPLEMENTATION!</remarks>
    Protected Overrides Property ResourcesCulture As System.Globalization.CultureInfo
        Get
            Return My.Resources.Culture
        End Get
        Set(value As System.Globalization.CultureInfo)
            ' When Culture is Nothing, resource lookups use the current UI culture.
            My.Resources.Culture = value
        End Set
    End Property

#End Region

#Region "AddIn properties (public)"

    ''' <summary>
    ''' Setting for the ConfigFolder, which exists under %programdata%\AddIns\[AddInName].
    ''' </summary>
    ''' <value>The PROGRAMDATA path where configuration files can be found.</value>
    Friend Shared Property ConfigFolder As String

    ''' <summary>
    ''' The HelpManager for this AddIn.
    ''' </summary>
    ''' <value>The class for managing access to the HTML Help file.</value>
    Friend Shared ReadOnly Property HelpManager As HelpManager
        Get
            Return _HelpManager
        End Get
    End Property
#End Region

#Region "ConnectionManager events (private)"

    ''' <summary>
    ''' Handle the AddInConnect event when the ConnectionManager connects this AddIn.
    ''' </summary>
    ''' <param name="espritApplication">The Esprit Application.</param>

    Private Sub _ConnectionManager_AddInConnect(espritApplication As Application) Handles _ConnectionManager.AddInConnect

        Const HelpHtmlFileName As String = "Source\eMerge.htm"
        ' The help manager is shared, so the instance that connected last owns it until a
        ' disconnect clears it.
        _HelpManager = New HelpManager(Me, HelpHtmlFileName, Nothing)

        Dim hasFolder = UtilityAnnex.EspritAddInUtilities.HasConfigFolder(Name, ConfigFolder)
        ' A missing folder is only traced at Info level; the connection carries on.
        If Not hasFolder Then
            OutputWindowUtilities.WriteTrace(TraceLevel.Info, My.Resources.ConfigFolderNotFound, Nothing)
        End If


        ' Disconnect and shutdown both set this to Nothing, so Reconnect runs only when a connect
        ' arrives while a manager still exists.
        If addInManager Is Nothing Then
            addInManager = New AddInManager(espritApplication)
        Else
            addInManager.Reconnect()
        End If
    End Sub

    ''' <summary>
    ''' Handle the AddInDisconnect event when the ConnectionManager disconnects this AddIn.
    ''' </summary>
    Private Sub _ConnectionManager_AddInDisconnect() Handles _ConnectionManager.AddInDisconnect
        _HelpManager = Nothing
        If addInManager IsNot Nothing Then
            addInManager.Disconnect()
            addInManager = Nothing
        End If
    End Sub

#End Region

    Private Sub _ConnectionManager_DocumentClosed(espritIsShuttingDown As Boolean) Handles _ConnectionManager.DocumentClosed
        ' Closing passes Nothing in place of a document, whatever espritIsShuttingDown says.
        addInManager.SetDocument(Nothing)
    End Sub


    Private Sub _ConnectionManager_DocumentInitialize(espritDocument As Document, fileName As String) Handles _ConnectionManager.DocumentInitialize
        addInManager.SetDocument(espritDocument)
    End Sub

    Private Sub _ConnectionManager_EspritApplicationShutdown() Handles _ConnectionManager.EspritApplicationShutdown
        ' Shutdown disposes eMergeManager and drops the manager without calling Disconnect, unlike
        ' AddInDisconnect.
        If addInManager.eMergeManager IsNot Nothing Then
            addInManager.eMergeManager.Dispose()
        End If
        addInManager = Nothing
    End Sub
End Class
