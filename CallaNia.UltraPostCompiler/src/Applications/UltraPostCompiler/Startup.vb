Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.InternalLibraries.Cryptography
Imports CallaNia.InternalLibraries.ProgramAnnex

Namespace Applications.UltraPostCompiler

    ''' <summary>
    ''' Entry point. It compiles each post named on the command line, reports the results and stores
    ''' the pop-up and key settings.
    ''' </summary>
    Module Startup

#Region " Constants "

        'Settings keywords
        Private Const optionCreateCopy As String = "-c"
        ''' <summary>
        ''' Options are matched by case-insensitive prefix, e.g. "-copy" counts as "-c". A new
        ''' option must not start with an earlier option in the chain.
        ''' </summary>
        Private Const optionEditor As String = "-e"
        Private Const optionNoOpen As String = "-no"
        Private Const optionQuiet As String = "-q"
        Private Const optionTNG As String = "-tng"
        Private Const optionVerbose As String = "-v"

        '.err required message for both OtherEditor and UltraEdit, single error
        Private ReadOnly oneError As String() = {My.Resources.OtherEditor1CompilationError, My.Resources.UltraEdit1CompilationError}
        ''' <summary>
        ''' Both arrays are indexed by Convert.ToInt32(forUltraEdit): 0 is the other-editor text and
        ''' 1 is the UltraEdit text.
        ''' </summary>
        Private ReadOnly multipleErrors As String() = {My.Resources.OtherEditorMultipleCompilationErrors, My.Resources.UltraEditMultipleCompilationErrors}

#End Region

#Region " Locals "

        'Editor window discovered by TryGetEditorWindow
        Private editorWindow As WindowWrapper
        'Result of the most recent compilation
        Private latestCompilationResult As Integer
        'Maintains a list of which messages show and which are suppressed
        Private showMessage As Dictionary(Of Integer, Boolean)
        'If we have tried to get the CAM/editor window, we don't do it again (not that it really matters often)
        Private triedGetEditorWindow As Boolean

#End Region

