Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

''' <summary>Form helpers called as members of the form.</summary>
Public Module FormExtensions

    ''' <summary>True when there is no form, or it is being or has been disposed.</summary>
    <Extension>
    Public Function IsNullOrDisposingOrDisposed(form As Form) As Boolean
        Return FormUtilities.IsNullOrDisposingOrDisposed(form)
    End Function

End Module
