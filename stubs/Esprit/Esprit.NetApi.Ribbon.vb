' Plain stand-in of the host CAM program's API (not the maker's code): the ribbon of the host
' window, kept in memory: tabs by key, their groups, and the buttons added to the groups.

Namespace ESPRIT.NetApi.Ribbon

  Partial Public Interface IRibbon
    ReadOnly Property Tabs As IRibbonTabs
    Function FindRibbonTab(key As String) As IRibbonTab
  End Interface

  Partial Public Interface IRibbonTabs
    Inherits IEnumerable(Of IRibbonTab)
    Default ReadOnly Property Item(key As String) As IRibbonTab
    Function Add(key As String, caption As String) As IRibbonTab
    Sub Activate(key As String)
  End Interface

  Partial Public Interface IRibbonTab
    ReadOnly Property Key As String
    Property Caption As String
    ReadOnly Property Groups As IRibbonGroups
    Property Visible As Boolean
  End Interface

  Partial Public Interface IRibbonGroups
    Inherits IEnumerable(Of IRibbonGroup)
    Function Contains(key As String) As Boolean
    Function Add(key As String, caption As String) As IRibbonGroup
    Sub Remove(key As String)
  End Interface

  Partial Public Interface IRibbonItems
    Function AddButton(key As String, caption As String, largeButton As Boolean, icon As Object) As IRibbonButton
    Function AddSplitButton(key As String, largeButton As Boolean, buttonInfo As Object) As IRibbonSplitButton
  End Interface

  Partial Public Interface IRibbonGroup
    Inherits IRibbonItems
    ReadOnly Property Key As String
    Property Caption As String
    ReadOnly Property Parent As IRibbonTab
  End Interface

  Partial Public Interface IRibbonButton
    ReadOnly Property Key As String
    Property Caption As String
  End Interface

  Partial Public Interface IRibbonButtonInfo
    Property Caption As String
    Property Icon As Object
    Property Key As String
  End Interface

  Partial Public Interface IRibbonSplitButton
    Inherits IRibbonButton
    ReadOnly Property Buttons As List(Of IRibbonButtonInfo)
  End Interface

  Partial Public Class RibbonButtonInfo
    Implements IRibbonButtonInfo
    Public Property Caption As String Implements IRibbonButtonInfo.Caption
    Public Property Icon As Object Implements IRibbonButtonInfo.Icon
    Public Property Key As String Implements IRibbonButtonInfo.Key
  End Class

  ''' <summary>The ribbon the stand-in application hands out (a stand-in class).</summary>
  Partial Public Class RibbonStandIn
    Implements IRibbon

    Public ReadOnly Property Tabs As IRibbonTabs = New RibbonTabs() Implements IRibbon.Tabs

    Public Function FindRibbonTab(key As String) As IRibbonTab Implements IRibbon.FindRibbonTab
      Return Tabs.FirstOrDefault(Function(t) t.Key = key)
    End Function
  End Class

  Public Class RibbonTabs
    Implements IRibbonTabs

    Private ReadOnly _tabs As New List(Of IRibbonTab)

    Public Property ActiveTab As IRibbonTab

    Default Public ReadOnly Property Item(key As String) As IRibbonTab Implements IRibbonTabs.Item
      Get
        Dim tab = _tabs.FirstOrDefault(Function(t) t.Key = key)
        If tab Is Nothing Then Throw New ArgumentException("No ribbon tab " & key)
        Return tab
      End Get
    End Property

    Public Function Add(key As String, caption As String) As IRibbonTab Implements IRibbonTabs.Add
      Dim tab = New RibbonTab(key, caption)
      _tabs.Add(tab)
      Return tab
    End Function

    ''' <summary>
    ''' Activate here only records the tab in ActiveTab, while the host's ribbon brings that tab to
    ''' the front for the user.
    ''' </summary>
    Public Sub Activate(key As String) Implements IRibbonTabs.Activate
      ActiveTab = Item(key)
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of IRibbonTab) Implements IEnumerable(Of IRibbonTab).GetEnumerator
      Return _tabs.GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return _tabs.GetEnumerator()
    End Function
  End Class

  Public Class RibbonTab
    Implements IRibbonTab, IRibbonGroups

    Private ReadOnly _groups As New List(Of IRibbonGroup)

    Public Sub New(key As String, caption As String)
      Me.Key = key
      Me.Caption = caption
    End Sub

    Public ReadOnly Property Key As String Implements IRibbonTab.Key
    Public Property Caption As String Implements IRibbonTab.Caption
    ''' <summary>
    ''' Visible is only stored here, and nothing is hidden when it is turned off, whereas the host's
    ''' ribbon hides a tab that is not visible.
    ''' </summary>
    Public Property Visible As Boolean = True Implements IRibbonTab.Visible

    Public ReadOnly Property Groups As IRibbonGroups Implements IRibbonTab.Groups
      Get
        Return Me
      End Get
    End Property

    Public Function Contains(key As String) As Boolean Implements IRibbonGroups.Contains
      Return _groups.Any(Function(g) g.Key = key)
    End Function

    Public Function Add(key As String, caption As String) As IRibbonGroup Implements IRibbonGroups.Add
      Dim group = New RibbonGroup(Me, key, caption)
      _groups.Add(group)
      Return group
    End Function

    Public Sub Remove(key As String) Implements IRibbonGroups.Remove
      _groups.RemoveAll(Function(g) g.Key = key)
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of IRibbonGroup) Implements IEnumerable(Of IRibbonGroup).GetEnumerator
      Return _groups.GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return _groups.GetEnumerator()
    End Function
  End Class

  Partial Public Class RibbonGroup
    Implements IRibbonGroup

    Public Sub New(parent As IRibbonTab, key As String, caption As String)
      Me.Parent = parent
      Me.Key = key
      Me.Caption = caption
    End Sub

    Public ReadOnly Property Key As String Implements IRibbonGroup.Key
    Public Property Caption As String Implements IRibbonGroup.Caption
    Public ReadOnly Property Parent As IRibbonTab Implements IRibbonGroup.Parent
    Public ReadOnly Property Buttons As New List(Of IRibbonButton)

    ''' <summary>
    ''' largeButton and icon are ignored here, and the button keeps only its key and caption,
    ''' whereas the host's ribbon draws the button at the size asked for and with the given image.
    ''' </summary>
    Public Function AddButton(key As String, caption As String, largeButton As Boolean, icon As Object) As IRibbonButton Implements IRibbonItems.AddButton
      Dim button = New RibbonButton(key, caption)
      Buttons.Add(button)
      Return button
    End Function

    Public Function AddSplitButton(key As String, largeButton As Boolean, buttonInfo As Object) As IRibbonSplitButton Implements IRibbonItems.AddSplitButton
      Dim button = New RibbonSplitButton(key, CType(buttonInfo, IEnumerable).Cast(Of IRibbonButtonInfo)())
      Buttons.Add(button)
      Return button
    End Function
  End Class

  Partial Public Class RibbonButton
    Implements IRibbonButton

    Public Sub New(key As String, caption As String)
      Me.Key = key
      Me.Caption = caption
    End Sub

    Public ReadOnly Property Key As String Implements IRibbonButton.Key
    Public Property Caption As String Implements IRibbonButton.Caption
  End Class

  Partial Public Class RibbonSplitButton
    Inherits RibbonButton
    Implements IRibbonSplitButton

    Public Sub New(key As String, buttons As IEnumerable(Of IRibbonButtonInfo))
      MyBase.New(key, key)
      Me.Buttons = buttons.ToList()
    End Sub

    Public ReadOnly Property Buttons As List(Of IRibbonButtonInfo) Implements IRibbonSplitButton.Buttons
  End Class

End Namespace

Namespace ESPRIT.RibbonNetApi
  ' Imported by RibbonUtilities; holds nothing it uses.
  Friend Module RibbonNetApiNamespace
  End Module
End Namespace
