''' <summary>
''' Exception type whose three constructors pass message and inner exception straight to
''' System.Exception.
''' </summary>
Public Class CustomInvokeException
    Inherits System.Exception

    Public Sub New()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal inner As System.Exception)
        MyBase.New(message, inner)
    End Sub

End Class
