' Runs the external gp.exe post processor to turn a CL file into NC code in standard, long or
' extended form, or to list the CL file, and reports the outcome as a RunPostResult. The public
' entry points lead into the Friend RunPost or into ListCLFile. These build a command line, delete
' any old output, wait for the process to exit, and judge success only by whether the output file
' exists afterwards. Output file names are a base name plus an ending taken from a cached array.
' The extension setters rebuild that array when they change.
Imports System.IO
Imports CallaNia.AnnexLibraries.UtilityAnnex

Namespace CallaNia.InternalLibraries.ProgramAnnex


''' <summary>
''' Contains methods to run the postprocessor.
''' </summary>
Public Class PostProcessorUtilities


#Region "Private Constants"

	''' <summary>
	''' Command-line switches for gp.exe. The -d switch lists a CL file. RunPost puts -l or -x in
	''' front to choose long or extended NC code. Standard output uses no switch.
	''' </summary>
	Private Const ListCLFileOption As String = "-d"
	Private Const NCCodeLongOption As String = "-l"
	Private Const NCCodeExtendedOption As String = "-x"
	Private Const singleSpace As String = " "

#End Region

#Region "Public Constants"

	''' <summary>
	''' Read once, when the class is first used, from the registry's program folder, so registry
	''' changes made later are not seen.
	''' </summary>
	Public Shared ReadOnly GpPath As String = Path.Combine(EspritRegistryUtilities.GetEspritProgFolder, "gp.exe")

#End Region

#Region "Public Enumerations"

	Public Enum RunPostResult

		''' <summary>
		''' Post run succeeded
		''' </summary>
		RunPostSucceeded = 0

		''' <summary>
		''' The post run failed because the output path was in use by Esprit
		''' </summary>
		RunPostErrorOutputFileInUse = 1

		''' <summary>
		''' The post run failed because output file was not created.
		''' </summary>
		RunPostErrorOutputNotCreated = 2

		''' <summary>
		''' The post run failed because of invalid nc option.
		''' </summary>
		RunPostAbortedInvalidOption = 3

	End Enum

#End Region

#Region "Public Methods"

	Private Shared _CLFileExtension As String = ".txt"
	''' <summary>
	''' A blank or whitespace value is ignored, and a value without a leading dot gets one, so "csv"
	''' becomes ".csv". Each accepted value rebuilds the cached endings so OutputFileNameEndings
	''' shows the new extension.
	''' </summary>
	Public Shared Property CLFileExtension As String
		Get
			Return _CLFileExtension
		End Get
		Set(value As String)
			If Not String.IsNullOrWhiteSpace(value) Then
				If Not value.StartsWith(".") Then value = "." & value
				_CLFileExtension = value
				_FileNameEndings = GetFileNameEndings()
			End If
		End Set
	End Property

	''' <summary>
	''' Setting this does not rebuild the cached endings, so it only takes effect if it is set
	''' before OutputFileNameEndings is first read or before one of the extension setters runs.
	''' </summary>
	Public Shared Property CLFileSuffix As String = String.Empty

	Private Shared _FileNameEndings As String() = Nothing
	Public Shared ReadOnly Property OutputFileNameEndings As String()
		Get
			' Built lazily on first read and then reused until an extension setter replaces it.
			If _FileNameEndings Is Nothing Then _FileNameEndings = GetFileNameEndings()
			Return _FileNameEndings
		End Get
	End Property

	''' <summary>
	''' RunPost picks an entry by the numeric value of its espNCCodeType argument, so the order here
	''' is tied to that enumeration. With the defaults the entries are ".nc", "-long.nc", "-ext.nc",
	''' Nothing and ".txt". The fourth entry is Nothing, so a type with that value adds no ending to
	''' the base name.
	''' </summary>
	Private Shared Function GetFileNameEndings() As String()
		Return {_NCCodeDefaultExtension, _
						NCCodeLongSuffix & _NCCodeDefaultExtension, _
						NCCodeExtendedSuffix & _NCCodeDefaultExtension, _
						Nothing, _
						CLFileSuffix & _CLFileExtension}
	End Function

	Private Shared _NCCodeDefaultExtension As String = ".nc"
	Public Shared Property NCCodeDefaultExtension As String
		Get
			Return _NCCodeDefaultExtension
		End Get
		Set(value As String)
			' Same rules as CLFileExtension: setting "tap" stores ".tap" and turns the first three
			' endings into ".tap", "-long.tap" and "-ext.tap".
			If Not String.IsNullOrWhiteSpace(value) Then
				If Not value.StartsWith(".") Then value = "." & value
				_NCCodeDefaultExtension = value
				_FileNameEndings = GetFileNameEndings()
			End If
		End Set
	End Property

	''' <summary>
	''' These suffixes go before the NC extension. Like CLFileSuffix, changing them does not refresh
	''' endings that are already cached.
	''' </summary>
	Public Shared Property NCCodeLongSuffix As String = "-long"
	Public Shared Property NCCodeExtendedSuffix As String = "-ext"


	''' <summary>
	''' Lists a CL file using the compiled post in reports mode.
	''' </summary>
	''' <param name="clFilePath"></param>
	''' <param name="lookupFilePath"></param>
	''' <param name="outputPath"></param>
	''' <returns></returns>
	Public Shared Function ListCLFile(ByVal clFilePath As String, _
					 ByVal lookupFilePath As String, _
					 ByVal outputPath As String) As RunPostResult

		' An old output file is deleted first, so that a file found after the run must have been
		' written by gp.exe. If it cannot be deleted, the run is skipped.
		If File.Exists(outputPath) Then
			If Not FileUtilities.TryDeleteFile(outputPath) Then
				Return RunPostResult.RunPostErrorOutputFileInUse
			End If
		End If

		' Gives -d, the CL path, the lookup path and the output path, each passed through
		' StringUtilities.QuoteMe. A blank lookup path adds nothing, so only three items follow
		' -d.
		Dim arguments As String = String.Concat(ListCLFileOption, _
																		 singleSpace, _
																		StringUtilities.QuoteMe(clFilePath), _
																		If(String.IsNullOrWhiteSpace(lookupFilePath), Nothing, singleSpace & StringUtilities.QuoteMe(lookupFilePath)), _
																	  singleSpace, _
																		StringUtilities.QuoteMe(outputPath))
		' Waits with no timeout until gp.exe exits. The exit code is never read.
		Using pstinfo As Process = Process.Start(GpPath, arguments)
			pstinfo.WaitForExit()
		End Using
		' The only test of success is that the output file now exists, so a partly written file
		' still counts as success.
		If File.Exists(outputPath) Then
			Return RunPostResult.RunPostSucceeded
		End If

		Return RunPostResult.RunPostErrorOutputNotCreated

	End Function

	Public Shared Function RunPostExtended(ByVal compiledPostPath As String,
																					ByVal clFilePath As String, _
																					ByVal lookupFilePath As String, _
																					ByVal ncOutputPath As String) As RunPostResult
		Return RunPost(compiledPostPath, clFilePath, lookupFilePath, ncOutputPath, NCCodeExtendedOption)
	End Function

	Public Shared Function RunPostLong(ByVal compiledPostPath As String, _
					 ByVal clFilePath As String, _
					 ByVal lookupFilePath As String, _
					 ByVal ncOutputPath As String) As RunPostResult
		Return RunPost(compiledPostPath, clFilePath, lookupFilePath, ncOutputPath, NCCodeLongOption)
	End Function

	Public Shared Function RunPostStandard(ByVal compiledPostPath As String, _
				ByVal clFilePath As String, _
				ByVal lookupFilePath As String, _
			 ByVal ncOutputPath As String) As RunPostResult

		Return RunPost(compiledPostPath, clFilePath, lookupFilePath, ncOutputPath, String.Empty)
	End Function

	Friend Shared Function RunPost(ByVal compiledPostPath As String, _
					 ByVal clFilePath As String, _
					 ByVal lookupFilePath As String, _
					 ByVal ncOutputPath As String, _
					 postOption As String) As RunPostResult

		If File.Exists(ncOutputPath) Then
			If Not FileUtilities.TryDeleteFile(ncOutputPath) Then
				Return RunPostResult.RunPostErrorOutputFileInUse
			End If
		End If

		' The order is post, CL file, optional lookup file, then output; a blank lookup path is
		' left out along with its space.
		Dim arguments As String = String.Concat(
							StringUtilities.QuoteMe(compiledPostPath),
							singleSpace,
							StringUtilities.QuoteMe(clFilePath),
							If(String.IsNullOrWhiteSpace(lookupFilePath), Nothing, singleSpace & StringUtilities.QuoteMe(lookupFilePath)),
							singleSpace,
							StringUtilities.QuoteMe(ncOutputPath))
		' The long or extended switch goes in front of every path, for example -l followed by the
		' post path.
		If Not String.IsNullOrWhiteSpace(postOption) Then
			arguments = String.Concat(postOption, singleSpace, arguments)
		End If
		Using pstinfo As Process = Process.Start(GpPath, arguments)
			pstinfo.WaitForExit()
		End Using
		If File.Exists(ncOutputPath) Then
			Return RunPostResult.RunPostSucceeded
		End If

		Return RunPostResult.RunPostErrorOutputNotCreated

	End Function

	Public Shared Function RunPost(ByVal compiledPostPath As String, _
				ByVal clFilePath As String, _
			 ByVal lookupFilePath As String, _
			 ByVal ncOutputBaseName As String,
			 Optional postOption As EspritConstants.espNCCodeType = EspritConstants.espNCCodeType.espNCCodeTypeStandard,
			 Optional ByRef returnNCOutputFile As String = Nothing) As RunPostResult

		' The ending is looked up before the Select Case. An option value outside the array's five
		' slots throws IndexOutOfRangeException instead of reaching Case Else. For example, base
		' "part" with the ending "-long.nc" becomes "part-long.nc". The ByRef path is set even
		' when the run later fails.
		returnNCOutputFile = ncOutputBaseName & OutputFileNameEndings(postOption)

		Select Case postOption
			Case EspritConstants.espNCCodeType.espNCCodeTypeStandard
				Return RunPostStandard(compiledPostPath, clFilePath, lookupFilePath, returnNCOutputFile)
			Case EspritConstants.espNCCodeType.espNCCodeTypeLong
				Return RunPostLong(compiledPostPath, clFilePath, lookupFilePath, returnNCOutputFile)
			Case EspritConstants.espNCCodeType.espNCCodeTypeExtended
				Return RunPostExtended(compiledPostPath, clFilePath, lookupFilePath, returnNCOutputFile)
			Case EspritConstants.espNCCodeType.espNCCodeTypeCL
				' CL output is written to returnNCOutputFile, which uses the CL entry of
				' OutputFileNameEndings.
				Return ListCLFile(clFilePath, lookupFilePath, returnNCOutputFile)
			Case Else
				Return RunPostResult.RunPostAbortedInvalidOption
		End Select

	End Function

	''' <summary>
	''' Runs a post and returns True if successful.
	''' </summary>
	''' <param name="compiledPostPath"></param>
	''' <param name="clFilePath"></param>
	''' <param name="lookupFilePath"></param>
	''' <param name="returnNCOutputFile">Sets the path to the nc output file.</param>
	''' <param name="postOption"></param>
	''' <returns></returns>
	Public Shared Function TryRunPost(compiledPostPath As String, _
																		clFilePath As String, _
																		lookupFilePath As String, _
																		ByRef returnNCOutputFile As String, _
																		Optional postOption As EspritConstants.espNCCodeType = EspritConstants.espNCCodeType.espNCCodeTypeStandard) As Boolean
		' GetTempFileName creates an empty file. RunPost and ListCLFile delete it before starting
		' gp.exe, so success still means a new file was written. The caller gets this path even on
		' failure.
		returnNCOutputFile = Path.GetTempFileName()

		Dim result As RunPostResult
		Select Case postOption
			Case EspritConstants.espNCCodeType.espNCCodeTypeStandard
				result = RunPostStandard(compiledPostPath, clFilePath, lookupFilePath, returnNCOutputFile)
			Case EspritConstants.espNCCodeType.espNCCodeTypeLong
				result = RunPostLong(compiledPostPath, clFilePath, lookupFilePath, returnNCOutputFile)
			Case EspritConstants.espNCCodeType.espNCCodeTypeExtended
				result = RunPostExtended(compiledPostPath, clFilePath, lookupFilePath, returnNCOutputFile)
			Case EspritConstants.espNCCodeType.espNCCodeTypeCL
				result = ListCLFile(clFilePath, lookupFilePath, returnNCOutputFile)
			Case Else
				' An unlisted option returns False without starting gp.exe and leaves the empty
				' temp file in place.
				result = RunPostResult.RunPostErrorOutputNotCreated
		End Select

		Return result = RunPostResult.RunPostSucceeded
	End Function
#End Region

End Class

End Namespace
