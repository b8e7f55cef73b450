Imports Esprit
Imports EspritConstants
Imports EspritGeometryBase

''' <summary>The windows of the active document: their arrangement and what they show.</summary>
Partial Public Class WindowUtilities

    ''' <summary>
    ''' Centres the view on the box between two points and scales it so that the box fills the
    ''' given fraction of the window.
    ''' </summary>
    Public Shared Sub ZoomArea(corner0 As IComPoint, corner1 As IComPoint, fraction As Double)
        Dim window = EspritManager.Document.Windows.ActiveWindow
        window.ZoomArea(corner0.X, corner0.Y, corner0.Z, corner1.X, corner1.Y, corner1.Z, fraction)
    End Sub

    ''' <summary>Sets a window's view: the point at its centre, its orientation and its scale.</summary>
    Public Shared Sub SetView(window As IWindow, viewCenter As EspritGeometry.ComPoint, viewMatrix As EspritGeometry.ComMatrix, viewScale As Double)
        With window
            .ViewCenter = viewCenter
            .ViewMatrix = viewMatrix
            .ViewScale = viewScale
        End With
    End Sub

    ''' <summary>Brings every maximized window of the document back to its normal size.</summary>
    Public Shared Sub UnMaximizeAll()
        For Each window As IWindow In EspritManager.Windows
            If window.WindowState = espWindowState.espWindowMaximized Then window.WindowState = espWindowState.espWindowNormal
        Next
    End Sub

    ''' <summary>Adds or removes windows at the end until the document has the given number (at least one).</summary>
    Public Shared Sub SetWindowsCount(count As Integer)
        With EspritManager.Windows
            Do While .Count < count
                .Add("")
            Loop
            Do While .Count > Math.Max(count, 1)
                .Remove(.Count)
            Loop
        End With
    End Sub

    ''' <summary>Finds the first window of the document with the given caption.</summary>
    Public Shared Function TryGetWindow(caption As String, ByRef returnWindow As Window) As Boolean
        For Each window As Window In EspritManager.Windows
            If window.Caption = caption Then
                returnWindow = window
                Return True
            End If
        Next
        Return False
    End Function

End Class
