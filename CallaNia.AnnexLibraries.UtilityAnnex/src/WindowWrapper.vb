Imports System.Windows.Forms

''' <summary>
''' Class to wrap <see cref="IWin32Window"/> object to handle.
''' </summary>
Public Class WindowWrapper
    Implements IWin32Window
    ''' <summary>
    ''' <see cref="Handle"/> variable.
    ''' </summary>
    ''' <remarks></remarks>
    Private _Handle As IntPtr
    ''' <summary>
    ''' Initializes new <see cref="WindowWrapper"/> instance with given <see cref="Handle"/>.
    ''' </summary>
    ''' <param name="handle">Handle got from <see cref="IWin32Window.Handle"/> object to wrap.</param>
    ''' <remarks></remarks>
    Public Sub New(handle As IntPtr)
        _Handle = handle
    End Sub
    ''' <summary>
    ''' Initializes new <see cref="WindowWrapper"/> instance with given <see cref="Handle"/>.
    ''' </summary>
    ''' <param name="hWnd">Pointer converted to integer got from <see cref="IWin32Window.Handle"/> object to wrap.</param>
    ''' <remarks></remarks>
    Public Sub New(hWnd As Integer)
        ' The integer is widened to a pointer-sized handle as given, with no check that it
        ' names a window.
        _Handle = New IntPtr(hWnd)
    End Sub
    ''' <summary>
    ''' Returns new <see cref="WindowWrapper"/> instance based on given <see cref="Process.MainWindowHandle" />.
    ''' Returns <c>Null/Nothing</c> in C#/VB.NET if any error.
    ''' </summary>
    ''' <param name="process"><see cref="Process.MainWindowHandle"/> to get handle.</param>
    ''' <returns><see cref="WindowWrapper"/> instance.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetWindowWrapper(process As Process) As WindowWrapper
        Try
            ' Waits until the process's message loop is idle, so the main window exists before
            ' its handle is read. It throws if the process has no message loop or has exited.
            process.WaitForInputIdle()
            ' A process without a main window gives a wrapper around IntPtr.Zero, not Nothing.
            Return New WindowWrapper(process.MainWindowHandle)
        Catch e As Exception
            ' Every failure, including a Nothing process, becomes Nothing, so callers must
            ' check the result.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Gets handle global variable.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Handle As IntPtr Implements IWin32Window.Handle
        Get
            Return _Handle
        End Get
    End Property
End Class
