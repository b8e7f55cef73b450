' Reads the auto-save options and uses them to write a backup copy of the open Esprit document.
' Each getter builds a new configuration object on every call and reads one field from its
' AutoSave section. TrySaveBackupFile chooses where the backup goes: beside the original when
' backing up to the file folder, otherwise in the configured backup folder. When that folder does
' not exist, it falls back to the original location. In every branch "_bak" is appended to the
' full file name.
Imports ESPRIT.OptionsConfiguration
Imports System.IO

Public Class AutoSaveUtilities

    Public Shared Function AutoSaveEnabled() As Boolean
        ' No configuration object is kept between calls.
        Dim config As ESPRIT.OptionsConfiguration.Model.IConfiguration = Factory.CreateConfiguration(True, False)
        Return config.AutoSave.AutoSaveEnabled
    End Function

    Public Shared Function BackUpToFileFolder() As Boolean
        Dim config As ESPRIT.OptionsConfiguration.Model.IConfiguration = Factory.CreateConfiguration(True, False)
        Return config.AutoSave.BackUpToFileFolder
    End Function

    Public Shared Function BackUpFolder() As String
        Dim config As ESPRIT.OptionsConfiguration.Model.IConfiguration = Factory.CreateConfiguration(True, False)
        Return config.AutoSave.BackUpFolder
    End Function

    Public Shared Function TrySaveBackupFile() As Boolean
        Dim originalPath As String = EspritManager.DocumentProperties.Path

        ' A document with no path yields False, and no save is attempted.
        If Not String.IsNullOrWhiteSpace(originalPath) Then
            Dim backupFilePath As String

            If BackUpToFileFolder() Then
                'Save in original path
                backupFilePath = String.Concat(originalPath, "_bak")
            Else
                Dim backupDir As String = BackUpFolder()
                ' For a document named part.esp and an existing backup folder B, the copy goes to
                ' B\part.esp_bak.
                If IO.Directory.Exists(backupDir) Then
                    'Save in userdefined backup folder with original file name
                    backupFilePath = IO.Path.Combine(backupDir, IO.Path.GetFileName(originalPath) & "_bak")
                Else
                    'Save in original path as backup
                    backupFilePath = String.Concat(originalPath, "_bak")
                End If

            End If

            ' Any exception from the save is swallowed, and execution falls through to return
            ' False.
            Try
                EspritManager.Document.SaveCopyAs(backupFilePath)
                ' Success is judged by the file being present afterwards, not by the save call
                ' returning.
                Return IO.File.Exists(backupFilePath)
            Catch ex As Exception
                'An error occured. Do nothing
            End Try
        End If

        Return False
    End Function

End Class
