' Expandable converter that lists an object's properties ordered by PropertyOrderAttribute, then
' by name.
Imports System.ComponentModel

Namespace TypeConverters

    Public Class PropertySorter
        Inherits ExpandableObjectConverter

        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributes As Attribute()) As PropertyDescriptorCollection
            ' The descriptors come from TypeDescriptor with the caller's attribute filter, so the
            ' sort only arranges properties that already passed that filter.
            Dim descriptors As PropertyDescriptorCollection = TypeDescriptor.GetProperties(value, attributes)
            Dim orderedProperties As New List(Of PropertyOrderPair)
            Dim propertyNames As String()
            For Each descriptor As PropertyDescriptor In descriptors
                Dim orderAttributeBase As Attribute = descriptor.Attributes(GetType(PropertyOrderAttribute))
                If orderAttributeBase IsNot Nothing Then
                    Dim orderAttribute As PropertyOrderAttribute = CType(orderAttributeBase, PropertyOrderAttribute)
                    orderedProperties.Add(New PropertyOrderPair(descriptor.Name, orderAttribute.Order))
                Else
                    ' Unmarked properties take order 0, so they come after negative orders and
                    ' before positive ones.
                    orderedProperties.Add(New PropertyOrderPair(descriptor.Name, 0))
                End If
            Next
            orderedProperties.Sort()
            propertyNames = orderedProperties.Select(Function(item) item.Name).ToArray
            ' Sort(String()) places the named descriptors in the array's order. For example,
            ' orders Z=0, A=2 and B=1 give Z, B, A.
            Return descriptors.Sort(propertyNames.ToArray)
        End Function

    End Class

End Namespace
