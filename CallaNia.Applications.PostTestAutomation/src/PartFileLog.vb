' Maintains a shared, bindable log of part-file rows and tracks rows still being processed with a
' stack of their indexes. StartProcessing appends a row and pushes its index. The matching
' StopProcessing pops it, sets the final comment and leaves the finished row last. The AddItem
' overloads remember the latest machine and part names so that shorter overloads can reuse them.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class PartFileLog

    ''' <summary>
    ''' These are set by each overload that receives the name, and they stay Nothing until the first
    ''' such call.
    ''' </summary>
    Private Shared previousMachineName As String
    Private Shared previousPartFileName As String

    Public Shared ReadOnly ColumnHeaders() As String = {My.Resources.Resources.MachineName, My.Resources.Resources.PartFile, My.Resources.Resources.Comment}

    Private Shared ReadOnly processingIndex As New Stack(Of Integer)
    Public Shared ReadOnly Property Items As New BindingList(Of PartFileLogItem)

    Public Shared Sub AddItem(members() As String)
        previousMachineName = members(0)
        previousPartFileName = members(1)
        Items.Add(New PartFileLogItem(members))
    End Sub

    Public Shared Sub AddItem(machineName As String, partFileName As String, comment As String)
        previousMachineName = machineName
        previousPartFileName = partFileName
        Items.Add(New PartFileLogItem(machineName, partFileName, comment))
    End Sub

    Public Shared Sub AddItem(partFileName As String, comment As String)
        previousPartFileName = partFileName
        Items.Add(New PartFileLogItem(previousMachineName, partFileName, comment))
    End Sub

    Public Shared Sub AddItem(comment As String)
        ' Any exception thrown while adding is written to the application log as a warning,
        ' together with the comment, and is not rethrown.
        Try
            Items.Add(New PartFileLogItem(previousMachineName, previousPartFileName, comment))
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Warning, "AddItem: comment = " & comment)
        End Try
    End Sub

    Public Shared Sub Clear()
        Items.Clear()
        processingIndex.Clear()
    End Sub

    Public Shared Sub ModifyLastComment(newComment As String)
        With Items
            .Item(.Count - 1).Comment = newComment
            ' ResetItem raises an item-changed notification so that bound views redraw this row.
            ' Items must not be empty.
            .ResetItem(.Count - 1)
        End With
    End Sub

    Public Shared Sub StartProcessing(members() As String)
        processingIndex.Push(Items.Count)
        ' Two members means no comment was given, so the row shows the Processing text until it is
        ' stopped. A longer array supplies its own comment.
        If members.Count = 2 Then
            AddItem(members(0), members(1), My.Resources.Resources.Processing)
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
                If members.Count > 2 Then
                    completeComment = members(2)
                End If

                ' Example: with 3 rows, StartProcessing pushes 3 and adds row 3 (Count 4). If
                ' nothing followed, Peek gives 3, which equals Count-1, so the comment is edited
                ' in place and the index is popped. If one more row came (Count 5), 3 lies in 0 To
                ' 3 and the row moves to index 4.
                Select Case processingIndex.Peek()
                    Case .Count - 1
                        ModifyLastComment(completeComment)
                        processingIndex.Pop()
                    Case 0 To .Count - 2
                        StopProcessing(completeComment)
                End Select
            Else
                ' With nothing pending, the members are logged as an ordinary row and also become
                ' the remembered names.
                AddItem(members)
            End If
        End With
    End Sub

    Public Shared Function ToArray() As String(,)
        With Items
            Dim returnArray(.Count, 2) As String
            For i = 0 To .Count - 1
                With Items.Item(i)
                    returnArray(i, 0) = .MachineName
                    returnArray(i, 1) = .PartFileName
                    returnArray(i, 2) = .Comment
                End With
            Next
            Return returnArray
        End With
    End Function

    Private Shared Function TryGetFirstIndexOf(machineName As String, ByRef returnFirstIndex As Integer) As Boolean
        With Items
            For returnFirstIndex = 0 To .Count - 1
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
            ' The span runs from the machine's first row to its last, so rows of other machines
            ' between them are copied too. In i + + firstIndex, the second plus is unary.
            Dim totalLength = lastIndex - firstIndex
            ReDim returnArray(totalLength, 2)

            For i = 0 To totalLength
                With .Item(i + + firstIndex)
                    returnArray(i, 0) = .MachineName
                    returnArray(i, 1) = .PartFileName
                    returnArray(i, 2) = .Comment
                End With
            Next

            Return True
        End With
    End Function

End Class
