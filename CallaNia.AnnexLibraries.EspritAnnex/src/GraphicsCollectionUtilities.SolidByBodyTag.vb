Imports Esprit

Partial Public Class GraphicsCollectionUtilities

    ''' <summary>Finds the solid of the active document whose body has the tag given.</summary>
    Public Shared Function SolidExists(solidBodyTag As Integer, ByRef returnSolid As Solid) As Boolean
        ' Searches with the three-argument overload and keeps only the solid. The body found is
        ' discarded.
        Dim returnSolidBody As EspritSolids.SolidBody = Nothing
        Return SolidExists(solidBodyTag, returnSolid, returnSolidBody)
    End Function

    ''' <summary>
    ''' Runs the same search and keeps only the body.
    ''' </summary>
    Public Shared Function SolidExists(solidBodyTag As Integer, ByRef returnSolidBody As EspritSolids.SolidBody) As Boolean
        Dim returnSolid As Solid = Nothing
        Return SolidExists(solidBodyTag, returnSolid, returnSolidBody)
    End Function

    Public Shared Function SolidExists(solidBodyTag As Integer, ByRef returnSolid As Solid, ByRef returnSolidBody As EspritSolids.SolidBody) As Boolean
        ' Both outputs are cleared first, so a False result always leaves them Nothing.
        returnSolid = Nothing
        returnSolidBody = Nothing
        If EspritManager.GraphicsCollection Is Nothing Then Return False
        ' Solids are scanned in collection order and the first one whose body has the tag wins. A
        ' solid with no SolidBody is skipped rather than failing on .Tag.
        For Each solid As Solid In EspritManager.GraphicsCollection.OfType(Of Solid)()
            If solid.SolidBody IsNot Nothing AndAlso solid.SolidBody.Tag = solidBodyTag Then
                returnSolid = solid
                returnSolidBody = solid.SolidBody
                Return True
            End If
        Next
        Return False
    End Function

End Class
