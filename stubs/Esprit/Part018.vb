' Plain stand-in of the host CAM program's API (not the maker's code): what the Solid Properties
' add-in (018) calls and the base lacks. Panes raise OnPaneNotifyChange when activated or hidden;
' visual attributes are kept in a list; a box solid body holds six planar faces, each with one
' loop of four edges, and eight vertices, numbered by tag in the solid session, with the
' geometry computed from its two corners. The host's Parasolid import is replaced by a plain text
' file of "box x1 y1 z1 x2 y2 z2" lines, each merged as a box solid (MergeSolidFile).
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritSolids

Namespace Esprit

  Partial Public Class Application
    Public Event OnPaneNotifyChange(paneKey As String, action As espPaneNotifyChangeType)

    Private _Panes As Panes
    Public ReadOnly Property Panes As Panes
      Get
        If _Panes Is Nothing Then _Panes = New Panes(Me)
        Return _Panes
      End Get
    End Property

    Friend Sub RaisePaneNotifyChange(paneKey As String, action As espPaneNotifyChangeType)
      RaiseEvent OnPaneNotifyChange(paneKey, action)
    End Sub
  End Class

  Partial Public Interface IPane
    Property Caption As String
    Property Visible As Boolean
    Sub SetControl(control As Object)
    Sub SetIcon(iconHandle As Integer)
    Sub Activate()
  End Interface

  Partial Public Class Pane
    Implements IPane

    Friend Owner As Application
    Public Property Key As String
    Public Property Caption As String Implements IPane.Caption
    Public Property IconHandle As Integer

    Private Property IPane_Visible As Boolean Implements IPane.Visible
      Get
        Return Visible
      End Get
      Set(value As Boolean)
        Visible = value
      End Set
    End Property

    Private Sub IPane_SetControl(control As Object) Implements IPane.SetControl
      SetControl(control)
    End Sub

    Public Sub SetIcon(iconHandle As Integer) Implements IPane.SetIcon
      Me.IconHandle = iconHandle
    End Sub

    ''' <summary>Makes the pane the visible tab and tells the add-ins.</summary>
    Public Sub Activate() Implements IPane.Activate
      Visible = True
      Owner?.RaisePaneNotifyChange(Key, espPaneNotifyChangeType.espPaneNotifyActivate)
    End Sub

    ''' <summary>What the user does by closing the tab.</summary>
    Public Sub Hide()
      Owner?.RaisePaneNotifyChange(Key, espPaneNotifyChangeType.espPaneNotifyHide)
    End Sub
  End Class

  Partial Public Class Panes
    Inherits HostCollection

    Private ReadOnly _application As Application

    Public Sub New(application As Application)
      _application = application
    End Sub

    Public Function Contains(key As String) As Boolean
      Return ItemAt(key) IsNot Nothing
    End Function

    Default Public ReadOnly Property Item(key As String) As Pane
      Get
        Return CType(ItemAt(key), Pane)
      End Get
    End Property

    Public Function Add(key As String) As Pane
      Dim pane As New Pane With {.Key = key, .Owner = _application}
      _items.Add(pane)
      Return pane
    End Function
  End Class

  ''' <summary>A temporary drawing of an object in the graphics window; it is not part of the document.</summary>
  Partial Public Class VisualAttribute
    Public Property [Object] As Object
    Public Property Color As UInteger
    Public Property LineWeight As espLineWeight
    Public Property LineType As espLineType
    Public Property W As Double
    Public Property TransparencyFactor As Double
    Public Property Visible As Boolean = True
  End Class

  Partial Public Class VisualAttributes
    Inherits HostCollection

    Default Public ReadOnly Property Item(index As Object) As VisualAttribute
      Get
        Return CType(ItemAt(index), VisualAttribute)
      End Get
    End Property

    Public Function Add(visualAttribute As VisualAttribute) As VisualAttribute
      _items.Add(visualAttribute)
      Return visualAttribute
    End Function

    ''' <summary>Removes the attribute given, or the one at a 1-based index.</summary>
    Public Sub Remove(index As Object)
      RemoveItem(index)
    End Sub

    Public Sub RemoveAll()
      _items.Clear()
    End Sub
  End Class

End Namespace

Namespace EspritConstants

  Public Enum espPaneNotifyChangeType
    espPaneNotifyActivate = 1
    espPaneNotifyHide = 2
    espPaneNotifySetControlAndVisibleFalse = 3
    espPaneAfterShow = espPaneNotifyActivate
    espPaneAfterHide = espPaneNotifyHide
    espPaneCanHide = 4
    espPaneAfterReposition = 5
  End Enum

  Public Enum espViewModeType
    espViewModeShaded = 0
    espViewModeWireframe = 1
  End Enum

  Public Enum espParametricCuttingDirection
    espU = 0
    espV = 1
  End Enum

  Public Enum espWireFrameElementType
    espWireFrameElementAll = 0
  End Enum

End Namespace

Namespace EspritSolids

  ''' <summary>The kinds of solid entity the add-ins name, with the host's numbers.</summary>
  Public Enum SolidEntityInfoType
    espEntityBody = 2001
    espEntityFace = 2002
    espEntityLoop = 2004
    espEntityEdge = 2005
    espEntityVertex = 2010
  End Enum

  Public Enum espSolidBodyType
    espSolidBodyMinimum = 0
    espSolidBodyAcorn = 1
    espSolidBodyWire = 2
    espSolidBodySheet = 3
    espSolidBodySolid = 4
    espSolidBodyGeneral = 5
    espSolidBodyUnknown = 6
    espSolidPlanar = 7
    espSolidAcorn = 1
    espSolidWire = 2
    espSolidSheet = 3
    espSolidSolid = 4
    espSolidGeneral = 5
    espSolidUnknown = 6
  End Enum

  ''' <summary>The related entities a solid entity lists, numbered as the add-ins' lists are.</summary>
  Public Enum espSolidEntity
    espSolidEntityBodyFace = 0
    espSolidEntityFaceFaceAdjacentFace = 1
    espSolidEntityLoopFaceAdjacentFace = 2
    espSolidEntityEdgeFaceAdjacentFace = 3
    espSolidEntityVertexFaceAdjacentFace = 4
    espSolidEntityFaceLoop = 5
    espSolidEntityEdgeLoop = 6
    espSolidEntityVertexLoop = 7
    espSolidEntityFaceEdge = 8
    espSolidEntityLoopEdge = 9
    espSolidEntityVertexEdge = 10
    espSolidEntityFaceVertex = 11
    espSolidEntityLoopVertex = 12
    espSolidEntityEdgeVertex = 13
    espSolidEntityBodyVertex = 14
  End Enum

  Partial Public Interface ISolidSession
    Function GetSolidEntity(tag As Integer) As Object
    Function GetTag(entity As Object) As Integer
  End Interface

End Namespace

Namespace EspritSolids

  ''' <summary>A face's surface has a tag in the solid session, as the other solid entities do.</summary>
  Partial Public Interface SolidSurface
    Inherits SolidEntity
  End Interface

End Namespace
