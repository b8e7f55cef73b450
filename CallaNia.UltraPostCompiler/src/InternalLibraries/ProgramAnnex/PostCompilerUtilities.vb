Option Strict On
Option Explicit On

Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports System.Text.RegularExpressions
Imports System.Runtime.CompilerServices

Namespace InternalLibraries.ProgramAnnex
Public Class PostCompilerUtilities

    ''' <summary>
    ''' GetCompiledPostPath uses these two extensions. A source whose extension is .asc, in any
    ''' case, gets that extension replaced by CompiledExtension, so a.ASC becomes a.pst. Any other
    ''' name gets CompiledExtension appended, so a.txt becomes a.txt.pst.
    ''' </summary>
    Public Const SourceExtension As String = ".asc"
    Public Const CompiledExtension As String = ".pst"

    ''' <summary>
    ''' CheckPostCompilerOutput looks for these texts in the compiler's message file, ignoring case.
    ''' The success text is tested first, so output that contains both the success text and a
    ''' failure text still counts as Succeeded.
    ''' </summary>
    Private Const CompilationSuccesful As String = "Finished Compiling: Code = 0()"
    Private Const CompilationFailed As String = "Unsuccesfully Finished Compilation !!"
    Private Const CompilationError As String = "-^"

    ''' <summary>
    ''' SucceededCannotOverwrite is set only by the copyToSourceFolder overload, when compiling
    ''' worked but copying the result next to the source threw.
    ''' </summary>
    Public Enum PostCompilationResult As Integer
        Succeeded = 0
        FailedWithError = 1
        FailedReasonsUnknown = 2
        SucceededCannotOverwrite = 3
    End Enum

    ''' <summary>
    ''' IsCompiledPost compares only the last three of these four bytes, so the first byte of a file
    ''' may hold any value.
    ''' </summary>
    Private Shared ReadOnly CompiledPostByteMark As Byte() = {27, 5, 0, 0}
    Private Shared ReadOnly CompiledPostByteMarkLength As Integer = CompiledPostByteMark.Length

    ''' <summary>
    ''' ContainsSecurityKeyword tries these keywords in this order. The first keyword found on a
    ''' line decides the result for that line, and the later keyword is not looked at.
    ''' </summary>
    Friend Shared ReadOnly SecurityKeywords As String() = {"SecurityPostNumber", "SecurityProductID"}

    Friend Enum ContainsSecurityKeywordsResult As Integer
        NoSecurityKeywords = 0
        ContainsSecurityKeyword = 1
        SecurityKeywordsDisabled = 2
    End Enum

    ''' <summary>
    ''' The path is only combined, not checked; if gpc.exe is not there, Process.Start throws when a
    ''' compile begins.
    ''' </summary>
    Public Shared Function GetGpcPath() As String
        Return IO.Path.Combine(CallaNia.AnnexLibraries.UtilityAnnex.EspritRegistryUtilities.GetEspritProgFolder(), "gpc.exe")
    End Function

