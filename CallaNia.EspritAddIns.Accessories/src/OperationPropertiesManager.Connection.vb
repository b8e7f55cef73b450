Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class OperationPropertiesManager

    ''' <summary>Follows the group of the active document: a grouped operation shows its advanced properties.</summary>
    Public Sub New()
        ' The group is kept in a field so that the close handler detaches from the same group this
        ' constructor subscribed to.
        document = EspritManager.Document
        group = document.Group
        AddHandler group.OnAdd, AddressOf group_OnAdd
        AddHandler EspritManager.Application.BeforeDocumentClose, AddressOf document_BeforeDocumentClose
    End Sub

    ''' <summary>
    ''' Adapts the OnAdd signature to group_OnChanged; the added objects and the digitized info are
    ''' not used.
    ''' </summary>
    Private Sub group_OnAdd(ByRef objects As Array, digitizedInfo As Object)
        group_OnChanged()
    End Sub

    Private Sub document_BeforeDocumentClose()
        ' The handler also removes itself, so a later document's close does not run it again, and
        ' clearing group makes a repeated call skip the group removal.
        If group IsNot Nothing Then RemoveHandler group.OnAdd, AddressOf group_OnAdd
        RemoveHandler EspritManager.Application.BeforeDocumentClose, AddressOf document_BeforeDocumentClose
        group = Nothing
    End Sub

    ''' <summary>Hides every property of the collection.</summary>
    Private Shared Sub HideAll(customProperties As EspritProperties.CustomProperties)
        ' The collection object itself is also treated as a CustomProperty and hidden, besides
        ' each item the loop visits.
        CType(customProperties, EspritProperties.CustomProperty).Visible = False
        For Each customProperty As EspritProperties.CustomProperty In customProperties
            customProperty.Visible = False
        Next
    End Sub

End Class
