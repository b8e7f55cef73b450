Imports System.CodeDom.Compiler
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Runs the program itself under mono in a fresh working folder. Mono's CommonDocuments folder is
''' empty, so the program's KBM modules folders are relative to the working folder, each one folder
''' whose name keeps its backslashes. The registry is Mono's, kept in a folder of these tests.
''' </summary>
Public Class ScanKBMDLLsTests
    Private Shared ReadOnly OutputFolder As String = AppDomain.CurrentDomain.BaseDirectory
    Private Shared ReadOnly StartupType As Type = Type.GetType("ScanKBMDLLs.Startup, ScanKBMDLLs", True)
    ' The setup key the program names; its third part names the product's folders and file.
    Private Shared ReadOnly SetupKeyName As String = StartupType.GetFields(BindingFlags.NonPublic Or BindingFlags.Static).
        Select(Function(field) TryCast(field.GetValue(Nothing), String)).
        Single(Function(value) value IsNot Nothing AndAlso value.StartsWith("SOFTWARE\"))
    Private Shared ReadOnly Product As String = SetupKeyName.Split("\"c)(2)
    Private Shared ReadOnly UserFolder As String = "Hexagon\" & Product & " EDGE\Data\KBM\KBMVBModules"
    Private Shared ReadOnly OlderUserFolder As String = "D.P.Technology\" & Product & " TNG\Data\KBM\KBMVBModules"
    Private Shared ReadOnly AssemblyInfoName As String = Product & ".KBMModules.AssemblyInfo"
    Private Shared ReadOnly RegistryFolder As String = NewFolder()

    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", RegistryFolder)
    End Sub

    Private Shared Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "ScanKBMDLLs.Tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ' Mono's CodeDom has only the C# compiler here.
    Private Shared Sub Compile(folder As String, assemblyName As String, source As String)
        Using provider As New Microsoft.CSharp.CSharpCodeProvider()
            Dim options As New CompilerParameters({"System.dll"}, Path.Combine(folder, assemblyName & ".dll"))
            Assert.False(provider.CompileAssemblyFromSource(options, source).Errors.HasErrors)
        End Using
    End Sub

    ' A plain folder of the tests that the program reaches under the name it gives (relative to the
    ' working folder, backslashes and all) through a link, so that no path of the tests holds a
    ' backslash for MONO_IOMAP to map.
    Private Shared Function LinkedFolder(plainFolder As String, programFolder As String) As String
        Directory.CreateDirectory(plainFolder)
        Dim link = Process.Start(New ProcessStartInfo("ln", "-s """ & plainFolder & """ """ & programFolder & """") With {.UseShellExecute = False})
        link.WaitForExit()
        Assert.Equal(0, link.ExitCode)
        Return plainFolder
    End Function

    ' A KBM modules folder with the library Tiny (a plain, a hidden and an internal type) and files
    ' that the scan must skip unloaded: they are no assemblies at all.
    Private Shared Function KbmFolder(work As String, folder As String) As String
        Dim kbm = LinkedFolder(Path.Combine(work, "kbm"), Path.Combine(work, folder))
        Compile(kbm, "Tiny", "public class Shown {} [System.ComponentModel.Browsable(false)] public class Hidden {} class Inner {}")
        For Each skipped In {"Interop." & Product & "Geometry.dll", "Tiny.resources.dll", "STDOLE.dll", "ATLLib.dll"}
            File.WriteAllText(Path.Combine(kbm, skipped), "not an assembly")
        Next
        Return kbm
    End Function

    ' An installation whose KBM modules folder holds the library Shipped and the shipped file.
    Private Shared Sub Install(work As String)
        Directory.CreateDirectory(Path.Combine(work, "install"))
        Dim installKbm = LinkedFolder(Path.Combine(work, "installkbm"), Path.Combine(work, "install", "Data\KBM\KBMVBModules"))
        Compile(installKbm, "Shipped", "public class Module1 {}")
        File.WriteAllLines(Path.Combine(installKbm, AssemblyInfoName), {"Reference:.Old.dll", "Imports:Old.Thing", "Imports:Shipped.Module1", "Other line"})
        Using key = Registry.LocalMachine.CreateSubKey(SetupKeyName)
            key.SetValue("InstallPath", Path.Combine(work, "install"))
        End Using
    End Sub

    Private Shared Function Run(work As String, fileName As String, arguments As String, Optional answer As String = "") As (ExitCode As Integer, Errors As String)
        Dim start As New ProcessStartInfo(fileName, arguments) With {
            .WorkingDirectory = work, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        start.EnvironmentVariables("MONO_REGISTRY_PATH") = RegistryFolder
        start.EnvironmentVariables("SCANKBMDLLS_ANSWER") = answer
        ' Mono's MONO_IOMAP maps the backslashes of file streams but not of relative folder names, so
        ' the program writes where it scans only without it.
        start.EnvironmentVariables.Remove("MONO_IOMAP")
        ' On a loaded machine Mono at times fails to open the display: such a run is started again.
        Dim attempt = 0
        Do
            attempt += 1
            Using program = Process.Start(start)
                Dim errors = program.StandardError.ReadToEndAsync()
                program.StandardOutput.ReadToEnd()
                Assert.True(program.WaitForExit(120000))
                If attempt = 10 OrElse Not errors.Result.Contains("Could not open display") Then Return (program.ExitCode, errors.Result)
            End Using
            Threading.Thread.Sleep(500)
        Loop
    End Function

    ' The README start: mono ScanKBMDLLs.exe with an argument.
    Private Shared Function RunSilent(work As String) As (ExitCode As Integer, Errors As String)
        Return Run(work, "mono", """" & Path.Combine(OutputFolder, "ScanKBMDLLs.exe") & """ silent")
    End Function

    ' No argument: the program asks; AnsweringRunner answers on the display the tests run under, or
    ' under a virtual display of its own when there is none.
    Private Shared Function RunAnswering(work As String, answer As String) As (ExitCode As Integer, Errors As String)
        Dim runner = """" & Path.Combine(OutputFolder, "CallaNia.Tests.ScanKBMDLLs.exe") & """"
        If String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")) Then
            Return Run(work, "xvfb-run", "-a mono " & runner, answer)
        End If
        Return Run(work, "mono", runner, answer)
    End Function

    <Fact>
    Public Sub SilentRunWritesAReferencePerLibraryAndItsBrowsableImports()
        Dim work = NewFolder()
        Dim kbm = KbmFolder(work, UserFolder)
        Assert.Equal(0, RunSilent(work).ExitCode)
        Assert.Equal({"Reference:.Tiny.dll", "Imports:Tiny.Shown"}, File.ReadAllLines(Path.Combine(kbm, AssemblyInfoName)))
    End Sub

    <Fact>
    Public Sub YesMergesTheInstallationFileAndScansBothFolders()
        Dim work = NewFolder()
        Dim kbm = KbmFolder(work, UserFolder)
        Install(work)
        Assert.Equal(0, RunAnswering(work, "Yes").ExitCode)
        Assert.Equal({"Reference:.Old.dll", "Reference:.Shipped.dll", "Reference:.Tiny.dll", "Imports:Old.Thing", "Imports:Shipped.Module1", "Imports:Tiny.Shown"},
                     File.ReadAllLines(Path.Combine(kbm, AssemblyInfoName)))
    End Sub

    <Fact>
    Public Sub NoWritesANewFileFromTheUserFolderOnly()
        Dim work = NewFolder()
        Dim kbm = KbmFolder(work, UserFolder)
        Install(work)
        Assert.Equal(0, RunAnswering(work, "No").ExitCode)
        Assert.Equal({"Reference:.Tiny.dll", "Imports:Tiny.Shown"}, File.ReadAllLines(Path.Combine(kbm, AssemblyInfoName)))
    End Sub

    <Fact>
    Public Sub CancelWritesNothing()
        Dim work = NewFolder()
        Dim kbm = KbmFolder(work, UserFolder)
        Install(work)
        Assert.Equal(0, RunAnswering(work, "Cancel").ExitCode)
        Assert.False(File.Exists(Path.Combine(kbm, AssemblyInfoName)))
    End Sub

    <Fact>
    Public Sub YesWithoutTheSetupKeyEndsUnhandledAndWritesNothing()
        Dim work = NewFolder()
        Dim kbm = KbmFolder(work, UserFolder)
        Registry.LocalMachine.DeleteSubKeyTree(SetupKeyName, False)
        Dim result = RunAnswering(work, "Yes")
        Assert.NotEqual(0, result.ExitCode)
        Assert.Contains("NullReferenceException", result.Errors)
        Assert.False(File.Exists(Path.Combine(kbm, AssemblyInfoName)))
    End Sub

    <Fact>
    Public Sub MissingUserFolderFallsBackToTheOlderFolderElseWritesNothing()
        Dim work = NewFolder()
        Assert.Equal(0, RunSilent(work).ExitCode)
        Assert.Empty(Directory.GetFileSystemEntries(work))
        Dim olderKbm = KbmFolder(work, OlderUserFolder)
        Assert.Equal(0, RunSilent(work).ExitCode)
        Assert.Equal({"Reference:.Tiny.dll", "Imports:Tiny.Shown"}, File.ReadAllLines(Path.Combine(olderKbm, AssemblyInfoName)))
    End Sub
End Class
