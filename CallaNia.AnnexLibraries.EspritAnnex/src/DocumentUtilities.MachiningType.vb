Imports EspritConstants

Partial Public Class DocumentUtilities

    ''' <summary>True when the active document is set up for wire EDM machining.</summary>
    Public Shared Function IsEDMDocument() As Boolean
        Return EspritManager.Document.MachiningType = espMachiningType.espMachiningTypeWireEDM
    End Function

End Class
