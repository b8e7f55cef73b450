Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Class SelectionManager

    ''' <summary>Puts the contents of the saved selections highlighted in the list in place of the group.</summary>
    Private Sub ActivateSelections()
        Dim selectionNames As List(Of String) = GetSelectedSelectionNames()
        ignoreGroupOnChanged = True
        group.Clear()
        For Each selectionName As String In selectionNames
            SelectionsManager.ActivateSavedSelection(selectionName)
        Next
        RefreshList(selectionNames, False, True)
    End Sub

End Class
