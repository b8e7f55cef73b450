Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.EspritAnnex.GraphicsCollectionUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.SyncUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex

<DataContract([Namespace]:="http://www.callania.com/xmlns")> _
Public Class SyncsData
    Inherits SerializableDataWrapper(Of Esprit.Syncs, SyncsData)

    Public Sub New()
        Items = New List(Of SyncData)()
    End Sub

    Public Sub New(ByVal syncs As Esprit.Syncs)
        Items = New List(Of SyncData)()

        AssignFrom(syncs)
    End Sub

    Public Overrides Sub AssignFrom(ByVal syncs As Esprit.Syncs)
        With Me._Items
            For Each sync As Esprit.Sync In syncs
                .Add(New SyncData(sync))
            Next
        End With

    End Sub

    ''' <summary>
    ''' Rebuilds every stored sync against the target document. A node with a non-blank OperationKey
    ''' that resolves through PartOperationExists is tied to that operation. Any other node is kept
    ''' only for part-program or sub-program placement, where its ProgramIndex is used; nodes with
    ''' other placements are dropped. Existing entries in syncs are left in place.
    ''' </summary>
    Public Sub AppendTo(ByVal syncs As Esprit.Syncs, ByVal document As Esprit.Document, Optional ByVal excludeSuppressedOperationSyncs As Boolean = False)

        For Each syncData As SyncData In Me._Items

            ' The node list is built fresh for each sync, so one sync's nodes never leak into the
            ' next.
            Dim syncNodes As New List(Of Esprit.ESPSYNCNODE)

            For Each syncNodeData As SyncNodeData In syncData.Nodes

                Dim partOperation As Esprit.PartOperation = Nothing
                Dim syncNode As Esprit.ESPSYNCNODE? = Nothing

                With syncNodeData
                    If Not String.IsNullOrWhiteSpace(.OperationKey) _
                            AndAlso PartOperationExists(document, .OperationKey, partOperation) Then

                        ' When excluding suppressed operations, one suppressed node discards the
                        ' whole sync, not just that node. Clearing the list makes the count check
                        ' below fail, so nothing is added.
                        If excludeSuppressedOperationSyncs Then
                            If partOperation.Suppress Then
                                syncNodes.Clear()
                                Exit For
                            End If
                        End If

                        ' When the node is tied to an operation, the program index is passed as 0
                        ' and the stored ProgramIndex is ignored.
                        syncNode = CreateSyncNode(.SyncPlacement, .ElementIndex, partOperation, 0, .SubString)

                    Else

                        Select Case .SyncPlacement
                            Case EspritConstants.espSyncPlacement.espSyncPlacementPartProgram, _
                                 EspritConstants.espSyncPlacement.espSyncPlacementSubProgram

                                syncNode = CreateSyncNode(.SyncPlacement, .ElementIndex, Nothing, .ProgramIndex, .SubString)

                        End Select

                    End If
                End With

                ' Nothing here means the node matched no case above, so it is skipped.
                If syncNode.HasValue Then
                    syncNodes.Add(syncNode.Value)
                End If

            Next

            ' Add sync to collection
            If syncNodes.Count > 1 Then
                syncs.Add(syncData.SyncCodeID, syncNodes.ToArray)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Intentionally a no-op. Rebuilding needs the document to resolve operation keys, which this
    ''' signature cannot supply.
    ''' </summary>
    <Obsolete("Must use Overloads CopyTo as work around because Syncs collection does not have Document property.")> _
    Public Overrides Sub CopyTo(ByRef syncs As Esprit.Syncs)

    End Sub

    ''' <summary>
    ''' Replaces the collection's contents instead of merging into them. Suppressed-operation syncs
    ''' are kept because AppendTo is called with its default.
    ''' </summary>
    Public Overloads Sub CopyTo(ByRef syncs As Esprit.Syncs, ByVal document As Esprit.Document)

        ' clear the syncs collection
        With syncs
            ' Removes by 1-based index from the end, so each removal leaves the remaining lower
            ' indices unchanged.
            For i As Integer = .Count To 1 Step -1
                .Remove(i)
            Next
        End With

        AppendTo(syncs, document)

    End Sub

    ''' <summary>
    ''' The getter reports the item count. The setter discards its value, so a deserialized Count
    ''' never disagrees with Items.
    ''' </summary>
    <DataMember()> _
    Public Property Count As Integer
        Get
            Return _Items.Count
        End Get
        Set(value As Integer)
        End Set
    End Property

    <DataMember()> _
    Public Property Items As List(Of SyncData)

