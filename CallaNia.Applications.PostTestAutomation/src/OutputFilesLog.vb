' Maintains a shared, bindable log of output-file rows and tracks rows that are still being
' processed. StartProcessing appends a row and pushes its index onto a stack. The matching
' StopProcessing pops that index, sets the final comment and leaves the finished row last. Calls
' pair up in last-in, first-out order.
Imports System.ComponentModel

Public Class OutputFilesLog

    Public Shared ReadOnly ColumnHeaders() As String = {My.Resources.Resources.MachineName, My.Resources.Resources.PartName, My.Resources.Resources.PostFile, My.Resources.Resources.OutputType, My.Resources.Resources.Comment}

    ''' <summary>
    ''' Holds the Items indexes of rows that have been started but not yet stopped, with the most
    ''' recent on top.
    ''' </summary>
    Private Shared ReadOnly processingIndex As New Stack(Of Integer)
    Public Shared ReadOnly Property Items As New BindingList(Of OutputFileLogItem)

    Public Shared Sub AddItem(members() As String)
        Items.Add(New OutputFileLogItem(members))
    End Sub

    Public Shared Sub AddItem(machineName As String, partFileName As String, postFileName As String, outputTypeName As String, comment As String)
        Items.Add(New OutputFileLogItem(machineName, partFileName, postFileName, outputTypeName, comment))
    End Sub

    Public Shared Sub Clear()
        Items.Clear()
        processingIndex.Clear()
    End Sub

    Public Shared Sub ModifyLastComment(newComment As String)
        With Items
            .Item(.Count - 1).Comment = newComment
            ' OutputFileLogItem raises no change notifications, so ResetItem is what makes bound
            ' views redraw the row. Items must not be empty.
            .ResetItem(.Count - 1)
        End With
    End Sub

    Public Shared Sub StartProcessing(members() As String)
        processingIndex.Push(Items.Count)
        ' Four members means no comment was given, so the row shows the Processing text until it
        ' is stopped. Otherwise the array must carry its own comment at index 4.
        If members.Count = 4 Then
            AddItem(members(0), members(1), members(2), members(3), My.Resources.Resources.Processing)
        Else
            AddItem(members)
        End If
    End Sub

    Private Shared Sub StopProcessing(comment As String)
        With Items
            Dim startItemIndex = processingIndex.Pop()
            Dim startItem = .Item(startItemIndex)
            startItem.Comment = comment

            'Move item to end of collection
            .RemoveAt(startItemIndex)
            .Add(startItem)
            .ResetBindings()
        End With
    End Sub

    Public Shared Sub StopProcessing(members() As String)
        With Items
            If processingIndex.Any Then
                Dim completeComment = My.Resources.Resources.StatusProcessingCompleted
                If members.Count > 4 Then
                    completeComment = members(4)
                End If

                ' Example: with 5 rows, StartProcessing pushes 5 and adds row 5. If nothing else
                ' was added, Peek gives 5, which equals Count-1, so the comment is edited in
                ' place. If two rows came after it (Count 8), 5 falls in 0 To 6 and the row moves
                ' to index 7. An index at or beyond Count matches neither case.
                Select Case processingIndex.Peek()
                    Case .Count - 1
                        ModifyLastComment(completeComment)
                        processingIndex.Pop()
                    Case 0 To .Count - 2
                        StopProcessing(completeComment)
                End Select
            Else
                AddItem(members)
            End If
        End With
    End Sub

    Public Shared Function ToArray() As String(,)
        With Items
            Dim returnArray(.Count, 4) As String
            For i = 0 To .Count - 1
                With Items.Item(i)
                    returnArray(i, 0) = .MachineName
                    returnArray(i, 1) = .PartFileName
                    returnArray(i, 2) = .PostFileName
                    returnArray(i, 3) = .OutputType
                    returnArray(i, 4) = .Comment
                End With
            Next
            Return returnArray
        End With

    End Function

    Private Shared Function TryGetFirstIndexOf(machineName As String, ByRef returnFirstIndex As Integer) As Boolean
        With Items
            For returnFirstIndex = 0 To .Count - 1
                ' String.Equals here is an ordinal, case-sensitive comparison.
                If String.Equals(.Item(returnFirstIndex).MachineName, machineName) Then
                    Return True
                End If
            Next

            Return False
        End With

    End Function

    Private Shared Function TryGetLastIndexOf(machineName As String, ByRef returnLastIndex As Integer) As Boolean
        With Items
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
            ' Copies the whole span between the machine's first and last rows, so rows of other
            ' machines lying in between are included. For example, machines A, B, A give first 0,
            ' last 2 and a three-row result.
            Dim totalLength = lastIndex - firstIndex
            ReDim returnArray(totalLength, 4)

            For i = 0 To totalLength
                With .Item(i + firstIndex)
                    returnArray(i, 0) = .MachineName
                    returnArray(i, 1) = .PartFileName
                    returnArray(i, 2) = .PostFileName
                    returnArray(i, 3) = .OutputType
                    returnArray(i, 4) = .Comment
                End With
            Next

            Return True
        End With

    End Function

End Class
