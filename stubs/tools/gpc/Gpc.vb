' Stand-in of the host's post compiler gpc.exe: not the real compiler, a small program that lets
' UltraPostCompiler run on this machine. The real gpc.exe ships with the CAM host.
'
' gpc.exe "<post>" "<compiled post>" -o "<compiler output>" [-secured <key>]
'   Reads the post and writes the compiler output: the errors it finds, each as the source line, a
'   marker "----^" under the column and the message, then "Unsuccesfully Finished Compilation !!";
'   or "Finished Compiling: Code = 0()" and the compiled post: the bytes 27 5 0 0, then the post's
'   statements without comments and blank lines, #include files put in place.
'   The rules it checks: "##" starts a comment; quotes pair up on a line; parentheses pair up on a
'   line; a line starting with "@" opens a procedure that a line "end" closes; an #include file
'   exists. Secured compilation (-secured) is the host's post security: this stand-in refuses it.
' gpc.exe -register
'   Writes the install path (the folder above this one) and the current build (this program's
'   version, the host's) to the registry keys that EspritRegistryUtilities reads, as the host's
'   installer would.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Microsoft.Win32
Imports CallaNia.AnnexLibraries.UtilityAnnex

Module Gpc

    Private ReadOnly errorLines As New List(Of String)
    Private ReadOnly codeLines As New List(Of String)
    Private errorCount As Integer

    Function Main(args As String()) As Integer
        If args.Length = 1 AndAlso args(0) = "-register" Then
            Dim keyName = Function(field As String) CStr(GetType(EspritRegistryUtilities).GetField(field, BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing))
            Dim installPath = Path.GetDirectoryName(Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location))
            Dim currentBuild = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location).FileVersion
            Using setupKey = Registry.LocalMachine.CreateSubKey(keyName("EspritSetupKeyName"))
                setupKey.SetValue("InstallPath", installPath)
            End Using
            Using versionKey = Registry.LocalMachine.CreateSubKey(keyName("EspritKeyName"))
                versionKey.SetValue("CurrentBuild", currentBuild)
            End Using
            Console.WriteLine("InstallPath = " & installPath)
            Console.WriteLine("CurrentBuild = " & currentBuild)
            Return 0
        End If
        Dim outputIndex = Array.IndexOf(args, "-o")
        If args.Length < 4 OrElse outputIndex <> 2 Then
            Console.WriteLine("usage: gpc ""<post>"" ""<compiled post>"" -o ""<compiler output>"" [-secured <key>] | gpc -register")
            Return 2
        End If
        Dim postPath = args(0), compiledPath = args(1), outputPath = args(3)
        Dim output As New List(Of String) From {"gpc stand-in", "Compiling: " & postPath}
        If args.Contains("-secured") Then
            output.Add("Secured compilation is not available in this stand-in")
            File.WriteAllLines(outputPath, output)
            Return 1
        End If
        CompileFile(postPath)
        If errorCount = 0 Then
            output.Add("Finished Compiling: Code = 0()")
            Dim compiled As New List(Of Byte) From {27, 5, 0, 0}
            compiled.AddRange(Encoding.UTF8.GetBytes(String.Join(vbLf, codeLines)))
            File.WriteAllBytes(compiledPath, compiled.ToArray)
        Else
            output.AddRange(errorLines)
            output.Add("Errors: " & errorCount)
            output.Add("Unsuccesfully Finished Compilation !!")
        End If
        File.WriteAllLines(outputPath, output)
        Return If(errorCount = 0, 0, 1)
    End Function

    Private Sub AddError(filePath As String, lineNumber As Integer, line As String, column As Integer, message As String)
        errorCount += 1
        errorLines.Add(String.Format("Error {0} in {1}, line {2}:", errorCount, filePath, lineNumber))
        errorLines.Add(" " & line)
        errorLines.Add(New String("-"c, column + 1) & "^")
        errorLines.Add(message)
    End Sub

    Private Sub CompileFile(filePath As String)
        Dim lines = File.ReadAllLines(filePath)
        Dim procedureLine As Integer = -1
        For index = 0 To lines.Length - 1
            Dim line = lines(index), lineNumber = index + 1
            Dim code = CodePart(filePath, lineNumber, line)
            If code.Trim.Length = 0 Then Continue For
            Dim column = code.Length - code.TrimStart.Length
            Dim firstWord = code.Trim.Split({" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)(0)
            If firstWord.StartsWith("@") Then
                If procedureLine >= 0 Then AddError(filePath, lineNumber, line, column, "Procedure " & lines(procedureLine).Trim & " has no end")
                procedureLine = index
            ElseIf firstWord.Equals("end", StringComparison.OrdinalIgnoreCase) Then
                If procedureLine < 0 Then AddError(filePath, lineNumber, line, column, "end without procedure")
                procedureLine = -1
            ElseIf firstWord.Equals("#include", StringComparison.OrdinalIgnoreCase) Then
                Dim quote = code.IndexOf(""""c)
                Dim includePath = If(quote < 0, String.Empty, Path.Combine(Path.GetDirectoryName(filePath), code.Substring(quote + 1).TrimEnd.TrimEnd(""""c)))
                If File.Exists(includePath) Then
                    CompileFile(includePath)
                Else
                    AddError(filePath, lineNumber, line, Math.Max(quote, column), "Include file not found")
                End If
                Continue For
            End If
            codeLines.Add(code.Trim)
        Next
        If procedureLine >= 0 Then AddError(filePath, procedureLine + 1, lines(procedureLine), 0, "Procedure has no end")
    End Sub

    ''' <summary>The line up to its comment; reports unpaired quotes and parentheses.</summary>
    Private Function CodePart(filePath As String, lineNumber As Integer, line As String) As String
        Dim inString As Boolean, quoteColumn As Integer
        Dim openParentheses As New Stack(Of Integer)
        Dim column As Integer
        For column = 0 To line.Length - 1
            Dim c = line(column)
            If c = """"c Then
                inString = Not inString
                quoteColumn = column
            ElseIf inString Then
                Continue For
            ElseIf c = "#"c AndAlso column + 1 < line.Length AndAlso line(column + 1) = "#"c Then
                Exit For
            ElseIf c = "("c Then
                openParentheses.Push(column)
            ElseIf c = ")"c Then
                If openParentheses.Count = 0 Then
                    AddError(filePath, lineNumber, line, column, "Unexpected )")
                Else
                    openParentheses.Pop()
                End If
            End If
        Next
        If inString Then
            AddError(filePath, lineNumber, line, quoteColumn, "Unterminated string")
        ElseIf openParentheses.Count > 0 Then
            AddError(filePath, lineNumber, line, openParentheses.Last, "Missing )")
        End If
        Return line.Substring(0, column)
    End Function

End Module