#Region " Compile Post "

        ''' <summary>Compiles the posts listed on the command line</summary>
        <STAThread>
        Sub Main()
            'Are we upgrading settings?
            UpgradeSettings()
            ' Element 0 is the program path, so a count of 1 means no arguments, and the loop
            ' skips it.
            Dim args As String() = Environment.GetCommandLineArgs

            'Do we have any arguments? Display help if not
            If args.Count = 1 OrElse ProcessUtilities.HelpInvoked(args) Then
                ProcessUtilities.WriteToConsole(String.Format(My.Resources.Usage, Process.GetCurrentProcess.ProcessName))
                ' The usage path exits with -1. Otherwise the exit code is the count of failed
                ' compilations.
                Environment.Exit(-1)
            End If

            'Command line options
            Dim createCopy, useUltraEditOutputFormat, quiet, use2015MTGStyle, verboseStatusEnabled As Boolean
            Dim showErrFiles As Boolean = True
            Dim openErrFiles As Boolean = True
            Dim errorFilePath As String = String.Empty
            Dim validArgs As New List(Of String)
            Dim compilationResult As UltraPostCompilerResult
            Dim securityKey As String
            Dim gotSecurityKey, cancelled As Boolean

            'Get and process options
            For Each arg As String In args.Skip(1)
                Dim returnPath As String = Nothing
                ' Existing files are resolved to full paths. Arguments that are neither existing
                ' files nor options are dropped silently.
                If FileExists(arg, returnPath) Then
                    'This is a file name or partial file name
                    If showErrFiles OrElse Not PathNameUtilities.HasExtension(returnPath, ".exe") Then
                        validArgs.Add(returnPath)
                    Else
                        errorFilePath = returnPath
                        showErrFiles = True
                    End If
                ElseIf arg.StartsWith("-") Then
                    'We're now looking for other options; if invalid - - they're ignored
                    If arg.StartsWith(optionCreateCopy, StringComparison.OrdinalIgnoreCase) Then
                        createCopy = True
                    ElseIf arg.StartsWith(optionEditor, StringComparison.OrdinalIgnoreCase) Then
                        ' Turns off showErrFiles so that the next .exe argument is taken as the
                        ' editor.
                        showErrFiles = False
                    ElseIf arg.StartsWith(optionNoOpen, StringComparison.OrdinalIgnoreCase) Then
                        openErrFiles = False
                    ElseIf arg.StartsWith(optionQuiet, StringComparison.OrdinalIgnoreCase) Then
                        quiet = True
                    ElseIf arg.StartsWith(optionTNG, StringComparison.OrdinalIgnoreCase) Then
                        use2015MTGStyle = True
                    ElseIf arg.StartsWith(optionVerbose, StringComparison.OrdinalIgnoreCase) Then
                        verboseStatusEnabled = True
                    End If
                End If

            Next

            'Is error file LINK specified?
            If openErrFiles AndAlso String.IsNullOrWhiteSpace(errorFilePath) Then
                'Find an editor for error files: Notepad++ if running, else UltraEdit, else Notepad++
                Dim nppProcesses As Process() = Nothing
                ' This search only runs when no editor was given with "-e". In that case
                ' useUltraEditOutputFormat stays False.
                If UltraUtilities.NotepadPlusPlusIsRunning(nppProcesses) Then
                    ' The general format is kept for Notepad++. Error listing depends on finding
                    ' its path.
                    showErrFiles = UltraUtilities.TryGetNotepadPlusPlusPath(errorFilePath)
                Else
                    ' The UltraEdit output format is used only when an UltraEdit path is found.
                    useUltraEditOutputFormat = UltraUtilities.TryGetUltraEditPath(errorFilePath)
                    If Not useUltraEditOutputFormat Then
                        showErrFiles = UltraUtilities.TryGetNotepadPlusPlusPath(errorFilePath)
                    End If
                End If
            End If

            'If both quiet and verbose are specified, both are disabled
            If quiet AndAlso verboseStatusEnabled Then
                ' When both are given they cancel out, and the pop-up rules fall back to the
                ' stored settings.
                quiet = False
                verboseStatusEnabled = False
            End If

            'Now go ahead and compile the post
            compilationResult = Nothing
            ' The key is requested at most once per run. After a cancel, every later secured post
            ' is skipped without asking again.
            securityKey = String.Empty

            'Get which messages are shown from the config file
            GetSettings()

            ' Result codes used below: -1 for an .err file, -2 for a .pst file and -3 for a
            ' skipped file. Each code needs a key in showMessage.
            For Each singleFile As String In validArgs
                If PathNameUtilities.HasExtension(singleFile, ".err") Then
                    'User selected .err- it's already compiled, so ... display? Open?
                    compilationResult = New UltraPostCompilerResult(singleFile, -1, {My.Resources.ErrFileSelectedWarning0})
                    compilationResult.ConsoleOutput.Add(My.Resources.ErrFileSelectedWarning1)
                ElseIf PathNameUtilities.HasExtension(singleFile, ".pst") Then
                    'User selected .pst - can't compile .pst file (edit .pun)
                    compilationResult = New UltraPostCompilerResult(singleFile, -2, {My.Resources.PstFileSelectedWarning})
                ElseIf use2015MTGStyle AndAlso Not PostCompilerUtilities.IsVersioned(singleFile) Then
                    compilationResult = New UltraPostCompilerResult(singleFile, -3, {My.Resources.TNGPostFileNotVersioned})
                Else
                    'Compile the post
                    Select Case PostCompilerUtilities.ContainsSecurityKeywords(singleFile)
                        Case PostCompilerUtilities.ContainsSecurityKeywordsResult.NoSecurityKeywords
                            compilationResult = InternalLibraries.ProgramAnnex.UltraPostCompiler.UltraCompile(singleFile, createCopy)
                        Case PostCompilerUtilities.ContainsSecurityKeywordsResult.ContainsSecurityKeyword
                            'Has the user cancelled entering the security key?
                            If Not cancelled Then
                                ' Only the first secured post prompts. Later ones reuse the key.
                                If Not gotSecurityKey Then gotSecurityKey = TryGetSecurityKey(securityKey, cancelled)
                                If gotSecurityKey Then
                                    compilationResult = InternalLibraries.ProgramAnnex.UltraPostCompiler.UltraCompile(singleFile, createCopy, securityKey)
                                Else
                                    compilationResult = New UltraPostCompilerResult(singleFile, -3, {My.Resources.FileWillBeSkipped})
                                    compilationResult.ConsoleOutput.Add(My.Resources.SecurityKeywordsNoSecurityKey)
                                End If
                            Else
                                compilationResult = New UltraPostCompilerResult(singleFile, -3, {My.Resources.FileWillBeSkipped})
                                compilationResult.ConsoleOutput.Add(My.Resources.SecurityKeywordsNoSecurityKey)
                            End If
                        Case PostCompilerUtilities.ContainsSecurityKeywordsResult.SecurityKeywordsDisabled
                            'Compile the post and alert the user if security keywords are disabled but not created at compile time
                            'Compile without creating a secure post
                            compilationResult = InternalLibraries.ProgramAnnex.UltraPostCompiler.UltraCompile(singleFile, False)
                            With compilationResult
                                ' The warning is added only when a copy was requested and the
                                ' compilation succeeded.
                                If createCopy AndAlso .PostCompilationResult = PostCompilerUtilities.PostCompilationResult.Succeeded Then
                                    With .ConsoleOutput
                                        .Add(String.Empty)
                                        .Add(My.Resources.DisabledSecurityKeywordsDetected)
                                        .Add(My.Resources.EnableSecurityAndCompileAgain)
                                    End With
                                End If
                            End With
                    End Select

                End If
                With compilationResult
                    'Handle the post compilation result .err file
                    Dim errorList As List(Of String) = Nothing
                    Dim countErrorsOutput As String = String.Empty
                    ' Kept at module level because it also indexes the pop-up settings below.
                    latestCompilationResult = .PostCompilationResult
                    Select Case latestCompilationResult
                        Case PostCompilerUtilities.PostCompilationResult.FailedWithError
                            'Compilation failed w/compiler output file
                            Environment.ExitCode += 1
                            If openErrFiles Then
                                If showErrFiles Then
                                    'Build the error list
                                    errorList = InternalLibraries.ProgramAnnex.UltraPostCompiler.GenerateErrorList(.CompilerErrorFile, useUltraEditOutputFormat)
                                    'Display the number of compilation errors
                                    countErrorsOutput = CountErrors(errorList, useUltraEditOutputFormat)
                                    'Open the compiler error file with UE32 or N++
                                    Process.Start(errorFilePath, StringUtilities.QuoteMe(.CompilerErrorFile))
                                Else
                                    'Open the compiler error file with the default file editor (possibly UE32, but that's not guaranteed)
                                    Try
                                        ' Starting a document path opens it with its associated
                                        ' program. A failure only adds a console note.
                                        Process.Start(.CompilerErrorFile)
                                        .ConsoleOutput.Add(String.Empty)
                                        .ConsoleOutput.Add(My.Resources.SearchForCaret)
                                    Catch exception As Exception
                                        .ConsoleOutput.Add(String.Empty)
                                        .ConsoleOutput.Add(My.Resources.UnableToOpenErrFile)
                                    End Try
                                End If
                            Else
                                'Get the name of the copied error file
                                Dim errorCopy As String = Path.ChangeExtension(singleFile, ".err")
                                'Copy the file - - no need to clean up the file
                                If FileUtilities.TryOverwriteFile(.CompilerErrorFile, errorCopy) Then
                                    .ConsoleOutput.Add(String.Empty)
                                    .ConsoleOutput.Add(My.Resources.CompilerErrorFileCopied)
                                    .ConsoleOutput.Add(errorCopy)
                                Else
                                    .ConsoleOutput.Add(String.Empty)
                                    .ConsoleOutput.Add(My.Resources.CannotCopyCompilerErrorFile)
                                    .ConsoleOutput.Add(errorCopy)
                                End If
                            End If
                        Case PostCompilerUtilities.PostCompilationResult.FailedReasonsUnknown
                            'Compilation failed without compiler output file
                            Environment.ExitCode += 1
                    End Select

                    'FORMAT CONSOLE OUTPUT
                    'Put a line between each file
                    ProcessUtilities.WriteLineToConsole(String.Empty)
                    ProcessUtilities.WriteLinesToConsole(.ConsoleOutput)

                    If errorList IsNot Nothing Then
                        'Show the total number of errors in the console
                        If Not String.IsNullOrWhiteSpace(countErrorsOutput) Then ProcessUtilities.WriteLinesToConsole({String.Empty, countErrorsOutput})
                        'Show the error list in the console
                        If useUltraEditOutputFormat Then
                            ProcessUtilities.WriteLinesToConsole(errorList, .CompilerErrorFile)
                        Else
                            ProcessUtilities.WriteLinesToConsole(errorList)
                        End If

                    End If

                    ' Verbose forces the pop-up even for suppressed codes. Item throws for a code
                    ' that has no key in GetSettings.
                    If verboseStatusEnabled OrElse (showMessage.Item(latestCompilationResult) AndAlso Not quiet) Then
                        'Show the pop-up message
                        Using messageDialog As New CheckedMessageBox
                            Dim multiLineMessage As String = StringUtilities.ListToString(.ConsoleOutput)
                            'Did we find an editor window?
                            If GotEditorWindow() Then
                                ' When an editor window is found, it is passed to the dialog.
                                messageDialog.ShowDialog(multiLineMessage, False, Nothing, Not verboseStatusEnabled, editorWindow)
                            Else
                                messageDialog.ShowDialog(multiLineMessage, False, Nothing, Not verboseStatusEnabled, Nothing)
                            End If
                            If messageDialog.chkDoNotShowAgain.Checked Then
                                ' The suppression is per result code. It is written to the config
                                ' file only when SaveSettings runs at the end of Main.
                                showMessage.Item(latestCompilationResult) = False
                            End If
                        End Using
                    End If
                End With

            Next

            'Done - - save the config
            SaveSettings()

        End Sub

        ''' <summary>If file exists, returns filename with fully qualified path</summary>
        Private Function FileExists(arg As String, ByRef returnPath As String) As Boolean
            If File.Exists(arg) Then
                ' Relative paths are resolved against the current directory at startup.
                returnPath = If(Path.IsPathRooted(arg),
                                arg,
                                Path.Combine(Environment.CurrentDirectory, arg))
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>Get settings from exe.config</summary>
        Private Sub GetSettings()

            ' The keys must match every result code that Main can produce.
            showMessage = New Dictionary(Of Integer, Boolean)
            With My.Settings
                showMessage.Add(PostCompilerUtilities.PostCompilationResult.FailedReasonsUnknown, .ShowCompilationFailedReasonsUnknown)
                showMessage.Add(PostCompilerUtilities.PostCompilationResult.FailedWithError, .ShowCompilationFailed)
                showMessage.Add(PostCompilerUtilities.PostCompilationResult.Succeeded, .ShowComplationSucceeded)
                showMessage.Add(PostCompilerUtilities.PostCompilationResult.SucceededCannotOverwrite, .ShowComplationSucceededCannotOverwrite)
                showMessage.Add(-1, .ShowCannotCompileErrFile)
                showMessage.Add(-2, .ShowCannotCompilePstFile)
                showMessage.Add(-3, .ShowPostFileSkipped)
            End With
        End Sub

        ''' <summary>Save settings to exe.config</summary>
        Private Sub SaveSettings()
            ' GetSettings must run first. All seven keys are written back, even those left
            ' unchanged.
            With My.Settings
                .ShowCompilationFailed = showMessage.Item(PostCompilerUtilities.PostCompilationResult.FailedWithError)
                .ShowCompilationFailedReasonsUnknown = showMessage.Item(PostCompilerUtilities.PostCompilationResult.FailedReasonsUnknown)
                .ShowComplationSucceeded = showMessage.Item(PostCompilerUtilities.PostCompilationResult.Succeeded)
                .ShowComplationSucceededCannotOverwrite = showMessage.Item(PostCompilerUtilities.PostCompilationResult.SucceededCannotOverwrite)
                .ShowCannotCompileErrFile = showMessage.Item(-1)
                .ShowCannotCompilePstFile = showMessage.Item(-2)
                .ShowPostFileSkipped = showMessage.Item(-3)
                .Save()
            End With
        End Sub

        ''' <summary>Generate string showing number of compiler errors</summary>
        Private Function CountErrors(errorList As List(Of String), forUltraEdit As Boolean) As String
            If errorList.Count = 1 Then
                ' Convert.ToInt32(True) is 1, whereas CInt(True) in VB is -1 and would fall
                ' outside the array.
                Return oneError(Convert.ToInt32(forUltraEdit))
            End If
            Return (errorList.Count & " " & multipleErrors(Convert.ToInt32(forUltraEdit)))
        End Function

