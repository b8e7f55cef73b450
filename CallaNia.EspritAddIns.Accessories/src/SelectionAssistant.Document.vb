Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritSolids

Partial Class SelectionAssistant

    ''' <summary>
    ''' The window follows the active document's group while it is open: it starts with no base
    ''' element and offers the solid entity kinds as filters.
    ''' </summary>
    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        document = EspritManager.Document
        group = document.Group
        baseElements = New Dictionary(Of String, SolidEntity)
        elementKeys = New List(Of String)
        cboFilter.DisplayMember = "Value"
        cboFilter.ValueMember = "Key"
        cboFilter.DataSource = SelectionFilterDescriptions.ToList()
        AddHandler group.OnAdd, AddressOf group_OnAdd
        MyBase.OnHandleCreated(e)
    End Sub

    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        If group IsNot Nothing Then RemoveHandler group.OnAdd, AddressOf group_OnAdd
        MyBase.OnHandleDestroyed(e)
    End Sub

    Private Sub group_OnAdd(ByRef objects As Array, digitizedInfo As Object)
        group_OnChanged()
    End Sub

End Class
