' Plain stand-in of the host CAM program's API (not the maker's code): the list that every
' stand-in collection keeps its items in. Items are numbered from 1, as the host's collections
' are; a String index finds the item by its Key or Name.

Namespace Esprit

  Public Class HostCollection
    Implements IEnumerable

    Protected ReadOnly _items As New List(Of Object)

    ''' <summary>What the collection holds; a view of another collection overrides it.</summary>
    Protected Overridable ReadOnly Property Items As IList(Of Object)
      Get
        Return _items
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        Return Items.Count
      End Get
    End Property

    Protected Function ItemAt(index As Object) As Object
      If TypeOf index Is String Then
        For Each item In Items
          If KeyOrName(item) = CStr(index) Then Return item
        Next
        Return Nothing
      End If
      Dim i As Integer = CInt(index)
      Dim list = Items
      If i < 1 OrElse i > list.Count Then Throw New ArgumentOutOfRangeException(NameOf(index))
      Return list(i - 1)
    End Function

    Protected Sub RemoveItem(index As Object)
      If TypeOf index Is String OrElse IsNumeric(index) Then
        _items.Remove(ItemAt(index))
      Else
        _items.Remove(index)
      End If
    End Sub

    Private Shared Function KeyOrName(item As Object) As String
      Dim p = item.GetType().GetProperty("Key")
      If p Is Nothing Then p = item.GetType().GetProperty("Name")
      If p Is Nothing Then Return Nothing
      Return CStr(p.GetValue(item))
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return Items.GetEnumerator()
    End Function

  End Class

  ''' <summary>What a collection of one kind of item shows (a stand-in helper).</summary>
  Partial Public Interface IHostCollection(Of T)
    Inherits IEnumerable
    Default ReadOnly Property Item(index As Object) As T
  End Interface

  ''' <summary>
  ''' A collection of one kind of item (a stand-in helper): Item gives it typed, Remove takes it out
  ''' by its index, key or itself.
  ''' </summary>
  Partial Public Class HostCollection(Of T)
    Inherits HostCollection
    Implements IHostCollection(Of T)

    Default Public ReadOnly Property Item(index As Object) As T Implements IHostCollection(Of T).Item
      Get
        Return CType(ItemAt(index), T)
      End Get
    End Property

    Public Overridable Sub Remove(index As Object)
      RemoveItem(index)
    End Sub
  End Class

End Namespace
