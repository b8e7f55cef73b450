Imports System.Drawing

''' <summary>Bold and regular copies of fonts.</summary>
Partial Public Class FontUtilities

    ''' <summary>
    ''' Or adds the bold bit and keeps any other styles.
    ''' </summary>
    Public Shared Function Bold(font As Font) As Font
        Return New Font(font, font.Style Or FontStyle.Bold)
    End Function

    ''' <summary>
    ''' And Not clears only the bold bit.
    ''' </summary>
    Public Shared Function UnBold(font As Font) As Font
        Return New Font(font, font.Style And Not FontStyle.Bold)
    End Function

End Class
