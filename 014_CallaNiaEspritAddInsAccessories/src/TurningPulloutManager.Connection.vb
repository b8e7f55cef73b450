Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class TurningPulloutManager

    ''' <summary>
    ''' Follows the active document: its new and modified operations get their insert pullout
    ''' moves, and the document's closing ends the following.
    ''' </summary>
    Friend Sub SetDocument()
        ActiveDocument_BeforeDocumentClose()
        activeDocument = EspritManager.Document
        If activeDocument Is Nothing Then Return
        graphicsCollection = activeDocument.GraphicsCollection
        operations = activeDocument.PartOperations
        AddHandler graphicsCollection.OnCreate, AddressOf GraphicsCollection_OnCreate
        AddGraphicsCollectionOnModifyHandler()
        AddHandler EspritManager.Application.BeforeDocumentClose, AddressOf ActiveDocument_BeforeDocumentClose
    End Sub

    Private Sub ActiveDocument_BeforeDocumentClose()
        If graphicsCollection IsNot Nothing Then
            RemoveHandler graphicsCollection.OnCreate, AddressOf GraphicsCollection_OnCreate
            RemoveGraphicsCollectionOnModifyHandler()
        End If
        If EspritManager.Application IsNot Nothing Then RemoveHandler EspritManager.Application.BeforeDocumentClose, AddressOf ActiveDocument_BeforeDocumentClose
        graphicsCollection = Nothing
        operations = Nothing
        activeDocument = Nothing
    End Sub

    Private Sub AddGraphicsCollectionOnModifyHandler()
        If graphicsCollection Is Nothing OrElse graphicsCollectionOnModifyHandlerAdded Then Return
        AddHandler graphicsCollection.OnModify, AddressOf GraphicsCollection_OnModify
        graphicsCollectionOnModifyHandlerAdded = True
    End Sub

    Private Sub RemoveGraphicsCollectionOnModifyHandler()
        If graphicsCollection Is Nothing OrElse Not graphicsCollectionOnModifyHandlerAdded Then Return
        RemoveHandler graphicsCollection.OnModify, AddressOf GraphicsCollection_OnModify
        graphicsCollectionOnModifyHandlerAdded = False
    End Sub

End Class
