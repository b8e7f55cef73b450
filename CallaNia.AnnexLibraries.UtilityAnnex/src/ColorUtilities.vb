Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Choosing colours with the colour dialog; its custom colours are kept in the user settings.
''' </summary>
Partial Public Class ColorUtilities

    ''' <summary>
    ''' Shows the colour dialog on the given colour; on OK the colour is replaced by the one chosen
    ''' and True is returned.
    ''' </summary>
    Public Shared Function TryGetColor(ByRef color As Color) As Boolean
        Using dialog As New ColorDialog With {.Color = color, .FullOpen = True, .AnyColor = True}
            Dim customColors = My.MySettings.Default.CustomColors
            If customColors IsNot Nothing Then dialog.CustomColors = customColors.Cast(Of String)().Select(Function(text) CInt(text)).ToArray()
            If dialog.ShowDialog() <> DialogResult.OK Then Return False
            color = dialog.Color
            Dim saved As New Specialized.StringCollection
            saved.AddRange(dialog.CustomColors.Select(Function(value) value.ToString()).ToArray())
            My.MySettings.Default.CustomColors = saved
            My.MySettings.Default.Save()
        End Using
        Return True
    End Function

End Class
