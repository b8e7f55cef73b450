' Wraps each item of an Esprit selection set as a grid-bindable row with read-only Index, Type,
' Key and Solid Key properties. EspritSelectableObjects walks the set once when it is built and
' keeps the set, so that a row's index can later select that single item in the document's group.
' Each row classifies its item as a graphic object or a solid entity and fills its properties from
' the matching reference.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex

Friend Class EspritSelectableObject

    ''' <summary>
    ''' Holds the item's 1-based position in the selection set, the same number SelectElement passes
    ''' back to SelectionSet.Item.
    ''' </summary>
    Private _Index As Integer
    <[ReadOnly](True)>
    Public Property Index() As Integer
        Get
            Return _Index
        End Get
        Set(ByVal value As Integer)
            _Index = value
        End Set
    End Property

    Private _Type As String = String.Empty
    <[ReadOnly](True)>
    Public Property Type() As String
        Get
            Return _Type
        End Get
        Set(ByVal value As String)
            _Type = value
        End Set
    End Property

    Private _Key As String = String.Empty
    <[ReadOnly](True)>
    Public Property Key() As String
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
            _Key = value
        End Set
    End Property

    Private _SolidKey As String = String.Empty
    <[ReadOnly](True)>
    <DisplayName("Solid Key")>
    Public Property SolidKey() As String
        Get
            Return _SolidKey
        End Get
        Set(ByVal value As String)
            _SolidKey = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from grids by Browsable(False), and left Nothing unless the item is classified as a
    ''' graphic object.
    ''' </summary>
    <Browsable(False)>
    Public graphicObject As Esprit.IGraphicObject = Nothing

    <Browsable(False)>
    Public solidEntity As EspritSolids.ISolidEntity = Nothing

    Public Sub New(index As Integer, obj As Object)

        Me.Index = index

        ' Both fields are passed in and each branch reads one of them, so each branch relies on
        ' the call having set that reference; an item matching neither case keeps empty-string
        ' Key, Type and SolidKey.
        Select Case GraphicSelectionUtilities.GetEspritSelectableObjectType(obj, Me.graphicObject, Me.solidEntity)

            Case GraphicSelectionUtilities.EspritSelectableObjectType.graphicObject

                Me.Key = Me.graphicObject.Key
                Me.Type = TypeName(Me.graphicObject)
                ' A graphic object has no owning solid, so the column shows the literal "none".
                Me.SolidKey = "none"

            Case GraphicSelectionUtilities.EspritSelectableObjectType.solidEntity

                Me.Key = Me.solidEntity.Identity.ToString
                Me.Type = TypeName(Me.solidEntity)
                Me.SolidKey = SolidUtilities.GetSolidKey(Me.solidEntity)

        End Select

    End Sub

End Class

Friend Class EspritSelectableObjects

    Friend BindingList As New BindingList(Of EspritSelectableObject)
    ''' <summary>
    ''' Maps each bound property name to a column position, in the same shape SelectionProperties
    ''' accepts as displayIndices.
    ''' </summary>
    Friend ColumnOrder As New Dictionary(Of String, Integer) From
                             {{"Index", 0},
                              {"Type", 1},
                              {"Key", 2},
                              {"SolidKey", 3}}
    Friend _SelectionSet As Esprit.SelectionSet

    Friend Sub New(selectionSet As Esprit.SelectionSet)

        Me._SelectionSet = selectionSet

        With Me._SelectionSet

            ' Items are numbered 1 to Count, so an empty set leaves the list empty.
            For Index = 1 To .Count

                BindingList.Add(New EspritSelectableObject(Index, .Item(Index)))

            Next

        End With

    End Sub

    Public Sub SelectElement(ByVal index As Integer)

        ' Clearing first leaves only the chosen item in the group.
        With EspritAddIn.Document.Group
            .Clear()
            .Add(Me._SelectionSet.Item(index))
        End With

    End Sub

End Class
