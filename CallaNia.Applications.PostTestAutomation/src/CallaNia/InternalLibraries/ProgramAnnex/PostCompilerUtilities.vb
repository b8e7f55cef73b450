Imports System.IO
Imports System.Text.RegularExpressions
Imports CallaNia.AnnexLibraries.UtilityAnnex

Namespace CallaNia.InternalLibraries.ProgramAnnex
''' <summary>
''' Contains utilities related to post compilation.
''' </summary>
Public Class PostCompilerUtilities

#Region "Public Constants"

	''' <summary>
	''' The extension for uncompiled posts.
	''' </summary>
	Public Const SourceExtension As String = ".asc"

	''' <summary>
	''' The extension for post files. Includes the '.' character.
	''' </summary>
	Public Const CompiledExtension As String = ".pst"

#End Region

#Region "Public Methods"

#Region "GetGpcPath"

	''' <summary>
	'''    Returns the path of gpc.exe program file.
	''' </summary>
	''' <returns>
	'''  The path of gpc.exe program file, returns an empty string if not found.
	''' </returns>
	Public Shared Function GetGpcPath() As String
		' The path is built from the ESPRIT program folder without checking that gpc.exe exists
		' there.
		Return Path.Combine(EspritRegistryUtilities.GetEspritProgFolder(), "gpc.exe")
	End Function

#End Region

#Region "Compile Post"

	''' <summary>
	''' Compiles the post and returns the result.  Will cleanup the temporary files created for the compiler.
	''' </summary>
	''' <param name="postPath">The path of the source post file</param>
	''' <returns>The <see cref="PostCompilationResult"/>.</returns>
	Public Shared Function CompilePost(ByVal postPath As String) As PostCompilationResult
		Dim compiledPostPath As String = Nothing
		Dim returnCompilerOutput As String = Nothing
		' The String variable selects the overload that returns the compiled post path, so this
		' method can delete that temporary file.
		Dim result As PostCompilationResult = CompilePost(postPath, returnCompilerOutput, compiledPostPath)
		' Both temporary files are deleted here, so the caller only gets the result.
		If File.Exists(returnCompilerOutput) Then File.Delete(returnCompilerOutput)
		If File.Exists(compiledPostPath) Then File.Delete(compiledPostPath)
		Return result
	End Function

	''' <summary>
	''' Compiles the post and returns the result.  Will cleanup the temporary files created for the compiler.
	''' </summary>
	''' <param name="postPath">The path of the source post file</param>
	''' <returns>The <see cref="PostCompilationResult"/>.</returns>
	Public Shared Function CompilePost(ByVal postPath As String, copyToSourceFolder As Boolean) As PostCompilationResult
		If Not copyToSourceFolder Then Return CompilePost(postPath)
		Dim returnCompilerOutput As String = Nothing
		' The Boolean argument selects the copy-to-source-folder overload, not the overload that
		' returns the compiled path.
		Dim result As PostCompilationResult = CompilePost(postPath, returnCompilerOutput, True)
		If File.Exists(returnCompilerOutput) Then File.Delete(returnCompilerOutput)
		Return result
	End Function

	''' <summary>
	''' Compiles the post and returns the result.
	''' </summary>
	''' <param name="postPath">The path of the source post file</param>
	''' <param name="returnCompilerOutput">Returns the path where the output of the compilation process can be found.  You are responsible
	''' to delete this file once you are done with it.
	''' </param>
	''' <returns>The <see cref="PostCompilationResult"/>.</returns>
	Public Shared Function CompilePost(ByVal postPath As String, ByRef returnCompilerOutput As String) As PostCompilationResult
		Dim compiledPostPath As String = Nothing
		Dim result As PostCompilationResult = CompilePost(postPath, returnCompilerOutput, compiledPostPath)
		If File.Exists(compiledPostPath) Then File.Delete(compiledPostPath)
		Return result
	End Function

	''' <summary>
	''' Compiles the post and returns the result.
	''' </summary>
	''' <param name="postPath">The path of the source post file</param>
	''' <param name="returnCompilerOutput">Returns the path where the output of the compilation process can be found.  You are responsible
	''' to delete this file once you are done with it.
	''' </param>
	''' <returns>The <see cref="PostCompilationResult"/>.</returns>
	Public Shared Function CompilePost(ByVal postPath As String, ByRef returnCompilerOutput As String, copyToSourceFolder As Boolean) As PostCompilationResult
		If Not copyToSourceFolder Then Return CompilePost(postPath, returnCompilerOutput)
		Dim compiledPostPath As String = Nothing
		' The compiled post is written to a temporary file first. It reaches the source folder
		' only through the copy below.
		Dim result As PostCompilationResult = CompilePost(postPath, returnCompilerOutput, compiledPostPath)
		If result = PostCompilationResult.Succeeded Then
			Try
				' Overwrites any existing compiled post, for example "mill.asc" becomes "mill.pst"
				' beside the source.
				File.Copy(compiledPostPath, GetCompiledPostPath(postPath), True)
			Catch ex As Exception
				' The compilation still counts as done, but the compiled post could not be placed
				' beside the source. The temporary copy is deleted either way.
				result = PostCompilationResult.SucceededCannotOverwrite
			End Try
		End If
		If File.Exists(compiledPostPath) Then File.Delete(compiledPostPath)
		Return result
	End Function

	''' <summary>
	''' Compiles the post and returns the result
	''' </summary>
	''' <param name="postPath">The path of the source post file.</param>
	''' <param name="returnCompilerOutput">Returns the path where the output of the compilation process can be found.  You are responsible
	''' to delete this file once you are done with it.
	''' </param>
	''' <param name="returnCompiledPostPath">Returns the path where the compiled output can be found.
	''' You are responsible to delete this file once you are done with it.
	''' </param>
	''' <returns>The <see cref="PostCompilationResult"/>.</returns>
	''' <remarks>Does not modify the source post.</remarks>
	Public Shared Function CompilePost(ByVal postPath As String, _
																		 ByRef returnCompilerOutput As String, _
																		 ByRef returnCompiledPostPath As String) As PostCompilationResult

		' Both returned paths are fresh temporary files, so the caller owns and must delete them.
		Dim arguments As String = GetArguments(postPath, returnCompilerOutput, returnCompiledPostPath)
		Dim psinfo As ProcessStartInfo = New ProcessStartInfo(GetGpcPath, arguments)

		psinfo.WorkingDirectory = EspritRegistryUtilities.GetInstallPath
		Using pst As Process = Process.Start(psinfo)
			' Must finish before reading the log, because gpc writes the messages file while it runs.
			' The exit code is not used; only the log text decides the result.
			pst.WaitForExit()
		End Using
		' GetTempFileName already created the log file, so a compiler that wrote nothing gives an
		' empty log and FailedReasonsUnknown, not a missing-file exception.
		Return CheckPostCompilerOutput(returnCompilerOutput)
	End Function

	''' <summary>
	''' Compiles the post and returns the result.
	''' </summary>
	Friend Shared Function CompilePost(ByVal postPath As String, _
																		  ByRef returnCompilerOutput As String, _
																		  ByRef returnCompiledPostPath As String, _
																		  securityCode As String) As PostCompilationResult

		Dim arguments As String = GetArguments(postPath, returnCompilerOutput, returnCompiledPostPath)

		If Not String.IsNullOrWhiteSpace(securityCode) Then
			' Appended after the "-o" pair. The code is quoted so spaces in it stay one argument.
			arguments &= " -secured " & StringUtilities.QuoteMe(securityCode)
		End If

		Dim psinfo As ProcessStartInfo = New ProcessStartInfo(GetGpcPath, arguments)

		psinfo.WorkingDirectory = EspritRegistryUtilities.GetInstallPath
		Using pst As Process = Process.Start(psinfo)
			pst.WaitForExit()
		End Using
		Return CheckPostCompilerOutput(returnCompilerOutput)
	End Function

	''' <summary>
	'''    Does the final review of the outputPath to determine weather or not the post compiled correctly.
	''' </summary>
	''' <param name="outputPath">    The output messages of the post compiler </param>
	''' <returns>
	''' </returns>
	Private Shared Function CheckPostCompilerOutput(ByVal outputPath As String) As PostCompilationResult
		Using reader = New StreamReader(outputPath)
			Dim output = reader.ReadToEnd
			' Success is tested first, so a log containing the success line wins even if error
			' markers also appear.
			If output.LastIndexOf(CompilationSuccesful, StringComparison.OrdinalIgnoreCase) >= 0 Then
				Return PostCompilationResult.Succeeded
			End If

			If output.LastIndexOf(CompilationFailed, StringComparison.OrdinalIgnoreCase) >= 0 Then
				Return PostCompilationResult.FailedWithError
			End If

			' "-^" is the start of an error pointer line such as "----^", the same shape that
			' CompilerErrorRegex matches.
			If output.LastIndexOf(CompilationError, StringComparison.OrdinalIgnoreCase) >= 0 Then
				Return PostCompilationResult.FailedWithError
			End If
		End Using

		' Reached when none of the three texts appears, including for an empty log.
		Return PostCompilationResult.FailedReasonsUnknown
	End Function

	''' <summary>
	''' Checks whether or not the given line contains one (or more) of the keywords from the <see cref="SecurityKeywords"/> list.
	''' </summary>
	Private Shared Function ContainsSecurityKeyword(fileLine As String) As ContainsSecurityKeywordsResult
		' Loop through the security keywords
		For Each securityKeyword In SecurityKeywords
			' Keywords are tried in SecurityKeywords order, and the first one found on the line
			' decides the result.
			Dim keywordPos As Integer = StringExtensions.IndexIn(securityKeyword, fileLine)
			If keywordPos >= 0 Then
				' Found keyword

				' Is keyword disabled by a preceding '##'?
				Dim disabledKeywordPos As Integer = fileLine.IndexOf("##")
				' Only the first "##" on the line is considered. Example: "## SecurityPostNumber:
				' 5" is disabled.
				If disabledKeywordPos >= 0 AndAlso disabledKeywordPos < keywordPos Then Return ContainsSecurityKeywordsResult.SecurityKeywordsDisabled

				' Is a value assigned before any '##'?
				Dim valuePos As Integer = fileLine.IndexOf(":")
				' The keyword counts only when a ':' value appears before any "##". Example:
				' "SecurityPostNumber: 5" gives ContainsSecurityKeyword, while "SecurityPostNumber
				' ## : 5" is disabled.
				If valuePos >= 0 AndAlso _
				 (disabledKeywordPos < 0 OrElse disabledKeywordPos > valuePos) Then

					Return ContainsSecurityKeywordsResult.ContainsSecurityKeyword
				End If

				' A keyword with no ':' value also counts as disabled.
				Return ContainsSecurityKeywordsResult.SecurityKeywordsDisabled
			End If
		Next

		Return ContainsSecurityKeywordsResult.NoSecurityKeywords
	End Function

	Friend Shared Function ContainsSecurityKeywords(ByVal fileName As String) As ContainsSecurityKeywordsResult
		Const maxSecurityKeywords As Integer = 3
		Dim keywordPos(maxSecurityKeywords - 1) As Integer ' Position of the first time a securityKeyword is used
		Dim keywordDisabledPos(maxSecurityKeywords - 1) As Boolean ' True if the securityKeyword is disabled by the double hash tags "##"
		Dim containsSecurityKeywordResultScan As ContainsSecurityKeywordsResult
		' Open post in read-only mode
		Using sr As StreamReader = New StreamReader(fileName)
			' The scan stops at the first line holding any keyword. A disabled keyword early in
			' the file therefore hides an active one later.
			Do Until sr.EndOfStream
				containsSecurityKeywordResultScan = ContainsSecurityKeyword(sr.ReadLine)
				If containsSecurityKeywordResultScan <> ContainsSecurityKeywordsResult.NoSecurityKeywords Then Return containsSecurityKeywordResultScan
			Loop
		End Using

		Return ContainsSecurityKeywordsResult.NoSecurityKeywords
	End Function

	''' <summary>
	''' Creates the command line arguments and also sets the out parameters for their
	''' corresponding temporary files.
	''' </summary>
	''' <param name="postPath">The path of the source post file.</param>
	''' <param name="returnCompilerOutput">Out parameter that receives the path for the compiler messages.</param>
	''' <param name="returnCompiledPostPath">Out parameter that receives the path for the compiled post output.</param>
	''' <returns>String containing the command line arguments for the Post Compiler.</returns>
	Private Shared Function GetArguments(ByVal postPath As String, _
																			ByRef returnCompilerOutput As String, _
																			ByRef returnCompiledPostPath As String) As String

		' GetTempFileName creates an empty file for each path, and the compiler overwrites them.
		returnCompilerOutput = Path.GetTempFileName
		returnCompiledPostPath = Path.GetTempFileName

		' Example: "C:\p\mill.asc" "C:\Temp\tmp1.tmp" -o "C:\Temp\tmp2.tmp". The compiled-post
		' path comes second and the messages path follows "-o".
		Return String.Format("{0} {1} -o {2}", _
												 StringUtilities.QuoteMe(postPath), _
												 StringUtilities.QuoteMe(returnCompiledPostPath), _
												 StringUtilities.QuoteMe(returnCompilerOutput))
	End Function

	''' <summary>
	''' Returns True when the post is versioned, when its source code includes ##version specific additions.
	''' Includes scanning for included files with the #include file option.
	''' </summary>
	''' <param name="fileName">The name and path of the post file.</param>
	Public Shared Function IsVersioned(ByVal fileName As String) As Boolean
		' A missing source or included file throws FileNotFoundException here.
		Dim sourceCode As String() = File.ReadAllLines(fileName)
		Dim fileDirectory As String = Path.GetDirectoryName(fileName)
		For Each line In sourceCode
			' Check for the include statement
			Dim indexDisabledVersioned As Integer = line.IndexOf("##")
			' An include line counts only if "#include" comes before any "##".
			Dim indexIncludeFile As Integer = StringExtensions.IndexIn("#include", line)
			If indexIncludeFile >= 0 AndAlso _
				 (indexDisabledVersioned < 0 OrElse indexIncludeFile < indexDisabledVersioned) Then

				' Found the include, read the file name
				Dim words As String() = line.Split(New Char() {""""c}, StringSplitOptions.RemoveEmptyEntries)
				' If no piece starts with "#include", FindIndex returns -1 and index 0 is used.
				Dim headerFileIndex As Integer = words.ToList.FindIndex(Function(item) item.TrimStart().StartsWith("#include", StringComparison.OrdinalIgnoreCase)) + 1

				If words.Length > headerFileIndex Then
					' Included file names are resolved against the directory of the file that
					' includes them.
					Dim headerFileName As String = Path.Combine(fileDirectory, words(headerFileIndex))
					If IsVersioned(headerFileName) Then
						Return True
					End If
				End If
			End If
			Dim indexVersion As Integer = StringExtensions.IndexIn("PostProcessorVersion", line)
			If indexVersion >= 0 AndAlso _
				 (indexDisabledVersioned < 0 OrElse indexVersion < indexDisabledVersioned) Then

				' The ':' value must also come before any "##", as in ContainsSecurityKeyword.
				Dim valueIndex As Integer = line.IndexOf(":")
				If valueIndex >= 0 AndAlso _
				   (indexDisabledVersioned < 0 OrElse valueIndex < indexDisabledVersioned) Then

					' Falling out of the loop returns the Boolean default, False.
					Return True
				End If
			End If
		Next
	End Function

	Public Shared Function GetCompiledPostPath(postPath As String) As String
		' The post in working path has got the filenameextension of the originalfile and should be compiled with a new extension
		If SourceExtension.Equals(Path.GetExtension(postPath), StringComparison.OrdinalIgnoreCase) Then
			' filename.asc => filename.pst
			Return Path.ChangeExtension(postPath, CompiledExtension)
		End If

		' filename.cyl => filename.cyl.pst
		Return postPath & CompiledExtension
	End Function


	''' <summary>
	''' A missing file is reported as not compiled rather than throwing.
	''' </summary>
	Public Shared Function IsCompiledPost(postPath As String) As Boolean
		If Not File.Exists(postPath) Then Return False

		Using fs As FileStream = New FileStream(postPath, FileMode.Open, FileAccess.Read)
			Using br As BinaryReader = New BinaryReader(fs)
				' A file shorter than the mark returns fewer bytes, so the sequence comparison
				' fails and the result is False.
				Dim firstBytes As Byte() = br.ReadBytes(CompiledPostByteMarkLength)
				Return firstBytes.Skip(1).SequenceEqual(CompiledPostByteMark.Skip(1))
			End Using
		End Using
	End Function

	''' <summary>
	''' 3 bytes are always the same. First byte could differ between posts.
	''' </summary>
	Private Shared ReadOnly CompiledPostByteMark As Byte() = {27, 5, 0, 0}
	Private Shared ReadOnly CompiledPostByteMarkLength As Integer = CompiledPostByteMark.Length

	''' <summary>
	''' Expressions that indicates where a compilation error starts
	''' </summary>
	Private Shared _CompilerErrorRegex As Regex
	Private Shared ReadOnly Property CompilerErrorRegex As Regex
		Get
			If _CompilerErrorRegex Is Nothing Then
				' Matches one or more dashes followed by a caret at the start of the text, for
				' example "---^".
				_CompilerErrorRegex = New Regex("^\-+\^")
			End If
			Return _CompilerErrorRegex
		End Get
	End Property

	''' <summary>
	''' Identifies if 'text' is pointing to a compilation error
	''' </summary>
	''' <param name="text"></param>
	Public Shared Function PointsToCompilationError(text As String) As Boolean
		Return CompilerErrorRegex.IsMatch(text)
	End Function


#End Region

#End Region

#Region "Private Constants"

	''' <summary>
	''' The text to look for to find out if the compilation succeded
	''' </summary>
	Private Const CompilationSuccesful As String = "Finished Compiling: Code = 0()"
	''' <summary>
	''' The text to look for to find out if the compilation failed.
	''' </summary>
	Private Const CompilationFailed As String = "Unsuccesfully Finished Compilation !!"
	''' <summary>
	''' The text to look for the start of an error message
	''' </summary>
	Private Const CompilationError As String = "-^"

#End Region

#Region "Friends"

	''' <summary>
	''' The order of this list is the order in which ContainsSecurityKeyword tests the keywords.
	''' </summary>
	Friend Shared ReadOnly SecurityKeywords As String() = {"SecurityPostNumber", _
																												"SecurityProductID"}

	Friend Enum ContainsSecurityKeywordsResult
		NoSecurityKeywords = 0
		ContainsSecurityKeyword = 1
		SecurityKeywordsDisabled = 2
	End Enum

#End Region

#Region "Public Enumerations"

	''' <summary>
	''' Used to communicate compilation result.
	''' </summary>
	Public Enum PostCompilationResult
		Succeeded = 0
		FailedWithError = 1
		FailedReasonsUnknown = 2
		SucceededCannotOverwrite = 3
	End Enum

#End Region
End Class
End Namespace
