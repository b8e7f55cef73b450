Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Class SelectionManager

    ''' <summary>The window follows the active document's group while it is open.</summary>
    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        document = EspritManager.Document
        group = document.Group
        AddHandler group.OnAdd, AddressOf group_OnAdd
        MyBase.OnHandleCreated(e)
    End Sub

    ''' <summary>Shown, the window lists the document's saved selections and follows their changes.</summary>
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        RefreshList(Nothing, False)
    End Sub

    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        If group IsNot Nothing Then RemoveHandler group.OnAdd, AddressOf group_OnAdd
        MyBase.OnHandleDestroyed(e)
    End Sub

    Private Sub group_OnAdd(ByRef objects As Array, digitizedInfo As Object)
        group_OnChanged()
    End Sub

End Class
