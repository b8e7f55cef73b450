Imports System.Windows.Forms

''' <summary>
''' Turns images into the OLE picture type (stdole.IPictureDisp) that the host's technology pages
''' take for icons.
''' </summary>
Partial Public Class StdOleUtilities

    Public Shared Function ToIPictureDisp(icon As Icon) As stdole.IPictureDisp
        Return CType(PictureConverter.IconToPicture(icon), stdole.IPictureDisp)
    End Function

    Public Shared Function ToIPictureDisp(image As Image) As stdole.IPictureDisp
        Return CType(PictureConverter.ImageToPicture(image), stdole.IPictureDisp)
    End Function

    ''' <summary>AxHost's conversions to OLE pictures, made reachable.</summary>
    Private NotInheritable Class PictureConverter
        Inherits AxHost

        Private Sub New()
            MyBase.New(String.Empty)
        End Sub

        Public Shared Function IconToPicture(icon As Icon) As Object
            Return GetIPictureFromPicture(icon.ToBitmap())
        End Function

        Public Shared Function ImageToPicture(image As Image) As Object
            Return GetIPictureFromPicture(image)
        End Function
    End Class

End Class
