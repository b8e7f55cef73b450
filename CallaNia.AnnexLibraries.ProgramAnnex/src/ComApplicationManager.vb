' Manages out-of-process COM applications that are reached by ProgID and tracked through their OS
' processes. The base class finds processes by name, brings windows forward and kills the
' processes it tracks. The generic subclass gets or starts the COM object lazily, records which
' processes appeared as a result, and quits, kills and releases them on dispose. The shared
' utilities wrap COM creation, attachment and process killing as Try-functions that report failure
' instead of throwing.
Imports System.Diagnostics
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public MustInherit Class ComApplicationManager

#Region " Protected Methods "
    ''' <summary>
    ''' Win32 window calls. Handles are passed as 32-bit integers, so MainWindowHandle is narrowed
    ''' with ToInt32 before each call.
    ''' </summary>
    Protected Declare Function BringWindowToTop Lib "user32" (ByVal hwnd As Integer) As Integer
    Protected Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Integer) As Integer
#End Region

#Region " Private Fields "
    Private _ApplicationProgId As String
    ''' <summary>
    ''' Only processes that started while this manager obtained its COM object;
    ''' ResetManagedProcesses kills and removes entries from this list.
    ''' </summary>
    Protected Friend _ManagedProcesses As New List(Of Process)
    Private _ProcessName As String
#End Region

#Region " ReadOnly Properties "
    Public ReadOnly Property ApplicationProgId As String
        Get
            Return _ApplicationProgId
        End Get
    End Property

    Protected ReadOnly Property ManagedProcesses As List(Of Process)
        Get
            Return _ManagedProcesses
        End Get
    End Property

    Public ReadOnly Property ProcessName As String
        Get
            Return _ProcessName
        End Get
    End Property
#End Region

#Region " Continuous Methods "
    Public Sub New(ByVal applicationProgId As String, ByVal processName As String)
        _ApplicationProgId = applicationProgId
        _ProcessName = processName
    End Sub
#End Region

#Region " ReadOnly Methods "
    Public Function GetProcesses() As Process()
        Return Process.GetProcessesByName(_ProcessName)
    End Function
#End Region

#Region " ReadWrite Methods "
    ''' <summary>
    ''' Returns every process with the configured name, including ones this manager did not start,
    ''' and reports whether there is at least one.
    ''' </summary>
    Public Function ProcessIsRunning(ByRef returnProcesses() As Process) As Boolean
        returnProcesses = Process.GetProcessesByName(_ProcessName)
        Return returnProcesses.Any
    End Function

    ''' <summary>
    ''' Returns how many tracked processes could not be killed and are still in the list; 0 when
    ''' nothing was tracked.
    ''' </summary>
    Protected Function ResetManagedProcesses() As Integer
        If Not _ManagedProcesses.Any Then
            Return 0
        Else
            Return ComApplicationUtilities.TryKillProcesses(_ManagedProcesses)
        End If
    End Function

    ''' <summary>
    ''' The index selects from the tracked processes, not all running ones; an out-of-range index,
    ''' or an exception from the window call, gives False.
    ''' </summary>
    Public Function ToForeground(Optional ByVal index As Integer = 0) As Boolean
        With _ManagedProcesses
            If index < 0 OrElse index >= .Count Then
                Return False
            Else
                Try
                    SetForegroundWindow(.Item(index).MainWindowHandle.ToInt32)
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            End If
        End With
    End Function

    ''' <summary>
    ''' Unlike ToForeground, this uses the first process found by name, whether tracked or not, and
    ''' returns False when none is running.
    ''' </summary>
    Public Function ToTop() As Boolean
        Dim runningProcesses() As Process = Nothing
        If Not ProcessIsRunning(runningProcesses) Then
            Return False
        Else
            Try
                BringWindowToTop(runningProcesses(0).MainWindowHandle.ToInt32)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function
#End Region

End Class

Public MustInherit Class ComApplicationManager(Of T As Class)
    Inherits ComApplicationManager

#Region " Protected Fields "
    Protected _ManagedApplication As T
#End Region

#Region " Continuous Methods "
    Public Sub New(ByVal applicationProgId As String, ByVal processName As String)
        MyBase.New(applicationProgId, processName)
    End Sub
#End Region

#Region " Overridable Properties "
    Public Overridable ReadOnly Property ManagedApplication As T
        Get
            ' A held object is returned as is; otherwise any tracked processes are killed first,
            ' so a stale instance is not left behind before a new one is obtained.
            If _ManagedApplication IsNot Nothing Then
                Try
                    Return _ManagedApplication
                Catch ex As InvalidCastException

                End Try
            End If
            ResetManagedProcesses()
            If StartNewProcess() Then
                Return _ManagedApplication
            Else
                Throw New Exception("Unable to get or create process.")
            End If
        End Get
    End Property
