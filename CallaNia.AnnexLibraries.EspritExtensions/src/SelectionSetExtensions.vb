' Adds selection-set helpers: filling a set from the document's group, creating a throwaway set
' under a unique name, removing a set from its document by name, and looking one up without an
' exception escaping.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports Esprit

Public Module SelectionSetExtensions
    <Extension>
    <Obsolete("Implemented in ESPRIT API in ESPRIT 2016 and up.")>
    Public Function AddGroup(selectionSet As SelectionSet) As SelectionSet
        If selectionSet Is Nothing Then Throw New ArgumentNullException(NameOf(selectionSet))

        Dim activeDoc As IDualDocument = selectionSet.Document
        With activeDoc.Group
            Dim nNumObjects = .Count
            ' Walked by 1-based index from 1 to Count. An empty group adds nothing and returns the
            ' set unchanged.
            For nIndex = 1 To nNumObjects
                selectionSet.Add(.Item(nIndex), Missing.Value)
            Next
        End With

        Return selectionSet
    End Function

    <Extension()>
    Public Function GetTemporarySelectionSet(selectionSets As ISelectionSets) As SelectionSet
        ' A fresh GUID string as the name keeps the temporary set from colliding with existing
        ' names. RemoveMe can delete it by that name.
        Return selectionSets.Add(Guid.NewGuid.ToString())
    End Function

    <Extension()>
    Public Sub RemoveMe(selectionSet As ISelectionSet)
        Dim selectionSets As ISelectionSets = selectionSet.Document.SelectionSets
        selectionSets.Remove(selectionSet.Name)
    End Sub

    <Extension()>
    Public Function TryGetSelectionSet(selectionSets As ISelectionSets,
                                       name As String,
                                       Optional ByRef returnSelectionSet As SelectionSet = Nothing) As Boolean
        returnSelectionSet = Nothing
        ' Any exception from the indexer is swallowed, leaving Nothing, so the method reports
        ' False instead of throwing.
        Try
            returnSelectionSet = selectionSets(name)
        Catch ex As Exception
        End Try

        Return returnSelectionSet IsNot Nothing
    End Function
End Module
