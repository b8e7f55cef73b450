''' <summary>Merging files into the active document.</summary>
Partial Public Class DocumentUtilities

    ''' <summary>Merges a file into the active document; False when the host refuses it.</summary>
    Public Shared Function TryMerge(fileName As String) As Boolean
        Try
            EspritManager.Document.MergeFile(fileName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
