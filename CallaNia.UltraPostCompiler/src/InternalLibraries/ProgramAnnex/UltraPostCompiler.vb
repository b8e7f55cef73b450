Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports System.IO

Namespace InternalLibraries.ProgramAnnex

    ''' <summary>
    ''' Handles compiling a post with .err generation (UltraCompiler style)
    ''' </summary>
    Public Class UltraPostCompiler
        ''' <summary>
        ''' {0} is the line number in the error file, {1} the 1-based caret column and {2} the
        ''' joined message text.
        ''' </summary>
        Public Const UltraEditOutputFormat As String = "({0}): Col {1}: {2}"
        Public Const GeneralOutputFormat As String = "Ln:{0} Col:{1} Note: {2}"

        ''' <summary>Compiles a post with .err generation (UltraCompiler style)</summary>
        ''' <param name="postFile">The filename of the post to be compiled</param>
        ''' <param name="createCopy">If True, filename.pst will be created if the compilation succeeds. No harm if post is already .pst</param>
        ''' <param name="securityKey">If provided, .asc security keywords will be processed when compiling, generating .pst rather than .pun</param>
        ''' <returns>UltraCompilerResult representing the results of the compilation process</returns>
        ''' <remarks>UltraCompile(myPost.asc, False) will only compile; UltraCompile(myPost.asc, True) will also copy the compiled post to the .pst path</remarks>
        Public Shared Function UltraCompile(postFile As String,
                                            createCopy As Boolean,
                                            Optional securityKey As String = Nothing) As UltraPostCompilerResult

            'Does caller want security keywords processed?
            Dim secureCompilation As Boolean = Not String.IsNullOrWhiteSpace(securityKey)

            'These variables capture the results of compiling
            Dim compilationResult As PostCompilerUtilities.PostCompilationResult
            'Messages for the user are collected in the console output
            Dim consoleOutput As New List(Of String)
            Dim compilerErrorFile As String = String.Empty
            Dim returnPath As String = String.Empty

            'Perform the compilation and capture the results
            If secureCompilation Then
                ' A non-blank key selects the secured compile.
                compilationResult = PostCompilerUtilities.CompilePost(postFile, compilerErrorFile, returnPath, securityKey)
            Else
                compilationResult = PostCompilerUtilities.CompilePost(postFile, compilerErrorFile, returnPath)
            End If
            'Examine the compilation results and determine what to show
            If compilationResult = PostCompilerUtilities.PostCompilationResult.Succeeded Then

                'Success!
                'If appropriate, copy the compiled file to the pst path
                consoleOutput.Add(My.Resources.SuccessfullyCompiled)
                ' The post path goes on its own line right after the status message.
                consoleOutput.Add(postFile)
                If createCopy Then
                    'Copy the compiled file
                    Dim copyPath As String = PostCompilerUtilities.GetCompiledPostPath(postFile)
                    ' Only a True return counts as copied; on False the compile itself still
                    ' succeeded.
                    If FileUtilities.TryOverwriteFile(returnPath, copyPath) Then
                        ' The blank line separates the copy report from the compile report.
                        consoleOutput.Add(String.Empty)
                        If secureCompilation Then
                            ' Shown only when a key was supplied and the copy succeeded.
                            consoleOutput.Add("Note: Security keywords detected; .pst automatically compiled secured.")
                        End If
                        consoleOutput.Add(My.Resources.CopyCompiledFileCreated)
                        consoleOutput.Add(copyPath)
                    Else
                        ' Replace the result so the caller can tell a failed copy apart from a
                        ' full success.
                        compilationResult = PostCompilerUtilities.PostCompilationResult.SucceededCannotOverwrite
                        consoleOutput.Add(String.Empty)
                        consoleOutput.Add(My.Resources.CopyCompiledFileError)
                        consoleOutput.Add(copyPath)
                    End If
                End If
                'Done with the .pun - - if exists, remove it
                FileUtilities.TryDeleteFile(returnPath)
                ' By this point returnPath has been passed to TryDeleteFile, whether or not a copy
                ' was made.
                Return New UltraPostCompilerResult(postFile, compilationResult, consoleOutput)

            Else

                'Failure
                consoleOutput.Add(My.Resources.CompilationFailed)
                consoleOutput.Add(postFile)

                'Was any compiler output generated?
                If IO.File.Exists(compilerErrorFile) Then
                    'Yes - copy it to an .err file in the temp folder
                    Dim returnErrorFile As String = Path.GetTempPath & Path.GetFileNameWithoutExtension(postFile) & ".err"
                    ' The name is built from the post's base name, e.g. "C:\posts\mill.asc" gives
                    ' "<temp folder>\mill.err". Posts with the same base name share this file.
                    If Not FileUtilities.TryOverwriteFile(compilerErrorFile, returnErrorFile) Then
                        ' If the copy fails, point the caller at the compiler's own output so it
                        ' still gets a readable file.
                        returnErrorFile = compilerErrorFile
                    End If
                    'The user will receive the .err file from the temp folder
                    Return New UltraPostCompilerResult(postFile, compilationResult, consoleOutput, returnErrorFile)
                Else
                    'No. Possibilities:
                    '- Security is specified but security keywords are not present
                    '- Security is not specified but security keywords are present
                    '- Security is not specified and security keywords are disabled but were not disabled in the output .asc (Compiler bug)
                    consoleOutput.Add(String.Empty)
                    ' No error file exists, so the hints depend only on whether a key was
                    ' supplied.
                    consoleOutput.Add(My.Resources.CompilerOutputNotCreated)
                    If secureCompilation Then
                        consoleOutput.Add("Secure Option Specified: Make sure that security key was correct")
                        consoleOutput.Add("and that .asc file contains all the necessary security keywords.")
                    Else
                        consoleOutput.Add("Make sure that .asc file does not contain any security keywords;")
                        consoleOutput.Add("secured .pst files cannot be compiled with the options specified.")
                    End If
                    ' No error file is passed, so the result carries none.
                    Return New UltraPostCompilerResult(postFile, compilationResult, consoleOutput)
                End If

            End If

        End Function

        ''' <summary>Generates a listing of all compilation errors which are reported in a specified compiler output file</summary>
        ''' <param name="compilerOutputFileName">The compiler output file to be processed</param>
        ''' <param name="useUltraEditOutputFormat">If True, output format is (x): Col y: z (UltraEdit-32 style); else Ln:x Col:y Note: z</param>
        ''' <returns>List(Of String)</returns>
        Public Shared Function GenerateErrorList(compilerOutputFileName As String, Optional useUltraEditOutputFormat As Boolean = True) As List(Of String)
            Dim errorList As New List(Of String)
            ' Matches a marker line of one or more hyphens and then a caret, e.g. "-----^".
            Dim caretTester As New System.Text.RegularExpressions.Regex("^\-+\^")
            Dim caretOutputFormat As String = String.Empty

            'Generate the list
            If useUltraEditOutputFormat Then
                caretOutputFormat = UltraPostCompiler.UltraEditOutputFormat
            Else
                caretOutputFormat = UltraPostCompiler.GeneralOutputFormat
            End If
            ' Starts at 0 and counts the lines read so far. At a caret line it therefore equals
            ' the 1-based number of the line just above it.
            Dim caretLine As Integer
            'Process the compiler output file
            Using fileToProcess As New StreamReader(compilerOutputFileName)
                With fileToProcess
                    While Not .EndOfStream
                        Dim currentLine As String = .ReadLine
                        If Not caretTester.IsMatch(currentLine) Then
                            ' A non-caret line counts as one consumed line.
                            caretLine += 1
                        Else
                            'We found the caret position and error message
                            'Find out where the caret is
                            Dim caretPosition As Integer = currentLine.LastIndexOf("^") + 1
                            ' The regex guarantees a caret, so this is at least 2. For example,
                            ' "---^" gives index 3 and column 4.
                            If caretPosition > 0 Then
                                'Now collect the error message
                                Dim lineIncrement As Integer = 1
                                ' If no message lines follow, this stays Nothing and the formatted
                                ' entry ends with an empty message.
                                Dim errorMessage As String = Nothing
                                While Not .EndOfStream
                                    Dim msgLine As String = .ReadLine
                                    ' This counts the caret line and every line read here,
                                    ' including the line that ends the loop. That line is not
                                    ' tested again as a caret line.
                                    lineIncrement += 1
                                    ' A colon starts a new entry, except in "Error Code:" lines,
                                    ' which belong to the current message.
                                    If msgLine.IndexOf(":") >= 0 AndAlso Not msgLine.StartsWith("Error Code:") Then
                                        'Looks like we hit the start of another error
                                        Exit While
                                    Else
                                        ' Lines are joined with "; ", which leaves a trailing
                                        ' separator.
                                        errorMessage &= msgLine & "; "
                                    End If
                                End While
                                'Add the error to the master list
                                errorList.Add(String.Format(caretOutputFormat, caretLine, caretPosition, errorMessage))
                                caretLine += lineIncrement
                            End If
                        End If
                    End While
                End With
            End Using

            'Done. Return the result
            Return errorList
        End Function

    End Class

End Namespace
