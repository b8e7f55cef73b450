Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Class ExpressionEditor

    ''' <summary>The window follows the active document's operations while it is open.</summary>
    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        ' The document and its graphics collection are kept in fields so that OnHandleDestroyed
        ' detaches from the same collection instance these handlers are attached to.
        document = EspritManager.Document
        graphicsCollection = document.GraphicsCollection
        AddHandler graphicsCollection.OnCreate, AddressOf graphicsCollection_OnCreate
        AddHandler graphicsCollection.OnDelete, AddressOf graphicsCollection_OnDelete
        AddHandler graphicsCollection.OnModify, AddressOf graphicsCollection_OnModify
        MyBase.OnHandleCreated(e)
    End Sub

    ''' <summary>Shown, the window lists the expressions in the display mode last used.</summary>
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        DisplayModeChanged(False)
    End Sub

    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        If graphicsCollection IsNot Nothing Then
            ' Each RemoveHandler pairs with an AddHandler in OnHandleCreated, so a recreated
            ' handle ends up with one subscription per event instead of handlers firing twice.
            RemoveHandler graphicsCollection.OnCreate, AddressOf graphicsCollection_OnCreate
            RemoveHandler graphicsCollection.OnDelete, AddressOf graphicsCollection_OnDelete
            RemoveHandler graphicsCollection.OnModify, AddressOf graphicsCollection_OnModify
        End If
        ' The handlers are removed before the base call, so no collection event reaches the window
        ' after its handle is gone.
        MyBase.OnHandleDestroyed(e)
    End Sub

End Class
