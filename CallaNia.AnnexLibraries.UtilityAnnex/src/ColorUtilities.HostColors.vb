Imports System.Drawing

Partial Public Class ColorUtilities

    ''' <summary>The colour as the host stores it: an OLE colour, red in the low byte.</summary>
    Public Shared Function ToUInt32(color As Color) As UInteger
        Return CUInt(ColorTranslator.ToWin32(color))
    End Function

End Class
