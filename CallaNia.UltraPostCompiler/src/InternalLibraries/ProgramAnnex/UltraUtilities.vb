Option Strict On
Option Explicit On

Imports CallaNia.AnnexLibraries.UtilityAnnex

Namespace InternalLibraries.ProgramAnnex
Public Class UltraUtilities

    ''' <summary>
    ''' Registry path under which each executable's subkey is looked up; the constants below append
    ''' a process name and ".exe" to build the full subkey name.
    ''' </summary>
    Public Const AppPathsKeyName As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\"

#Region " NotepadPlusPlus "

    Private Const NotePadPlusPlusProcessName As String = "notepad++"
    Private Const NotePadPlusPlusKeyName As String = AppPathsKeyName & NotePadPlusPlusProcessName & ".exe"
    ''' <summary>
    ''' Opened once when the class is first used, and stays Nothing when the subkey does not exist,
    ''' which is why the path function checks it before reading.
    ''' </summary>
    Private Shared ReadOnly NotePadPlusPlusKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(NotePadPlusPlusKeyName)

    ''' <summary>
    ''' Returns False when the registered path is empty or names no existing file; returnPath is set
    ''' in either case.
    ''' </summary>
    Public Shared Function TryGetNotepadPlusPlusPath(ByRef returnPath As String) As Boolean
        returnPath = NotepadPlusPlusPath()
        Return IO.File.Exists(returnPath)
    End Function

    ''' <summary>
    ''' The lookup uses the process name without its ".exe" extension, and the array is handed back
    ''' through the ByRef argument even when it is empty.
    ''' </summary>
    Public Shared Function NotepadPlusPlusIsRunning(Optional ByRef returnProcesses() As Process = Nothing) As Boolean
        returnProcesses = Process.GetProcessesByName(NotePadPlusPlusProcessName)
        Return returnProcesses.Any
    End Function

    Public Shared Function NotepadPlusPlusPath() As String
        If NotePadPlusPlusKey IsNot Nothing Then
            ' Reads the key's default (unnamed) value, which holds the full path of the
            ' executable.
            Return NotePadPlusPlusKey.GetValue(String.Empty).ToString()
        Else
            Return String.Empty
        End If
    End Function
#End Region

#Region " Ultra Compare "

    Private Const UltraCompareProcessName As String = "uc"
    Private Const UltraCompareKeyName As String = AppPathsKeyName & UltraCompareProcessName & ".exe"
    ''' <summary>
    ''' Follows the same pattern as the block above: the key is opened once and is Nothing when
    ''' absent.
    ''' </summary>
    Private Shared ReadOnly UltraCompareKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(UltraCompareKeyName)

    Public Shared Function TryGetUltraComparePath(ByRef returnPath As String) As Boolean
        returnPath = UltraComparePath()
        Return IO.File.Exists(returnPath)
    End Function

    Public Shared Function UltraCompareIsRunning(Optional ByRef returnProcesses() As Process = Nothing) As Boolean
        returnProcesses = Process.GetProcessesByName(UltraCompareProcessName)
        Return returnProcesses.Any()
    End Function

    Public Shared Function UltraComparePath() As String
        If UltraCompareKey IsNot Nothing Then
            Return UltraCompareKey.GetValue(String.Empty).ToString()
        Else
            Return String.Empty
        End If
    End Function

#End Region

#Region " Ultra Edit "

    ''' <summary>
    ''' Cache behind UltraEditPath, where Nothing means the lookup has not run yet.
    ''' </summary>
    Public Shared _UltraEditPath As String
    Private Shared ReadOnly UltraEditProcessName() As String = {"Uedit32", "Uedit64"}
    Private Shared ReadOnly UltraEditKeyName() As String = {AppPathsKeyName & UltraEditProcessName(0) & ".exe", AppPathsKeyName & UltraEditProcessName(1) & ".exe"}
    ''' <summary>
    ''' Both keys are opened at class initialization, and indexes 0 and 1 line up with the two
    ''' process names.
    ''' </summary>
    Private Shared ReadOnly UltraEditKey() As Microsoft.Win32.RegistryKey = {Microsoft.Win32.Registry.LocalMachine.OpenSubKey(UltraEditKeyName(0)), Microsoft.Win32.Registry.LocalMachine.OpenSubKey(UltraEditKeyName(1))}

    Public Shared Function TryGetUltraEditPath(ByRef returnPath As String) As Boolean
        returnPath = UltraEditPath
        Return IO.File.Exists(returnPath)
    End Function

    Public Shared Function UltraEditIsRunning(Optional ByRef returnProcesses() As Process = Nothing) As Boolean
        ' Merges the processes found under either name into one array.
        returnProcesses = Process.GetProcessesByName(UltraEditProcessName(0)).Union(Process.GetProcessesByName(UltraEditProcessName(1))).ToArray()
        Return returnProcesses.Any
    End Function

    Public Shared ReadOnly Property UltraEditPath() As String
        Get
            ' An empty result is cached too, since only Nothing triggers the lookup, so a missing
            ' install is not searched for again.
            If _UltraEditPath Is Nothing Then _UltraEditPath = GetUltraEditPath()
            Return _UltraEditPath
        End Get
    End Property

    Private Shared Function GetUltraEditPath() As String
        Dim returnPath As String
        ' Tries index 1 before index 0, so the second key wins when both point to existing files.
        ' A key whose file is missing falls through to the other.
        For index As Integer = 1 To 0 Step -1 ' 64 bit preferable.
            If UltraEditKey(index) IsNot Nothing Then
                returnPath = UltraEditKey(index).GetValue(String.Empty).ToString()
                If IO.File.Exists(returnPath) Then
                    Return returnPath
                End If
            End If
        Next
        Return String.Empty
    End Function

#End Region

End Class

Public Class UltraPostCompilerResult

    Public Sub New(ByVal postFileName As String, ByVal postCompilationResult As Integer, ByVal ParamArray consoleOutput() As String)
        ' Delegates to the List overload, then appends the file name to the output when the result
        ' is negative.
        Me.New(postFileName, postCompilationResult, consoleOutput.ToList())
        If postCompilationResult < 0 Then
            Me.ConsoleOutput.Add(postFileName)
        End If
    End Sub

    Public Sub New(ByVal postFileName As String, ByVal postCompilationResult As Integer, ByVal consoleOutput As List(Of String))
        Me._PostFileName = postFileName
        Me._PostCompilationResult = postCompilationResult
        Me._ConsoleOutput = consoleOutput
    End Sub

    ''' <summary>
    ''' Only this overload sets CompilerErrorFile; the other constructors leave it Nothing.
    ''' </summary>
    Public Sub New(ByVal inputPostFileName As String, ByVal postCompilationResult As Integer, ByVal consoleOutput As List(Of String), ByVal compilerErrorFile As String)
        Me._PostFileName = inputPostFileName
        Me._PostCompilationResult = postCompilationResult
        Me._ConsoleOutput = consoleOutput
        Me._CompilerErrorFile = compilerErrorFile
    End Sub

    Public ReadOnly Property CompilerErrorFile As String

    ''' <summary>
    ''' The List overloads store the caller's own list instance, so later changes the caller makes
    ''' to that list show up here.
    ''' </summary>
    Public ReadOnly Property ConsoleOutput As List(Of String)

    Public ReadOnly Property PostCompilationResult As Integer

    Public ReadOnly Property PostFileName As String

End Class
End Namespace