#End Region

#Region " Overridable Methods "
    ''' <summary>
    ''' Quits and kills the tracked processes first, then releases the COM reference fully so the
    ''' runtime wrapper does not keep the application alive.
    ''' </summary>
    Public Overridable Sub Dispose()
        TryQuit()
        If _ManagedApplication IsNot Nothing AndAlso Marshal.IsComObject(_ManagedApplication) Then
            Marshal.FinalReleaseComObject(_ManagedApplication)
        End If
    End Sub

    ''' <summary>
    ''' Sets Visible late-bound, so any COM object with that property works; failures are ignored.
    ''' </summary>
    Public Overridable Sub MakeVisible(Optional ByVal application As Object = Nothing)
        If application Is Nothing Then
            application = _ManagedApplication
        End If
        Try
            CallByName(application, "Visible", CallType.Let, True)
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Attaches to a running instance before creating one. Process ids are snapshotted before and
    ''' after, so only new processes are tracked, e.g. before {10, 20} and after {10, 20, 35} adds
    ''' only 35; attaching to an existing instance that spawns nothing adds none.
    ''' </summary>
    Private Function StartNewProcess() As Boolean
        Dim managedObject As Object = Nothing
        Dim previousProcesses() As Process = GetProcesses()
        If Not ComApplicationUtilities.TryGetActiveObject(ApplicationProgId, managedObject) AndAlso
            Not ComApplicationUtilities.TryCreateObject(ApplicationProgId, managedObject) Then
            Return False
        Else
            _ManagedApplication = DirectCast(managedObject, T)
            MakeVisible(_ManagedApplication)
            Dim newProcesses() As Process = GetProcesses()
            For Each process In newProcesses
                If Not previousProcesses.Any(Function(p) p.Id = process.Id) Then
                    _ManagedProcesses.Add(process)
                End If
            Next
            Return True
        End If
    End Function
#End Region

#Region " ReadWrite Methods "
    ''' <summary>
    ''' Quit is called late-bound. Whether or not it succeeds, tracked processes are then killed,
    ''' and remainingProcessCount reports how many survived; False only means Quit threw.
    ''' </summary>
    Public Overridable Function TryQuit(Optional ByRef remainingProcessCount As Integer = 0) As Boolean
        If _ManagedApplication IsNot Nothing Then
            Try
                CallByName(_ManagedApplication, "Quit", CallType.Method)
            Catch ex As Exception
                remainingProcessCount = ResetManagedProcesses()
                Return False
            End Try
        End If
        remainingProcessCount = ResetManagedProcesses()
        Return True
    End Function
#End Region

End Class

Public Class ComApplicationUtilities
#Region " Shared Methods "
    Public Shared Function TryCreateObject(ByVal progId As String, ByRef returnObject As Object) As Boolean
        returnObject = Nothing
        Try
            returnObject = CreateObject(progId)
        Catch ex As Exception
            Return False
        End Try
        Return returnObject IsNot Nothing
    End Function

    Public Shared Function TryGetActiveObject(ByVal progId As String, ByRef returnObject As Object) As Boolean
        returnObject = Nothing
        Try
            returnObject = Marshal.GetActiveObject(progId)
        Catch ex As COMException
            Return False
        End Try
        Return returnObject IsNot Nothing
    End Function

    Public Shared Function TryGetObject(ByVal progId As String, ByRef returnObject As Object) As Boolean
        If TryGetActiveObject(progId, returnObject) Then
            Return True
        Else
            Return TryCreateObject(progId, returnObject)
        End If
    End Function

    ''' <summary>
    ''' The Using block disposes the Process object on every path. An exception while reading
    ''' HasExited counts as success, so the caller drops that entry.
    ''' </summary>
    Public Shared Function TryKillProcess(ByVal process As Process) As Boolean
        Using process
            With process
                Try
                    If .HasExited Then
                        Return True
                    Else
                        Try
                            .Kill()
                        Catch ex As System.ComponentModel.Win32Exception
                            Return False
                        End Try
                        Return .HasExited
                    End If
                Catch ex As Exception
                    Return True
                End Try
            End With
        End Using
    End Function

    Public Shared Function TryKillProcesses(ByVal processList As List(Of Process)) As Integer
        With processList
            ' Runs backwards so RemoveAt does not shift entries not yet visited; e.g. with three
            ' processes where one Kill fails, the result is 1.
            For i = .Count - 1 To 0 Step -1
                If TryKillProcess(.Item(i)) Then .RemoveAt(i)
            Next
            Return .Count
        End With
    End Function
#End Region

End Class
