' Two command-run handlers look up each command id in a lazily created list of tracked ids. They
' return straight away when the id is not in that list.
Imports ESPRIT.Tools
Imports EspritCommands
Imports CallaNia.EspritAddIns.MarshalEx

Public Class SelectionHistoryManager

    '--- Esprit Application
    Private eApplication As Esprit.Application

    '--- Current Document
    Private ReadOnly Property document As Esprit.Document

    Private ReadOnly selectionHistory As Dictionary(Of Integer, String)

    Private _TrackedCommands As List(Of Integer)
    ''' <summary>
    ''' The first read creates an empty list, so callers never get Nothing. While the list is empty,
    ''' Contains returns False for every command id.
    ''' </summary>
    Private ReadOnly Property TrackedCommands As List(Of Integer)
        Get
            If _TrackedCommands Is Nothing Then
                _TrackedCommands = New List(Of Integer)
            End If
            Return _TrackedCommands
        End Get
    End Property


    Private Sub eApplication_AfterCommandRun(nCmdId As Integer, nAuxId As Integer)
        ' Contains scans the list item by item.
        Dim isTrackedCommand As Boolean = TrackedCommands.Contains(nCmdId)
        If Not isTrackedCommand Then
            Return
        End If

    End Sub

    Private Sub eApplication_BeforeCommandRun(nCmdId As Integer, nAuxId As Integer, ByRef bOverride As Boolean)
        Dim isTrackedCommand As Boolean = TrackedCommands.Contains(nCmdId)
        If Not isTrackedCommand Then
            Return
        End If

    End Sub
End Class
