Partial Public Class ExcelWorkBookManager

    ''' <summary>
    ''' Lets _Workbook_BeforeClose keep the user from closing the workbook until OKToClose.
    ''' </summary>
    Private Function TryAddHandlers() As Boolean
        Try
            AddHandler _Workbook.BeforeClose, AddressOf _Workbook_BeforeClose
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function TryRemoveHandlers() As Boolean
        Try
            RemoveHandler _Workbook.BeforeClose, AddressOf _Workbook_BeforeClose
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
