' Connects the MeasurePlus add-in to the ESPRIT host and drives its lifetime from the connection
' manager's events. AddInConnect creates the shared HelpManager and applies the resource culture.
' If the add-in is not licensed, it shows a message and stops. Otherwise it creates the
' AddInManager that the later handlers use. DocumentInitialize passes each new document to that
' manager, and AddInDisconnect and EspritApplicationShutdown call Disconnect on it. Every handler
' after connect checks addInManager for Nothing, so events that arrive before a licensed connect,
' or after an unlicensed one, are ignored.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.Basics
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritGeometry
Imports Esprit
Imports ESPRIT.NetApi.Extensions
Imports System.ComponentModel.Composition
Imports System.Windows.Forms.Design
Imports EspritConstants

''' <summary>
''' Exported through MEF as an IExtension, with SupportBuild metadata of 20, so the host can
''' discover the class.
''' </summary>
<Export(GetType(IExtension))> <ExportMetadata("SupportBuild", 20)>
Public NotInheritable Class Connect
    Inherits EspritAddIn

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below bind to whatever instance is in this
    ''' field; it is filled lazily by the ConnectionManager property.
    ''' </summary>
    Private WithEvents _ConnectionManager As IConnectionManager
    ''' <summary>
    ''' Stays Nothing until AddInConnect runs with licensed set, which is why every other handler
    ''' tests it first.
    ''' </summary>
    Dim addInManager As AddInManager
    ''' <summary>
    ''' Shared so that other classes can reach help through Connect.HelpManager without an instance;
    ''' it is cleared on disconnect.
    ''' </summary>
    Shared _HelpManager As HelpManager

    Const licenseBit As LicensedAccessory = LicensedAccessory.MeasurePlus
    Dim licensed As Boolean = True

    Private Shared ReadOnly debugToEventWindow As Boolean = False

    Friend Shared ReadOnly Property HelpManager As HelpManager
        Get
            Return _HelpManager
        End Get
    End Property

    Private Sub _ConnectionManager_AddInConnect(espritApplication As Esprit.Application) Handles _ConnectionManager.AddInConnect
        ' Created before the license check because the not-licensed message needs
        ' HelpManager.HelpFileName.
        _HelpManager = New HelpManager(Me, "Source\MeasurePlus.htm")
        ' The culture is applied before any message is shown, so that text read from resources
        ' comes out in the chosen language.
        AnnexLibraries.EspritAnnex.ResourcesManager.SetCulture(ResourcesCulture)

        If Not licensed Then
            ' The "#Licensing" anchor points the help link at the licensing section of the same
            ' help page.
            Dim helpIdentifier As String = "Source\MeasurePlus.htm" & "#Licensing"
            ApplicationUtilities.ShowNotLicensedMessage(licenseBit, HelpManager.HelpFileName, helpIdentifier)
            Return
        End If

        addInManager = New AddInManager(espritApplication)

    End Sub

    Private Sub _ConnectionManager_AddInDisconnect() Handles _ConnectionManager.AddInDisconnect
        ' The Boolean passed to Disconnect tells this path (False) apart from application shutdown
        ' (True).
        _HelpManager = Nothing
        If addInManager IsNot Nothing Then addInManager.Disconnect(False)
    End Sub

    Private Sub _ConnectionManager_DocumentInitialize(espritDocument As Esprit.Document, fileName As String) Handles _ConnectionManager.DocumentInitialize
        If addInManager IsNot Nothing Then
            ' Each initialized document replaces the one the manager held before.
            addInManager.Document = espritDocument
        End If
    End Sub

    Private Sub _ConnectionManager_EspritApplicationShutdown() Handles _ConnectionManager.EspritApplicationShutdown
        If addInManager IsNot Nothing Then addInManager.Disconnect(True)
    End Sub

    Protected Overrides ReadOnly Property ConnectionManager As IConnectionManager
        Get
            ' Created on first access. Because the field is WithEvents, assigning it here also
            ' attaches the event handlers above.
            If _ConnectionManager Is Nothing Then _ConnectionManager = New AnnexLibraries.EspritAnnex.ConnectionManager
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
            Return Reflection.Assembly.GetExecutingAssembly.GetName.Name
        End Get
    End Property

    Public Overrides ReadOnly Property OutputWindowTraceLevel As TraceLevel
        Get
            Return My.Settings.OutputWindowTraceLevel
        End Get
    End Property

    Protected Overrides Property PreviousLanguage As Integer?
        Get
            Dim languageValue As Integer
            ' The setting is stored as a string. An empty or non-numeric value yields Nothing,
            ' meaning no previous language.
            If Integer.TryParse(My.Settings.PreviousLanguage, languageValue) Then Return languageValue
            Return Nothing
        End Get
        Set(value As Integer?)
            ' A Nothing value is not written, so the last saved language stays in the settings.
            If value.HasValue Then
                With My.Settings
                    .PreviousLanguage = CStr(value.Value)
                    .Save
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

    ''' <summary>
    ''' Always writes to the application log. The message is echoed to the output window only when
    ''' debugToEventWindow is True and the caller has not asked to suppress it.
    ''' </summary>
    Friend Shared Sub DebugLog(message As String, Optional suppressEventWindowOutput As Boolean = False)
        My.Application.Log.WriteEntry(message)
        If debugToEventWindow AndAlso Not suppressEventWindowOutput Then
            OutputWindowUtilities.WriteLine(message)
        End If
    End Sub
End Class
