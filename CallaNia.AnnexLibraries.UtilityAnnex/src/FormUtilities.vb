Imports System.Windows.Forms

''' <summary>
''' Form helpers: the user32 window calls and a hidden form that serves as an owner.
''' </summary>
Public Class FormUtilities

    ''' <summary>
    ''' user32 window calls. They exist on Windows only.
    ''' </summary>
    Public Class WindowsApi
        Private Const SW_RESTORE As Integer = 9

        Public Declare Function BringWindowToTop Lib "user32" (ByVal hwnd As Integer) As Integer

        Public Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Integer) As Integer

        Private Declare Function ShowWindowAsync Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal nCmdShow As Integer) As Integer

        ''' <summary>
        ''' Restores a minimized or maximized window to its normal size and place.
        ''' </summary>
        Public Shared Function RestoreWindow(ByVal hwnd As IntPtr) As Boolean
            Return ShowWindowAsync(hwnd, SW_RESTORE) <> 0
        End Function
    End Class

    ''' <summary>
    ''' A borderless, fully transparent form that is not in the taskbar, e.g. as the owner of a
    ''' message box. The caller shows and disposes it.
    ''' </summary>
    Public Shared Function GetHiddenForm(ByVal startPosition As FormStartPosition) As Form
        Return New Form With {.StartPosition = startPosition,
                              .FormBorderStyle = FormBorderStyle.None,
                              .Size = New Drawing.Size(1, 1),
                              .Opacity = 0,
                              .ShowInTaskbar = False}
    End Function

End Class
