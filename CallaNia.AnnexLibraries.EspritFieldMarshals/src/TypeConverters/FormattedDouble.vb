' Type converter for double properties that parses and formats text with the supplied culture,
' using the default display options' format string for output. Subclasses reuse the shared type
' fields and override one or both directions.
Imports System.ComponentModel
Imports System.Globalization

Namespace TypeConverters

    Public Class FormattedDouble
        Inherits TypeConverter

        Protected Shared ReadOnly doubleType As Type = GetType(Double)
        Protected Shared ReadOnly stringType As Type = GetType(String)

        ''' <summary>
        ''' Only strings are accepted as a source; any other source type reports false.
        ''' </summary>
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
            Return sourceType Is stringType
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            If TypeOf value Is String Then
                ' Double.Parse throws FormatException on text that isn't a number in this culture.
                Return Double.Parse(value.ToString, culture)
            End If
            Return MyBase.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If destinationType Is stringType Then
                Return CDbl(value).ToString(DefaultDisplayOptionsProvider.DefaultDisplayOptions.FormatStringDefault, culture)
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

End Namespace
