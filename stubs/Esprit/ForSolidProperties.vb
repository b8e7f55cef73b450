' Plain stand-in of the host CAM program's API (not the maker's code): what the Solid Properties
' add-in calls and the base lacks. Panes raise OnPaneNotifyChange when activated or hidden;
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
    Public Property TransparencyFactor As Double
    Public Property Visible As Boolean = True
    Public ReadOnly Property U As New VisualAttributeAxis()
    Public ReadOnly Property V As New VisualAttributeAxis()
    Public ReadOnly Property W As New VisualAttributeAxis()
  End Class

  ''' <summary>An axis drawn at the point of a visual attribute (a stand-in helper).</summary>
  Public Class VisualAttributeAxis
    Public Property Enabled As Boolean
    Public Property Vector As Global.EspritGeometryBase.IComVector
  End Class

  Partial Public Interface IDualWindow
    Property ViewMatrix As ComMatrix
    Property ViewCenter As IComPoint
    Property ViewMode As espViewModeType
  End Interface

  ''' <summary>The view of a window as IDualWindow gives it; a zoom centres the view on the area.</summary>
  Partial Public Class Window
    Implements IDualWindow

    Private Property IDualWindow_ViewMatrix As ComMatrix Implements IDualWindow.ViewMatrix
      Get
        Return ViewMatrix
      End Get
      Set(value As ComMatrix)
        ViewMatrix = value
      End Set
    End Property

    Private Property IDualWindow_ViewCenter As IComPoint Implements IDualWindow.ViewCenter
      Get
        Return ViewCenter
      End Get
      Set(value As IComPoint)
        ViewCenter = New ComPointClass(value.X, value.Y, value.Z)
      End Set
    End Property

    Private Property IDualWindow_ViewMode As espViewModeType Implements IDualWindow.ViewMode
      Get
        Return ViewMode
      End Get
      Set(value As espViewModeType)
        ViewMode = value
      End Set
    End Property

    Public Sub ZoomArea(x0 As Double, y0 As Double, z0 As Double, x1 As Double, y1 As Double, z1 As Double, fraction As Double)
      ViewCenter = New ComPointClass((x0 + x1) / 2, (y0 + y1) / 2, (z0 + z1) / 2)
    End Sub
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
    espPaneNotifyActivate = 14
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
    elmNone = 1
  End Enum

End Namespace

Namespace EspritSolids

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

Namespace Esprit

  Partial Public Class Application
    ''' <summary>Runs a host command; the stand-in records the last one run.</summary>
    Public Sub RunCommand(command As espCommands)
      LastCommand = command
    End Sub
    Public Property LastCommand As espCommands
  End Class

  Partial Public Class Configuration
    Public Property AllowGroupingOfSubElements As Boolean
    Public Property ParasolidFile As New ParasolidFileSettings()
    Public Property ConfigurationSolidModel As New ConfigurationSolidModel()
  End Class

  ''' <summary>What a Parasolid file import brings in.</summary>
  Partial Public Class ParasolidFileSettings
    Public Property Solid As Boolean = True
    Public Property Surfaces As Boolean
    Public Property Wireframe As Boolean
  End Class

  Partial Public Class ConfigurationSolidModel
    Public Property Color As UInteger
  End Class

  Partial Public Interface IDualDocument
    ReadOnly Property ActiveSelectionSet As SelectionSet
  End Interface

  Partial Public Class Document
    Private _SolidSession As Global.EspritSolids.SolidSession
    Private _PartSetup As PartSetup

    ''' <summary>
    ''' The solid session, holding by tag every entity of the document's solids. The entities of
    ''' a box body are entered the first time the session is asked for after the body was added.
    ''' </summary>
    Public ReadOnly Property SolidSession As Global.EspritSolids.SolidSession
      Get
        If _SolidSession Is Nothing Then _SolidSession = New Global.EspritSolids.SolidSession()
        For Each solid As Solid In Solids
          Dim body = TryCast(solid.SolidBody, Global.EspritSolids.SolidBodyClass)
          If body IsNot Nothing Then body.BuildTopology(_SolidSession)
        Next
        Return _SolidSession
      End Get
    End Property

    Private ReadOnly Property IDualDocument_ActiveSelectionSet As SelectionSet Implements IDualDocument.ActiveSelectionSet
      Get
        Return ActiveSelectionSet
      End Get
    End Property

    Public ReadOnly Property PartSetup As PartSetup
      Get
        If _PartSetup Is Nothing Then _PartSetup = New PartSetup()
        Return _PartSetup
      End Get
    End Property

    Public ReadOnly Property Workpieces As Workpieces
      Get
        Return PartSetup.Workpieces
      End Get
    End Property

    Public Property ActivePart As Part
      Get
        Return PartSetup.ActivePart
      End Get
      Set(value As Part)
        PartSetup.ActivePart = value
      End Set
    End Property

    ''' <summary>
    ''' Merges a plain solid file: each "box x1 y1 z1 x2 y2 z2" line becomes a box solid on the
    ''' active layer (the host reads Parasolid files here).
    ''' </summary>
    Public Sub MergeSolidFile(fileName As String)
      For Each line As String In IO.File.ReadAllLines(fileName)
        Dim words = line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        If words.Length = 7 AndAlso words(0) = "box" Then
          Dim n = words.Skip(1).Select(Function(w) Double.Parse(w, Globalization.CultureInfo.InvariantCulture)).ToArray()
          Solids.Add(New Global.EspritSolids.SolidBodyClass(New ComPointClass(n(0), n(1), n(2)), New ComPointClass(n(3), n(4), n(5))))
        End If
      Next
    End Sub
  End Class

  ''' <summary>The part setup: its workpieces and active part; edits are bracketed by BeginEdit/EndEdit.</summary>
  Partial Public Class PartSetup
    Public ReadOnly Property Workpieces As New Workpieces()
    Public Property ActivePart As Part
    Public Property Editing As Boolean
    Public Sub BeginEdit()
      Editing = True
    End Sub
    Public Sub EndEdit()
      Editing = False
    End Sub
  End Class

  Partial Public Class Workpieces
    Inherits HostCollection
    Default Public ReadOnly Property Item(index As Object) As Workpiece
      Get
        Return CType(ItemAt(index), Workpiece)
      End Get
    End Property
    Public Function Add() As Workpiece
      Dim workpiece As New Workpiece With {.Key = CStr(Count + 1)}
      _items.Add(workpiece)
      Return workpiece
    End Function
    Public Sub Remove(key As String)
      RemoveItem(key)
    End Sub
  End Class

  Partial Public Class Workpiece
    Public Property Key As String
    Public ReadOnly Property Stocks As New Stocks()
  End Class

  Partial Public Class Part
    Public Property Workpiece As New Workpiece()
  End Class

  Partial Public Class Stocks
    Inherits HostCollection
    Public Function AddSolidStock() As SolidStock
      Dim stock As New SolidStock()
      _items.Add(stock)
      Return stock
    End Function
  End Class

  ''' <summary>Stock for simulation made from a solid.</summary>
  Partial Public Class SolidStock
    Public Property Solid As Object
    Public Property Name As String
  End Class

  ''' <summary>The file a solid was imported from; empty for a solid made in the document.</summary>
  Partial Public Class CadFile
    Public Property FileName As String = ""
  End Class

  Partial Public Interface ISolids
    Inherits IEnumerable
  End Interface

  Partial Public Interface ISolid
    ReadOnly Property Document As Document
    Property Layer As Layer
    ReadOnly Property SolidBody As Global.EspritSolids.SolidBody
  End Interface

  ''' <summary>
  ''' Physical properties of a solid computed from its body's box, with a density of 1: area,
  ''' volume and mass of the box, its centre (the gravity point) and its moments of inertia about it.
  ''' </summary>
  Partial Public Class Solid
    Public Property FaceColors As Boolean
    Public ReadOnly Property CadFile As New CadFile()
    Public ReadOnly Property IsClosed As Boolean = True

    Private ReadOnly Property ISolid_Document As Document Implements ISolid.Document
      Get
        Return Document
      End Get
    End Property
    Private Property ISolid_Layer As Layer Implements ISolid.Layer
      Get
        Return Layer
      End Get
      Set(value As Layer)
        Layer = value
      End Set
    End Property
    Private ReadOnly Property ISolid_SolidBody As Global.EspritSolids.SolidBody Implements ISolid.SolidBody
      Get
        Return SolidBody
      End Get
    End Property

    Private Function Sizes() As Double()
      Dim body = TryCast(SolidBody, Global.EspritSolids.SolidBodyClass)
      If body Is Nothing Then Return {0, 0, 0}
      Return {Math.Abs(body.MaximumCorner.X - body.MinimumCorner.X), Math.Abs(body.MaximumCorner.Y - body.MinimumCorner.Y), Math.Abs(body.MaximumCorner.Z - body.MinimumCorner.Z)}
    End Function

    Public ReadOnly Property Area As Double
      Get
        Dim s = Sizes()
        Return 2 * (s(0) * s(1) + s(1) * s(2) + s(2) * s(0))
      End Get
    End Property

    Public ReadOnly Property Volume As Double
      Get
        Dim s = Sizes()
        Return s(0) * s(1) * s(2)
      End Get
    End Property

    Public ReadOnly Property Mass As Double
      Get
        Return Volume
      End Get
    End Property

    Public ReadOnly Property GravityPoint As ComPoint
      Get
        Dim body = TryCast(SolidBody, Global.EspritSolids.SolidBodyClass)
        If body Is Nothing Then Return Nothing
        Return New ComPointClass((body.MinimumCorner.X + body.MaximumCorner.X) / 2, (body.MinimumCorner.Y + body.MaximumCorner.Y) / 2, (body.MinimumCorner.Z + body.MaximumCorner.Z) / 2)
      End Get
    End Property

    Public ReadOnly Property MomentOfInertia As ComPoint
      Get
        Dim s = Sizes()
        Dim m = Mass / 12
        Return New ComPointClass(m * (s(1) * s(1) + s(2) * s(2)), m * (s(0) * s(0) + s(2) * s(2)), m * (s(0) * s(0) + s(1) * s(1)))
      End Get
    End Property
  End Class


  Partial Public Class Plane
    ''' <summary>Makes the plane the document's active plane.</summary>
    Public Sub Activate()
      If Document IsNot Nothing Then Document.ActivePlane = Me
    End Sub

    Public Function GetWVector() As ComVector
      Return New ComVectorClass(Wx, Wy, Wz)
    End Function

    ''' <summary>Puts the origin at a point and the axes along three vectors.</summary>
    Public Sub SetOriginAndVectors(x As Double, y As Double, z As Double, u As IComVector, v As IComVector, w As IComVector)
      Me.X = x : Me.Y = y : Me.Z = z
      Ux = u.X : Uy = u.Y : Uz = u.Z
      Vx = v.X : Vy = v.Y : Vz = v.Z
      Wx = w.X : Wy = w.Y : Wz = w.Z
    End Sub

    Public Sub SetOriginAndVectors(origin As Point, u As IComVector, v As IComVector, w As IComVector)
      SetOriginAndVectors(origin.X, origin.Y, origin.Z, u, v, w)
    End Sub

    ''' <summary>Turns the axes of the plane about its own U, then V, then W axis (angles in radians).</summary>
    Public Sub RotateUVW(angleX As Double, angleY As Double, angleZ As Double)
      Dim u = {Ux, Uy, Uz}, v = {Vx, Vy, Vz}, w = {Wx, Wy, Wz}
      Turn(v, w, angleX)
      Turn(w, u, angleY)
      Turn(u, v, angleZ)
      Ux = u(0) : Uy = u(1) : Uz = u(2)
      Vx = v(0) : Vy = v(1) : Vz = v(2)
      Wx = w(0) : Wy = w(1) : Wz = w(2)
    End Sub

    ''' <summary>Turns two axes in their plane, from the first towards the second.</summary>
    Private Shared Sub Turn(first As Double(), second As Double(), angle As Double)
      For i = 0 To 2
        Dim a = first(i), b = second(i)
        first(i) = a * Math.Cos(angle) + b * Math.Sin(angle)
        second(i) = b * Math.Cos(angle) - a * Math.Sin(angle)
      Next
    End Sub

    ''' <summary>A copy of the plane added to its document's planes under a new name.</summary>
    Public Function ClonePlane() As Plane
      Dim copy = Document.Planes.Add(Name & " copy")
      copy.X = X : copy.Y = Y : copy.Z = Z
      copy.Ux = Ux : copy.Uy = Uy : copy.Uz = Uz
      copy.Vx = Vx : copy.Vy = Vy : copy.Vz = Vz
      copy.Wx = Wx : copy.Wy = Wy : copy.Wz = Wz
      Return copy
    End Function
  End Class

  Partial Public Class GraphicsCollection
    Public Event OnModify(graphicsArray As Object)

    ''' <summary>Tells the add-ins that objects changed (moved, recoloured).</summary>
    Friend Sub RaiseModify(objects As Object())
      RaiseEvent OnModify(objects)
    End Sub

    ''' <summary>Takes an object out without OnDelete: a delete of the group tells only the group's handlers.</summary>
    Friend Sub RemoveDeleted(graphicObject As GraphicObject)
      If Not _items.Remove(graphicObject) Then Return
      _document.Saved = False
      For i = 0 To _items.Count - 1
        CType(_items(i), GraphicObject).GraphicsCollectionIndex = i + 1
      Next
    End Sub
  End Class

  ''' <summary>
  ''' The group raises OnChanged after each change, OnRemove for what a removal takes out, and
  ''' BeforeDelete/AfterDelete around a delete of its items; a group delete raises no OnDelete of
  ''' the graphics collection.
  ''' </summary>
  Partial Public Class Group
    Public Event OnChanged()
    Public Event OnRemove(ByRef Objects As Array)
    Public Event BeforeDelete(ByRef Override As Boolean)
    Public Event AfterDelete()

    Public Function Contains(entry As Object) As Boolean
      Return _items.Contains(entry)
    End Function

    ''' <summary>Takes one item out of the group, as the user does by picking it again.</summary>
    Public Sub Unselect(entry As Object)
      If Not _items.Remove(entry) Then Return
      If TypeOf entry Is GraphicObject Then CType(entry, GraphicObject).Grouped = False
      Dim objects As Array = New Object() {entry}
      RaiseEvent OnRemove(objects)
      RaiseEvent OnChanged()
    End Sub

    ''' <summary>Deletes the grouped objects from the document, as the host's Delete command does.</summary>
    Public Sub Delete()
      Dim override As Boolean = False
      RaiseEvent BeforeDelete(override)
      If override Then Return
      Dim deleted = _items.OfType(Of GraphicObject)().ToList()
      Clear()
      For Each deletedObject As GraphicObject In deleted
        _document.GraphicsCollection.RemoveDeleted(deletedObject)
      Next
      RaiseEvent AfterDelete()
    End Sub
  End Class

  Partial Public Class VisualAttributes
    Public Function Contains(visualAttribute As VisualAttribute) As Boolean
      Return _items.Contains(visualAttribute)
    End Function
  End Class

  Partial Public Class VisualAttributeAxis
    Public Property Color As UInteger
  End Class

  ''' <summary>
  ''' Selection set operations on the solids it holds: moving, aligning and scaling change the
  ''' box of their bodies and raise OnModify; a colour change sets their colour.
  ''' </summary>
  Partial Public Class SelectionSet
    Public Sub Clear()
      _items.Clear()
    End Sub

    Public Sub ChangeColor(color As UInteger, Optional copy As Boolean = False)
      For Each graphicObject As GraphicObject In _items.OfType(Of GraphicObject)()
        graphicObject.Color = color
      Next
    End Sub

    ''' <summary>
    ''' Scales the boxes of the solids about a point, by factors along X, Y and Z; with copy, the
    ''' solids stay and a scaled copy of each is added to the document and the set.
    ''' </summary>
    Public Sub ScaleByAxis(center As Point, x As Double, y As Double, z As Double, Optional copy As Boolean = False)
      Dim f = {x, y, z}
      Dim c = {center.X, center.Y, center.Z}
      Dim scale As Func(Of IComPoint, IComPoint) = Function(p) New ComPointClass(c(0) + (p.X - c(0)) * f(0), c(1) + (p.Y - c(1)) * f(1), c(2) + (p.Z - c(2)) * f(2))
      If Not copy Then
        TransformBodies(scale)
        Return
      End If
      For Each solid In _items.OfType(Of Solid)().ToList()
        Dim body = TryCast(solid.SolidBody, Global.EspritSolids.SolidBodyClass)
        If body Is Nothing Then Continue For
        Dim scaled = CType(solid.Duplicate(), Solid)
        scaled.SolidBody = New Global.EspritSolids.SolidBodyClass(scale(body.MinimumCorner), scale(body.MaximumCorner))
        Document.GraphicsCollection.Add(scaled)
        _items.Add(scaled)
      Next
    End Sub

    ''' <summary>Smashing a solid face to wireframe adds the segments of its edges to the document.</summary>
    Public Sub Smash(solids As Boolean, surfaces As Boolean, wireframe As Boolean, elements As espWireFrameElementType, tolerance As Double, angleTolerance As Double)
      For Each face In _items.OfType(Of Global.EspritSolids.SolidFaceClass)()
        For Each edge As Global.EspritSolids.SolidEdge In face.SolidEdges
          Document.GraphicsCollection.Add(edge.EdgeGeometry)
        Next
      Next
    End Sub

    Friend Sub TransformBodies(transform As Func(Of IComPoint, IComPoint))
      Dim changed As New List(Of Object)
      For Each solid In _items.OfType(Of Solid)()
        Dim body = TryCast(solid.SolidBody, Global.EspritSolids.SolidBodyClass)
        If body Is Nothing Then Continue For
        body.MoveCorners(transform(body.MinimumCorner), transform(body.MaximumCorner))
        changed.Add(solid)
      Next
      If changed.Any() Then Document.GraphicsCollection.RaiseModify(changed.ToArray())
    End Sub
  End Class

  Partial Public Class FeatureChain
    Private ReadOnly openEdges As New HashSet(Of Integer)
    Public Sub SetOpenEdge(index As Integer, open As Boolean)
      If open Then openEdges.Add(index) Else openEdges.Remove(index)
    End Sub
    Public Function IsOpenEdge(index As Integer) As Boolean
      Return openEdges.Contains(index)
    End Function
  End Class

  ''' <summary>Feature recognition needs the host's kernel: the stand-in chains segments end to end.</summary>
  Partial Public Class FeatureRecognition

    ''' <summary>One chain of the segments given, in their order, on the active plane of the segments' document.</summary>
    Public Function CreateAutoChains1(segments As Object) As FeatureChain()
      Dim items = CType(segments, IEnumerable).Cast(Of Object)().ToList()
      If Not items.Any() Then Return New FeatureChain() {}
      Dim chain As New FeatureChain()
      For Each item In items
        chain.Add(item)
      Next
      Dim document = TryCast(items(0), GraphicObject)?.Document
      If document IsNot Nothing Then
        chain.Plane = document.ActivePlane
        document.GraphicsCollection.Add(chain)
      End If
      Return {chain}
    End Function

    ''' <summary>
    ''' Wall features of box faces: each face given that stands square to the plane (a wall seen
    ''' from it) gives a closed chain of its outline on that plane, added to the plane's document.
    ''' </summary>
    Public Function CreateWallFeatures(faces As Object, plane As Plane) As Object()
      Dim chains As New List(Of Object)
      For Each face In CType(faces, IEnumerable).OfType(Of Global.EspritSolids.SolidFaceClass)()
        Dim normal = face.SolidSurface.NormalAlong(0, 0)
        If Math.Abs(normal.X * plane.Wx + normal.Y * plane.Wy + normal.Z * plane.Wz) > 0.000001 Then Continue For
        Dim corners = face.SolidVertices.Cast(Of Global.EspritSolids.SolidVertex)().Select(Function(v) v.Geometry).ToList()
        Dim chain As New FeatureChain() With {.Plane = plane}
        For i = 0 To corners.Count - 1
          chain.Add(New ComSegmentClass() With {.StartPoint = corners(i), .EndPoint = corners((i + 1) Mod corners.Count)})
        Next
        plane.Document?.GraphicsCollection.Add(chain)
        chains.Add(chain)
      Next
      Return chains.ToArray()
    End Function
  End Class

End Namespace

Namespace EspritConstants

  Public Enum espCommands
    espCmdUndo = 57643
    espEndOfCommand = 57644
    espModificationFinished = 57645
  End Enum

End Namespace

Namespace EspritSolids

  Partial Public Interface ISolidEntity
    ReadOnly Property Name As String
  End Interface

  Partial Public Interface ISolidBody
    ReadOnly Property BodyType As espSolidBodyType
    ReadOnly Property SolidVertices As ISolidVertices
  End Interface

  Partial Public Interface ISolidFace
    Function SolidEdges() As ISolidEdges
  End Interface

  Partial Public Interface SolidFace
    ''' <summary>The colour of the face, as the host stores colours; settable, unlike ISolidFace.Color.</summary>
    Shadows Property Color As UInteger
  End Interface

  Partial Public Interface ISolidLoop
    ReadOnly Property SolidVertices As ISolidVertices
  End Interface

  Partial Public Interface ISolidEdge
    ReadOnly Property SolidVertices As ISolidVertices
    Sub Box(matrix As IComMatrix, ByRef minimumPoint As IComPoint, ByRef maximumPoint As IComPoint)
  End Interface

  ''' <summary>
  ''' The faces, loops, edges and vertices of a box body. Their geometry is computed from the
  ''' body's corners each time it is asked for, so a moved box answers its new place.
  ''' </summary>
  Partial Public Class SolidBodyClass
    Implements ISolidBody

    Private topologyBuilt As Boolean
    Public ReadOnly Property Name As String Implements ISolidEntity.Name

    Public ReadOnly Property BodyType As espSolidBodyType = espSolidBodyType.espSolidBodySolid Implements ISolidBody.BodyType
    Public ReadOnly Property SolidVertices As ISolidVertices = New SolidCollection(Of SolidVertex)() Implements ISolidBody.SolidVertices

    Friend Shared Function NextTag() As Integer
      _nextTag += 1
      Return _nextTag
    End Function

    ''' <summary>The corner of the box at the low (0) or high (1) end of each axis.</summary>
    Friend Function Corner(i As Integer, j As Integer, k As Integer) As ComPoint
      Dim x = {Math.Min(MinimumCorner.X, MaximumCorner.X), Math.Max(MinimumCorner.X, MaximumCorner.X)}
      Dim y = {Math.Min(MinimumCorner.Y, MaximumCorner.Y), Math.Max(MinimumCorner.Y, MaximumCorner.Y)}
      Dim z = {Math.Min(MinimumCorner.Z, MaximumCorner.Z), Math.Max(MinimumCorner.Z, MaximumCorner.Z)}
      Return New ComPointClass(x(i), y(j), z(k))
    End Function

    Friend Sub MoveCorners(minimumCorner As IComPoint, maximumCorner As IComPoint)
      _MinimumCorner = minimumCorner
      _MaximumCorner = maximumCorner
    End Sub

    ''' <summary>
    ''' Makes the eight vertices, twelve edges and six faces (each with one loop) once, when the
    ''' body is made, and enters every entity in the session by tag.
    ''' </summary>
    Friend Sub BuildTopology(session As SolidSession)
      If Not topologyBuilt Then
        topologyBuilt = True
        _Type = SolidEntityType.seBody
        Dim vertices As New Dictionary(Of Integer, SolidVertexClass)
        For index As Integer = 0 To 7
          Dim vertex As New SolidVertexClass(Me, index)
          vertices(index) = vertex
          CType(SolidVertices, SolidCollection(Of SolidVertex)).Items.Add(vertex)
        Next
        Dim edges As New Dictionary(Of String, SolidEdgeClass)
        ' Each side: the axis normal to it, the end of that axis, and the corner bits of its four
        ' corners in loop order, so that U x V points out of the box.
        Dim sides = {
          New Integer() {0, 0, 0, 4, 6, 2}, New Integer() {0, 1, 1, 3, 7, 5},
          New Integer() {1, 0, 0, 1, 5, 4}, New Integer() {1, 1, 2, 6, 7, 3},
          New Integer() {2, 0, 0, 2, 3, 1}, New Integer() {2, 1, 4, 5, 7, 6}}
        For Each side In sides
          Dim face As New SolidFaceClass(Me, side(2), side(3), side(5))
          Dim faceLoop As New SolidLoopClass(face)
          face.Loop = faceLoop
          For corner As Integer = 0 To 3
            Dim a = side(2 + corner), b = side(2 + (corner + 1) Mod 4)
            Dim key = Math.Min(a, b) & "-" & Math.Max(a, b)
            Dim edge As SolidEdgeClass = Nothing
            If Not edges.TryGetValue(key, edge) Then
              edge = New SolidEdgeClass(Me, vertices(a), vertices(b))
              edges(key) = edge
              vertices(a).Edges.Items.Add(edge)
              vertices(b).Edges.Items.Add(edge)
            End If
            edge.Faces.Items.Add(face)
            faceLoop.Edges.Items.Add(edge)
            faceLoop.Vertices.Items.Add(vertices(a))
          Next
          CType(SolidFaces, SolidCollection(Of SolidFace)).Items.Add(face)
          CType(SolidLoops, SolidCollection(Of SolidLoop)).Items.Add(faceLoop)
        Next
      End If
      If session Is Nothing Then Return
      session.Entities(Tag) = Me
      For Each face As SolidFaceClass In SolidFaces
        session.Entities(face.Tag) = face
        session.Entities(face.Loop.Tag) = face.Loop
        session.Entities(face.Surface.Tag) = face.Surface
      Next
      For Each vertex As SolidVertexClass In SolidVertices
        session.Entities(vertex.Tag) = vertex
        For Each edge As SolidEdgeClass In vertex.SolidEdges
          session.Entities(edge.Tag) = edge
        Next
      Next
    End Sub

    ''' <summary>The box of some points in the coordinates of a frame.</summary>
    Friend Shared Sub BoxOf(points As IEnumerable(Of IComPoint), matrix As IComMatrix, ByRef minimumPoint As IComPoint, ByRef maximumPoint As IComPoint)
      Dim local = points.Select(Function(p)
                                  Dim dx = p.X - matrix.P.X, dy = p.Y - matrix.P.Y, dz = p.Z - matrix.P.Z
                                  Return {dx * matrix.U.X + dy * matrix.U.Y + dz * matrix.U.Z, dx * matrix.V.X + dy * matrix.V.Y + dz * matrix.V.Z, dx * matrix.W.X + dy * matrix.W.Y + dz * matrix.W.Z}
                                End Function).ToList()
      minimumPoint = New ComPointClass(local.Min(Function(p) p(0)), local.Min(Function(p) p(1)), local.Min(Function(p) p(2)))
      maximumPoint = New ComPointClass(local.Max(Function(p) p(0)), local.Max(Function(p) p(1)), local.Max(Function(p) p(2)))
    End Sub
  End Class

  ''' <summary>A corner of a box body; its index holds the low/high bits along X (1), Y (2) and Z (4).</summary>
  Public Class SolidVertexClass
    Implements SolidVertex

    Private ReadOnly body As SolidBodyClass
    Private ReadOnly index As Integer
    Friend ReadOnly Edges As New SolidCollection(Of SolidEdge)()

    Public Sub New(body As SolidBodyClass, index As Integer)
      Me.body = body
      Me.index = index
      Tag = SolidBodyClass.NextTag()
    End Sub

    Public ReadOnly Property Name As String Implements ISolidEntity.Name
    Public ReadOnly Property Tag As Integer Implements ISolidEntity.Tag
    Public ReadOnly Property Identity As Integer Implements ISolidEntity.Identity
      Get
        Return index + 1
      End Get
    End Property
    Public ReadOnly Property Type As SolidEntityType = SolidEntityType.seVertex Implements ISolidEntity.Type
    Public ReadOnly Property SolidBody As SolidBody Implements ISolidVertex.SolidBody
      Get
        Return body
      End Get
    End Property
    Public ReadOnly Property SolidEdges As ISolidEdges Implements ISolidVertex.SolidEdges
      Get
        Return Edges
      End Get
    End Property
    Public ReadOnly Property Geometry As ComPoint Implements ISolidVertex.Geometry
      Get
        Return body.Corner(index And 1, (index >> 1) And 1, (index >> 2) And 1)
      End Get
    End Property
  End Class

  ''' <summary>A straight edge between two corners of a box body, shared by two faces.</summary>
  Public Class SolidEdgeClass
    Implements SolidEdge

    Private ReadOnly body As SolidBodyClass
    Friend ReadOnly Faces As New SolidCollection(Of SolidFace)()
    Friend ReadOnly Vertices As New SolidCollection(Of SolidVertex)()

    Public Sub New(body As SolidBodyClass, startVertex As SolidVertexClass, endVertex As SolidVertexClass)
      Me.body = body
      Vertices.Items.Add(startVertex)
      Vertices.Items.Add(endVertex)
      Tag = SolidBodyClass.NextTag()
    End Sub

    Public ReadOnly Property Name As String Implements ISolidEntity.Name
    Public ReadOnly Property Tag As Integer Implements ISolidEntity.Tag
    Public ReadOnly Property Identity As Integer Implements ISolidEntity.Identity
      Get
        Return Tag
      End Get
    End Property
    Public ReadOnly Property Type As SolidEntityType = SolidEntityType.seEdge Implements ISolidEntity.Type
    Public ReadOnly Property SolidBody As SolidBody Implements ISolidEdge.SolidBody
      Get
        Return body
      End Get
    End Property
    Public ReadOnly Property SolidFaces As ISolidFaces Implements ISolidEdge.SolidFaces
      Get
        Return Faces
      End Get
    End Property
    Public ReadOnly Property SolidVertices As ISolidVertices Implements ISolidEdge.SolidVertices
      Get
        Return Vertices
      End Get
    End Property
    Public ReadOnly Property EdgeGeometry As ComGeoBase Implements ISolidEdge.EdgeGeometry
      Get
        Dim segment As New ComSegmentClass()
        segment.StartPoint = CType(Vertices.Items(0), SolidVertex).Geometry
        segment.EndPoint = CType(Vertices.Items(1), SolidVertex).Geometry
        Return segment
      End Get
    End Property
    Public Sub Box(matrix As IComMatrix, ByRef minimumPoint As IComPoint, ByRef maximumPoint As IComPoint) Implements ISolidEdge.Box
      SolidBodyClass.BoxOf(Vertices.Items.Cast(Of SolidVertex).Select(Function(v) CType(v.Geometry, IComPoint)), matrix, minimumPoint, maximumPoint)
    End Sub
  End Class

  ''' <summary>The one loop of a face of a box body: its four edges in order.</summary>
  Partial Public Class SolidLoopClass
    Implements SolidLoop

    Private ReadOnly face As SolidFaceClass
    Friend ReadOnly Edges As New SolidCollection(Of SolidEdge)()
    Friend ReadOnly Vertices As New SolidCollection(Of SolidVertex)()

    Public Sub New(face As SolidFaceClass)
      Me.face = face
      Tag = SolidBodyClass.NextTag()
    End Sub

    Public ReadOnly Property Name As String Implements ISolidEntity.Name
    Public ReadOnly Property Tag As Integer Implements ISolidEntity.Tag
    Public ReadOnly Property Identity As Integer Implements ISolidEntity.Identity
      Get
        Return Tag
      End Get
    End Property
    Public ReadOnly Property Type As SolidEntityType = SolidEntityType.seLoop Implements ISolidEntity.Type
    Public ReadOnly Property SolidBody As SolidBody Implements ISolidLoop.SolidBody
      Get
        Return face.SolidBody
      End Get
    End Property
    Public ReadOnly Property SolidFace As SolidFace Implements ISolidLoop.SolidFace
      Get
        Return face
      End Get
    End Property
    Public ReadOnly Property SolidEdges As ISolidEdges Implements ISolidLoop.SolidEdges
      Get
        Return Edges
      End Get
    End Property
    Public ReadOnly Property SolidVertices As ISolidVertices Implements ISolidLoop.SolidVertices
      Get
        Return Vertices
      End Get
    End Property
    ''' <summary>The faces across the loop's edges.</summary>
    Public ReadOnly Property AdjacentSolidFaces As ISolidFaces Implements ISolidLoop.AdjacentSolidFaces
      Get
        Dim adjacent As New SolidCollection(Of SolidFace)()
        For Each edge As SolidEdgeClass In Edges
          adjacent.Items.AddRange(edge.Faces.Items.Where(Function(f) f IsNot face))
        Next
        Return adjacent
      End Get
    End Property
  End Class

  ''' <summary>
  ''' A planar side of a box body: origin at a corner, U and V along two edges, the normal out of
  ''' the box. U runs from 0 to the length of the first edge and V to that of the second.
  ''' </summary>
  Public Class SolidFaceClass
    Implements SolidFace

    Private ReadOnly body As SolidBodyClass
    Private ReadOnly originIndex, uIndex, vIndex As Integer
    Friend [Loop] As SolidLoopClass
    Friend ReadOnly Surface As PlaneSurfaceClass

    Public Sub New(body As SolidBodyClass, originIndex As Integer, uIndex As Integer, vIndex As Integer)
      Me.body = body
      Me.originIndex = originIndex
      Me.uIndex = uIndex
      Me.vIndex = vIndex
      Tag = SolidBodyClass.NextTag()
      Surface = New PlaneSurfaceClass(Me)
    End Sub

    Private Function CornerAt(index As Integer) As ComPoint
      Return body.Corner(index And 1, (index >> 1) And 1, (index >> 2) And 1)
    End Function

    Friend ReadOnly Property Origin As ComPoint
      Get
        Return CornerAt(originIndex)
      End Get
    End Property

    Friend Function Axis(toIndex As Integer) As Double()
      Dim a = CornerAt(originIndex), b = CornerAt(toIndex)
      Return {b.X - a.X, b.Y - a.Y, b.Z - a.Z}
    End Function

    Public ReadOnly Property Name As String Implements ISolidEntity.Name
    Public ReadOnly Property Tag As Integer Implements ISolidEntity.Tag
    ''' <summary>The face of the body this face's body was copied from, whose identity it keeps.</summary>
    Friend CopyOf As SolidFaceClass
    Public ReadOnly Property Identity As Integer Implements ISolidEntity.Identity
      Get
        Return If(CopyOf Is Nothing, Tag, CopyOf.Identity)
      End Get
    End Property
    Public ReadOnly Property Type As SolidEntityType = SolidEntityType.seFace Implements ISolidEntity.Type
    Public Property Color As UInteger Implements SolidFace.Color
    Private ReadOnly Property ISolidFace_Color As Integer Implements ISolidFace.Color
      Get
        Return CInt(Color)
      End Get
    End Property
    Public ReadOnly Property SameSenseAsSurface As Boolean = True Implements ISolidFace.SameSenseAsSurface
    Public ReadOnly Property SolidBody As SolidBody Implements ISolidFace.SolidBody
      Get
        Return body
      End Get
    End Property
    Public ReadOnly Property SolidLoops As ISolidLoops Implements ISolidFace.SolidLoops
      Get
        Dim loops As New SolidCollection(Of SolidLoop)()
        loops.Items.Add([Loop])
        Return loops
      End Get
    End Property
    Public ReadOnly Property SolidVertices As ISolidVertices Implements ISolidFace.SolidVertices
      Get
        Return [Loop].Vertices
      End Get
    End Property
    Public Function SolidEdges() As ISolidEdges Implements ISolidFace.SolidEdges
      Return [Loop].Edges
    End Function
    Public ReadOnly Property SolidSurface As SolidSurface Implements ISolidFace.SolidSurface
      Get
        Return Surface
      End Get
    End Property
    Public Sub FaceLimits(ByRef uMinimum As Double, ByRef uMaximum As Double, ByRef vMinimum As Double, ByRef vMaximum As Double) Implements ISolidFace.FaceLimits
      Dim u = Axis(uIndex), v = Axis(vIndex)
      uMinimum = 0 : uMaximum = Math.Sqrt(u.Sum(Function(c) c * c))
      vMinimum = 0 : vMaximum = Math.Sqrt(v.Sum(Function(c) c * c))
    End Sub
    Public Sub Box(matrix As IComMatrix, ByRef minimumPoint As IComPoint, ByRef maximumPoint As IComPoint) Implements ISolidFace.Box
      SolidBodyClass.BoxOf([Loop].Vertices.Items.Cast(Of SolidVertex).Select(Function(v) CType(v.Geometry, IComPoint)), matrix, minimumPoint, maximumPoint)
    End Sub

    Friend ReadOnly Property UDirection As Double()
      Get
        Return Unit(Axis(uIndex))
      End Get
    End Property
    Friend ReadOnly Property VDirection As Double()
      Get
        Return Unit(Axis(vIndex))
      End Get
    End Property

    Private Shared Function Unit(v As Double()) As Double()
      Dim length = Math.Sqrt(v.Sum(Function(c) c * c))
      Return If(length = 0, v, v.Select(Function(c) c / length).ToArray())
    End Function
  End Class

  ''' <summary>The plane surface of a face of a box body.</summary>
  Public Class PlaneSurfaceClass
    Implements SolidSurface

    Private ReadOnly face As SolidFaceClass

    Public Sub New(face As SolidFaceClass)
      Me.face = face
      Tag = SolidBodyClass.NextTag()
    End Sub

    Public ReadOnly Property Name As String Implements ISolidEntity.Name
    Public ReadOnly Property Tag As Integer Implements ISolidEntity.Tag
    Public ReadOnly Property Identity As Integer Implements ISolidEntity.Identity
      Get
        Return Tag
      End Get
    End Property
    Public ReadOnly Property Type As SolidEntityType Implements ISolidEntity.Type
    Public ReadOnly Property SurfaceType As SolidSurfaceType = SolidSurfaceType.Plane Implements SolidSurface.SurfaceType
    Public ReadOnly Property SolidFaces As ISolidFaces Implements ISolidSurface.SolidFaces
      Get
        Dim faces As New SolidCollection(Of SolidFace)()
        faces.Items.Add(face)
        Return faces
      End Get
    End Property

    Public Function PointAlong(u As Double, v As Double) As ComPoint Implements SolidSurface.PointAlong
      Dim o = face.Origin, du = face.UDirection, dv = face.VDirection
      Return New ComPointClass(o.X + u * du(0) + v * dv(0), o.Y + u * du(1) + v * dv(1), o.Z + u * du(2) + v * dv(2))
    End Function

    Public Function NormalAlong(u As Double, v As Double) As ComVector
      Dim du = face.UDirection, dv = face.VDirection
      Return New ComVectorClass(du(1) * dv(2) - du(2) * dv(1), du(2) * dv(0) - du(0) * dv(2), du(0) * dv(1) - du(1) * dv(0))
    End Function

    Private Function SolidSurface_NormalAlong(u As Double, v As Double) As ComVector Implements SolidSurface.NormalAlong
      Return NormalAlong(u, v)
    End Function

    ''' <summary>
    ''' The point and its derivatives, derivative (i, j) at index j * (uDerivatives + 1) + i:
    ''' the point, U and V directions, and zero for higher derivatives of a plane.
    ''' </summary>
    Public Function Evaluate(u As Double, v As Double, uDerivatives As Integer, vDerivatives As Integer) As Array Implements SolidSurface.Evaluate
      Dim result As New List(Of ComPoint)
      For j As Integer = 0 To vDerivatives
        For i As Integer = 0 To uDerivatives
          If i = 0 AndAlso j = 0 Then
            result.Add(PointAlong(u, v))
          ElseIf i = 1 AndAlso j = 0 Then
            result.Add(New ComPointClass(face.UDirection(0), face.UDirection(1), face.UDirection(2)))
          ElseIf i = 0 AndAlso j = 1 Then
            result.Add(New ComPointClass(face.VDirection(0), face.VDirection(1), face.VDirection(2)))
          Else
            result.Add(New ComPointClass(0, 0, 0))
          End If
        Next
      Next
      Return result.ToArray()
    End Function
  End Class

  Partial Public Class SolidSession
    Implements ISolidSession

    Private Function ISolidSession_GetSolidEntity(tag As Integer) As Object Implements ISolidSession.GetSolidEntity
      Dim entity As SolidEntity = Nothing
      Return If(Entities.TryGetValue(tag, entity), entity, Nothing)
    End Function

    Public Function GetTag(entity As Object) As Integer Implements ISolidSession.GetTag
      Return CType(entity, ISolidEntity).Tag
    End Function
  End Class

End Namespace

