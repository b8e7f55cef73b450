Imports System.ComponentModel.Composition
Imports System.Globalization
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritExtensions
Imports ESPRIT.NetApi.Extensions
Imports ESPRIT.NetApi.Ribbon

''' <summary>
''' A small add-in for the tests only: it starts as every add-in of the suite does (MEF export,
''' EspritAddIn, an EspritAnnex ConnectionManager) and records the events it gets.
''' </summary>
Public MustInherit Class RecordingAddIn
    Inherits EspritAddIn

    ''' <summary>
    ''' One list for all add-in instances, so the test constructor clears it. Entries read "Name:
    ''' event", which tells the two add-ins apart.
    ''' </summary>
    Public Shared ReadOnly Property Events As New List(Of String)

    ''' <summary>
    ''' WithEvents, so the Handles clauses below attach to whichever manager is assigned to the
    ''' field.
    ''' </summary>
    Private WithEvents _ConnectionManager As IConnectionManager

    Protected Overrides ReadOnly Property ConnectionManager As IConnectionManager
        Get
            ' Created on the first read and reused afterwards, so the base and the handlers below
            ' share one manager per add-in instance.
            If _ConnectionManager Is Nothing Then _ConnectionManager = New EspritAnnex.ConnectionManager
            Return _ConnectionManager
        End Get
    End Property

    Public Overrides ReadOnly Property Description As String
        Get
            Return "Records the events of the add-in start."
        End Get
    End Property

    Public Overrides ReadOnly Property FriendlyName As String
        Get
            Return Name & " (test)"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            ' The runtime class name, so FirstTestAddIn and SecondTestAddIn differ without
            ' overriding this. The tests' disconnect commands and event texts use it.
            Return Me.GetType().Name
        End Get
    End Property

    Public Overrides ReadOnly Property OutputWindowTraceLevel As TraceLevel = TraceLevel.Info

    Public Property Culture As CultureInfo = CultureInfo.InvariantCulture

    ''' <summary>
    ''' Backed by the public Culture, so a test can set the culture the base uses for resources.
    ''' </summary>
    Protected Overrides Property ResourcesCulture As CultureInfo
        Get
            Return Culture
        End Get
        Set(value As CultureInfo)
            Culture = value
        End Set
    End Property

    ''' <summary>The base's saved host language, for the tests.</summary>
    Public Property SavedLanguage As Integer?
        Get
            ' PreviousLanguage belongs to the base; this property only makes it reachable from the
            ' tests.
            Return PreviousLanguage
        End Get
        Set(value As Integer?)
            PreviousLanguage = value
        End Set
    End Property

    ''' <summary>What the add-in got, kept for the tests and written to the host's output window.</summary>
    Protected Sub Record(text As String)
        Events.Add(Name & ": " & text)
        OutputWindowUtilities.WriteLine(Name & ": " & text)
    End Sub

    ''' <summary>
    ''' Overridable, so FirstTestAddIn can take the ribbon after the event is recorded.
    ''' </summary>
    Protected Overridable Sub _ConnectionManager_AddInConnect(espritApplication As Esprit.Application) Handles _ConnectionManager.AddInConnect
        Record("AddInConnect")
    End Sub

    Private Sub _ConnectionManager_DocumentInitialize(espritDocument As Esprit.Document, fileName As String) Handles _ConnectionManager.DocumentInitialize
        Record("DocumentInitialize " & fileName)
    End Sub

    Private Sub _ConnectionManager_DocumentClosed(espritIsShuttingDown As Boolean) Handles _ConnectionManager.DocumentClosed
        Record("DocumentClosed " & espritIsShuttingDown)
    End Sub

    Protected Overridable Sub _ConnectionManager_EspritApplicationShutdown() Handles _ConnectionManager.EspritApplicationShutdown
        Record("EspritApplicationShutdown")
    End Sub

    Protected Overridable Sub _ConnectionManager_AddInDisconnect() Handles _ConnectionManager.AddInDisconnect
        Record("AddInDisconnect")
    End Sub
End Class

''' <summary>
''' Exported as IExtension, which is how MEF finds the add-in, with the SupportBuild metadata.
''' </summary>
<Export(GetType(IExtension))>
<ExportMetadata("SupportBuild", 20)>
Public NotInheritable Class FirstTestAddIn
    Inherits RecordingAddIn

    ''' <summary>
    ''' WithEvents, so OnButtonClick is handled only while a ribbon is assigned. It is set on
    ''' connect and cleared both on disconnect and on shutdown, because a host shutdown brings
    ''' EspritApplicationShutdown without AddInDisconnect.
    ''' </summary>
    Private WithEvents ribbon As IRibbon

    Protected Overrides Sub _ConnectionManager_AddInConnect(espritApplication As Esprit.Application)
        MyBase._ConnectionManager_AddInConnect(espritApplication)
        ribbon = EspritManager.Ribbon
    End Sub

    Protected Overrides Sub _ConnectionManager_AddInDisconnect()
        MyBase._ConnectionManager_AddInDisconnect()
        ribbon = Nothing
    End Sub

    Protected Overrides Sub _ConnectionManager_EspritApplicationShutdown()
        MyBase._ConnectionManager_EspritApplicationShutdown()
        ribbon = Nothing
    End Sub

    ''' <summary>The user's clicks on the buttons of the test add-in start the annex's jobs.</summary>
    Private Sub ribbon_OnButtonClick(sender As Object, e As ButtonClickEventArgs) Handles ribbon.OnButtonClick
        ' The keys are the word after click in the tests' script lines.
        Select Case e.Key
            Case "Test.Output"
                OutputWindowUtilities.WriteLine("written by " & Name)
                EventWindowUtilities.ShowMessage("posted by " & Name)
            Case "Test.Licensed"
                If Not ApplicationUtilities.AccessoryLicensed(LicensedAccessory.MeasurePlus) Then
                    ' Recorded before the message is shown, so the event is already in the list
                    ' while the message box waits to be closed.
                    Record("not licensed")
                    ApplicationUtilities.ShowNotLicensedMessage(LicensedAccessory.MeasurePlus)
                End If
            Case "Test.SaveSelection"
                ' The named selection is saved, then the whole set is written into the document's
                ' custom properties, where the selection test reads it.
                SelectionsManager.SaveSelection("Selection 1")
                SelectionsManager.SaveSelections()
            Case "Test.SaveConfiguration"
                ConfigurationManager.SaveConfiguration("Configuration 1")
            Case "Test.ToCom"
                ' The group is copied into a list before any copy is made, so the loop runs over
                ' the entities that were selected at the click.
                For Each selected As Esprit.IGraphicObject In Document.Group.Cast(Of Object)().ToList()
                    Dim copy As Esprit.GraphicObject = selected.ToComGeoBase().ToGraphicObject()
                    Record("converted " & selected.Key & " into " & copy.Key)
                Next
        End Select
    End Sub
End Class

<Export(GetType(IExtension))>
<ExportMetadata("SupportBuild", 20)>
Public NotInheritable Class SecondTestAddIn
    Inherits RecordingAddIn
End Class
