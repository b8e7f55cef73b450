' Stand-in for the host's cabinet tool CabArc.exe (see README): not the maker's program. It takes
' the two command forms the suite uses, "[-r] [-p] [-P prefix] N archive files..." and
' "[-p] X archive [folder\]", and hands the work to Debian's gcab. Windows paths are read as
' here: backslashes are separators and a drive letter is dropped.
Imports System.IO

Module Program

    Function Main(args As String()) As Integer
        Dim recurse As Boolean, keepPaths As Boolean
        Dim i As Integer = 0
        While i < args.Length AndAlso args(i).StartsWith("-")
            Select Case args(i)
                Case "-r" : recurse = True
                Case "-p" : keepPaths = True
                Case "-P" : i += 1 ' the prefix to strip: names are stored relative to the source folder
            End Select
            i += 1
        End While
        If args.Length < i + 2 Then
            Console.Error.WriteLine("usage: CabArc [-r] [-p] [-P prefix] N archive files... | [-p] X archive [folder\]")
            Return 2
        End If
        Dim command As String = args(i).ToUpperInvariant()
        Dim archive As String = LocalPath(args(i + 1))
        Dim rest As String() = args.Skip(i + 2).ToArray()

        Select Case command
            Case "N"
                Dim folder As String = Nothing
                Dim names As New List(Of String)
                For Each spec As String In rest.Select(AddressOf LocalPath)
                    folder = Path.GetDirectoryName(Path.GetFullPath(spec))
                    If Not Directory.Exists(folder) Then
                        Console.Error.WriteLine("CabArc: no such folder: " & folder)
                        Return 1
                    End If
                    Dim files = Directory.GetFiles(folder, Path.GetFileName(spec), If(recurse, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly))
                    names.AddRange(files.Select(Function(file) If(keepPaths, file.Substring(folder.Length).TrimStart("/"c), Path.GetFileName(file))))
                Next
                If names.Count = 0 Then
                    Console.Error.WriteLine("CabArc: no files to add")
                    Return 1
                End If
                Return RunGcab(folder, {"-c", Path.GetFullPath(archive)}.Concat(names))
            Case "X"
                Dim destination As String = If(rest.Length > 0 AndAlso (rest.Last().EndsWith("\") OrElse rest.Last().EndsWith("/")),
                                               LocalPath(rest.Last()), Directory.GetCurrentDirectory())
                Directory.CreateDirectory(destination)
                Return RunGcab(Directory.GetCurrentDirectory(), {"-x", "-C", destination, Path.GetFullPath(archive)})
            Case Else
                Console.Error.WriteLine("CabArc: unknown command " & command)
                Return 2
        End Select
    End Function

    ''' <summary>A Windows path as a path here.</summary>
    Private Function LocalPath(windowsPath As String) As String
        Dim result As String = windowsPath.Trim(""""c).Replace("\"c, "/"c)
        If result.Length >= 2 AndAlso result(1) = ":"c Then result = result.Substring(2)
        Return result
    End Function

    Private Function RunGcab(workingFolder As String, arguments As IEnumerable(Of String)) As Integer
        Dim startInfo As New ProcessStartInfo("gcab", String.Join(" ", arguments.Select(Function(a) """" & a & """"))) With {
            .UseShellExecute = False, .WorkingDirectory = workingFolder}
        Using gcab As Process = Process.Start(startInfo)
            gcab.WaitForExit()
            Return gcab.ExitCode
        End Using
    End Function

End Module
