Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Friend Class FreeFormFeatureCopier

    ''' <summary>Follows the solids created in the active document until it closes.</summary>
    Public Sub New()
        ' The graphics collection is kept in a field so that Disconnect detaches from the same
        ' instance this constructor subscribed to.
        activeDocument = EspritManager.Document
        graphicsCollection = activeDocument.GraphicsCollection
        AddHandler graphicsCollection.OnCreate, AddressOf graphicsCollection_OnCreate
        AddHandler EspritManager.Application.BeforeDocumentClose, AddressOf activeDocument_BeforeDocumentClose
    End Sub

    Friend Sub Disconnect()
        ' After a first Disconnect the field is Nothing, so a repeated call skips the collection
        ' removal.
        If graphicsCollection IsNot Nothing Then RemoveHandler graphicsCollection.OnCreate, AddressOf graphicsCollection_OnCreate
        RemoveHandler EspritManager.Application.BeforeDocumentClose, AddressOf activeDocument_BeforeDocumentClose
        graphicsCollection = Nothing
    End Sub

End Class
