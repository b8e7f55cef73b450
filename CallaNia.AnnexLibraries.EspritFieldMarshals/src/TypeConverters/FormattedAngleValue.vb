' Double converter that formats angles for display with the angle format string from the default
' display options, in the given culture. Parsing text back is inherited unchanged from
' FormattedDouble.
Imports System.ComponentModel
Imports System.Globalization

Namespace TypeConverters

    Public Class FormattedAngleValue
        Inherits FormattedDouble

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If destinationType Is stringType Then
                Return CDbl(value).ToString(DefaultDisplayOptionsProvider.DefaultDisplayOptions.FormatStringAngleValue, culture)
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

End Namespace
