''' <summary>
''' This is the browsable Item with Int32
''' </summary>
Public Class BrowsableItemsInt32
    Inherits BrowsableItems
    Implements IBrowsableItemsInt32

    ''' <summary>
    ''' This shadows the base Items. Through a BrowsableItems reference, callers get the IList
    ''' view of the same list.
    ''' </summary>
    Public Shadows ReadOnly Property Items() As List(Of Integer)
        Get
            Return _Items
        End Get
    End Property
    Protected Property _Items() As List(Of Integer)
        Get
            ' The cast throws InvalidCastException when untypedItems holds something other than a
            ' List(Of Integer). Nothing passes through unchanged.
            Return CType(MyBase.Items, List(Of Integer))
        End Get
        Set(ByVal Value As List(Of Integer))
            ' This writes the shared base storage, so both Items views see the new list.
            untypedItems = Value
        End Set
    End Property

End Class