#Region " Compiler Calls "

    ''' <summary>
    ''' GetArguments creates two temp files for every compile. This overload deletes both, so only
    ''' the result survives and the compiled post is not kept anywhere.
    ''' </summary>
    Public Overloads Shared Function CompilePost(ByVal postPath As String) As PostCompilationResult
        Dim nullCompilerOutput As String = Nothing
        Dim nullCompiledPath As String = Nothing
        Dim returnResult As PostCompilationResult = CompilePost(postPath, nullCompilerOutput, nullCompiledPath)
        If IO.File.Exists(nullCompilerOutput) Then IO.File.Delete(nullCompilerOutput)
        If IO.File.Exists(nullCompiledPath) Then IO.File.Delete(nullCompiledPath)
        Return returnResult
    End Function

    ''' <summary>
    ''' With copyToSourceFolder False this behaves like the single-argument overload. With True the
    ''' compiled post is copied to GetCompiledPostPath(postPath), and the compiler message file is
    ''' deleted.
    ''' </summary>
    Public Overloads Shared Function CompilePost(ByVal postPath As String, ByVal copyToSourceFolder As Boolean) As PostCompilationResult
        If Not copyToSourceFolder Then
            Return CompilePost(postPath)
        Else
            Dim nullCompilerOutput As String = Nothing
            Dim returnResult As PostCompilationResult = CompilePost(postPath, nullCompilerOutput, True)
            If IO.File.Exists(nullCompilerOutput) Then IO.File.Delete(nullCompilerOutput)
            Return returnResult
        End If
    End Function

    ''' <summary>
    ''' The caller gets the path of the compiler message file and owns that temp file, so the caller
    ''' must delete it. The compiled temp file is deleted here.
    ''' </summary>
    Public Overloads Shared Function CompilePost(ByVal postPath As String, ByRef returnCompilerOutput As String) As PostCompilationResult
        Dim nullCompiledPath As String = Nothing
        Dim returnResult As PostCompilationResult = CompilePost(postPath, returnCompilerOutput, nullCompiledPath)
        If IO.File.Exists(nullCompiledPath) Then IO.File.Delete(nullCompiledPath)
        Return returnResult
    End Function

    ''' <summary>
    ''' The copy overwrites an existing compiled post and happens only on Succeeded, so after a
    ''' failed compile any older compiled file next to the source is left untouched. The temp
    ''' compiled file is deleted whether or not the copy worked.
    ''' </summary>
    Public Overloads Shared Function CompilePost(ByVal postPath As String, ByRef returnCompilerOutput As String, ByVal copyToSourceFolder As Boolean) As PostCompilationResult
        If Not copyToSourceFolder Then
            Return CompilePost(postPath, returnCompilerOutput)
        Else
            Dim nullCompiledPath As String = Nothing
            Dim returnResult As PostCompilationResult = CompilePost(postPath, returnCompilerOutput, nullCompiledPath)
            If returnResult = PostCompilationResult.Succeeded Then
                Try
                    IO.File.Copy(nullCompiledPath, GetCompiledPostPath(postPath), True)
                Catch ex As Exception
                    ' The compilation succeeded but the compiled post could not be copied.
                    returnResult = PostCompilationResult.SucceededCannotOverwrite
                End Try
            End If
            If IO.File.Exists(nullCompiledPath) Then IO.File.Delete(nullCompiledPath)
            Return returnResult
        End If
    End Function

    ''' <summary>
    ''' Any value passed in through the two ByRef paths is ignored: GetArguments replaces both with
    ''' new temp files before gpc starts. The result is read from the message file, not from the
    ''' process exit code.
    ''' </summary>
    Public Overloads Shared Function CompilePost(ByVal postPath As String _
                                                 , ByRef returnCompilerOutput As String _
                                                 , ByRef returnCompiledPostPath As String) _
                                       As PostCompilationResult
        Dim args As String = GetArguments(postPath, returnCompilerOutput, returnCompiledPostPath)
        Dim processInfo As New ProcessStartInfo(GetGpcPath(), args) _
            With {.WorkingDirectory = EspritRegistryUtilities.GetInstallPath()}
        ' WaitForExit has no timeout, so this call blocks for as long as the compiler runs. Using
        ' disposes only the Process object, never the files.
        Using compilerProcess As Process = Process.Start(processInfo)
            compilerProcess.WaitForExit()
        End Using
        Return CheckPostCompilerOutput(returnCompilerOutput)
    End Function

    Friend Overloads Shared Function CompilePost(ByVal postPath As String _
                                                 , ByRef returnCompilerOutput As String _
                                                 , ByRef returnCompiledPostPath As String _
                                                 , ByVal securityCode As String) _
                                      As PostCompilationResult
        Dim args As String = GetArguments(postPath, returnCompilerOutput, returnCompiledPostPath)
        ' A code that is Nothing, empty or only whitespace compiles exactly like the public
        ' overload, with no -secured switch.
        If Not String.IsNullOrWhiteSpace(securityCode) Then
            'Security code given. 
            args &= " -secured " & securityCode.QuoteMe()
        End If
        Dim processInfo As New ProcessStartInfo(GetGpcPath(), args) _
            With {.WorkingDirectory = EspritRegistryUtilities.GetInstallPath()}
        Using compilerProcess As Process = Process.Start(processInfo)
            compilerProcess.WaitForExit()
        End Using
        Return CheckPostCompilerOutput(returnCompilerOutput)
    End Function

    ''' <summary>
    ''' LastIndexOf &gt;= 0 here only tests whether the text appears anywhere. For example, output
    ''' with a line starting "-^" but no success text gives FailedWithError, and an empty file gives
    ''' FailedReasonsUnknown. A missing file makes StreamReader throw.
    ''' </summary>
    Private Shared Function CheckPostCompilerOutput(ByVal outputPath As String) As PostCompilationResult
        Using sr As New IO.StreamReader(outputPath)
            With sr
                Dim compilerOutput As String = .ReadToEnd()
                If compilerOutput.LastIndexOf(CompilationSuccesful, StringComparison.OrdinalIgnoreCase) >= 0 Then
                    Return PostCompilationResult.Succeeded
                ElseIf compilerOutput.LastIndexOf(CompilationFailed, StringComparison.OrdinalIgnoreCase) >= 0 Then
                    Return PostCompilationResult.FailedWithError
                ElseIf compilerOutput.LastIndexOf(CompilationError, StringComparison.OrdinalIgnoreCase) >= 0 Then
                    Return PostCompilationResult.FailedWithError
                Else
                    Return PostCompilationResult.FailedReasonsUnknown
                End If
            End With
        End Using
    End Function

