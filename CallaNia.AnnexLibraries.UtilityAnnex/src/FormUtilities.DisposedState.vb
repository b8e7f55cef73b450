Imports System.Windows.Forms

Partial Public Class FormUtilities

    ''' <summary>True when there is no form, or it is being or has been disposed.</summary>
    Public Shared Function IsNullOrDisposingOrDisposed(form As Form) As Boolean
        Return form Is Nothing OrElse form.Disposing OrElse form.IsDisposed
    End Function

End Class
