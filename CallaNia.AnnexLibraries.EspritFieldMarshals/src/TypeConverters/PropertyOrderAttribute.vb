' Attribute that gives a property a sort key. PropertySorter places lower orders first, and
' properties without the attribute count as order 0.
Namespace TypeConverters

    <AttributeUsage(AttributeTargets.Property)>
    Public Class PropertyOrderAttribute
        Inherits Attribute

        Private _Order As Integer

        Public Sub New(ByVal order As Integer)
            _Order = order
        End Sub

        Public ReadOnly Property Order As Integer
            Get
                Return _Order
            End Get
        End Property

    End Class

End Namespace
