' Captures the state of a WinForms tree view as serializable data and rebuilds it later.
' TreeNodeData copies each node's text, check, expand and selection state and an integer tag,
' recursing through child nodes, while TreeViewData holds the top-level list. On restore,
' TryPopulateTree has each node's data build its TreeNode and collects all node data into one flat
' list. It then uses the TreeNode reference each data object keeps to reselect the saved
' selection.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Runtime.Serialization

<DataContract([Namespace]:="http://www.callania.com/xmlns")>
Public Class TreeNodeData

    Public Sub New(ByVal treeNode As TreeNode)
        _TreeNode = treeNode
        With treeNode
            Checked = .Checked
            IsExpanded = .IsExpanded
            IsSelected = .IsSelected
            ' Recurses through GetTreeNodeData, so the whole subtree is captured depth first.
            Nodes = GetTreeNodeData(.Nodes)
            ' Tag stays 0 when the node has no tag. Other tag objects go through their text, and
            ' TryParse sets Tag to 0 when that text is not an integer. For example, the tag "12"
            ' gives 12 and "abc" gives 0.
            If .Tag IsNot Nothing Then
                If TypeOf .Tag Is Int32 Then
                    Tag = CInt(.Tag)
                Else
                    Int32.TryParse(.Tag.ToString, Tag)
                End If
            End If
            Text = .Text
        End With
    End Sub

    <Browsable(False)>
    Public ReadOnly Property TreeNode As TreeNode
        Get
            Return _TreeNode
        End Get
    End Property

    ''' <summary>
    ''' Adds each child list to returnAllNodeData before building the children, so the list ends up
    ''' holding every descendant of this node. IsSelected is not applied here; the caller handles
    ''' selection.
    ''' </summary>
    Public Function ToTreeNode(ByVal returnAllNodeData As List(Of TreeNodeData)) As TreeNode
        Dim theTreeNode As New TreeNode(Text) With {.Checked = Checked, _
                                                    .Tag = Tag}
        If Nodes?.Any Then
            returnAllNodeData.AddRange(Nodes)
            Nodes.ForEach(Sub(n) theTreeNode.Nodes.Add(n.ToTreeNode(returnAllNodeData)))
        End If
        If IsExpanded Then theTreeNode.Expand()
        ' Keeps the new node so a caller can map data back to its TreeNode. After deserialization,
        ' _TreeNode is Nothing until this runs, because it is not a data member and
        ' DataContractSerializer does not run constructors.
        _TreeNode = theTreeNode
        Return theTreeNode
    End Function

#Region "Shared Methods"

    Public Shared Function GetTreeNodeData(ByVal treeNodeCollection As TreeNodeCollection) As List(Of TreeNodeData)
        Return (From treeNode As TreeNode In treeNodeCollection Select New TreeNodeData(treeNode)).ToList()
    End Function

#End Region

#Region "Public Instance Variables"

    <DataMember>
    Public Checked As Boolean

    <DataMember>
    Public IsExpanded As Boolean

    <DataMember>
    Public IsSelected As Boolean

    <DataMember>
    Public Nodes As List(Of TreeNodeData)

    <DataMember>
    Public Tag As Integer

    <DataMember>
    Public Text As String

#End Region

#Region "Private Instance Variables"

    Private _TreeNode As TreeNode

#End Region

End Class

<DataContract([Namespace]:="http://www.callania.com/xmlns")>
Public Class TreeViewData

    Public Sub New(ByVal treeView As TreeView)
        Nodes = TreeNodeData.GetTreeNodeData(treeView.Nodes)
    End Sub

    Public Function TryPopulateTree(ByVal treeView As TreeView, _
                                    ByRef returnAllNodeData As List(Of TreeNodeData)) As Boolean
        ' With no saved nodes, the function returns False and leaves returnAllNodeData unchanged.
        If Nodes?.Any Then
            With treeView
                ' Starts with the top-level data, and each ToTreeNode call appends descendants.
                ' The selected node found may therefore be at any depth, but top-level nodes are
                ' checked first.
                Dim theNodes As New List(Of TreeNodeData)(Nodes)
                Try
                    .BeginUpdate()
                    ' New nodes are added after any already in the tree.
                    Nodes.ForEach(Sub(n) .Nodes.Add(n.ToTreeNode(theNodes)))
                    Dim selectedData As TreeNodeData = theNodes.FirstOrDefault(Function(d) d.IsSelected)
                    If selectedData IsNot Nothing Then .SelectedNode = selectedData.TreeNode
                    Return True
                Catch ex As Exception
                    Return False
                Finally
                    ' Finally runs on both paths, so the caller always gets the collected list and
                    ' the tree always leaves update mode.
                    returnAllNodeData = theNodes
                    treeView.EndUpdate()
                End Try
            End With
        End If
    End Function

#Region "Public Instance Variables"

    <DataMember>
    Public Nodes As List(Of TreeNodeData)

#End Region

End Class
