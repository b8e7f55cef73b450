' Keeps one shared, bindable list of captured exceptions, each tagged with a machine and part file
' name. The longer AddItem overloads store the names they receive in shared fields, and the
' shorter overloads reuse those remembered names, so a caller sets the context once and then logs
' further exceptions briefly.
Imports System.ComponentModel

Public Class ExceptionLog

    Private Shared previousMachineName As String
    Private Shared previousPartFileName As String
    Public Shared ReadOnly Property Items As New BindingList(Of ExceptionLogItem)

    Public Shared Sub AddItem(machineName As String, partFileName As String, comment As String, ex As System.Exception)
        previousMachineName = machineName
        previousPartFileName = partFileName
        Items.Add(New ExceptionLogItem(machineName, partFileName, comment, ex))
    End Sub

    Public Shared Sub AddItem(partFileName As String, comment As String, ex As System.Exception)
        previousPartFileName = partFileName
        Items.Add(New ExceptionLogItem(previousMachineName, partFileName, comment, ex))
    End Sub

    Public Shared Sub AddItem(comment As String, ex As System.Exception)
        Items.Add(New ExceptionLogItem(previousMachineName, previousPartFileName, comment, ex))
    End Sub

    Public Shared Sub Clear()
        Items.Clear()
    End Sub

    Public Shared Sub ModifyLastComment(newComment As String)
        With Items
            ' Items must not be empty here. The comment is edited in place, and ResetBindings
            ' tells bound views to refresh.
            .Item(.Count - 1).Comment = newComment
            .ResetBindings()
        End With
    End Sub

End Class
