Imports Esprit
Imports EspritConstants

''' <summary>Builds the nodes that a synchronization of operations is made of.</summary>
Public Class SyncUtilities

    ''' <summary>
    ''' A node placed on an operation's element, or, when partOperation is Nothing, on a program
    ''' (part program or sub program) by its index.
    ''' </summary>
    Public Shared Function CreateSyncNode(syncPlacement As espSyncPlacement, elementIndex As Integer, partOperation As PartOperation, programIndex As Integer, subString As String) As ESPSYNCNODE
        Dim syncNode As New ESPSYNCNODE
        With syncNode
            .SyncPlacement = syncPlacement
            .ElementIndex = elementIndex
            .pIOperation = partOperation
            .ProgramIndex = programIndex
            .SubString = subString
        End With
        Return syncNode
    End Function

End Class
