Imports System.Configuration
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Keeps a form's place between sessions: when the form loads, its size and location are read
''' from the settings named "&lt;form name&gt;Size" and "&lt;form name&gt;Location" (where the
''' settings have them, and an empty size is left alone); when it closes, they are written back
''' and saved. A modeless form is one shown beside the host's window rather than over it.
''' </summary>
Partial Public Class FormManager

    Protected ReadOnly form As Form
    Protected ReadOnly settings As ApplicationSettingsBase

    Public ReadOnly Property Modeless As Boolean

    Public Sub New(form As Form, settings As ApplicationSettingsBase, modeless As Boolean)
        Me.form = form
        Me.settings = settings
        Me.Modeless = modeless
        AddHandler form.Load, AddressOf Form_Load
        AddHandler form.FormClosed, AddressOf Form_FormClosed
    End Sub

    Private Sub Form_Load(sender As Object, e As EventArgs)
        Dim savedSize As Object = ReadSetting("Size")
        If TypeOf savedSize Is Size AndAlso Not DirectCast(savedSize, Size).IsEmpty Then form.Size = DirectCast(savedSize, Size)
        Dim savedLocation As Object = ReadSetting("Location")
        If TypeOf savedLocation Is Point Then FormUtilities.ValidateScreenLocation(form, DirectCast(savedLocation, Point))
    End Sub

    Private Sub Form_FormClosed(sender As Object, e As FormClosedEventArgs)
        If form.WindowState <> FormWindowState.Normal Then Return
        Dim changed As Boolean = WriteSetting("Size", form.Size) Or WriteSetting("Location", form.Location)
        If changed Then settings.Save()
    End Sub

    ''' <summary>The setting of that kind for this form, or Nothing when the settings lack it.</summary>
    Private Function ReadSetting(kind As String) As Object
        If settings Is Nothing OrElse settings.Properties(form.Name & kind) Is Nothing Then Return Nothing
        Return settings(form.Name & kind)
    End Function

    Private Function WriteSetting(kind As String, value As Object) As Boolean
        If settings Is Nothing OrElse settings.Properties(form.Name & kind) Is Nothing Then Return False
        settings(form.Name & kind) = value
        Return True
    End Function

End Class
