Imports System.IO
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.StandInHost
Imports EspritConstants
Imports Xunit
Imports Manager = CallaNia.EspritAddIns.CustomSettingCaptionManager

''' <summary>
''' The stand-in host with the Custom Setting Caption Manager add-in loaded and a document open, once
''' for all tests: the host's connection is made once in a process.
''' </summary>
Public Class HostFixture
    Implements IDisposable

    Public ReadOnly Property Session As New HostSession(New StringWriter())

    Public Sub New()
        OutputWindowUtilities.TraceLevel = TraceLevel.Info
        Session.Start({GetType(Manager.Connect).Assembly})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Session.Run("quit")
    End Sub
End Class

''' <summary>
''' The add-in in the stand-in host, with an operation in the open document and the machine setup
''' pointed at machine files in folders of their own.
''' </summary>
Public Class CaptionManagerTests
    Implements IClassFixture(Of HostFixture)

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "cscm-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly session As HostSession
    Private ReadOnly document As Esprit.Document
    Private ReadOnly technology As EspritTechnology.ITechnology
    Private ReadOnly outputBefore As Integer

    Public Sub New(host As HostFixture)
        session = host.Session
        document = session.Application.Document
        technology = EspritManager.TechnologyUtility.CreateTechnology(espTechnologyType.espMillFace, espUnitType.espMetric)
        document.PartOperations.Add(technology)
        outputBefore = OutputText().Length
    End Sub

    Private Function OutputText() As String
        Return document.Application.OutputWindow.Contents.ToString()
    End Function

    ''' <summary>Writes a scheme as the Designer saves it: the technology's type in a group that hides empty captions.</summary>
    Private Function WriteScheme(machineFolder As String, fileName As String, caption As String) As String
        Dim scheme As New CustomSettingCaptionsSchemeLocalizable()
        Dim typeGroup As ITechnologyTypeGroup = scheme.AddGroup("Turning")
        scheme.AddTechnologyTypes(typeGroup, {espTechnologyType.espMillFace}.ToList())
        Dim group As New CustomSettingCaptionsGroupLocalizable(typeGroup, True)
        scheme.Groups.Add(group.Name, group)
        group.AddCaptions(espLanguage.espLanguageEnglishUs).TrySetCaption("CustomSetting1", caption)
        Directory.CreateDirectory(machineFolder)
        Dim schemeFile As String = Path.Combine(machineFolder, fileName)
        SerializationUtilities.SerializeDataContract(scheme, schemeFile)
        Return schemeFile
    End Function

    Private Function Parameter(name As String) As EspritTechnology.Parameter
        Return CType(technology(name), EspritTechnology.Parameter)
    End Function

    <Fact>
    Public Sub OpeningADocument_WithASchemeBesideItsMachineFile_RenamesCaptionedSettingsAndHidesEmptyOnes()
        Directory.CreateDirectory(Path.Combine(folder, "Lathe"))
        session.Run("machine " & Path.Combine(folder, "Lathe", "Lathe.mprj"))
        Dim schemeFile As String = WriteScheme(Path.Combine(folder, "Lathe"), "Lathe_CustomCaptions.xml", "Coolant Pressure")

        session.Run("close")
        session.Run("open " & document.DocumentProperties.Path)

        Assert.Equal("Coolant Pressure", Parameter("CustomSetting1").Caption)
        Assert.False(Parameter("CustomSetting1").Hidden)
        Assert.True(Parameter("CustomSetting2").Hidden)
        Assert.False(Parameter("Unit").Hidden)
        Assert.Contains("Found Custom Setting Caption Scheme: " & schemeFile, OutputText().Substring(outputBefore))
    End Sub

    <Fact>
    Public Sub NoSchemeFile_LeavesTheCaptionsAsTheyAre()
        Directory.CreateDirectory(Path.Combine(folder, "Mill"))

        document.InitialMachineSetup.MachineFileName = Path.Combine(folder, "Mill", "Mill.mprj")

        Assert.Equal("Custom Setting 1", Parameter("CustomSetting1").Caption)
        Assert.False(Parameter("CustomSetting2").Hidden)
        Assert.DoesNotContain("Found", OutputText().Substring(outputBefore))
    End Sub

    <Fact>
    Public Sub ChangingTheMachineSetup_ReadsTheSchemeOfTheNewMachine()
        WriteScheme(Path.Combine(folder, "Lathe"), "Lathe_CustomCaptions.xml", "Coolant Pressure")
        ' The other machine's folder has a scheme under another name, which is taken as well.
        WriteScheme(Path.Combine(folder, "MillTurn"), "Shop_CustomCaptions.xml", "Bar Feeder")
        document.InitialMachineSetup.MachineFileName = Path.Combine(folder, "Lathe", "Lathe.mprj")

        document.InitialMachineSetup.MachineFileName = Path.Combine(folder, "MillTurn", "MillTurn.mprj")

        Assert.Equal("Bar Feeder", Parameter("CustomSetting1").Caption)
    End Sub

End Class
