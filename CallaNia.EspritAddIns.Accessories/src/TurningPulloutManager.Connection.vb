Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class TurningPulloutManager

    ''' <summary>
    ''' Follows the active document: its new and modified operations get their insert pullout
    ''' moves, and the document's closing ends the following.
    ''' </summary>
    Friend Sub SetDocument()
        ' The close handler detaches every handler of the previously followed document, so a
        ' second call never leaves the old document followed or doubles the handlers.
        ActiveDocument_BeforeDocumentClose()
        activeDocument = EspritManager.Document
        ' With no document open, every field stays Nothing and nothing is followed.
        If activeDocument Is Nothing Then Return
        graphicsCollection = activeDocument.GraphicsCollection
        operations = activeDocument.PartOperations
        technologyUtility = CType(activeDocument.TechnologyUtility, EspritTechnology.TechnologyUtility)
        AddHandler graphicsCollection.OnCreate, AddressOf GraphicsCollection_OnCreate
        AddHandler technologyUtility.OnEdit, AddressOf TechnologyUtility_OnEdit
        AddHandler technologyUtility.OnCustomizeGui, AddressOf TechnologyUtility_OnCustomizeGui
        AddHandler technologyUtility.OnShutdown, AddressOf TechnologyUtility_OnShutdown
        ' OnModify goes through the flagged helper, so it is attached at most once per document.
        AddGraphicsCollectionOnModifyHandler()
        AddHandler EspritManager.Application.BeforeDocumentClose, AddressOf ActiveDocument_BeforeDocumentClose
    End Sub

    Private Sub ActiveDocument_BeforeDocumentClose()
        ' The checks let this run before any document was followed, as on the first SetDocument
        ' call.
        If graphicsCollection IsNot Nothing Then
            RemoveHandler graphicsCollection.OnCreate, AddressOf GraphicsCollection_OnCreate
            RemoveGraphicsCollectionOnModifyHandler()
        End If
        If technologyUtility IsNot Nothing Then
            RemoveHandler technologyUtility.OnEdit, AddressOf TechnologyUtility_OnEdit
            RemoveHandler technologyUtility.OnCustomizeGui, AddressOf TechnologyUtility_OnCustomizeGui
            RemoveHandler technologyUtility.OnShutdown, AddressOf TechnologyUtility_OnShutdown
        End If
        technologyUtility = Nothing
        ' The removal is skipped when there is no application.
        If EspritManager.Application IsNot Nothing Then RemoveHandler EspritManager.Application.BeforeDocumentClose, AddressOf ActiveDocument_BeforeDocumentClose
        graphicsCollection = Nothing
        operations = Nothing
        activeDocument = Nothing
    End Sub

    ''' <summary>
    ''' The page of a turning technology that takes pullouts opens: its pullout parameters are
    ''' loaded (from the saved defaults where the technology has none) for the page to show.
    ''' </summary>
    Private Sub TechnologyUtility_OnEdit(Technology As Object, TechEditType As EspritConstants.espTechEditType, ByRef Override As Boolean, ByRef ResultCode As Integer)
        ' TryCast gives Nothing for an object that is not a technology. A missing or invalid
        ' technology leaves both fields Nothing, so the later OnShutdown saves no settings.
        editedTechnology = TryCast(Technology, EspritTechnology.Technology)
        pulloutParameters = Nothing
        If editedTechnology Is Nothing OrElse Not IsValidTechnology(editedTechnology) Then
            editedTechnology = Nothing
            Return
        End If
        pulloutParameters = New TurningPulloutParameters(editedTechnology)
    End Sub

    ''' <summary>A page closed with OK keeps its pullout values as the defaults of the next ones.</summary>
    Private Sub TechnologyUtility_OnShutdown(Technology As Object, ResultCode As Integer)
        ' Only an OK result saves the values. Both fields are cleared either way, so the next page
        ' starts without parameters.
        If pulloutParameters IsNot Nothing AndAlso ResultCode = EspritConstants.espGuiReturnVal.espGUI_OK Then pulloutParameters.SaveSettings()
        editedTechnology = Nothing
        pulloutParameters = Nothing
    End Sub

    Private Sub AddGraphicsCollectionOnModifyHandler()
        ' The flag makes repeated calls harmless. RemoveGraphicsCollectionOnModifyHandler clears
        ' it, so the next document's collection can be followed.
        If graphicsCollection Is Nothing OrElse graphicsCollectionOnModifyHandlerAdded Then Return
        AddHandler graphicsCollection.OnModify, AddressOf GraphicsCollection_OnModify
        graphicsCollectionOnModifyHandlerAdded = True
    End Sub

    Private Sub RemoveGraphicsCollectionOnModifyHandler()
        ' Without a prior add this is a no-op, so the close handler may call it at any time.
        If graphicsCollection Is Nothing OrElse Not graphicsCollectionOnModifyHandlerAdded Then Return
        RemoveHandler graphicsCollection.OnModify, AddressOf GraphicsCollection_OnModify
        graphicsCollectionOnModifyHandlerAdded = False
    End Sub

End Class
