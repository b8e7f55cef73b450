Imports System.Drawing

Imports System.Runtime.InteropServices
Imports System.Windows.Forms

''' <summary>
''' Finds running application processes of one bitness and acts on the main window of the first
''' match only.
''' </summary>
Public Class EspritProcessUtilities
    Friend Declare Function BringWindowToTop Lib "user32" (
          ByVal hwnd As Integer) As Integer

    Friend Declare Function SetForegroundWindow Lib "user32" (
          ByVal hwnd As Integer) As Integer

    Friend Declare Function ShowWindowAsync _
          Lib "user32.dll" (
          ByVal hwnd As Integer,
          ByVal nCmdShow As Integer
        ) As Integer

    Friend Declare Function ShowWindow _
          Lib "user32.dll" (
          ByVal hwnd As Integer,
          ByVal nCmdShow As Integer
        ) As Integer

    Private Declare Function GetWindowRect Lib "user32" (ByVal HWND As IntPtr, ByRef lpRect As RECT) As Int32

    Public Shared Function EspritToForeground() As Boolean
        Dim Processes() As Process = Nothing
        Dim ProcessTest = _
        EspritProcessIsRunning(Processes)

        If (ProcessTest = True) Then
            Try
                ' ToInt32 throws on a handle too large for Integer, and that is caught as False.
                ' True means a match was found and the call was made.
                SetForegroundWindow(Processes(0).MainWindowHandle.ToInt32)
                Return True

            Catch ex As Exception
                Return False

            End Try
        Else
            Return False

        End If

    End Function

    Public Shared Function EspritToTop() As Boolean
        Dim Processes() As Process = Nothing
        Dim ProcessTest = _
        EspritProcessIsRunning(Processes)

        If (ProcessTest = True) Then
            Try
                BringWindowToTop(Processes(0).MainWindowHandle.ToInt32)

                Return True

            Catch ex As Exception
                Return False

            End Try

        End If

        Return False

    End Function

    Public Shared Function RestoreEsprit() As Boolean
        Dim Processes() As Process = Nothing
        Dim currentEspritProcess = _
        EspritProcessIsRunning(Processes)

        If (currentEspritProcess) Then
            Try
                ' SW_RESTORE is 9. The async call posts the restore to the window's own thread
                ' instead of waiting for it.
                ShowWindow(Processes(0).MainWindowHandle.ToInt32, CInt(ShowWindowCommands.SW_RESTORE))
                ShowWindowAsync(Processes(0).MainWindowHandle.ToInt32, CInt(ShowWindowCommands.SW_RESTORE))

                Return True

            Catch ex As Exception
                Return False

            End Try

        End If

        Return False

    End Function

    <StructLayout(LayoutKind.Sequential)>
    Private Structure RECT
        Public Left As Integer     ' x position of upper-left corner
        Public Top As Integer      ' y position of upper-left corner
        Public Right As Integer    ' x position of lower-right corner
        Public Bottom As Integer   ' y position of lower-right corner
    End Structure

    Public Enum EspritProcessType
        Esprit32Bit = 32
        Esprit64Bit = 64

    End Enum

    Private Shared _EspritProcessName As String
    Public Shared ReadOnly Property EspritProcessName As String
        Get
            If (_EspritProcessName Is Nothing) Then
                ' Derived once from the executable path and cached for the life of the process.
                _EspritProcessName = IO.Path.GetFileNameWithoutExtension(EspritRegistryUtilities.GetEspritExecutablePath())
            End If

            Return _EspritProcessName

        End Get

    End Property

    ''' <summary>
    ''' Used whenever a caller passes no process type.
    ''' </summary>
    Public Shared ReadOnly DefaultEspritProcessType As EspritProcessType = EspritProcessType.Esprit64Bit


    Private Shared Function GetEspritProcessType(ByVal espritProcess As Process) As EspritProcessType
        Dim processFileVersion As String

        Try
            ' MainModule throws for processes this process cannot inspect, such as one of the
            ' other bitness.
            processFileVersion = espritProcess.MainModule.FileVersionInfo.FileVersion
        Catch ex As Exception
            Return 0
        End Try

        If (String.IsNullOrWhiteSpace(processFileVersion)) Then
            Return 0
        End If

        Dim versionArray = processFileVersion.Split(".")

        If versionArray.Count = 4 Then
            Dim majorVersion = CInt(versionArray(0))
            If (majorVersion >= 11 AndAlso majorVersion <= 19) Then
                Return EspritProcessType.Esprit32Bit
            ElseIf (majorVersion >= 20) Then
                Return EspritProcessType.Esprit64Bit
            Else
                Return 0
            End If
        Else
            Return 0
        End If

    End Function

    Public Shared Function EspritProcessIsRunning(ByVal processType As EspritProcessType) As Boolean
        Dim processes As Process() = Nothing
        Return EspritProcessIsRunning(processes, processType)
    End Function

    Public Shared Function EspritProcessIsRunning(Optional ByRef returnProcesses As Process() = Nothing, Optional ByVal processType As EspritProcessType? = Nothing) As Boolean

        ' Always leaves returnProcesses as an array, possibly empty, never Nothing.
        returnProcesses = Process.GetProcessesByName(EspritProcessName)

        If (processType Is Nothing) Then
            processType = DefaultEspritProcessType
        End If

        returnProcesses = (From myProcess In returnProcesses
                           Where processType.Equals(GetEspritProcessType(myProcess))).ToArray()

        Return returnProcesses.Any()

    End Function

    ''' <summary>
    ''' Redirecting output requires UseShellExecute False. The caller must drain both streams, or
    ''' the child can block on a full pipe.
    ''' </summary>
    Public Shared Function GetRedirectedStartInfo(Optional executablePath As String = Nothing, Optional arguments As String = Nothing, Optional openInNewWindow As Boolean = False, Optional windowStyle As ProcessWindowStyle = ProcessWindowStyle.Hidden) As ProcessStartInfo

        Dim newProcessStartInfo As New ProcessStartInfo()

        With newProcessStartInfo
            If (Not String.IsNullOrWhiteSpace(arguments)) Then
                .Arguments = arguments
            End If

            .CreateNoWindow = Not openInNewWindow

            If (Not String.IsNullOrWhiteSpace(executablePath)) Then
                .FileName = executablePath
            End If

            .RedirectStandardError = True
            .RedirectStandardOutput = True
            .UseShellExecute = False

            ' WindowStyle is applied only when a new window is requested.
            If (openInNewWindow) Then
                .WindowStyle = windowStyle
            End If
        End With

        Return newProcessStartInfo

    End Function

    ''' <summary>
    ''' Names without ".exe", as GetProcessesByName expects.
    ''' </summary>
    Public Const KBMManagerProcessName As String = "ESPRIT.KBMManager"


    Public Const NCEditorProcessName As String = "ESPRIT.NCEdit"

    Public Shared Function KBMManagerProcessIsRunning(Optional ByRef returnProcesses As Process() = Nothing) As Boolean

        returnProcesses = Process.GetProcessesByName(KBMManagerProcessName)
        Return returnProcesses.Any()
    End Function
    Public Shared Function NCEditorProcessIsRunning(Optional ByRef returnProcesses As Process() = Nothing) As Boolean

        returnProcesses = Process.GetProcessesByName(NCEditorProcessName)
        Return returnProcesses.Any()
    End Function

    Public Const SecurityManagerProcessName As String = "CallaNia.SecurityManager"

    Public Shared Function SecurityManagerProcessIsRunning(Optional ByRef returnProcesses As Process() = Nothing) As Boolean

        returnProcesses = Process.GetProcessesByName(SecurityManagerProcessName)
        Return returnProcesses.Any()
    End Function

    Private Shared Function GetWindowRectangle(ByVal handle As IntPtr) As Rectangle
        Dim returnRect As RECT

        GetWindowRect(handle, returnRect)

        ' Converts edges to a size, e.g. Left 100 and Right 900 give width 800.
        Return New Rectangle(returnRect.Left, returnRect.Top, returnRect.Right - returnRect.Left, returnRect.Bottom - returnRect.Top)

    End Function

    ''' <summary>
    ''' Returns False and leaves returnRectangle untouched when no matching process is running.
    ''' </summary>
    Public Shared Function TryGetEspritWindowRectangle(ByRef returnRectangle As Rectangle, Optional processType As EspritProcessType? = Nothing) As Boolean

        Dim returnHandle As IntPtr
        If TryGetEspritWindowHandle(returnHandle, processType) Then
            returnRectangle = GetWindowRectangle(returnHandle)
            Return True
        End If

    End Function
    Public Shared Function TryGetEspritWindowHandle(ByRef returnHandle As IntPtr, Optional processType As EspritProcessType? = Nothing) As Boolean

        Dim testProcesses As Process() = Nothing

        If (EspritProcessIsRunning(testProcesses, processType)) Then
            ' The handle is IntPtr.Zero if the process has no main window yet.
            returnHandle = testProcesses(0).MainWindowHandle
            Return True
        End If
    End Function
    Public Class WindowWrapper
        Implements System.Windows.Forms.IWin32Window

        Public Sub New(ByVal handle As IntPtr)
            _Handle = handle
        End Sub

        Public Sub New(ByVal hWnd As Integer)
            Me._Handle = New IntPtr(hWnd)
        End Sub

        Public Function GetWindowRectangle() As Rectangle
            Return EspritProcessUtilities.GetWindowRectangle(Me.Handle)
        End Function

        ''' <summary>
        ''' VB is case-insensitive, so Process below is this parameter, not the type.
        ''' </summary>
        Public Shared Function GetWindowWrapper(process As Process) As WindowWrapper
            Try
                ' Waits until the process's message loop is idle. It throws for a process without
                ' a GUI, which yields Nothing.
                Process.WaitForInputIdle()
                Return New WindowWrapper(Process.MainWindowHandle)
            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Set only through the constructors' backing field.
        ''' </summary>
        Public ReadOnly Property Handle() As System.IntPtr Implements System.Windows.Forms.IWin32Window.Handle

    End Class

    ''' <summary>
    ''' Same lookup, with the process type given first.
    ''' </summary>
    Public Shared Function TryGetEspritWindowWrapper(ByVal processType As EspritProcessType, ByRef returnWindowWrapper As IWin32Window) As Boolean
        Return TryGetEspritWindowWrapper(returnWindowWrapper, processType)
    End Function

    Public Shared Function TryGetEspritWindowWrapper(ByRef returnWindowWrapper As IWin32Window, Optional processType As EspritProcessType? = Nothing) As Boolean

        returnWindowWrapper = Nothing

        Dim testProcesses As Process() = Nothing

        If (EspritProcessIsRunning(testProcesses, processType)) Then
            returnWindowWrapper = New WindowWrapper(testProcesses(0).MainWindowHandle)
            ' Always True here, since New never yields Nothing.
            Return Not (returnWindowWrapper Is Nothing)
        End If

    End Function

    ''' <summary>
    ''' Values passed as nCmdShow to ShowWindow and ShowWindowAsync. Some names are aliases of the
    ''' same number.
    ''' </summary>
    Friend Enum ShowWindowCommands As Integer
        'Hides the window and activates another window.
        SW_HIDE = 0
        'Activates and displays a window. If the window is minimized or 
        'maximized, the system restores it to its original size and position.
        'An application should specify this flag when displaying the window 
        'for the first time.
        SW_SHOWNORMAL = 1
        SW_NORMAL = 1

        'Activates the window and displays it as a minimized window.
        SW_SHOWMINIMIZED = 2

        'Activates the window and displays it as a maximized window.	
        SW_SHOWMAXIMIZED = 3
        SW_MAXIMIZE = 3

        'Displays a window in its most recent size and position. This value 
        'is similar to Win32.ShowWindowCommand.SHOWNORMAL, except the window is not 
        'activated.
        SW_SHOWNOACTIVATE = 4

        'Activates the window and displays it in its current size and position. 
        SW_SHOW = 5

        'Minimizes the specified window and activates the next top-level 
        'window in the Z order.
        SW_MINIMIZE = 6

        'Displays the window as a minimized window. This value is similar to
        'Win32.ShowWindowCommand.SHOWMINIMIZED, except the window is not activated.
        SW_SHOWMINNOACTIVE = 7

        'Displays the window in its current size and position. This value is 
        'similar to Win32.ShowWindowCommand.SHOW, except the window is not activated.
        SW_SHOWNA = 8

        'Activates and displays the window. If the window is minimized or 
        'maximized, the system restores it to its original size and position. 
        'An application should specify this flag when restoring a minimized window.
        SW_RESTORE = 9

        'Sets the show state based on the SW_* value specified in the 
        'STARTUPINFO structure passed to the CreateProcess function by the 
        'program that started the application.
        SW_SHOWDEFAULT = 10

        'Windows 2000/XP: Minimizes a window, even if the thread
        'that owns the window is not responding. This flag should only be 
        'used when minimizing windows from a different thread.
        SW_FORCEMINIMIZE = 11
        SW_MAX = 11
    End Enum

End Class
