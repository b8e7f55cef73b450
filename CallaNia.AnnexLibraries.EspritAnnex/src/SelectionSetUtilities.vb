Imports Esprit

''' <summary>Named and temporary selection sets of the active document.</summary>
Public Class SelectionSetUtilities

    ''' <summary>
    ''' A new temporary selection set (with a unique name) when no name is given; else the set
    ''' of that name, or a new one, named uniquely from it when asked.
    ''' </summary>
    Public Shared Function GetSelectionSet(Optional baseName As String = Nothing, Optional generateUniqueName As Boolean = False) As SelectionSet
        Dim selectionSets As SelectionSets = EspritManager.Document.SelectionSets
        If String.IsNullOrEmpty(baseName) Then Return selectionSets.Add(Guid.NewGuid().ToString())
        Dim name As String = baseName
        If generateUniqueName Then
            Dim i As Integer
            Do While Exists(selectionSets, name)
                i += 1
                name = baseName & i
            Loop
        ElseIf Exists(selectionSets, name) Then
            Return selectionSets.Item(name)
        End If
        Return selectionSets.Add(name)
    End Function

    Private Shared Function Exists(selectionSets As SelectionSets, name As String) As Boolean
        Return selectionSets.Cast(Of SelectionSet)().Any(Function(s) s.Name = name)
    End Function

    Public Shared Sub RemoveSelectionSet(selectionSet As SelectionSet)
        If selectionSet IsNot Nothing Then RemoveSelectionSet(selectionSet.Name)
    End Sub

    Public Shared Sub RemoveSelectionSet(name As String)
        Dim selectionSets As SelectionSets = EspritManager.Document?.SelectionSets
        If selectionSets IsNot Nothing AndAlso Exists(selectionSets, name) Then selectionSets.Remove(name)
    End Sub

    ''' <summary>Adds the objects of the document's group to the set and returns the set.</summary>
    Public Shared Function AddGroupToSelectionSet(selectionSet As SelectionSet) As SelectionSet
        selectionSet.AddGroup()
        Return selectionSet
    End Function

    ''' <summary>A temporary selection set holding the objects of the group.</summary>
    Public Shared Function GetGroupSelection() As SelectionSet
        Return AddGroupToSelectionSet(GetSelectionSet())
    End Function

End Class
