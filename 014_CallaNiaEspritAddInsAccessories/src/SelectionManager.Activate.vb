Partial Class SelectionManager

    ''' <summary>Activates the selections named in the exchange file and shows them in the list.</summary>
    Private Sub ActivateSelections()
        Dim selectionNames As List(Of String) = Nothing
        If ActivateSelections(selectionNames) Then RefreshList(selectionNames.ToArray(), False, True)
    End Sub

End Class
