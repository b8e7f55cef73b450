Imports System.Runtime.InteropServices

''' <summary>
''' COM servers: attach to a running one or create one by ProgID, and kill the processes started for
''' them; and a start info with redirected output.
''' </summary>
Partial Public Class ProcessUtilities

    ''' <summary>
    ''' False when no class is registered under the ProgID or it cannot be created.
    ''' </summary>
    Public Shared Function TryCreateObject(ByVal progId As String, ByRef returnObject As Object) As Boolean
        returnObject = Nothing
        Try
            returnObject = CreateObject(progId)
        Catch ex As Exception
            Return False
        End Try
        Return returnObject IsNot Nothing
    End Function

    ''' <summary>
    ''' False as well when the object created is not a T.
    ''' </summary>
    Public Shared Function TryCreateObject(Of T As Class)(ByVal progId As String, ByRef returnObject As T) As Boolean
        Dim created As Object = Nothing
        returnObject = Nothing
        If Not TryCreateObject(progId, created) Then Return False
        returnObject = TryCast(created, T)
        Return returnObject IsNot Nothing
    End Function

    ''' <summary>
    ''' The running instance registered under the ProgID; False when there is none or the platform
    ''' keeps no table of running objects.
    ''' </summary>
    Public Shared Function TryGetActiveObject(ByVal progId As String, ByRef returnObject As Object) As Boolean
        returnObject = Nothing
        Try
            returnObject = Marshal.GetActiveObject(progId)
        Catch ex As Exception
            Return False
        End Try
        Return returnObject IsNot Nothing
    End Function

    ''' <summary>
    ''' Kills each process of the list that is still running and removes those that are gone; returns
    ''' how many remain.
    ''' </summary>
    Public Shared Function TryKillProcesses(ByVal processList As List(Of Process)) As Integer
        For i As Integer = processList.Count - 1 To 0 Step -1
            Try
                With processList(i)
                    If Not .HasExited Then
                        .Kill()
                        .WaitForExit(5000)
                    End If
                    If .HasExited Then processList.RemoveAt(i)
                End With
            Catch ex As Exception
                ' A process that can no longer be queried is gone.
                processList.RemoveAt(i)
            End Try
        Next
        Return processList.Count
    End Function

    ''' <summary>
    ''' The start info of EspritProcessUtilities.GetRedirectedStartInfo, started in the given folder.
    ''' </summary>
    Public Shared Function GetRedirectedStartInfo(ByVal executablePath As String, ByVal arguments As String, ByVal openInNewWindow As Boolean,
                                                  ByVal windowStyle As ProcessWindowStyle, ByVal workingDirectory As String) As ProcessStartInfo
        Dim startInfo As ProcessStartInfo = EspritProcessUtilities.GetRedirectedStartInfo(executablePath, arguments, openInNewWindow, windowStyle)
        If Not String.IsNullOrEmpty(workingDirectory) Then startInfo.WorkingDirectory = workingDirectory
        Return startInfo
    End Function

End Class
