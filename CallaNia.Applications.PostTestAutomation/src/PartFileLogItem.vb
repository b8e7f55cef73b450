' A read-only log row holding a machine name, a part file name and a comment.
Imports System.ComponentModel

Public Class PartFileLogItem
	<DisplayNameResource("MachineName", False)>
	<[ReadOnly](True)>
	Public Property MachineName As String
	<DisplayNameResource("PartFile", False)>
	<[ReadOnly](True)>
	Public Property PartFileName As String
	<[ReadOnly](True)>
	Public Property Comment As String
	Public Sub New(machineName As String, partFileName As String, comment As String)
		Me.MachineName = machineName
		Me.PartFileName = partFileName
		Me.Comment = comment
	End Sub
	''' <summary>
	''' Reads the first three entries in that order. A shorter array throws
	''' IndexOutOfRangeException.
	''' </summary>
	Public Sub New(members As String())
		MachineName = members(0)
		PartFileName = members(1)
		Comment = members(2)
	End Sub
End Class
