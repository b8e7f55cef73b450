' Stores percentages as fractions and shows them as percentages.
Imports System.ComponentModel
Imports System.Globalization

Namespace TypeConverters

    Public Class FormattedPercentValue
        Inherits FormattedDouble

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            If TypeOf value Is String Then
                ' Entered text is divided by 100, so "25" is stored as 0.25.
                Return Double.Parse(value.ToString, culture) / 100
            End If
            Return MyBase.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If destinationType Is stringType Then
                ' The stored fraction is multiplied by 100 before formatting with the percent
                ' format string, so 0.25 shows as 25. This reverses the division in ConvertFrom.
                Return (CDbl(value) * 100).ToString(DefaultDisplayOptionsProvider.DefaultDisplayOptions.FormatStringPercentValue, culture)
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

End Namespace
