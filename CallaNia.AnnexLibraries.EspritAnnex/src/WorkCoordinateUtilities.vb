Imports Esprit

''' <summary>The work coordinates of the active document.</summary>
Public Class WorkCoordinateUtilities

    Public Shared Function GetActiveWorkCoordinate() As WorkCoordinate
        Return EspritManager.Document?.ActiveWorkCoordinate
    End Function

End Class
