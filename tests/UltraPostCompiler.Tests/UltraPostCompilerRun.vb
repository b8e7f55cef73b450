Imports System.IO

''' <summary>
''' Starts UltraPostCompiler under mono as the README does, in a folder of its own: its own HOME
''' (user settings), registry (the key points at the gpc stand-in) and temp folder.
''' </summary>
Public Class UltraPostCompilerRun
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "upc-" & Guid.NewGuid.ToString("N"))
    Public ReadOnly TempFolder As String = Path.Combine(Folder, "tmp")
    Public Property ExitCode As Integer
    Public Property Output As String

    Private Shared ReadOnly RepositoryRoot As String = FindRepositoryRoot()
    Private Shared ReadOnly Configuration As String = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)).Parent.Name

    Public Sub New()
        Directory.CreateDirectory(TempFolder)
        Run(Path.Combine(RepositoryRoot, "stubs", "tools", "gpc", "bin", "Prog", "gpc.exe"), "-register")
    End Sub

    Private Shared Function FindRepositoryRoot() As String
        Dim folder = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not File.Exists(Path.Combine(folder.FullName, "CallaNia.sln"))
            folder = folder.Parent
        End While
        Return folder.FullName
    End Function

    ''' <summary>Writes a post into the run's folder and returns its path.</summary>
    Public Function Post(name As String, ParamArray lines As String()) As String
        Dim postPath = Path.Combine(Folder, name)
        File.WriteAllLines(postPath, lines)
        Return postPath
    End Function

    ''' <summary>
    ''' Runs UltraPostCompiler and waits for its end. When it is still running after the wait, its
    ''' threads are dumped into the output (mono does so on SIGQUIT), it is stopped and False returned.
    ''' </summary>
    Public Function Compile(arguments As String, Optional waitSeconds As Integer = 60) As Boolean
        Dim exePath = Path.Combine(RepositoryRoot, "CallaNia.UltraPostCompiler", "src", "bin", Configuration, "net48", "CallaNia.UltraPostCompiler.exe")
        Return Run(exePath, arguments, waitSeconds)
    End Function

    Private Function Run(exePath As String, arguments As String, Optional waitSeconds As Integer = 60, Optional attempt As Integer = 1) As Boolean
        Dim startInfo As New ProcessStartInfo("mono", """" & exePath & """ " & arguments) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .WorkingDirectory = Folder}
        startInfo.EnvironmentVariables("HOME") = Folder
        startInfo.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(Folder, "registry")
        startInfo.EnvironmentVariables("TMPDIR") = TempFolder
        startInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim text As New Text.StringBuilder
        Using running As New Process With {.StartInfo = startInfo}
            AddHandler running.OutputDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then SyncLock text : text.AppendLine(e.Data) : End SyncLock
            running.Start()
            running.BeginOutputReadLine()
            Dim errors = running.StandardError.ReadToEndAsync()
            Dim ended = running.WaitForExit(waitSeconds * 1000)
            If Not ended Then
                Process.Start("kill", "-QUIT " & running.Id).WaitForExit()
                Threading.Thread.Sleep(1000)
                running.Kill()
            End If
            running.WaitForExit()
            ' On a loaded machine Mono at times fails to open the display: such a run is started again.
            If attempt < 10 AndAlso errors.Result.Contains("Could not open display") Then Return Run(exePath, arguments, waitSeconds, attempt + 1)
            ExitCode = running.ExitCode
            SyncLock text
                Output = text.ToString
            End SyncLock
            Return ended
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

End Class