#End Region

#Region " Pop-up Message "

        ''' <summary>Return True if we found an editor window for popup messages</summary>
        Private Function GotEditorWindow() As Boolean
            ' The lookup runs at most once per run, even when no window is found.
            If Not triedGetEditorWindow Then
                TryGetEditorWindow()
            End If
            Return editorWindow IsNot Nothing
        End Function

        ''' <summary>Try to find the editor window for popup messages</summary>
        Private Sub TryGetEditorWindow()
            triedGetEditorWindow = True
            Dim editorProcess As Process = Nothing
            ' The 64-bit UltraEdit process is checked before Notepad++.
            If ProcessUtilities.TryGetProcess("uedit64", editorProcess) OrElse
                ProcessUtilities.TryGetProcess("notepad++", editorProcess) Then
                editorWindow = WindowWrapper.GetWindowWrapper(editorProcess)
            End If
        End Sub

#End Region

#Region " Security keyword "

        ''' <summary>Try to get a security keyword via the user UI. Returns True if the user specified a keyword; False if not</summary>
        Private Function TryGetSecurityKey(ByRef returnSecurityKey As String, ByRef cancelled As Boolean) As Boolean

            'If we have a security key, go ahead and use it
            With My.Settings
                ' A stored key is decrypted and reused without prompting. Changing it requires
                ' clearing the SecurityKey setting.
                If Not String.IsNullOrWhiteSpace(.SecurityKey) Then
                    'Decrypt the key and save it to the caller
                    returnSecurityKey = EncryptionUtilities.DecryptString(.SecurityKey, .IV, Nothing)
                    Return True
                End If
                'Otherwise prompt user for the key and verify that it's the correct format
                Dim verifyFormat As New Regex("^[[0][Xx]]?[0-9A-Fa-f]{8}")
                ' The prompt repeats until the input matches the format or the user cancels.
                While True
                    returnSecurityKey = InputBox(My.Resources.EnterSecurityKeyPrompt, My.Resources.SecurePostDetectedTitle)
                    'Did user cancel the request?
                    If String.IsNullOrWhiteSpace(returnSecurityKey) Then
                        cancelled = True
                        Return False
                    End If
                    If verifyFormat.IsMatch(returnSecurityKey) Then Exit While
                    If TryGetSecurityKeyAgain() = DialogResult.Cancel Then
                        cancelled = True
                        Return False
                    End If
                End While
                'If we made it this far. . . 
                .SecurityKey = EncryptionUtilities.EncryptString(returnSecurityKey, .IV, Nothing)
                ' Only an entry that passed the format check is encrypted and saved.
                .Save()

            End With
            Return True

        End Function

        ''' <summary>Necessary to retrieve an Editor/CAM window to make this MessageBox looks like it's part of the same app instance</summary>
        Private Function TryGetSecurityKeyAgain() As DialogResult
            If GotEditorWindow() Then
                Return MessageBox.Show(editorWindow, My.Resources.TryAgainPrompt, My.Resources.InvalidSecurityKeyFormatTitle, MessageBoxButtons.RetryCancel, MessageBoxIcon.Error)
            Else
                Return MessageBox.Show(My.Resources.TryAgainPrompt, My.Resources.InvalidSecurityKeyFormatTitle, MessageBoxButtons.RetryCancel, MessageBoxIcon.Error)
            End If
        End Function

#End Region

#Region " Restore settings "

        ''' <summary>Upgrades the settings to the most recent version so they are not reset</summary>
        ''' <remarks>We want to retain settings from version to version if possible</remarks>
        Private Sub UpgradeSettings()
            With My.Settings
                ' Main calls this before any setting is read, so the values carried over from the
                ' previous version are loaded first. NeedUpgrade is cleared after Upgrade so the
                ' copy happens only once.
                If .NeedUpgrade Then
                    .Upgrade()
                    .NeedUpgrade = False
                    .Save()
                End If
            End With
        End Sub

#End Region

    End Module

End Namespace
