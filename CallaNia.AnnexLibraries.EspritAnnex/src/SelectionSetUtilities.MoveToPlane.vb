Imports Esprit
Imports EspritConstants

Partial Public Class SelectionSetUtilities

    ''' <summary>
    ''' Moves the objects of a set so that they stand on toPlane as they stood on fromPlane: the
    ''' host aligns from fromPlane to the active plane, so toPlane is active meanwhile.
    ''' </summary>
    Public Shared Sub MoveToPlane(selectionSet As SelectionSet, fromPlane As Plane, toPlane As Plane)
        Dim document As Document = selectionSet.Document
        Dim activePlane As Plane = document.ActivePlane
        document.ActivePlane = toPlane
        Try
            selectionSet.AlignPlane(fromPlane, espAlignPlaneMode.espAlignFromPlane)
        Finally
            document.ActivePlane = activePlane
        End Try
    End Sub

End Class