#End Region

#Region " Security Strings "

    ''' <summary>
    ''' The keyword is looked for with IndexIn, while "##" and ":" are found with IndexOf, using the
    ''' first occurrence of each anywhere on the line. For example, "SecurityPostNumber: 5 ## note"
    ''' has the keyword at 0, ":" at 18 and "##" at 22, so it gives ContainsSecurityKeyword. "##
    ''' SecurityPostNumber: 5" gives SecurityKeywordsDisabled.
    ''' </summary>
    Private Shared Function ContainsSecurityKeyword(ByVal fileLine As String) As ContainsSecurityKeywordsResult
        'Loop through possible security keywords. 
        For Each keyword As String In SecurityKeywords
            'Get security keyword index. 
            Dim keywordIndex As Integer = keyword.IndexIn(fileLine)
            If keywordIndex >= 0 Then
                'Get index of any possible comment. 
                Dim commentIndex As Integer = fileLine.IndexOf("##")
                If commentIndex >= 0 AndAlso commentIndex < keywordIndex Then
                    'Keyword is in a comment. 
                    Return ContainsSecurityKeywordsResult.SecurityKeywordsDisabled
                End If
                'Find the index of the separator. 
                Dim separationIndex As Integer = fileLine.IndexOf(":")
                ' A keyword line with no ":", or whose first ":" comes after the "##", is reported
                ' as disabled rather than absent. "SecurityProductID 7" gives
                ' SecurityKeywordsDisabled.
                If separationIndex >= 0 AndAlso (commentIndex < 0 OrElse commentIndex > separationIndex) Then
                    'Keyword has a separator that is not in a comment. 
                    Return ContainsSecurityKeywordsResult.ContainsSecurityKeyword
                Else
                    'Some possibility of a security keyword. 
                    Return ContainsSecurityKeywordsResult.SecurityKeywordsDisabled
                End If
            End If
        Next
        Return ContainsSecurityKeywordsResult.NoSecurityKeywords
    End Function

    Friend Shared Function ContainsSecurityKeywords(ByVal fileName As String) As ContainsSecurityKeywordsResult
        Using sr As New IO.StreamReader(fileName)
            With sr
                While Not .EndOfStream
                    Dim containsSecurityKeywordResult As ContainsSecurityKeywordsResult = ContainsSecurityKeyword(.ReadLine())
                    Select Case containsSecurityKeywordResult
                        Case ContainsSecurityKeywordsResult.NoSecurityKeywords
                            'Nothing to do.
                        Case Else
                            'Return the result. 
                            Return containsSecurityKeywordResult
                    End Select
                End While
            End With
        End Using
        'Didn't see the keywords. 
        Return ContainsSecurityKeywordsResult.NoSecurityKeywords
    End Function

#End Region

