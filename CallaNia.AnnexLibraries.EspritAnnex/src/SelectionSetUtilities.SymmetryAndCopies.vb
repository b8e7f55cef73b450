Imports Esprit

Partial Public Class SelectionSetUtilities

    ''' <summary>Mirrors the objects of the set in the XY plane of the work plane, as copies when asked.</summary>
    Public Shared Sub XYSymmetry(selectionSet As SelectionSet, plane As Plane, copy As Boolean)
        selectionSet.Mirror(plane, copy, False)
    End Sub

    ''' <summary>
    ''' Copies the objects of the set to every point of the feature, moved as the reference point
    ''' would be; the copies join the set when asked.
    ''' </summary>
    Public Shared Sub CopyAlongPtop(selectionSet As SelectionSet, referencePoint As Point, featurePtop As FeaturePtop, addCopiesToSelectionSet As Boolean)
        Dim originals = selectionSet.Cast(Of Object)().ToList()
        Dim copies As New List(Of Object)
        For Each item In featurePtop
            Dim target = TryCast(item, IPoint)
            If target Is Nothing Then Continue For
            Dim copySet = GetSelectionSet()
            copySet.AddCopiesToSelectionSet = True
            For Each original In originals
                copySet.Add(original)
            Next
            copySet.Translate(target.X - referencePoint.X, target.Y - referencePoint.Y, target.Z - referencePoint.Z, 1)
            copies.AddRange(copySet.Cast(Of Object)().Skip(originals.Count))
            RemoveSelectionSet(copySet)
        Next
        If addCopiesToSelectionSet Then
            For Each copy In copies
                selectionSet.Add(copy)
            Next
        End If
    End Sub

    ''' <summary>Takes the first count entries (the originals, before their copies) out of the set.</summary>
    Public Shared Sub RemoveOriginals(selectionSet As SelectionSet, count As Integer)
        For index As Integer = 1 To Math.Min(count, selectionSet.Count)
            selectionSet.Remove(1)
        Next
    End Sub

End Class
