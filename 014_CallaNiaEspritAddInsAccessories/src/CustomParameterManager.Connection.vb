Partial Public Class CustomParameterManager

    Private Sub document_BeforeDocumentClose()
        document = Nothing
        editedTechnology = Nothing
    End Sub

End Class
