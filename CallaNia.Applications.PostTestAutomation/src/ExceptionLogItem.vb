' Captures an exception as plain strings, plus the machine and part file it relates to, so a bound
' grid can show one row per exception without holding the exception object.
Imports System.ComponentModel

Public Class ExceptionLogItem
    <DisplayNameResource("MachineName")>
    <[ReadOnly](True)>
    Public Property MachineName As String
    <DisplayNameResource("PartName")>
    <[ReadOnly](True)>
    Public Property PartFileName As String
    ''' <summary>
    ''' The ReadOnly attribute only affects editing through component-model views, so code such as
    ''' ExceptionLog.ModifyLastComment can still set Comment directly.
    ''' </summary>
    <[ReadOnly](True)>
    Public Property Comment As String
    <DisplayNameResource("Message")>
    <[ReadOnly](True)>
    Public Property Message As String
    <DisplayNameResource("Source")>
    <[ReadOnly](True)>
    Public Property Source As String
    <DisplayNameResource("StackTrace")>
    <[ReadOnly](True)>
    Public Property StackTrace As String
    <DisplayNameResource("TargetSite")>
    <[ReadOnly](True)>
    Public Property TargetSite As String
    <DisplayNameResource("HelpLink")>
    <[ReadOnly](True)>
    Public Property HelpLink As String

    Public Sub New(machineName As String, partFileName As String, comment As String, ex As System.Exception)
        Me.MachineName = machineName
        Me.PartFileName = partFileName
        Me.Comment = comment

        With ex
            Me.Message = .Message
            Me.Source = .Source
            Me.StackTrace = .StackTrace
            ' TargetSite is a MethodBase, so it is stored as its ToString text.
            Me.TargetSite = .TargetSite.ToString()
            Me.HelpLink = .HelpLink
        End With
    End Sub
End Class
