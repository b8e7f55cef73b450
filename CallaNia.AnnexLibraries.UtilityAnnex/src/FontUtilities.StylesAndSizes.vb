Imports System.Drawing

Partial Public Class FontUtilities

    ''' <summary>
    ''' Gives the target font (a host font object) the name, size and styles of the source font.
    ''' </summary>
    Public Shared Sub ChangeFont(target As Object, source As Object)
        If target Is Nothing OrElse source Is Nothing Then Return
        target.Name = source.Name
        target.Size = source.Size
        target.Bold = source.Bold
        target.Italic = source.Italic
        target.Underline = source.Underline
        target.Strikethrough = source.Strikethrough
    End Sub

    Public Shared Function ToggleBold(font As Font) As Font
        Return ToggleStyle(font, FontStyle.Bold)
    End Function

    Public Shared Function ToggleItalic(font As Font) As Font
        Return ToggleStyle(font, FontStyle.Italic)
    End Function

    Public Shared Function ToggleUnderline(font As Font) As Font
        Return ToggleStyle(font, FontStyle.Underline)
    End Function

    Public Shared Function ToggleStrikeOut(font As Font) As Font
        Return ToggleStyle(font, FontStyle.Strikeout)
    End Function

    ''' <summary>One point larger.</summary>
    Public Shared Function IncreaseFontSize(font As Font) As Font
        If font Is Nothing Then Return Nothing
        Return New Font(font.FontFamily, font.SizeInPoints + 1, font.Style, GraphicsUnit.Point)
    End Function

    ''' <summary>One point smaller, down to one point.</summary>
    Public Shared Function DecreaseFontSize(font As Font) As Font
        If font Is Nothing Then Return Nothing
        Return New Font(font.FontFamily, Math.Max(1, font.SizeInPoints - 1), font.Style, GraphicsUnit.Point)
    End Function

    ''' <summary>A selection of mixed fonts gives Nothing, which is left as it is.</summary>
    Private Shared Function ToggleStyle(font As Font, style As FontStyle) As Font
        If font Is Nothing Then Return Nothing
        Return New Font(font, font.Style Xor style)
    End Function

End Class
