Imports System.IO

''' <summary>
''' Starts processes, runs a program to its end and collects its output, finds running processes,
''' detects a help switch and writes to the console. Every member is Shared.
''' </summary>
Public Class ProcessUtilities

    ''' <summary>
    ''' Switches that ask for the usage text, compared without regard to case.
    ''' </summary>
    Public Shared ReadOnly HelpSwitches As String() = {"/?", "-?", "/h", "-h", "/help", "-help", "--help"}

    ''' <summary>
    ''' True when any argument is a help switch.
    ''' </summary>
    Public Shared Function HelpInvoked(ByVal args As IEnumerable(Of String)) As Boolean
        Return args.Any(Function(arg) HelpSwitches.Contains(arg, StringComparer.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' Runs a program hidden, waits for it to end and returns its exit code. The lines it wrote to
    ''' standard output and standard error are returned in new lists.
    ''' </summary>
    Public Shared Function RunProcess(ByVal executablePath As String, ByVal arguments As String, Optional ByRef returnStandardOutput As List(Of String) = Nothing, Optional ByRef returnStandardError As List(Of String) = Nothing) As Integer
        Dim standardOutput As New List(Of String)
        Dim standardError As New List(Of String)
        Using runningProcess As New Process With {.StartInfo = EspritProcessUtilities.GetRedirectedStartInfo(executablePath, arguments)}
            AddHandler runningProcess.OutputDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then SyncLock standardOutput : standardOutput.Add(e.Data) : End SyncLock
            AddHandler runningProcess.ErrorDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then SyncLock standardError : standardError.Add(e.Data) : End SyncLock
            runningProcess.Start()
            runningProcess.BeginOutputReadLine()
            runningProcess.BeginErrorReadLine()
            runningProcess.WaitForExit()
            returnStandardOutput = standardOutput
            returnStandardError = standardError
            Return runningProcess.ExitCode
        End Using
    End Function

    ''' <summary>
    ''' Starts a program, or opens a document with its associated program. False when nothing
    ''' could be started.
    ''' </summary>
    Public Shared Function TryStartProcess(ByVal path As String, Optional ByRef returnProcess As Process = Nothing) As Boolean
        Try
            returnProcess = Process.Start(path)
            Return returnProcess IsNot Nothing
        Catch ex As Exception
            returnProcess = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The first running process with the given name (without ".exe").
    ''' </summary>
    Public Shared Function TryGetProcess(ByVal processName As String, ByRef returnProcess As Process) As Boolean
        returnProcess = Process.GetProcessesByName(processName).FirstOrDefault()
        Return returnProcess IsNot Nothing
    End Function

    Public Shared Sub WriteToConsole(ByVal text As String)
        Console.Write(text)
    End Sub

    Public Shared Sub WriteLineToConsole(ByVal text As String)
        Console.WriteLine(text)
    End Sub

    Public Shared Sub WriteLinesToConsole(ByVal lines As IEnumerable(Of String))
        For Each line As String In lines
            Console.WriteLine(line)
        Next
    End Sub

    ''' <summary>
    ''' Each line is written after the file path, e.g. "C:\posts\mill.err(12): Col 4: message", the
    ''' form in which an editor's output window jumps to the line of the file.
    ''' </summary>
    Public Shared Sub WriteLinesToConsole(ByVal lines As IEnumerable(Of String), ByVal filePath As String)
        WriteLinesToConsole(lines.Select(Function(line) filePath & line))
    End Sub

End Class
