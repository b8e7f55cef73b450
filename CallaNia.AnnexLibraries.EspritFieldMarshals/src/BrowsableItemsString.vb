Public Class BrowsableItemsString
    Inherits BrowsableItems
    Implements IBrowsableItemsString

    ''' <summary>
    ''' This shadows the base Items; it is the same list object seen as List(Of String).
    ''' </summary>
    Public Shadows ReadOnly Property Items() As List(Of String)
        Get
            Return _Items
        End Get
    End Property
    Protected Property _Items() As List(Of String)
        Get
            ' The cast throws InvalidCastException when untypedItems holds any other list type.
            ' Nothing passes through unchanged.
            Return CType(MyBase.Items, List(Of String))
        End Get
        Set(ByVal Value As List(Of String))
            ' This writes the shared base storage used by both Items views.
            untypedItems = Value
        End Set
    End Property
End Class
