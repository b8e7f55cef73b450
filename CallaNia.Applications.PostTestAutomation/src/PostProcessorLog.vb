' Keeps a shared, bindable log of post-processor rows, each holding a machine name, a post file
' name and a comment. The AddItem overloads record the latest machine and post file names in
' shared fields so that the shorter overloads can reuse them. ToArray and TryGetArray turn rows
' into three-column string grids in ColumnHeaders order.
Imports System.ComponentModel

Public Class PostProcessorLog

    ''' <summary>
    ''' These are Nothing until an overload that takes the name has run. The one-argument AddItem
    ''' then copies both remembered values.
    ''' </summary>
    Private Shared previousMachineName As String
    Private Shared previousPostFileName As String

    Public Shared ReadOnly ColumnHeaders() As String = {My.Resources.Resources.MachineName, My.Resources.Resources.PostFile, My.Resources.Resources.Comment}

    Public Shared ReadOnly Property Items As New BindingList(Of PostProcessorLogItem)

    ''' <summary>
    ''' Reads members(0) and members(1) as the remembered names. PostProcessorLogItem also reads
    ''' members(2), so three elements are needed.
    ''' </summary>
    Public Shared Sub AddItem(members() As String)
        previousMachineName = members(0)
        previousPostFileName = members(1)
        Items.Add(New PostProcessorLogItem(members))
    End Sub

    Public Shared Sub AddItem(machineName As String, postFileName As String, comment As String)
        previousMachineName = machineName
        previousPostFileName = postFileName
        Items.Add(New PostProcessorLogItem(machineName, postFileName, comment))
    End Sub

    Public Shared Sub AddItem(postFileName As String, comment As String)
        previousPostFileName = postFileName
        Items.Add(New PostProcessorLogItem(previousMachineName, postFileName, comment))
    End Sub

    Public Shared Sub AddItem(comment As String)
        Items.Add(New PostProcessorLogItem(previousMachineName, previousPostFileName, comment))
    End Sub

    Public Shared Sub Clear()
        Items.Clear()
    End Sub

    Public Shared Sub ModifyLastComment(newComment As String)
        With Items
            .Item(.Count - 1).Comment = newComment
            ' PostProcessorLogItem raises no property notifications, so ResetItem is what tells
            ' bound views this row changed. Items must not be empty.
            .ResetItem(.Count - 1)
        End With
    End Sub

    Public Shared Function ToArray() As String(,)
        With Items
            Dim returnArray(.Count, 2) As String
            For i = 0 To .Count - 1
                With Items.Item(i)
                    returnArray(i, 0) = .MachineName
                    returnArray(i, 1) = .PostFileName
                    returnArray(i, 2) = .Comment
                End With
            Next
            Return returnArray
        End With
    End Function

    Private Shared Function TryGetFirstIndexOf(machineName As String, ByRef returnFirstIndex As Integer) As Boolean
        With Items
            For returnFirstIndex = 0 To .Count - 1
                ' This is an ordinal, case-sensitive match. The loop variable is the ByRef result,
                ' so on success the caller receives the matched index.
                If String.Equals(.Item(returnFirstIndex).MachineName, machineName) Then
                    Return True
                End If
            Next

            Return False
        End With
    End Function

    Private Shared Function TryGetLastIndexOf(machineName As String, ByRef returnLastIndex As Integer) As Boolean
        With Items
            ' Scanning backward makes the first hit the machine's last row.
            For returnLastIndex = .Count - 1 To 0 Step -1
                If String.Equals(.Item(returnLastIndex).MachineName, machineName) Then
                    Return True
                End If
            Next

            Return False
        End With
    End Function

    Public Shared Function TryGetArray(machineName As String, ByRef returnArray(,) As String) As Boolean
        Dim firstIndex = 0
        Dim lastIndex = 0
        If Not TryGetFirstIndexOf(machineName, firstIndex) Then
            Return False
        ElseIf Not TryGetLastIndexOf(machineName, lastIndex) Then
            Return False
        End If

        With Items
            ' Example: machines A, B, A, C give first 0 and last 2 for A. So totalLength is 2, and
            ' the ReDim upper bound yields three rows, including B's row between them.
            Dim totalLength = lastIndex - firstIndex
            ReDim returnArray(totalLength, 2)

            For i = 0 To totalLength
                With .Item(i + + firstIndex)
                    returnArray(i, 0) = .MachineName
                    returnArray(i, 1) = .PostFileName
                    returnArray(i, 2) = .Comment
                End With
            Next

            Return True
        End With
    End Function
End Class
