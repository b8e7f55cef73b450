''' <summary>
''' Both operations run the external archive tool from the product's program folder, so they
''' need an installed copy of the product.
''' </summary>
Public Class CabinetUtilities

#Region "Private Fields"

	''' <summary>
	''' Both paths are resolved once, when the class is first used, so a later change to the
	''' program folder is not picked up.
	''' </summary>
	Private Shared ReadOnly _CabArcPath As String = IO.Path.Combine(EspritRegistryUtilities.GetEspritProgFolder(), "CabArc.exe")
	Private Shared ReadOnly _CabinetDLLPath As String = IO.Path.Combine(EspritRegistryUtilities.GetEspritProgFolder(), "Cabinet.dll")

#End Region

#Region "Shared Properties - Public"

	''' <summary>
	''' ReadOnly fixes only the array reference, not its elements, so IsCabFile compares against
	''' whatever the array holds at the time.
	''' </summary>
	Public Shared ReadOnly CabFileByteOrderMark() As Byte = New Byte() {77, 83, 67, 70, 0, 0, 0, 0}

#End Region

#Region "Shared Properties - Private"

	''' <summary>
	''' Both files are checked on every access, and a missing one throws, so the Try methods
	''' throw instead of returning False when the tool is absent.
	''' </summary>
	Private Shared ReadOnly Property CabArcPath As String
		Get
			If Not IO.File.Exists(_CabArcPath) Then
				Throw New Exception("File not found:" & _CabArcPath)
			ElseIf Not IO.File.Exists(_CabinetDLLPath) Then
				Throw New Exception("File not found:" & _CabinetDLLPath)
			Else
				Return _CabArcPath
			End If
		End Get
	End Property

#End Region

#Region "Shared Methods"

	''' <summary>
	''' Determine if the file has the magic cookie consistent with a Microsoft Cabinet file
	''' </summary>
	''' <param name="path">Full path and file name</param>
	''' <returns>True if the file has the magic cookie</returns>
	Public Shared Function IsCabFile(ByVal path As String) As Boolean

		Return FileUtilities.HasByteOrderMark(path, CabFileByteOrderMark)

	End Function

	''' <summary>
	''' Create a microsoft cabinet archive from the contents of a folder
	''' </summary>
	''' <param name="folderPath">Path of folder</param>
	''' <param name="archivePath">Full path and file name</param>
	''' <param name="returnStandardOutput">A list of strings contained in the standard output stream</param>
	''' <param name="returnStandardError">A list of strings contained in the standard error stream</param>
	''' <returns>True if successful, false otherwise</returns>
	Public Shared Function TryCreateArchive(ByVal folderPath As String, Optional ByRef archivePath As String = Nothing, Optional ByRef returnStandardOutput As Generic.List(Of String) = Nothing, Optional ByRef returnStandardError As Generic.List(Of String) = Nothing) As Boolean

		'Trim trailing backslash
		If folderPath.EndsWith("\") Then
			' TrimEnd removes every trailing backslash, e.g. "C:\Jobs\Part1\\" becomes
			' "C:\Jobs\Part1", because the arguments below add their own "\" and "\*".
			folderPath = folderPath.TrimEnd("\"c)
		End If

		'Verify folder exists
		If Not IO.Directory.Exists(folderPath) Then
			Return False
		End If

		'Set default archive name
		If String.IsNullOrWhiteSpace(archivePath) Then
			' By default the archive sits beside the folder, e.g. "C:\Jobs\Part1" gives
			' "C:\Jobs\Part1.cab".
			archivePath = folderPath & FileExtensions.Cab
		End If

		Dim tempCab As String = System.IO.Path.GetTempFileName()
		Call FileUtilities.TryDeleteFile(tempCab)
		' This assumes a drive-rooted path. With "C:\Jobs\Part1", -P strips "Jobs\Part1\" from
		' the stored names, and "\Jobs\Part1\*" is the recursive source.
		Dim arguments As String = String.Format("-r -p -P {0}\ N {1} {2}\*", StringUtilities.QuoteMe(folderPath.Substring(3)), StringUtilities.QuoteMe(tempCab), StringUtilities.QuoteMe(folderPath.Substring(2)))
		' The exit code is ignored here, and success is judged by the temp file and the move.
		Call ProcessUtilities.RunProcess(CabArcPath, arguments, returnStandardOutput, returnStandardError)

		'File should exist if cabarc ran successfully, and must be moved to the archive path
		If IO.File.Exists(tempCab) AndAlso FileUtilities.TryOverwriteFile(tempCab, archivePath) Then
			' The temp file is deleted only after a successful overwrite, so on failure it
			' stays behind.
			Call FileUtilities.TryDeleteFile(tempCab)
			Return True
		Else
			Return False
		End If

	End Function

	''' <summary>
	''' Unpack a microsoft cabinet archive to a specified folder
	''' </summary>
	''' <param name="archivePath">Full path and file name</param>
	''' <param name="destination">Destination path for export</param>
	''' <param name="returnStandardOutput">A list of strings contained in the standard output stream</param>
	''' <param name="returnStandardError">A list of strings contained in the standard error stream</param>
	''' <returns>True if successful, false otherwise</returns>
	Public Shared Function TryUnpackArchive(ByVal archivePath As String, Optional ByRef destination As String = Nothing, Optional ByRef returnStandardOutput As Generic.List(Of String) = Nothing, Optional ByRef returnStandardError As Generic.List(Of String) = Nothing) As Boolean

		'If the destination folder is not specified, create a temp folder
		If String.IsNullOrWhiteSpace(destination) AndAlso Not DirectoryUtilities.TryGetTempFolder(destination) Then
			Return False

			'If the destination folder specified, but it doesn not exist, create it
		ElseIf Not IO.Directory.Exists(destination) AndAlso Not DirectoryUtilities.TryGetDirectory(destination) Then
			Return False

		Else
			If PathNameUtilities.ContainsSpaces(archivePath) Then
				archivePath = StringUtilities.QuoteMe(archivePath)
			End If

			' A copy is used so the ByRef destination goes back to the caller unquoted and
			' without an added backslash.
			Dim destinationArgument As String = destination

			' The archive tool treats the last argument as a folder only when it ends in a
			' backslash.
			If Not destinationArgument.EndsWith("\") Then
				destinationArgument &= "\"
			End If

			If PathNameUtilities.ContainsSpaces(destinationArgument) Then
				destinationArgument = StringUtilities.QuoteMe(destinationArgument & "\")
			End If

			Dim args As String = String.Format("{0} {1} {2}", "-p X", archivePath, destinationArgument)

			' Unlike TryCreateArchive, success here is exit code 0.
			Return ProcessUtilities.RunProcess(CabArcPath, args, returnStandardOutput, returnStandardError) = 0

		End If

	End Function

#End Region

End Class