End Class

<DataContract([Namespace]:="http://www.callania.com/xmlns")> _
Public Class SyncData
    Inherits SerializableDataWrapper(Of Esprit.Sync, SyncData)

    Public Sub New()
        Nodes = New List(Of SyncNodeData)()
    End Sub

    Public Sub New(ByVal sync As Esprit.Sync)
        Nodes = New List(Of SyncNodeData)()

        AssignFrom(sync)
    End Sub

    ''' <summary>
    ''' Nodes are appended, not replaced, so calling this on an already filled instance duplicates
    ''' nodes.
    ''' </summary>
    Public Overrides Sub AssignFrom(ByVal sync As Esprit.Sync)
        With Me._Nodes
            For Each syncNode As Esprit.ESPSYNCNODE In sync.Nodes
                .Add(New SyncNodeData(syncNode))
            Next
        End With
        Me.SyncCodeID = sync.SyncCodeID

    End Sub

    ''' <summary>
    ''' Intentionally a no-op. Rebuilding goes through SyncsData so operation keys can be resolved
    ''' against a document.
    ''' </summary>
    <Obsolete("Must use CopyTo method on SyncsData class.")> _
    Public Overrides Sub CopyTo(ByRef sync As Esprit.Sync)

    End Sub

    <DataMember()> _
    Public Property Nodes As List(Of SyncNodeData)

    <DataMember()> _
    Public Property SyncCodeID As Integer

End Class

<DataContract([Namespace]:="http://www.callania.com/xmlns")> _
Public Class SyncNodeData
    Inherits SerializableDataWrapper(Of Esprit.ESPSYNCNODE, SyncNodeData)

    Public Sub New()
    End Sub

    Public Sub New(ByVal syncNode As Esprit.ESPSYNCNODE)
        AssignFrom(syncNode)
    End Sub

    Public Overrides Sub AssignFrom(ByVal syncNode As Esprit.ESPSYNCNODE)
        Me._ElementIndex = syncNode.ElementIndex
        ' A node without an operation leaves OperationKey unset. AppendTo then treats the node as
        ' a program-level sync.
        If syncNode.pIOperation IsNot Nothing Then
            Me._OperationKey = syncNode.pIOperation.Key
        End If
        Me._ProgramIndex = syncNode.ProgramIndex
        Me._SubString = syncNode.SubString
        Me._SyncPlacement = syncNode.SyncPlacement
    End Sub

    ''' <summary>
    ''' The operation reference is not written back, because only its key is stored. Reattaching the
    ''' operation happens in SyncsData.AppendTo.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef syncNode As Esprit.ESPSYNCNODE)
        syncNode.ElementIndex = Me.ElementIndex
        syncNode.ProgramIndex = Me.ProgramIndex
        syncNode.SubString = Me.SubString
        syncNode.SyncPlacement = Me.SyncPlacement
    End Sub

    <DataMember(Order:=1), DisplayNameResource("ProgramIndex", False)> _
    Public Property ProgramIndex As Integer

    <DataMember(Order:=2), DisplayNameResource("Placement", False)> _
    Public Property SyncPlacement As EspritConstants.espSyncPlacement

    ''' <summary>
    ''' Marked read-only for property editors because the key only identifies an existing operation.
    ''' </summary>
    <DataMember(Order:=3), DisplayNameResource("OperationKey", False), System.ComponentModel.[ReadOnly](True)> _
    Public Property OperationKey As String

    <DataMember(Order:=4), DisplayNameResource("ElementIndex", False)> _
    Public Property ElementIndex As Integer

    <DataMember(Order:=5), DisplayNameResource("SubString", False)> _
    Public Property SubString As String

End Class
