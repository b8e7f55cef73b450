' Expandable type converter whose collapsed text is IExpandableProperty.CollapsedValue, or an
' empty string for values without that interface. The child properties and all other conversions
' come from ExpandableObjectConverter.
Imports System.ComponentModel
Imports System.Globalization

Namespace TypeConverters

    Public Class ExpandableProperty
        Inherits ExpandableObjectConverter

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If destinationType Is TypeConstants.StringType Then
                Dim expandableValue As IExpandableProperty = TryCast(value, IExpandableProperty)
                If expandableValue IsNot Nothing Then
                    Return expandableValue.CollapsedValue
                End If
                Return String.Empty
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

End Namespace
