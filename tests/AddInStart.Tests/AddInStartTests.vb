Imports System.IO
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritExtensions
Imports CallaNia.StandInHost

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The jobs of the add-in start, each run as the host runs it: the stand-in host loads the test
''' add-ins of this assembly through MEF, connects them and opens a document; the script lines
''' are the user's actions.
''' </summary>
Partial Public Class AddInStartTests
    Implements IDisposable

    ' The install keys that the host writes go to a registry of this run only (Mono's emulated
    ' registry), where no other test's keys are.
    Private Shared ReadOnly registryFolder As String = UseOwnRegistry()

    ' One host application for the whole run, as in the host's process; each test connects the
    ' add-ins anew and disconnects them at its end.
    Private Shared ReadOnly output As New StringWriter()
    ''' <summary>
    ''' Shared, so every test uses this one session and its output writer. The constructor clears
    ''' both the writer and the recorded events, so each test's asserts see only what happened
    ''' during that test.
    ''' </summary>
    Private Shared ReadOnly host As New HostSession(output)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. It clears the
    ''' output text and the event list first, then starts the host with this assembly's add-ins.
    ''' That way the connect and document events of this start are the first ones recorded. The
    ''' shared host and the shared event list are why parallel runs are disabled.
    ''' </summary>
    Public Sub New()
        output.GetStringBuilder().Clear()
        RecordingAddIn.Events.Clear()
        host.Start({GetType(FirstTestAddIn).Assembly})
    End Sub

    ''' <summary>
    ''' Ends each test with the script's disconnect command, so that the next test's Start connects
    ''' the add-ins anew.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        host.Run("disconnect")
    End Sub

    ''' <summary>
    ''' Runs once, from the shared field initializer. Shared fields initialize in declaration order,
    ''' so this runs before the host is created. The GUID in N format (32 hex digits, no dashes)
    ''' gives each run a folder of its own under the temp path, so keys written by an earlier run
    ''' are not found.
    ''' </summary>
    Private Shared Function UseOwnRegistry() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "AddInStart.Tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", folder)
        Return folder
    End Function

    <Fact>
    Public Sub ConnectingReachesTheAnnexAndOnlyTheLastDisconnectClearsTheHost()
        ' The path is read before the close below, which ends the document whose path the
        ' DocumentInitialize events carry.
        Dim documentPath As String = host.Application.Document.DocumentProperties.Path
        ' EspritManager must hand out the very objects the host connected, as Assert.Same checks
        ' identity.
        Assert.Same(host.Application, EspritManager.Application)
        Assert.Same(host.Application.Document, EspritManager.Document)
        ' Both exported add-ins go through the same start: each records its connect, then the
        ' initialization of the open document with that document's path.
        For Each addIn As String In {"FirstTestAddIn", "SecondTestAddIn"}
            Assert.Contains(addIn & ": AddInConnect", RecordingAddIn.Events)
            Assert.Contains(addIn & ": DocumentInitialize " & documentPath, RecordingAddIn.Events)
        Next

        ' Closing the document while the host keeps running, so DocumentClosed carries False for
        ' shutting down.
        host.Run("close")
        Assert.Contains("FirstTestAddIn: DocumentClosed False", RecordingAddIn.Events)

        ' The first add-in is disconnected by its class name and the second by its full type name.
        ' After the first, EspritAddIn.Application still holds the host, because one add-in is
        ' still connected; only the second disconnect clears it.
        host.Run("disconnect FirstTestAddIn")
        Assert.Same(host.Application, EspritAddIn.Application)
        host.Run("disconnect CallaNia.Tests.AddInStart.SecondTestAddIn")
        Assert.Null(EspritAddIn.Application)
    End Sub

    <Fact>
    Public Sub HostShutdownClosesTheDocumentAndComesToTheReleaseOfTheApplication()
        ' quit shuts the host down. The document closes with the shutting-down flag True, and the
        ' second add-in gets EspritApplicationShutdown rather than AddInDisconnect.
        host.Run("quit")
        Assert.Contains("FirstTestAddIn: DocumentClosed True", RecordingAddIn.Events)
        Assert.Contains("SecondTestAddIn: EspritApplicationShutdown", RecordingAddIn.Events)
        ' Host shutdown is the one disconnect path, and the last add-in's disconnect runs through.
        Assert.DoesNotContain("SecondTestAddIn: AddInDisconnect", RecordingAddIn.Events)
        ' The output text holds what the host writes. No "failed in" means no step of the shutdown
        ' reported a failure, and the second add-in must still be reported disconnected.
        Assert.DoesNotContain("failed in", output.ToString())
        Assert.Contains("disconnected CallaNia.Tests.AddInStart.SecondTestAddIn", output.ToString())
    End Sub

    <Fact>
    Public Sub OutputAndEventWindowsGetTheAddInsText()
        ' click passes the key to FirstTestAddIn's OnButtonClick, which writes to the output
        ' window and posts to the event window.
        host.Run("click Test.Output")
        Assert.Contains("written by FirstTestAddIn", host.Application.OutputWindow.Contents.ToString())
        Assert.Contains(host.Application.EventWindow.Messages, Function(message) message.EndsWith("posted by FirstTestAddIn"))
    End Sub

    <Fact>
    Public Sub HelpFileIsFoundForTheAddInsCultureWithItsMainTopic()
        ' Only FirstTestAddIn is taken, so Single fails if the host loaded it twice.
        Dim addIn As RecordingAddIn = host.AddIns.OfType(Of FirstTestAddIn)().Single()
        Dim folder As String = Path.GetDirectoryName(GetType(FirstTestAddIn).Assembly.Location)
        ' Empty help files are written next to the test assembly: one in the de subfolder and one
        ' in the assembly folder itself. With the culture de-DE, the manager must choose the de
        ' file over the one in the assembly folder.
        Directory.CreateDirectory(Path.Combine(folder, "de"))
        File.WriteAllText(Path.Combine(folder, "de", "TestHelp.chm"), "")
        File.WriteAllText(Path.Combine(folder, "TestHelp.chm"), "")
        ' Culture is what the add-in returns as its ResourcesCulture.
        addIn.Culture = New Globalization.CultureInfo("de-DE")

        ' The base name is given without an extension; HelpFileName comes back with .chm added.
        Dim help As New HelpManager(addIn, "Main.htm", "TestHelp")
        Assert.Equal("TestHelp.chm", help.HelpFileName)
        Assert.Equal(Path.Combine(folder, "de", "TestHelp.chm"), help.HelpFilePath)
        Assert.Equal("Main.htm", help.HelpFileMainTopic)
    End Sub

    <Fact>
    Public Sub VersionDialogShowsTheHostsVersion()
        Using dialog As New VersionInfoDialog()
            ' Show rather than ShowDialog, so the test can read the controls while the dialog is
            ' open; Using disposes it afterwards.
            dialog.Show()
            Dim table As Control = dialog.Controls.Find("TableLayoutPanel1", True).Single()
            ' The layout table must fit inside the client area; the message gives the dialog size
            ' when it does not.
            Assert.True(dialog.ClientRectangle.Contains(table.Bounds), "opened at " & dialog.Size.ToString())
            Assert.Equal("2023.1.0.2320", dialog.Controls.Find("txtEspritVersion", True).Single().Text)
            Assert.Equal("ESPRIT EDGE 2023.1", dialog.Controls.Find("txtEspritRelease", True).Single().Text)
            Assert.Equal(host.Application.LicenseKey, dialog.Controls.Find("txtLicense", True).Single().Text)
        End Using
    End Sub

    <Fact>
    Public Sub SavedSelectionIsStoredInTheDocument()
        ' Script lines create named entities. segment takes the start and end x y z; circle takes
        ' the centre x y z and the radius, as the geometry test's radius 4 shows.
        host.Run("segment s1 0 0 0 10 0 0")
        host.Run("circle c1 20 0 0 4")
        host.Run("select s1 c1")
        host.Run("click Test.SaveSelection")
        Dim document As Esprit.Document = host.Application.Document
        ' Saved selections live in a nested CustomProperties collection under
        ' Accessories.SelectionManager. Each selection is one property whose value is the
        ' document's encoding of its entities, in selection order.
        Dim saved = DirectCast(document.CustomProperties("Accessories.SelectionManager"), EspritProperties.CustomProperties)
        Assert.Equal(document.EncodeTechnologyGeometry({host.Items("s1"), host.Items("c1")}), saved("Selection 1").Value)
    End Sub

    <Fact>
    Public Sub SelectionSavedAgainUnderARemovedNameActivatesItsNewEntities()
        host.Run("open Selections.esp")
        host.Run("segment s1 0 0 0 10 0 0")
        host.Run("circle c1 20 0 0 4")
        ' Selection 2 is saved with s1, removed, then saved again with c1. The empty select clears
        ' the active set, so activation must bring back c1 alone and nothing of s1.
        host.Run("select s1")
        Assert.True(SelectionsManager.SaveSelection("Selection 2"))
        Assert.True(SelectionsManager.RemoveSelection("Selection 2"))
        host.Run("select c1")
        Assert.True(SelectionsManager.SaveSelection("Selection 2"))
        host.Run("select")
        Assert.True(SelectionsManager.ActivateSavedSelection("Selection 2"))
        Assert.Equal({host.Items("c1")}, host.Application.Document.ActiveSelectionSet.Cast(Of Object)())
    End Sub

    <Fact>
    Public Sub SavedConfigurationKeepsEachOperationsSuppressState()
        Dim operations As Esprit.PartOperations = host.Application.Document.PartOperations
        ' The first operation is suppressed and the second is not. PartOperations is indexed from
        ' 1, as the asserts below use it.
        operations.Add(New EspritTechnology.Technology()).Suppress = True
        operations.Add(New EspritTechnology.Technology()).Suppress = False
        host.Run("click Test.SaveConfiguration")
        Dim saved = DirectCast(host.Application.Document.CustomProperties("CallaNia_ConfigurationManager"), EspritProperties.CustomProperties)
        Assert.Equal(2, DirectCast(saved("Configuration 1"), EspritProperties.CustomProperties).Count)
        ' This is changed after the save so the recall has something to restore: operation 1 must
        ' be suppressed again and operation 2 left as saved.
        operations(1).Suppress = False
        ConfigurationManager.RecallSavedConfiguration("Configuration 1")
        Assert.True(operations(1).Suppress)
        Assert.False(operations(2).Suppress)
    End Sub

    <Fact>
    Public Sub ConfigurationIsSavedInTheDocumentOpenedAfterAClose()
        ' One document is saved, closed, and another is opened and saved. The assert reads the
        ' store of the document now open, which must hold Configuration 1 as its first entry.
        host.Run("open Configurations.esp")
        host.Run("click Test.SaveConfiguration")
        host.Run("close")
        host.Run("open Other.esp")
        host.Run("click Test.SaveConfiguration")
        Dim saved = DirectCast(host.Application.Document.CustomProperties("CallaNia_ConfigurationManager"), EspritProperties.CustomProperties)
        Assert.Equal("Configuration 1", saved(1).Name)
    End Sub

    <Fact>
    Public Sub GeometryGoesToComGeometryAndBackIntoTheDocument()
        ' The segment runs from (1,2,3) to (4,6,3): dx 3, dy 4, dz 0, so its length is 5, and the
        ' copy must keep it.
        host.Run("segment s1 1 2 3 4 6 3")
        host.Run("arc a1 0 0 0 5 0 90")
        host.Run("point p1 7 8 9")
        host.Run("circle c1 20 0 0 4")
        host.Run("select s1 a1 p1 c1")
        ' Each selected entity is converted to COM geometry and back, which adds a copy to the
        ' document. So each collection holds the original at index 1 and the copy at index 2.
        host.Run("click Test.ToCom")
        Dim document As Esprit.Document = host.Application.Document
        Assert.Equal(4.0, document.Circles(2).Radius, 6)
        Assert.Equal({7.0, 8.0, 9.0}, {document.Points(2).X, document.Points(2).Y, document.Points(2).Z})
        Assert.Equal(2, document.Segments.Count)
        Assert.Equal(2, document.Arcs.Count)
        Dim copy As Esprit.Segment = document.Segments(2)
        Assert.Equal(5.0, copy.Length, 6)
        Assert.Equal({1.0, 2.0, 3.0, 4.0, 6.0, 3.0}, {copy.XStart, copy.YStart, copy.ZStart, copy.XEnd, copy.YEnd, copy.ZEnd})
        Assert.Equal(5.0, document.Arcs(2).Radius, 6)
    End Sub

    <Fact>
    Public Sub OnlyALanguageOfTheHostIsSavedAsThePreviousLanguage()
        Dim addIn As RecordingAddIn = host.AddIns.OfType(Of FirstTestAddIn)().Single()
        ' The German value must be kept, while 99 and Nothing are expected to be ignored, so the
        ' German value is what is read back.
        addIn.SavedLanguage = EspritConstants.espLanguage.espLanguageGermanGermany
        addIn.SavedLanguage = 99
        addIn.SavedLanguage = Nothing
        Assert.Equal(CInt(EspritConstants.espLanguage.espLanguageGermanGermany), addIn.SavedLanguage)
    End Sub

    <Fact>
    Public Sub ResolverDropsTheLastNamePartsUntilAnAssemblyFileIsFound()
        ' The folder of the assembly that defines IDTExtensibility2, whose file is
        ' Extensibility.dll.
        Dim folder As String = Path.GetDirectoryName(GetType(Extensibility.IDTExtensibility2).Assembly.Location)
        Dim found As Reflection.Assembly = Nothing
        Dim pathName As String = Nothing
        ' The dotted name is tried with its last part removed each time:
        ' Extensibility.Interop.Other, then Extensibility.Interop, then Extensibility, which names
        ' a file in the folder.
        Assert.True(EspritAssemblyResolver.TryResolveReference("Extensibility.Interop.Other, Version=1.0.0.0", folder, found, pathName))
        Assert.Equal(Path.Combine(folder, "Extensibility.dll"), pathName)
        ' A name with no file at any length fails; this overload has no path output.
        Assert.False(EspritAssemblyResolver.TryResolveReference("Missing.Assembly", folder, found))
    End Sub

End Class
