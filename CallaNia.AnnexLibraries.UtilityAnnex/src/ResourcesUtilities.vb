Imports System.Globalization

''' <summary>
''' Culture helpers for resource lookups.
''' </summary>
Partial Public Class ResourcesUtilities

    ''' <summary>
    ''' The culture the libraries fall back to when a call fails under the user's culture: en-US.
    ''' </summary>
    Public Shared ReadOnly Property DefaultCulture As CultureInfo = CultureInfo.GetCultureInfo("en-US")

End Class