#Region " Versioning "

    ''' <summary>Gets the compiler arguments and creates the temporary output files.</summary>
    ''' <param name="postPath">The path to the post.</param>
    ''' <param name="returnCompilerOutput">The path that will contain the compiler output message.</param>
    ''' <param name="returnCompiledPostPath">The path that will contain the compiled post.</param>
    ''' <returns>The arguments to be used in the compilation.</returns>
    Private Shared Function GetArguments(ByVal postPath As String _
                                         , ByRef returnCompilerOutput As String _
                                         , ByRef returnCompiledPostPath As String) _
                                       As String
        ' GetTempFileName creates an empty file at once, so both paths exist on disk even if the
        ' compiler never writes them. That is why every CompilePost overload that discards a path
        ' first checks it exists and then deletes it.
        returnCompilerOutput = IO.Path.GetTempFileName()
        returnCompiledPostPath = IO.Path.GetTempFileName()
        ' The argument order is the source, then the compiled-output path, then -o with the
        ' message file, each passed through QuoteMe.
        Return String.Format("{0} {1} -o {2}" _
                                        , postPath.QuoteMe() _
                                        , returnCompiledPostPath.QuoteMe() _
                                        , returnCompilerOutput.QuoteMe())
    End Function

    ''' <summary>
    ''' The check recurses into every #include that is outside a "##" comment, resolving the
    ''' included name against the including file's folder. The includes on a line are followed
    ''' before that line's own PostProcessorVersion check. An included file that does not exist
    ''' makes ReadAllLines throw out of the outermost call.
    ''' </summary>
    Public Shared Function IsVersioned(ByVal fileName As String) As Boolean
        'Read all file lines. 
        Dim fileLineArray() As String = IO.File.ReadAllLines(fileName)
        'Get directory of the file. 
        Dim directoryName As String = IO.Path.GetDirectoryName(fileName)
        For Each fileLine As String In fileLineArray
            'Get index of any comment.
            Dim commentIndex As Integer = fileLine.IndexOf("##")
            'Get Index of #include if present.
            Dim includeFileIndex As Integer = CallaNia.AnnexLibraries.UtilityAnnex.StringExtensions.IndexIn("#include", fileLine)
            If includeFileIndex >= 0 AndAlso (commentIndex < 0 OrElse includeFileIndex < commentIndex) Then
                ' Splitting on double quotes with empty entries removed turns `#include "lib.asc"`
                ' into `#include ` and `lib.asc`. FindIndex finds 0, and adding 1 selects lib.asc
                ' as the file name.
                Dim parsedStrings() As String = fileLine.Split(New Char() {""""c}, StringSplitOptions.RemoveEmptyEntries)
                Dim listStrings As List(Of String) = parsedStrings.ToList()
                Dim includeFileNameIndex As Integer = listStrings.FindIndex(Function(item As String) item.TrimStart().StartsWith("#include", StringComparison.OrdinalIgnoreCase)) + 1
                ' A line such as `#include` with no quoted name gives no piece after the
                ' directive, so it is skipped.
                If parsedStrings.Length > includeFileNameIndex Then
                    Dim includedFileName As String = IO.Path.Combine(directoryName, parsedStrings(includeFileNameIndex))
                    If IsVersioned(includedFileName) Then
                        Return True
                    End If
                End If
            End If
            'Get Index of PostProcessorVersion if present.
            Dim postProcessorVersionIndex As Integer = CallaNia.AnnexLibraries.UtilityAnnex.StringExtensions.IndexIn("PostProcessorVersion", fileLine)
            ' The line counts as versioned only when PostProcessorVersion and the first ":" on the
            ' line both come before any "##". For example, "PostProcessorVersion: 2" returns True,
            ' and "PostProcessorVersion ## : 2" does not.
            If postProcessorVersionIndex >= 0 AndAlso (commentIndex < 0 OrElse postProcessorVersionIndex < commentIndex) Then
                'Post defines the post is versioned.
                Dim versionSeparatorIndex As Integer = fileLine.IndexOf(":")
                If versionSeparatorIndex >= 0 AndAlso (commentIndex < 0 OrElse versionSeparatorIndex < commentIndex) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
#End Region

#Region " File Operations "

    Public Shared Function GetCompiledPostPath(ByVal postPath As String) As String
        If SourceExtension.Equals(IO.Path.GetExtension(postPath), StringComparison.OrdinalIgnoreCase) Then
            Return IO.Path.ChangeExtension(postPath, CompiledExtension)
        Else
            Return postPath & CompiledExtension
        End If
    End Function

    ''' <summary>
    ''' A missing file returns False without opening anything. ReadBytes returns fewer bytes for a
    ''' short file, and the shorter sequence then fails SequenceEqual. For example, a 2-byte file
    ''' compares 1 byte against 3, and an empty file compares 0 against 3, so both give False.
    ''' </summary>
    Public Shared Function IsCompiledPost(ByVal postPath As String) As Boolean
        If Not IO.File.Exists(postPath) Then Return False
        Using fs As New IO.FileStream(postPath, IO.FileMode.Open, IO.FileAccess.Read)
            Using br As New IO.BinaryReader(fs)
                Dim byteMark() As Byte = br.ReadBytes(CompiledPostByteMarkLength)
                Return byteMark.Skip(1).SequenceEqual(CompiledPostByteMark.Skip(1))
            End Using
        End Using
    End Function

    Private Shared _CompilerErrorRegex As Regex
    Private Shared ReadOnly Property CompilerErrorRegex() As Regex
        Get
            ' The regex is built on first use and then reused for every later call.
            If _CompilerErrorRegex Is Nothing Then
                _CompilerErrorRegex = New Regex("^\-+\^")
            End If
            Return _CompilerErrorRegex
        End Get
    End Property

    ''' <summary>
    ''' The pattern needs the text to start with one or more hyphens followed directly by a caret.
    ''' So "---^" and "-^ x" match, while " --^" (leading space) and "^" alone do not.
    ''' </summary>
    Public Shared Function PointsToCompilationError(ByVal text As String) As Boolean
        'The string contains a ^ character that points to the place of the error. 
        Return CompilerErrorRegex.IsMatch(text)
    End Function

#End Region

End Class
End Namespace
