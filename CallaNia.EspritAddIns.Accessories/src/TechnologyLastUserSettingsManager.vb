Imports System.IO
Imports EspritConstants

''' <summary>
''' Class which manages operations related to retrieving, saving and opening LastUserSettings technology files.
''' </summary>
Public Class TechnologyLastUserSettingsManager
  Private ReadOnly defaultExtension As String
  Private ReadOnly settingsSubFolder As String
  ''' <summary>
  ''' Each technology type maps to one file name, with defaultExtension already appended.
  ''' </summary>
  Private ReadOnly techTypeFileNames As New Dictionary(Of espTechnologyType, String)()

  ''' <summary>
  ''' Constructor for TechnologyLastUserSettingsManager class.
  ''' </summary>
  ''' <param name="subfolderName">LastUserSettings subfolder name</param>
  ''' <param name="defaultExtension">Default extension to use for LastUserSettings files</param>
  Public Sub New(subfolderName As String, Optional defaultExtension As String = ".uprc")
    settingsSubFolder = subfolderName
    Me.defaultExtension = defaultExtension
  End Sub

  ''' <summary>
  ''' Add a new entry for a technology type and filename in a dictionary.
  ''' </summary>
  ''' <param name="techType">Technology Type</param>
  ''' <param name="fileName">Filename without extension</param>
  Public Sub Add(techType As espTechnologyType, fileName As String)
    ' Dictionary.Add throws ArgumentException if techType was already added.
    techTypeFileNames.Add(techType, (fileName & defaultExtension))
  End Sub

  ''' <summary>
  ''' Get full path to the subfolder within LastUserSettings folder.
  ''' </summary>
  ''' <returns></returns>
  Public Function GetLastUserSettingsPath() As String
    Return Path.Combine(AnnexLibraries.EspritAnnex.ApplicationUtilities.GetFileDirectory(espFileType.espTechnologyFile, "LastUserSettings", False), settingsSubFolder)
  End Function

  ''' <summary>
  ''' Get full path with filename to the LastUserSettings folder based on the technology type.
  ''' </summary>
  ''' <param name="technologyType">Type of technology</param>
  ''' <returns>Full path with filename to the LastUserSettings file</returns>
  Public Function GetLastUserSettingsPath(technologyType As espTechnologyType) As String
    Dim fileName As String = Nothing
    If Not techTypeFileNames.TryGetValue(technologyType, fileName) Then
      ' An unregistered type falls back to the enum member name, with no extension appended.
      fileName = technologyType.ToString
    End If
    Return Path.Combine(GetLastUserSettingsPath(), fileName)
  End Function

  ''' <summary>
  ''' Get full path with filename to the LastUserSettings folder based on the technology type.
  ''' Append subtype description to the lastUserSettings file name. (ie. MainToolName_subType_Description.uprc)
  ''' </summary>
  ''' <param name="technologyType"></param>
  ''' <param name="subTypeDescription"></param>
  ''' <returns></returns>
  Public Function GetLastUserSettingsPath(technologyType As espTechnologyType, subTypeDescription As String) As String
    Dim fileName As String = Nothing
    If Not techTypeFileNames.TryGetValue(technologyType, fileName) Then
      fileName = technologyType.ToString
    End If

    If Not String.IsNullOrWhiteSpace(subTypeDescription) Then
      ' The stored extension is replaced, so a registered "Drill.uprc" with "Peck" gives
      ' "Drill_Peck.uprc". A null or whitespace description keeps the plain name.
      fileName = String.Concat(Path.GetFileNameWithoutExtension(fileName), "_", subTypeDescription, defaultExtension)
    End If

    Return Path.Combine(GetLastUserSettingsPath(), fileName)
  End Function

  ''' <summary>
  ''' Save lastUserSetting for the technology.
  ''' </summary>
  ''' <param name="technology">EspritTechnology.ITechnology</param>
  ''' <returns></returns>
  Public Function SaveLastUserSettings(technology As EspritTechnology.ITechnology) As Boolean
    ' Without the folder, nothing is saved and the method returns False.
    If Not AnnexLibraries.UtilityAnnex.DirectoryUtilities.TryGetDirectory(GetLastUserSettingsPath()) Then Return False

    Dim lastUserSettingsPath As String = GetLastUserSettingsPath(technology.TechnologyType)

    Try
      technology.Save(lastUserSettingsPath)
      ' Success means the file is present after Save. Any exception from Save yields False.
      Return File.Exists(lastUserSettingsPath)
    Catch ex As Exception
      ' Available for debugging
    End Try

    Return False
  End Function

  ''' <summary>
  ''' Save lastUserSetting for the technology.
  ''' </summary>
  ''' <param name="technology">EspritTechnology.ITechnology</param>
  ''' <param name="subTypeDescription">Technology SubType Description</param>
  ''' <returns></returns>
  Public Function SaveLastUserSettings(technology As EspritTechnology.ITechnology, subTypeDescription As String) As Boolean
    If Not AnnexLibraries.UtilityAnnex.DirectoryUtilities.TryGetDirectory(GetLastUserSettingsPath()) Then Return False

    Dim lastUserSettingsPath As String = GetLastUserSettingsPath(technology.TechnologyType, subTypeDescription)

    Try
      technology.Save(lastUserSettingsPath)
      Return File.Exists(lastUserSettingsPath)
    Catch ex As Exception
      ' Available for debugging
    End Try

    Return False
  End Function

  ''' <summary>
  ''' Tries to open lastUserSettings for the technology.
  ''' </summary>
  ''' <param name="technology">EspritTechnology.ITechnology</param>
  ''' <returns></returns>
  Public Function TryOpenLastUserSettings(technology As EspritTechnology.ITechnology) As Boolean
    Dim lastUserSettingsPath As String = GetLastUserSettingsPath(technology.TechnologyType)

    ' A missing file returns False without calling Open, so the technology keeps its current
    ' values.
    If File.Exists(lastUserSettingsPath) Then
      Try
        technology.Open(lastUserSettingsPath)
        Return True
      Catch ex As Exception
        ' Available for debugging
      End Try
    End If

    Return False
  End Function

  ''' <summary>
  ''' Tries to open lastUserSettings for the technology which contains subTypeDescription signifying the technologySubType.
  ''' </summary>
  ''' <param name="technology">EspritTechnology.ITechnology</param>
  ''' <param name="subTypeDescription">Technology Subtype Description</param>
  ''' <returns>True, if lastUserSetting file with specified subtype description was found and successfully opened</returns>
  Public Function TryOpenLastUserSettings(technology As EspritTechnology.ITechnology, subTypeDescription As String) As Boolean
    Dim lastUserSettingsPath As String = GetLastUserSettingsPath(technology.TechnologyType, subTypeDescription)

    If File.Exists(lastUserSettingsPath) Then
      Try
        ' An exception from Open is swallowed and reported as False.
        technology.Open(lastUserSettingsPath)
        Return True
      Catch ex As Exception
        ' Available for debugging
      End Try
    End If

    Return False
  End Function

End Class
