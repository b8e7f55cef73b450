' Sets up the add-in as an exported ESPRIT extension and wires its lifecycle to events raised by a
' connection manager. On connect it creates the help manager, applies the resource culture and, if
' licensed, creates the AddInManager. Later document and disconnect events are forwarded to that
' manager only when it exists. The remaining overrides supply descriptive text, the trace level,
' and a stored language and culture to the base EspritAddIn.
Imports System.ComponentModel.Composition
Imports System.Globalization
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports Esprit

Namespace CallaNia.EspritAddIns.SolidProperties
'=========================================================================================================================
' Class : Connect
'
''' <summary>Creates the Annex Add-in, manages its connection to and disconnection from ESPRIT, and its ability to process messages.</summary>
'=========================================================================================================================
<Export(GetType(ESPRIT.NetApi.Extensions.IExtension))>
<ExportMetadata("SupportBuild", 20)>
Public NotInheritable Class Connect : Inherits EspritAddIn

  ''' <summary>
  ''' Declared WithEvents so the Handles clauses below receive its events; it is created on first
  ''' access through ConnectionManager.
  ''' </summary>
  Private WithEvents _ConnectionManager As IConnectionManager
  Private addInManager As AddInManager
  ''' <summary>
  ''' Assigned through its backing field on connect and cleared on disconnect, so it is Nothing
  ''' outside a connection.
  ''' </summary>
  Friend Shared ReadOnly Property HelpManager() As HelpManager

  Private Const licenseBit As LicensedAccessory = CType(86, LicensedAccessory)
  Private licensed As Boolean = True

  Protected Overrides ReadOnly Property ConnectionManager As IConnectionManager
    Get
      ' Lazy creation makes every caller share the same instance, so the event handlers stay
      ' attached to the manager the base class uses.
      If _ConnectionManager Is Nothing Then
        _ConnectionManager = New EspritAnnex.ConnectionManager()
      End If
      Return _ConnectionManager
    End Get
  End Property

  Public Overrides ReadOnly Property Description As String  ' The Notes field on the Annex page of the Add-In dialog.
    Get
      Return My.Resources.AddInDescriptionEspritEdge
    End Get
  End Property

  Public Overrides ReadOnly Property FriendlyName As String  ' The (translated) name in listboxes and error messages.
    Get
      Return My.Resources.AddInFriendlyName
    End Get
  End Property

  Public Overrides ReadOnly Property Name As String  ' The (untranslated) name in listboxes (may be hidden by FriendlyName) and error messages (should be in brackets).
    Get
      Return System.Reflection.Assembly.GetExecutingAssembly.GetName().Name
    End Get
  End Property

  Public Overrides ReadOnly Property OutputWindowTraceLevel As Diagnostics.TraceLevel ' Displays on the Annex page of the Add-In dialog.
    Get
      Return My.Settings.OutputWindowTraceLevel
    End Get
  End Property

  Protected Overrides Property PreviousLanguage As Integer?  ' Used by InputBoxes.
    Get
      Dim result As Integer
      ' The setting is stored as text; an empty or unparsable value reads back as Nothing instead
      ' of throwing.
      If Integer.TryParse(My.Settings.PreviousLanguage, result) Then
        Return result
      End If
      Return Nothing
    End Get
    Set(value As Integer?)
      ' Writing Nothing is ignored, so the last saved language stays in the settings.
      If value.HasValue Then
        With My.Settings
          .PreviousLanguage = CStr(value.Value)
          .Save()
        End With
      End If
    End Set
  End Property

  Protected Overrides Property ResourcesCulture As Globalization.CultureInfo
    Get
      Return My.Resources.Culture
    End Get
    Set(value As CultureInfo)
      My.Resources.Culture = value
    End Set
  End Property

  Private Sub _ConnectionManager_AddInConnect(espritApplication As Esprit.Application) Handles _ConnectionManager.AddInConnect
    ' Created before the license check because the not-licensed message needs the help file name
    ' from it.
    _HelpManager = New HelpManager(Me, "Source\SolidProperties.htm", Nothing)
    EspritAnnex.ResourcesManager.SetCulture(ResourcesCulture)
    ' Returning here leaves addInManager as Nothing, and the document and disconnect handlers then
    ' do nothing.
    If Not licensed Then
      Dim helpSubsection As String = "Source\SolidProperties.htm#Licensing"
      ApplicationUtilities.ShowNotLicensedMessage(licenseBit, Connect.HelpManager.HelpFileName, helpSubsection, Nothing)
      Return
    End If
    addInManager = New AddInManager(espritApplication)
  End Sub

  Private Sub _ConnectionManager_AddInDisconnect() Handles _ConnectionManager.AddInDisconnect
    _HelpManager = Nothing
    ' A normal disconnect passes False, while application shutdown passes True to the same method.
    If Not addInManager Is Nothing Then addInManager.Disconnect(False)
  End Sub

  Private Sub _ConnectionManager_DocumentInitialize(espritDocument As Document, fileName As String) Handles _ConnectionManager.DocumentInitialize
    ' Forwards each newly initialized document to the manager; the file name is not used.
    If Not addInManager Is Nothing Then addInManager.Document = espritDocument
  End Sub

  Private Sub _ConnectionManager_EspritApplicationShutdown() Handles _ConnectionManager.EspritApplicationShutdown
    If Not addInManager Is Nothing Then addInManager.Disconnect(True)
  End Sub

End Class
End Namespace
