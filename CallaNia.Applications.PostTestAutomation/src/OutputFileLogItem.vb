' Holds one row of the output-file log as strings: machine, part file, post file, output type and
' comment. A row is built either from separate arguments or from a positional string array.
Imports System.ComponentModel

Public Class OutputFileLogItem
    <DisplayNameResource("MachineName")>
    <[ReadOnly](True)>
    Public Property MachineName As String
    <DisplayNameResource("PartName")>
    <[ReadOnly](True)>
    Public Property PartFileName As String
    <DisplayNameResource("PostFile")>
    <[ReadOnly](True)>
    Public Property PostFileName As String
    <DisplayNameResource("OutputType")>
    <[ReadOnly](True)>
    Public Property OutputType As String
    <[ReadOnly](True)>
    Public Property Comment As String

    Public Sub New(machineName As String, partFileName As String, postFileName As String, outputTypeName As String, comment As String)
        Me.MachineName = machineName
        Me.PartFileName = partFileName
        Me.PostFileName = postFileName
        Me.OutputType = outputTypeName
        Me.Comment = comment
    End Sub

    ''' <summary>
    ''' Reads members(0) through members(4) in that order, so the array needs at least five
    ''' elements. Any extra elements are ignored.
    ''' </summary>
    Public Sub New(members() As String)
        Me.MachineName = members(0)
        Me.PartFileName = members(1)
        Me.PostFileName = members(2)
        Me.OutputType = members(3)
        Me.Comment = members(4)
    End Sub
End Class
