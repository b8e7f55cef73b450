' Holds one row of the post-processor log as three strings, filled either from named arguments or
' from a positional array.
Imports System.ComponentModel

Public Class PostProcessorLogItem
    <DisplayNameResource("MachineName")>
    <[ReadOnly](True)>
    Public Property MachineName As String
    <DisplayNameResource("PostFile")>
    <[ReadOnly](True)>
    Public Property PostFileName As String
    <[ReadOnly](True)>
    Public Property Comment As String

    Public Sub New(machineName As String, postFileName As String, comment As String)
        Me.MachineName = machineName
        Me.PostFileName = postFileName
        Me.Comment = comment
    End Sub

    ''' <summary>
    ''' Uses members(0) to members(2) by position, so the array needs at least three elements.
    ''' </summary>
    Public Sub New(members() As String)
        Me.MachineName = members(0)
        Me.PostFileName = members(1)
        Me.Comment = members(2)
    End Sub
End Class
