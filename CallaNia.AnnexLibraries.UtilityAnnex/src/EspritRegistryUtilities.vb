Imports System.IO
Imports Microsoft.Win32

Namespace Global.CallaNia.AnnexLibraries.UtilityAnnex
''' <summary>
''' This class provides a set of utility functions for reading the
''' ESPRIT settings from the Windows registry.
''' </summary>
Public Class EspritRegistryUtilities

  ' The current version/build of ESPRIT is frequently required when
  ' applications are being upgraded
  '
  Public Const EspritVersion As Integer = 20
  ''' <summary>
  ''' Path.Combine gives the backslash separators registry key names need. Changing EspritVersion
  ''' moves both keys.
  ''' </summary>
  Private Shared ReadOnly EspritKeyName As String = Path.Combine("Software", _
                                                                 "D.P.Technology", _
                                                                 "ESPRIT", _
                                                                 EspritVersion.ToString())

  ' The install path lives in the setup subkey of the current
  ' ESPRIT release
  '
  Private Shared ReadOnly EspritSetupKeyName As String = Path.Combine(EspritKeyName, "Setup")

  ''' <summary>
  ''' Returns the current build version from ESPRIT.  Functions
  ''' will return <b>Nothing</b> if the current build cannot be
  ''' determined.
  ''' </summary>
  ''' <returns>A string or Nothing if the value could not be read</returns>
  Public Shared Function GetCurrentBuild() As String
    Try
      ' A missing key or value throws here, and the catch turns that into Nothing.
      Using espritKey As RegistryKey = Registry.LocalMachine.OpenSubKey(EspritKeyName)
        Return espritKey.GetValue("CurrentBuild").ToString()
      End Using
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  Public Shared Function GetCurrentEspritVersion() As String
    ' Not guarded: a missing executable makes GetVersionInfo throw.
    Return FileVersionInfo.GetVersionInfo(GetEspritExecutablePath()).FileVersion
  End Function

  ''' <summary>
  ''' Returns the install path for ESPRIT.  Functions will
  ''' return <b>Nothing</b> if the install path cannot be
  ''' determined.
  ''' </summary>
  ''' <returns>A string or Nothing if the value could not be read</returns>
  Public Shared Function GetInstallPath() As String
    Try
      Using setupKey As RegistryKey = Registry.LocalMachine.OpenSubKey(EspritSetupKeyName)
        ' If the Setup key is missing, ?. yields Nothing without throwing. A missing InstallPath
        ' value makes ToString throw, and the catch turns that into Nothing too.
        Return setupKey?.GetValue("InstallPath").ToString()
      End Using
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Returns the path to ESPRIT add-ins.
  ''' </summary>
  ''' <returns>The add-ins folder path</returns>
  Public Shared Function GetEspritAddInsFolder() As String
    Return Path.Combine(GetInstallPath(), "AddIns")
  End Function

  ''' <summary>
  ''' Returns the executable file path for ESPRIT.
  ''' </summary>
  ''' <returns>The executable file path</returns>
  Public Shared Function GetEspritExecutablePath() As String
    Dim progFolder As String = GetEspritProgFolder()
    Dim espritPath As String = Path.Combine(progFolder, "esprit.exe")
    If Not File.Exists(espritPath) Then
      ' EspritEdge support
      '
      Dim edgePath As String = Path.Combine(progFolder, "espritedge.exe")
      If File.Exists(edgePath) Then
        Return edgePath
      End If
    End If
    ' Returns the esprit.exe path even when neither executable exists, so callers must check that
    ' it exists.
    Return espritPath
  End Function

  ''' <summary>
  ''' Returns the program folder for ESPRIT.
  ''' </summary>
  ''' <returns>The program folder path</returns>
  Public Shared Function GetEspritProgFolder() As String
    ' Path.Combine throws when GetInstallPath returns Nothing, so every path built from it throws
    ' instead of returning Nothing.
    Return Path.Combine(GetInstallPath(), "Prog")
  End Function
End Class
End Namespace
