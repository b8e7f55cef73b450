' Wraps a raw window handle as an IWin32Window for Windows Forms calls that take an owner window.
' GetWindowWrapper waits until the given process is idle for input, then wraps its main window
' handle, returning Nothing if either step throws.
Imports System.Diagnostics
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries.UtilityAnnex

Namespace AnnexLibraries.UtilityAnnex
  Public Class WindowWrapper
    Implements IWin32Window

    Public Sub New(handle As IntPtr)
      _Handle = handle
    End Sub

    Public Sub New(hWnd As Integer)
      Me._Handle = New IntPtr(hWnd)
    End Sub

    Public Shared Function GetWindowWrapper(process As Process) As WindowWrapper
      Try
        process.WaitForInputIdle()
        GetWindowWrapper = New WindowWrapper(process.MainWindowHandle)
      Catch ex As Exception
        GetWindowWrapper = Nothing
      End Try
    End Function

    Public ReadOnly Property Handle As IntPtr Implements System.Windows.Forms.IWin32Window.Handle
  End Class
End Namespace
