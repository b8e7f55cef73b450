''' <summary>
''' Compares files exactly as LineNumberedTextFileComparer does, adding nothing of its own.
''' </summary>
Public Class CLFileComparer
    Inherits LineNumberedTextFileComparer
End Class
