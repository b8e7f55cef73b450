Imports System.IO
Imports Xunit

''' <summary>
''' The jobs of UltraPostCompiler, each run from its start command on posts written here and
''' compiled by the gpc stand-in.
''' </summary>
Public Class UltraPostCompilerTests

    ''' <summary>
    ''' The compiled text below shows what the compiler does with this post: it drops the "##" line
    ''' and strips the leading indentation. BadPost leaves a parenthesis open, so its error text is
    ''' "Missing )".
    ''' </summary>
    Private Shared ReadOnly GoodPost As String() = {"## a good post", "@start_of_job", "  x = (a + b) * 2", "  ""G90""", "end"}
    Private Shared ReadOnly BadPost As String() = {"@start_of_job", "  x = (a + b * 2", "end"}
    Private Const Usage As String = "ultraposteditor.exe"
    ''' <summary>
    ''' The compiler's -1 is read back through a single byte, so the test sees 255.
    ''' </summary>
    Private Const ExitCodeMinusOne As Integer = 255 ' exit codes are one byte here

    <Fact>
    Public Sub NoArgumentsOrHelpSwitchPrintUsage()
        Using run As New UltraPostCompilerRun
            run.Compile("")
            Assert.Equal(ExitCodeMinusOne, run.ExitCode)
            Assert.Contains(Usage, run.Output)
            ' A help switch still gives the usage exit code when another switch comes before it.
            run.Compile("-q /?")
            Assert.Equal(ExitCodeMinusOne, run.ExitCode)
            Assert.Contains(Usage, run.Output)
        End Using
    End Sub

    <Fact>
    Public Sub ExitCodeIsTheNumberOfFailedCompilations()
        Using run As New UltraPostCompilerRun
            Dim good = run.Post("good.asc", GoodPost)
            run.Compile("-q good.asc")
            Assert.Equal(0, run.ExitCode)
            ' Carriage returns are removed so the match works with either line ending. The success
            ' message is followed, on the next line, by the full path of the post.
            Assert.Contains("The file was successfully compiled." & vbLf & good, run.Output.Replace(vbCr, ""))
            run.Post("bad1.asc", BadPost)
            run.Post("bad2.asc", "@start_of_job", "end", "end")
            ' The good post between the two bad ones still compiles. The exit code counts only the
            ' failures, which gives 2 here.
            run.Compile("-q bad1.asc good.asc bad2.asc")
            Assert.Equal(2, run.ExitCode)
            ' Splitting on the marker gives one more piece than there are matches. Two failures
            ' give three pieces, and 3 - 1 = 2.
            Assert.Equal(2, run.Output.Split({"COMPILATION FAILED"}, StringSplitOptions.None).Length - 1)
        End Using
    End Sub

    <Fact>
    Public Sub CopyOptionWritesTheCompiledPostAsPst()
        Using run As New UltraPostCompilerRun
            Dim good = run.Post("good.asc", GoodPost)
            run.Compile("-q good.asc")
            ' Without -c, a successful compile leaves no .pst beside the post.
            Assert.False(File.Exists(Path.ChangeExtension(good, ".pst")))
            run.Compile("-c -q good.asc")
            Dim compiled = File.ReadAllBytes(Path.ChangeExtension(good, ".pst"))
            ' The .pst is four fixed bytes followed by the cleaned post as UTF-8 text. The text is
            ' decoded from offset 4.
            Assert.Equal(New Byte() {27, 5, 0, 0}, compiled.Take(4))
            Assert.Equal("@start_of_job" & vbLf & "x = (a + b) * 2" & vbLf & """G90""" & vbLf & "end", Text.Encoding.UTF8.GetString(compiled, 4, compiled.Length - 4))
        End Using
    End Sub

    <Fact>
    Public Sub QuietOptionShowsNoPopUp()
        Using run As New UltraPostCompilerRun
            run.Post("good.asc", GoodPost)
            ' Without -q the success pop-up waits for a click. The 10-second wait runs out, so
            ' Compile returns False, and the SIGQUIT thread dump names the dialog's ShowDialog
            ' frame.
            Assert.False(run.Compile("good.asc", 10))
            Assert.Contains("CheckedMessageBox.ShowDialog", run.Output)
            Assert.True(run.Compile("-q good.asc"))
        End Using
    End Sub

    <Fact>
    Public Sub VerboseOptionShowsThePopUpThatSettingsSuppress()
        Using run As New UltraPostCompilerRun
            run.Post("good.asc", GoodPost)
            run.Compile("-q good.asc")
            ' The first run writes user.config somewhere under the run's HOME. Every True value is
            ' turned to False, after which a plain run ends by itself while -v still brings the
            ' pop-up up.
            Dim userConfig = Directory.GetFiles(run.Folder, "user.config", SearchOption.AllDirectories).Single
            File.WriteAllText(userConfig, File.ReadAllText(userConfig).Replace("<value>True</value>", "<value>False</value>"))
            Assert.True(run.Compile("good.asc"))
            Assert.False(run.Compile("-v good.asc", 10))
            Assert.Contains("CheckedMessageBox.ShowDialog", run.Output)
        End Using
    End Sub

    <Fact>
    Public Sub FailedPostWritesTheErrFileAndRunsTheFallbackWithoutEditor()
        Using run As New UltraPostCompilerRun
            Dim bad = run.Post("bad.asc", BadPost)
            run.Compile("-q bad.asc")
            Assert.Equal(1, run.ExitCode)
            ' With no editor given, the fallback reports either a missing .err file or the caret
            ' search. The .err file itself is written to the run's TMPDIR.
            Assert.Contains("COMPILATION FAILED" & vbLf & bad, run.Output.Replace(vbCr, ""))
            Assert.Matches("An \.err file doesn't exist|search for caret", run.Output)
            Assert.Contains("Missing )", File.ReadAllText(Path.Combine(run.TempFolder, "bad.err")))
        End Using
    End Sub

    <Fact>
    Public Sub EditorOptionListsTheErrorsAndOpensTheErrFile()
        Using run As New UltraPostCompilerRun
            run.Post("bad.asc", BadPost)
            ' This is a shell script named like an executable. It writes its first argument to
            ' editor.log, and chmod makes it runnable.
            Dim editor = run.Post("editor.exe", "#!/bin/sh", "echo ""$1"" > """ & Path.Combine(run.Folder, "editor.log") & """")
            Process.Start("chmod", "+x " & editor).WaitForExit()
            run.Compile("-q -e editor.exe bad.asc")
            Assert.Contains("Ln:4 Col:8 Note: Missing ); ", run.Output)
            ' The pause gives the editor script time to write its log before the log is read.
            Threading.Thread.Sleep(1000)
            Assert.Equal(Path.Combine(run.TempFolder, "bad.err"), File.ReadAllText(Path.Combine(run.Folder, "editor.log")).Trim)
        End Using
    End Sub

    <Fact>
    Public Sub NoOpenOptionCopiesTheErrFileBesideThePost()
        Using run As New UltraPostCompilerRun
            Dim bad = run.Post("bad.asc", BadPost)
            ' With -no, the .err file is also placed next to the post, with the post's name.
            run.Compile("-q -no bad.asc")
            Assert.Equal(1, run.ExitCode)
            Assert.Contains("Missing )", File.ReadAllText(Path.ChangeExtension(bad, ".err")))
        End Using
    End Sub

    <Fact>
    Public Sub TngOptionSkipsPostsThatAreNotVersioned()
        Using run As New UltraPostCompilerRun
            ' Only versioned.asc includes the file that declares PostProcessorVersion. With -tng,
            ' plain.asc is reported and skipped without counting as a failure, so the exit code is
            ' 0 and exactly one success appears.
            run.Post("version.inc", "PostProcessorVersion: 2")
            run.Post("versioned.asc", "#include ""version.inc""", "@start_of_job", "end")
            run.Post("plain.asc", GoodPost)
            run.Compile("-q -tng versioned.asc plain.asc")
            Assert.Equal(0, run.ExitCode)
            Assert.Contains("The file was successfully compiled.", run.Output)
            Assert.Contains("Cannot process the .ITNG file, because it is not under source control.", run.Output)
            Assert.Equal(1, run.Output.Split({"successfully compiled"}, StringSplitOptions.None).Length - 1)
        End Using
    End Sub

    <Fact>
    Public Sub TngOptionFindsAnIndentedInclude()
        Using run As New UltraPostCompilerRun
            run.Post("version.inc", "PostProcessorVersion: 2")
            ' Leading spaces before #include do not stop -tng from finding the version.
            run.Post("versioned.asc", "  #include ""version.inc""", "@start_of_job", "end")
            run.Compile("-q -tng versioned.asc")
            Assert.Equal(0, run.ExitCode)
            Assert.Contains("The file was successfully compiled.", run.Output)
        End Using
    End Sub

    <Fact>
    Public Sub PathThatDoesNotExistIsDropped()
        Using run As New UltraPostCompilerRun
            run.Post("good.asc", GoodPost)
            ' A path that does not exist is dropped before compiling. It is neither reported nor
            ' counted, so the exit code stays 0.
            run.Compile("-q missing.asc good.asc")
            Assert.Equal(0, run.ExitCode)
            Assert.DoesNotContain("missing.asc", run.Output)
            Assert.Contains("successfully compiled", run.Output)
        End Using
    End Sub

End Class
