Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Restoring a form's saved place and window state.
''' </summary>
Partial Public Class FormUtilities

    ''' <summary>
    ''' Moves the form back onto the screens when it lies outside them all: it is centred on the
    ''' primary screen.
    ''' </summary>
    Public Shared Sub ValidateScreenLocation(ByVal form As Form)
        If Not Screen.AllScreens.Any(Function(display) display.WorkingArea.IntersectsWith(form.Bounds)) Then
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            form.StartPosition = FormStartPosition.Manual
            form.Location = New Point(area.Left + Math.Max(0, (area.Width - form.Width) \ 2), area.Top + Math.Max(0, (area.Height - form.Height) \ 2))
        End If
    End Sub

    ''' <summary>
    ''' Puts the form at the saved location (an empty one leaves it where it is), kept on a screen.
    ''' </summary>
    Public Shared Sub ValidateScreenLocation(ByVal form As Form, ByVal location As Point)
        If Not location.IsEmpty Then
            form.StartPosition = FormStartPosition.Manual
            form.Location = location
        End If
        ValidateScreenLocation(form)
    End Sub

    ''' <summary>
    ''' As above, then the saved window state; a minimized one opens as normal.
    ''' </summary>
    Public Shared Sub ValidateScreenLocation(ByVal form As Form, ByVal location As Point, ByVal windowState As FormWindowState)
        ValidateScreenLocation(form, location)
        form.WindowState = If(windowState = FormWindowState.Minimized, FormWindowState.Normal, windowState)
    End Sub

End Class
