' Finds the Mercurial executable through the Path environment variable, runs it as a child
' process, reads the TortoiseHg repository registry, and finds the repository root above a given
' path. The HgPath property caches the result of TryGetHgPath on first use, and every RunHgProcess
' overload starts hg through that property, so a failed lookup raises FileNotFoundException before
' any process starts. The redirected overloads drain standard error on a background task while
' copying standard output synchronously, then wait for exit and return the buffered output as
' readers. TryGetRepositories and UnderRevisionControl use only the file system and never start
' hg.
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports System.IO

Namespace Global.CallaNia.InternalLibraries.ProgramAnnex
Public Class HgUtilities

   ''' <summary>
   ''' Roaming application data folder of the current user; the registry file below is read from
   ''' here.
   ''' </summary>
   Private Shared ReadOnly TortoiseHgAppData As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "TortoiseHg")
   Private Shared ReadOnly TortoiseHgRepositoryRegistry As String = Path.Combine(TortoiseHgAppData, "thg-reporegistry.xml")
   ''' <summary>
   ''' These markers are matched as substrings of trimmed lines, so the registry is scanned line by
   ''' line rather than parsed as XML.
   ''' </summary>
   Private Shared ReadOnly groupNameNode As String = "group name="
   Private Shared ReadOnly closeGroupNode As String = "/group>"
   Private Shared ReadOnly repoRoot As String = "repo root="

   ''' <summary>
   ''' Cache for the located hg.exe; Nothing means not yet found, so the lookup is retried on the
   ''' next access.
   ''' </summary>
   Private Shared _HgPath As String = Nothing

   ' #### Properties #####################
   Public Shared ReadOnly Property HgPath() As String
      Get
         ' TryGetHgPath runs only while the cache is empty.
         If _HgPath Is Nothing AndAlso Not HgUtilities.TryGetHgPath(_HgPath) Then
            ' TryGetHgPath assigns each candidate before checking that it exists, so a failed
            ' search can leave a missing path here; clearing it makes the next access search again
            ' instead of returning that path.
            _HgPath = Nothing
            Throw New FileNotFoundException("Cannot locate hg.exe; check TortoiseHg installaion.")
         End If
         Return _HgPath
      End Get
   End Property


   ' #### Methods #####################
   ' Return process exit code.
   ' Caller may provide arguments for the mercurial command, such as "log <path>"
   Public Shared Function RunHgProcess(arguments As String) As Integer
      ' Output is not redirected, so hg writes to its own console, and the call blocks until hg
      ' exits.
      Using newProcess As Process = Process.Start(HgPath, arguments)
         With newProcess
            .WaitForExit()
            Return .ExitCode
         End With
      End Using
   End Function

   ' Caller may provide aguments for the mercurial command, e.g., "log <path>"
   ' Arguments are passed to the System.Diagnostics.ProcessStartInfo class.
   ' Returns the process exit code.
   Public Shared Function RunHgProcess(arguments As String, ByRef returnStandardOutput As StreamReader) As Integer
      Using newProcess As Process = Process.Start(AnnexLibraries.UtilityAnnex.ProcessUtilities.GetRedirectedStartInfo(HgPath, arguments, False, ProcessWindowStyle.Hidden, Nothing))
         With newProcess
            Dim outputBuffer As New MemoryStream()
            ' Standard error is read concurrently and discarded, so hg cannot stall on a full
            ' error pipe while standard output is still being read.
            Dim errorCopy As System.Threading.Tasks.Task = .StandardError.BaseStream.CopyToAsync(Stream.Null)
            ' Returns only when hg closes standard output, so the whole output is held in memory.
            .StandardOutput.BaseStream.CopyTo(outputBuffer)
            ' The error copy must finish before WaitForExit so that both pipes are fully drained.
            errorCopy.Wait()
            .WaitForExit()
            ' Rewinds the buffer so the returned reader starts at the first byte of output.
            outputBuffer.Position = 0
            ' The reader wraps the memory buffer, so it stays usable after the process is
            ' disposed; it decodes with the encoding of the process's output reader.
            returnStandardOutput = New StreamReader(outputBuffer, .StandardOutput.CurrentEncoding)
            Return .ExitCode
         End With
      End Using
   End Function

   ' Caller may provide arguments for the mercurial command, e.g., "log <path>"
   ' Arguments are passed to the System.Diagnostics.ProcessStartInfo class.
   ' Working directory indicates the repository that is the target of this command.
   ' Returns the process exit code.
   Public Shared Function RunHgProcess(arguments As String, workingDirectory As String,
                                       ByRef returnStandardOutput As StreamReader) As Integer
      ' Runs in the given directory, so hg acts on the repository that contains it.
      Using newProcess As Process = Process.Start(AnnexLibraries.UtilityAnnex.ProcessUtilities.GetRedirectedStartInfo(HgPath, arguments, False, ProcessWindowStyle.Hidden, workingDirectory))
         With newProcess
            Dim outputBuffer As New MemoryStream()
            Dim errorCopy As System.Threading.Tasks.Task = .StandardError.BaseStream.CopyToAsync(Stream.Null)
            .StandardOutput.BaseStream.CopyTo(outputBuffer)
            errorCopy.Wait()
            .WaitForExit()
            outputBuffer.Position = 0
            returnStandardOutput = New StreamReader(outputBuffer, .StandardOutput.CurrentEncoding)
            Return .ExitCode
         End With
      End Using
   End Function

   ' Caller may provide arguments for the mercurial command, e.g., "log <path>"
   ' Arguments are passed to the System.Diagnostics.ProcessStartInfo class.
   ' Returns the process exit code.
   Public Shared Function RunHgProcess(arguments As String,
                                       ByRef returnStandardOutput As StreamReader, ByRef returnStandardError As StreamReader) As Integer
      Using newProcess As Process = Process.Start(AnnexLibraries.UtilityAnnex.ProcessUtilities.GetRedirectedStartInfo(HgPath, arguments, False, ProcessWindowStyle.Hidden, Nothing))
         With newProcess
            Dim outputBuffer As New MemoryStream()
            Dim errorBuffer As New MemoryStream()
            ' Unlike the two-argument overloads, standard error is kept in its own buffer instead
            ' of being discarded.
            Dim errorCopy As System.Threading.Tasks.Task = .StandardError.BaseStream.CopyToAsync(errorBuffer)
            .StandardOutput.BaseStream.CopyTo(outputBuffer)
            errorCopy.Wait()
            .WaitForExit()
            outputBuffer.Position = 0
            ' Both buffers are rewound so each reader starts at its beginning.
            errorBuffer.Position = 0
            returnStandardOutput = New StreamReader(outputBuffer, .StandardOutput.CurrentEncoding)
            returnStandardError = New StreamReader(errorBuffer, .StandardError.CurrentEncoding)
            Return .ExitCode
         End With
      End Using
   End Function

   ' Caller may provide arguments for the mercurial command, e.g., "log <path>"
   ' Arguments are passed to the System.Diagnostics.ProcessStartInfo class.
   ' Working directory indicates the repository that is the target of this command.
   ' Returns the process exit code.
   Public Shared Function RunHgProcess(arguments As String, workingDirectory As String,
                                       ByRef returnStandardOutput As StreamReader, ByRef returnStandardError As StreamReader) As Integer
      Using newProcess As Process = Process.Start(AnnexLibraries.UtilityAnnex.ProcessUtilities.GetRedirectedStartInfo(HgPath, arguments, False, ProcessWindowStyle.Hidden, workingDirectory))
         With newProcess
            Dim outputBuffer As New MemoryStream()
            Dim errorBuffer As New MemoryStream()
            Dim errorCopy As System.Threading.Tasks.Task = .StandardError.BaseStream.CopyToAsync(errorBuffer)
            .StandardOutput.BaseStream.CopyTo(outputBuffer)
            errorCopy.Wait()
            .WaitForExit()
            outputBuffer.Position = 0
            errorBuffer.Position = 0
            returnStandardOutput = New StreamReader(outputBuffer, .StandardOutput.CurrentEncoding)
            returnStandardError = New StreamReader(errorBuffer, .StandardError.CurrentEncoding)
            Return .ExitCode
         End With
      End Using
   End Function

   Public Shared Function TryGetHgPath(ByRef returnHgPath As String) As Boolean
      'Returns true if there is a Hg.exe file in the TortoiseHg subdirectory of the Path directory.
      Dim statusPath As String = Environment.GetEnvironmentVariable("Path")
      ' Empty entries, as from a trailing semicolon, never contain the name and are skipped.
      Dim statusPaths() As String = statusPath.Split(";"c)
      For Each statusPath In statusPaths
         ' A match counts only when the name appears after the first character; for example,
         ' "C:\Program Files\TortoiseHg\" gives index 17 and is accepted.
         If statusPath.IndexOf("TortoiseHg", StringComparison.OrdinalIgnoreCase) > 0 Then
            ' Entries are tried in Path order, and the first one holding hg.exe wins.
            returnHgPath = System.IO.Path.Combine(statusPath, "hg.exe")
            If Not System.IO.File.Exists(returnHgPath) Then
               Continue For
            Else
               Return True
            End If
         End If
      Next
      Return False
   End Function

   ' Look In TortoiseHg app data directory ("%AppData%\TortoiseHg\")
   Public Shared Function TryGetRepositories(ByRef returnRepositoryPaths As Dictionary(Of String, String)) As Boolean
      ' On this early return the ByRef dictionary is left unassigned, so the caller keeps whatever
      ' it passed in.
      If Not File.Exists(TortoiseHgRepositoryRegistry) Then
         Return False
      End If
      ' Parse the XML file and populate returnRepositoryPaths.
      Dim groupName As String = Nothing
      returnRepositoryPaths = New Dictionary(Of String, String)
      Using reader As New StreamReader(TortoiseHgRepositoryRegistry)
         With reader
            While Not .EndOfStream
               ' Each element is expected on its own line.
               Dim line As String = .ReadLine().Trim()
               If line.IndexOf(repoRoot) > 0 Then
                  ' The path is the text between the first pair of double quotes: <repo
                  ' root="C:\src\app" .../> splits into "<repo root=", "C:\src\app", and so on.
                  ' Add throws if the same path appears twice, and top-level repositories map to
                  ' Nothing.
                  Dim pathNodes() As String = line.Split(Chr(34))
                  If pathNodes.Length > 1 Then returnRepositoryPaths.Add(pathNodes(1), groupName)

               ElseIf line.IndexOf(groupNameNode) > 0 Then
                  Dim groupNodes() As String = line.Split(Chr(34))
                  ' The "default" group adds no level, so its repositories get the enclosing group
                  ' path.
                  If groupNodes(1) <> "default" Then
                     If String.IsNullOrEmpty(groupName) Then
                        groupName = groupNodes(1)
                     Else
                        ' Nested group: append it to the enclosing group's path.
                        groupName = Path.Combine(groupName, groupNodes(1))
                     End If
                  End If

               ElseIf line.IndexOf(closeGroupNode) > 0 Then
                  ' Closing a group removes the last level: "A\B" becomes "A", and a single level
                  ' "A" becomes Nothing.
                  If Not String.IsNullOrEmpty(groupName) AndAlso groupName.Contains(Path.DirectorySeparatorChar) Then
                     groupName = Path.GetDirectoryName(groupName)
                  Else
                     groupName = Nothing
                  End If
               End If
            End While
         End With
      End Using
      ' A registry with no repo lines yields an empty dictionary and False.
      Return returnRepositoryPaths.Any()
   End Function

   Public Shared Function UnderRevisionControl(path As String, ByRef returnRevisionControlledPath As String) As Boolean
      ' Climbs from a missing path or a file to the nearest existing directory; for example,
      ' "C:\src\app\new\x.txt" with no "new" folder becomes "C:\src\app".
      While Not Directory.Exists(path)
         Dim parentDir As DirectoryInfo = Directory.GetParent(path)
         If parentDir Is Nothing Then
            ' Here the output argument has not been assigned yet.
            Return False
         End If
         path = parentDir.FullName
      End While
      returnRevisionControlledPath = path
      Do
         ' The first ancestor holding a .hg folder is taken as the repository root; on failure the
         ' output holds the last directory checked, the root of the volume.
         If Directory.Exists(System.IO.Path.Combine(returnRevisionControlledPath, ".hg")) Then
            Return True
         Else
            Dim parentDir As DirectoryInfo = Directory.GetParent(returnRevisionControlledPath)
            If parentDir Is Nothing Then
               Return False
            End If
            returnRevisionControlledPath = parentDir.FullName
         End If
      Loop
   End Function


End Class
End Namespace
