' Abstract base that exposes a description, an item description, an untyped item list, two integer
' type codes, a parent object and a selected index through IBrowsableItems. Derived classes fill
' the protected fields directly, and all members except SelectedItemIndex are read-only from
' outside.
Imports System
Imports System.ComponentModel
Imports System.Resources
''' <summary>
''' This is a browsable items class in the CallaNia.AnnexLibraries.EspritFieldMarshals namespace. 
''' </summary>
Public MustInherit Class BrowsableItems
    Implements IBrowsableItems

    Public ReadOnly Property Description() As String Implements IBrowsableItems.Description
        Get
            Return _Description
        End Get
    End Property
    Protected _Description As String
    Public ReadOnly Property ItemDescription() As String Implements IBrowsableItems.ItemDescription
        Get
            Return _ItemDescription
        End Get
    End Property
    Protected _ItemDescription As String
    ''' <summary>
    ''' This is the list in untypedItems, seen as an IList. The derived typed Items properties return the same
    ''' list object.
    ''' </summary>
    Public ReadOnly Property Items() As IList
        Get
            Return untypedItems
        End Get
    End Property
    ''' <summary>
    ''' Kept untyped so each derived class can store a list of its own element type here; nothing in
    ''' this class checks what is assigned.
    ''' </summary>
    Protected untypedItems As IList
    Public ReadOnly Property ItemType() As Integer Implements IBrowsableItems.ItemType
        Get
            Return _ItemType
        End Get
    End Property
    Protected _ItemType As Integer
    ''' <summary>
    ''' Browsable(False) hides Parent and SelectedItemIndex from property grids while keeping them
    ''' reachable in code.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property Parent() As Object Implements IBrowsableItems.Parent
        Get
            Return _Parent
        End Get
    End Property
    Protected _Parent As Object
    <Browsable(False)> Public Property SelectedItemIndex() As Integer Implements IBrowsableItems.SelectedItemIndex
        Get
            Return _SelectedItemIndex
        End Get
        Set(ByVal Value As Integer)
            ' Any integer is stored as given; nothing here relates it to the length of Items.
            _SelectedItemIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' Private, unlike the other backing fields, so derived classes must also go through the
    ''' property.
    ''' </summary>
    Private _SelectedItemIndex As Integer
    Public ReadOnly Property Type() As Integer Implements IBrowsableItems.Type
        Get
            Return _Type
        End Get
    End Property
    Protected _Type As Integer
End Class
