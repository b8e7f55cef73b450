' Type converter that shows a property's value as text through ICustomizableProperty.DisplayValue,
' or as an empty string for values that don't implement it. Every other target type goes to the
' default TypeConverter handling.
Imports System.ComponentModel
Imports System.Globalization

Namespace TypeConverters

    Public Class CustomizableProperty
        Inherits TypeConverter

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If destinationType Is TypeConstants.StringType Then
                Dim customizableValue As ICustomizableProperty = TryCast(value, ICustomizableProperty)
                If customizableValue IsNot Nothing Then
                    Return customizableValue.DisplayValue
                End If
                Return String.Empty
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

End Namespace
