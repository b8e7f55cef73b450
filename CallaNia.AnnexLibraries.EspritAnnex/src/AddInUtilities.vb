Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class AddInUtilities
  Protected Const MemberDoesNotExistError As String = "Error! {0} is null!"

  'private
  Private Shared ReadOnly progPath As String = My.Application.Info.DirectoryPath
  ''' <summary>
  ''' The install path is the parent of the running program's directory, and add-ins sit under its
  ''' AddIns folder. For a program in &lt;install&gt;\Bin this gives &lt;install&gt; and
  ''' &lt;install&gt;\AddIns.
  ''' </summary>
  Private Shared ReadOnly _EspritInstallPath As String = Directory.GetParent(progPath).FullName
  Private Shared ReadOnly _AddInsBaseDirectory As String = Path.Combine(_EspritInstallPath, "AddIns")


  ''' <summary>
  ''' The fully qualified directory of the add-ins top level folder, for example "C:\Program Files\hexagon\ESPRIT 2023.1.2319\AddIns".
  ''' </summary>
  ''' <remarks></remarks>
  Public Shared ReadOnly Property AddInsBaseDirectory As String
    Get
      Return _AddInsBaseDirectory
    End Get
  End Property

  ''' <summary>
  ''' Checks if an update is required for the add-in.
  ''' </summary>
  ''' <param name="settings">The settings from the addin.</param>
  ''' <param name="addInVersion">The version of the add-in.</param>
  ''' <returns>True if an update is required, false otherwise</returns>
  Private Shared Function AddInNeedsUpdating(ByVal settings As ApplicationSettingsBase,
                                             ByVal addInVersion As Version) As Boolean

    ' Missing or unparsable settings fall back to these defaults, so a first run compares against
    ' them.
    Dim lastVersionAddIn As Version = GetVersion(settings, "lastVersionAddIn", "2023.1.2320")
    Dim lastVersionESPRIT As Version = GetVersion(settings, "lastVersionESPRIT", "2023.1.2319.449")

    Dim isNewAddInVersion As Boolean = addInVersion > lastVersionAddIn
    Dim currentVersionESPRIT As Version = ApplicationUtilities.GetVersion
    Dim isNewESPRITversion As Boolean = (currentVersionESPRIT > lastVersionESPRIT)

    'Store most current version information
    If isNewAddInVersion Then
      SetVersionString(settings, "lastVersionAddIn", addInVersion)
    End If
    If isNewESPRITversion Then
      SetVersionString(settings, "lastVersionESPRIT", currentVersionESPRIT)
    End If
    ' The new versions are saved, so the next run with the same host and add-in versions returns
    ' False. The prompt therefore shows once per host update. Only a host update without a newer
    ' add-in returns True; if both changed, the add-in is taken as already updated.
    If isNewAddInVersion OrElse isNewESPRITversion Then
      SaveSettings(settings)
    End If

    'Determine if there is an ESPRIT update needed for this annex
    Return isNewESPRITversion AndAlso Not isNewAddInVersion 'only prompt for an ESPRIT update, not for this AddIn update.
  End Function

  Public Shared Function AddInNeedsUpdating(ByVal settings As ApplicationSettingsBase) As Boolean

    'The version of the calling add-in assembly is used, so it does not have to be passed in.
    Dim addInVersion As Version = Assembly.GetCallingAssembly.GetName.Version

    ' GetCallingAssembly reports the assembly that called this method. It must be called directly
    ' from the add-in, not through another helper, or the wrong version is compared.
    Dim addInVersionShort As New Version(addInVersion.Major, addInVersion.Minor, addInVersion.Build, addInVersion.Revision)

    Return AddInNeedsUpdating(settings, addInVersionShort)
  End Function

  Public Shared Function GetAddInNeedsUpdatingPrompt(ByVal addInFriendlyName As String,
                                                     ByVal addInNeedsUpdatingResource As String,
                                                     ByVal openVersionInformationPrompt As String) As String

    Dim defaultString As String = "It appears that ESPRIT has been updated to a new version but the {0} add-in has not been updated. It is strongly recommended that all add-ins be updated after an ESPRIT update."
    Dim defaultString2 As String = "Do you want to open the {0} Version Information to check for updates?"

    ' The two prompts are joined by a blank line. Each gets the friendly name as {0}, with the
    ' built-in English text passed as the default.
    Return StringUtilities.SafeFormat(addInNeedsUpdatingResource, defaultString, addInFriendlyName) & vbCrLf & vbCrLf &
           StringUtilities.SafeFormat(openVersionInformationPrompt, defaultString2, addInFriendlyName)

  End Function

  Private Shared Function GetVersion(settings As ApplicationSettingsBase, propertyName As String, defaultValue As String) As Version

    Dim versionString As String = Nothing

    Try
      ' Settings are read and written by name through late binding. The add-in's settings class
      ' must define string properties lastVersionAddIn and lastVersionESPRIT; otherwise the
      ' default is used every time.
      versionString = CallByName(settings, propertyName, CallType.Get)
    Catch ex As Exception
      'The setting may not exist; in that case the default value is used below.
    End Try

    If String.IsNullOrWhiteSpace(versionString) Then
      versionString = defaultValue
    End If

    Try
      Return New Version(versionString)
    Catch ex As Exception
      ' The default must itself be a valid version string, because this second parse is not
      ' guarded.
      Return New Version(defaultValue)
    End Try

  End Function

  Private Shared Sub SetVersionString(settings As ApplicationSettingsBase, propertyName As String, version As Version)
    Try
      ' Failures are swallowed, so a setting that cannot be written leaves the stored version
      ' unchanged and no error reaches the caller.
      CallByName(settings, propertyName, CallType.Set, version.ToString)
      CallByName(settings, "Save", CallType.Method)
    Catch ex As Exception
      'Throws exception if setting doesn't exist or the setting value cannot
      'be serialized by .NET framework. Setting must be a std .NET type like
      'String, Integer, .... Serialization of custom classes is not done (unintentional).
    End Try
  End Sub

  Private Shared Sub SaveSettings(settings As ApplicationSettingsBase)
    Try
      CallByName(settings, "Save", CallType.Method)
    Catch ex As Exception
      'Throws exception if try to store events containing custom classes
    End Try
  End Sub

  ''' <summary>
  ''' Deletes commands from the ESPRIT Commands, works with vanilla Esprit commands and user-defined commands.
  ''' </summary>
  ''' <param name="addIn">Esprit AddIn</param>
  ''' <param name="commands">The command identifiers to delete.</param>
  ''' <remarks>
  ''' Deleting Commands MUST be the last step when closing ESPRIT.  This is because ESPRIT will continue to cause
  ''' crashes for a period of time after the command is removed if a dialog has been opened via the command.  To
  ''' avoid this, we must call this only at the very last step of the addin closing call.
  '''
  ''' API Information:  Like All other Aux stuff when ESPRIT exits, close the command first then the aux.
  ''' After a command is closed, the command handle is dead but stays in memory:  After the close, if it is needed again, you have to
  ''' re-open the command in order for the command handle to become alive again.
  ''' </remarks>
  Public Shared Sub DeleteCommands(ByVal addIn As EspritCommands.AddIn, ByVal commands As IEnumerable(Of Integer))

    With addIn

      For Each command As Integer In commands
        ' Each delete has its own Try, so one missing command does not stop the remaining commands
        ' from being deleted.
        Try
          .DeleteCommand(command)
        Catch ex As Exception
          ' Command not found.
        End Try
      Next

    End With

  End Sub

  ''' <summary>
  ''' ESPRIT installation path up to but not including add-in.
  ''' </summary>
  ''' <remarks>Typically C:\Program Files\ESPRIT</remarks>
  Public Shared ReadOnly Property EspritInstallPath() As String
    Get
      Return _EspritInstallPath
    End Get
  End Property

  ''' <summary>
  ''' Determines whether a Data folder exists for the add-in, and returns it.
  ''' </summary>
  ''' <param name="addInName">The name of an existing add-in folder.</param>
  ''' <param name="returnDataFolder">The path to the expected Data folder</param>
  ''' <returns>True if the Data directory for the add-in exists.</returns>
  Public Shared Function HasDataFolder(ByVal addInName As String,
                                       ByRef returnDataFolder As String) As Boolean
    Return EspritAddInUtilities.HasDataFolder(addInName, returnDataFolder)
  End Function

  ''' <summary>
  ''' Checks if the object exists, if not log a critical error.
  ''' </summary>
  ''' <param name="testObject">The object to test.</param>
  ''' <param name="objectDescription">A string that indicates the name of the object being tested.</param>
  ''' <returns>True if the object exists, false otherwise</returns>
  Public Shared Function MemberExists(testObject As Object, objectDescription As String) As Boolean

    If testObject IsNot Nothing Then Return True

    ' The message is looked up in the resources by the constant's name; when that returns Nothing
    ' the constant itself is used.
    Dim memberDoesNotExistErrorString As String = If(ResourcesExtensions.TryGetString(My.Resources.ResourceManager, NameOf(MemberDoesNotExistError), My.Resources.Culture),
                                                     MemberDoesNotExistError)

    ' There is no Return on this path, so after the trace is written the function yields False.
    OutputWindowUtilities.WriteTrace(
      TraceLevel.Error,
      StringUtilities.SafeFormat(memberDoesNotExistErrorString, MemberDoesNotExistError, objectDescription),
      Nothing)

  End Function

End Class
