Public Class EspritAddInUtilities

#Region "Private Constants"

	''' <summary>
	''' This is relative. It is combined under CommonApplicationData, e.g.
	''' "C:\ProgramData\D.P.Technology\ESPRIT\AddIns".
	''' </summary>
	Private Const AddInsFolder As String = "D.P.Technology\ESPRIT\AddIns"

#End Region

#Region "Shared Methods"
	''' <summary>
	''' Check for existance of the Config folder associated with an ESPRIT Add-In,
	''' ...first in the common application data D.P.Technology\ESPRIT\AddIns\AddIn.Name\Config folder, then
	''' ...in the ESPRIT AddIns folder, then local to the application, on the calling assembly folder.
	''' </summary>
	''' <param name="returnConfigFolder">Path returned to the calling routine.</param>
	''' <returns>True if a Config folder exists.</returns>
	Public Shared Function HasConfigFolder(ByVal addInName As String, ByRef returnConfigFolder As String) As Boolean

		Return HasSubFolder(addInName, "Config", returnConfigFolder)

	End Function

	Public Shared Function HasDataFolder(ByVal addInName As String, ByRef returnDataFolder As String) As Boolean

		Return HasSubFolder(addInName, "Data", returnDataFolder)

	End Function

	''' <summary>
	''' Check for existance of the sub folder,
	''' ...first in the common application data D.P.Technology\ESPRIT\AddIns\AddIn.Name folder, then
	''' ...in the ESPRIT AddIns folder, then local to the application, on the calling assembly folder.
	''' </summary>
	''' <param name="subFolderName">Name of the sub folder to be found.</param>
	''' <param name="returnSubFolder">Path returned to the calling routine.</param>
	''' <returns>True if the sub folder exists.</returns>
	Private Shared Function HasSubFolder(ByVal addInName As String, ByVal subFolderName As String, ByRef returnSubFolder As String) As Boolean

		Dim generalAppDataPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)
		' Both product locations expect an add-in folder above the sub folder. The local
		' fallback below joins only subFolderName.
		Dim subFolderPath As String = IO.Path.Combine(addInName, subFolderName)
		' returnSubFolder is set before any check. If nothing is found it still holds this
		' first candidate, so a caller gets the preferred location even when the result is
		' False.
		returnSubFolder = IO.Path.Combine(generalAppDataPath, AddInsFolder, subFolderPath)
		'The sub folder for the specified add-in within the common application data AddIns folder
		If IO.Directory.Exists(returnSubFolder) Then
			Return True
		Else
			'    ...then a check for the existance of the AddIn's subfolder in the Esprit AddIns folder.
			Dim candidatePath As String = IO.Path.Combine(EspritRegistryUtilities.GetEspritAddInsFolder, subFolderPath)
			If IO.Directory.Exists(candidatePath) Then
				returnSubFolder = candidatePath
				Return True
			Else
				'...then a local folder in the calling assembly path. Used when debugging. (Also allows opportunity to copy files
				'      into the local c:\Clients\... folder for debuging purposes (without installing into the logical ESPRIT folder.
				candidatePath = IO.Path.Combine(System.IO.Path.GetDirectoryName(GetExternalCallerAssembly.Location), subFolderName)
				If IO.Directory.Exists(candidatePath) Then
					returnSubFolder = candidatePath
					Return True
				Else
					Return False
				End If
			End If
		End If

	End Function

	''' <summary>
	''' Returns the first assembly on the call stack outside this library, or this library if none is found.
	''' </summary>
	Private Shared Function GetExternalCallerAssembly() As System.Reflection.Assembly
		Dim thisAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
		For Each frame As System.Diagnostics.StackFrame In New System.Diagnostics.StackTrace().GetFrames()
			Dim method As System.Reflection.MethodBase = frame.GetMethod()
			If method IsNot Nothing AndAlso method.DeclaringType IsNot Nothing AndAlso method.DeclaringType.Assembly IsNot thisAssembly Then
				Return method.DeclaringType.Assembly
			End If
		Next
		Return thisAssembly
	End Function

#End Region

End Class
