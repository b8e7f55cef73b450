''' <summary>
''' ItemType and Type are plain Integers, so nothing here limits them to defined values.
''' </summary>
Public Interface IBrowsableItems
    ReadOnly Property Description As String

    ReadOnly Property ItemDescription As String

    ReadOnly Property ItemType As Integer

    ReadOnly Property Parent As Object

    Property SelectedItemIndex As Integer

    ReadOnly Property [Type] As Integer
End Interface

''' <summary>
''' Browsable items whose Items are Int32 values.
''' </summary>
Public Interface IBrowsableItemsInt32
    Inherits IBrowsableItems
End Interface

''' <summary>
''' Browsable items whose Items are strings.
''' </summary>
Public Interface IBrowsableItemsString
    Inherits IBrowsableItems
End Interface
