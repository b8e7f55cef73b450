' Plain stand-in of the host CAM program's API (not the maker's code): a document and what it
' holds. Every object added goes into the document's graphics collection (which raises OnCreate
' and OnDelete); the typed collections (Points, FeatureChains, PartOperations, ...) are views of
' it. Selections, layers, planes, custom properties and tools are kept in memory.

Imports EspritConstants

Namespace Esprit

  Partial Public Interface IDualDocument
    ReadOnly Property GraphicsCollection As GraphicsCollection
    ReadOnly Property Group As Group
  End Interface

  Partial Public Class Document
    Implements IDualDocument

    Public Event BeforeDocumentSave()
    Public Event AfterDocumentSave()

    Private _nextKey As Integer
    Private ReadOnly _encoded As New Dictionary(Of String, Object())

    Public Sub New(application As Application)
      Me.New()
      Me.Application = application
    End Sub

    Public Sub New()
      GraphicsCollection = New GraphicsCollection(Me)
      Group = New Group(Me)
      SelectionSets = New SelectionSets(Me)
      Layers = New Layers(Me)
      Layers.Add("Default")
      Planes = New Planes(Me)
      ActivePlane = Planes.Add("XYZ")
      Points = New Points(Me) : Segments = New Segments(Me) : Arcs = New Arcs(Me) : Circles = New Circles(Me)
      Lines = New Lines(Me) : Curves = New Curves(Me)
      FeatureChains = New FeatureChains(Me) : FeaturePtops = New FeaturePtops(Me) : FeatureSets = New FeatureSets(Me)
      DraftConicFeatures = New DraftConicFeatures(Me) : RuledFeatures = New RuledFeatures(Me)
      FreeFormFeatures = New FreeFormFeatures(Me) : TurningFeatureChains = New TurningFeatureChains(Me)
      HolesFeatures = New HolesFeatures(Me) : AdditiveFeatures = New AdditiveFeatures(Me)
      PartOperations = New PartOperations(Me) : Solids = New Solids(Me) : WorkCoordinates = New WorkCoordinates(Me)
    End Sub

    Public Property Application As Application Implements IDualDocument.Application
    Public ReadOnly Property GraphicsCollection As GraphicsCollection Implements IDualDocument.GraphicsCollection
    Public ReadOnly Property Group As Group Implements IDualDocument.Group
    Public ReadOnly Property SelectionSets As SelectionSets Implements IDualDocument.SelectionSets
    Public ReadOnly Property Layers As Layers
    Public ReadOnly Property Planes As Planes
    Public Property ActivePlane As Plane
    Public Property ActiveLayer As Layer
    Public Property ActiveColor As UInteger
    Public Property ActiveLineType As espLineType
    Public Property ActiveLineWeight As espLineWeight
    Public Property DocumentProperties As New DocumentProperties()
    Public ReadOnly Property CustomProperties As New Global.EspritProperties.CustomProperties()
    Public Property Saved As Boolean
    Public Property SystemUnit As espUnitType = espUnitType.espMetric
    Public Property Windows As New Windows()
    Public ReadOnly Property FeatureRecognition As New FeatureRecognition()
    Public ReadOnly Property InitialMachineSetup As New MachineSetup()
    Public ReadOnly Property ToolAssemblies As New ToolAssemblies()
    Public ReadOnly Property Points As Points
    Public ReadOnly Property Segments As Segments
    Public ReadOnly Property Arcs As Arcs
    Public ReadOnly Property Circles As Circles
    Public ReadOnly Property Lines As Lines
    Public ReadOnly Property Curves As Curves
    Public ReadOnly Property FeatureChains As FeatureChains
    Public ReadOnly Property FeaturePtops As FeaturePtops
    Public ReadOnly Property FeatureSets As FeatureSets
    Public ReadOnly Property DraftConicFeatures As DraftConicFeatures
    Public ReadOnly Property RuledFeatures As RuledFeatures
    Public ReadOnly Property FreeFormFeatures As FreeFormFeatures
    Public ReadOnly Property TurningFeatureChains As TurningFeatureChains
    Public ReadOnly Property HolesFeatures As HolesFeatures
    Public ReadOnly Property AdditiveFeatures As AdditiveFeatures
    Public Property PartOperations As PartOperations
    Public ReadOnly Property Solids As Solids
    Public ReadOnly Property WorkCoordinates As WorkCoordinates

    Private _activeSelectionSet As SelectionSet

    ''' <summary>The set the user's picks go to; an add-in may make its own set the active one.</summary>
    Public Property ActiveSelectionSet As SelectionSet
      Get
        Return If(_activeSelectionSet, SelectionSets.GetOrAdd("ActiveSelectionSet"))
      End Get
      Set(value As SelectionSet)
        _activeSelectionSet = value
      End Set
    End Property

    Friend Function NextKey() As String
      _nextKey += 1
      Return CStr(_nextKey)
    End Function

    ''' <summary>A point that is not added to the document.</summary>
    Public Function GetPoint(x As Double, y As Double, z As Double) As Point
      Return New DocumentPoint(x, y, z) With {.Document = Me}
    End Function

    Public Function GetSegment(startPoint As Point, endPoint As Point) As Segment
      Return New Segment(startPoint, endPoint) With {.Document = Me}
    End Function

    Public Function GetArc(centerPoint As Point, radius As Double, startAngle As Double, endAngle As Double) As Arc
      Return New Arc(centerPoint, radius, startAngle, endAngle) With {.Document = Me}
    End Function

    Public Function GetCircle(centerPoint As Point, radius As Double) As Circle
      Return New Circle(centerPoint, radius) With {.Document = Me}
    End Function

    Public Function GetLine(point As Point, x As Double, y As Double, z As Double) As Line
      Return New Line(point, x, y, z) With {.Document = Me}
    End Function

    ''' <summary>
    ''' In the host, the changes made between OpenUndoTransaction and CloseUndoTransaction form one
    ''' undo step. This stub records nothing, so both calls do nothing and the commit argument has
    ''' no effect.
    ''' </summary>
    Public Sub OpenUndoTransaction() Implements IDualDocument.OpenUndoTransaction
    End Sub

    Public Sub CloseUndoTransaction(Optional commit As Boolean = True) Implements IDualDocument.CloseUndoTransaction
    End Sub

    ''' <summary>Encodes objects into a text that <see cref="DecodeTechnologyGeometry"/> turns back into them.</summary>
    Public Function EncodeTechnologyGeometry(objects As Object) As String
      Dim list = CType(objects, IEnumerable).Cast(Of Object)().ToArray()
      Dim keys = String.Join(",", list.Select(Function(o) If(TypeOf o Is GraphicObject, CType(o, GraphicObject).Key, o.GetHashCode().ToString())))
      Dim text = "G:" & keys
      _encoded(text) = list
      Return text
    End Function

    Public Function DecodeTechnologyGeometry(text As String) As Object()
      Dim objects As Object() = Nothing
      If text IsNot Nothing AndAlso _encoded.TryGetValue(text, objects) Then Return objects
      If text Is Nothing OrElse Not text.StartsWith("G:") Then Return New Object() {}
      Return text.Substring(2).Split(","c).Select(Function(key) GraphicsCollection.FindKey(key)).Where(Function(o) o IsNot Nothing).ToArray()
    End Function

    ''' <summary>Raises BeforeDocumentSave, records the path and date, and writes a plain list of the objects.</summary>
    Public Sub SaveAs(fileName As String)
      RaiseEvent BeforeDocumentSave()
      DocumentProperties.Path = fileName
      DocumentProperties.DateLastSaved = Now
      SaveCopyAs(fileName)
      Saved = True
      RaiseEvent AfterDocumentSave()
    End Sub

    ''' <summary>
    ''' Writes a plain list of the objects; a solid file (.x_b, .x_t) gets a "box" line for each
    ''' box solid instead, which MergeSolidFile reads back.
    ''' </summary>
    Public Sub SaveCopyAs(fileName As String)
      If IsSolidFile(fileName) Then
        IO.File.WriteAllLines(fileName, Solids.Cast(Of Solid)().Select(Function(s) TryCast(s.SolidBody, Global.EspritSolids.SolidBodyClass)).Where(Function(b) b IsNot Nothing).Select(
          Function(b) String.Format(Globalization.CultureInfo.InvariantCulture, "box {0} {1} {2} {3} {4} {5}", b.MinimumCorner.X, b.MinimumCorner.Y, b.MinimumCorner.Z, b.MaximumCorner.X, b.MaximumCorner.Y, b.MaximumCorner.Z)))
        Return
      End If
      IO.File.WriteAllLines(fileName, GraphicsCollection.Cast(Of GraphicObject)().Select(Function(o) o.Key & vbTab & o.GraphicObjectType.ToString() & vbTab & o.Name))
    End Sub

    ''' <summary>
    ''' True when an operation of the document uses the tool (given as a tool or its id): its
    ''' technology names the tool's id under the tool-id CL code (498).
    ''' </summary>
    Public Function ToolInUse(tool As Object) As Boolean
      Dim toolId As String = If(TypeOf tool Is Global.EspritTechnology.Tool, CType(tool, Global.EspritTechnology.Tool).ToolID, CStr(tool))
      Return PartOperations.Cast(Of PartOperation)().Any(Function(op) op.Technology IsNot Nothing AndAlso
        op.Technology.OfType(Of Global.EspritTechnology.Parameter)().Any(Function(p) p.ClCode = 498 AndAlso CStr(p.Value) = toolId))
    End Function

    ''' <summary>
    ''' Merges a file into the document. An STL file gives one STL model on the active layer;
    ''' other kinds of file need the host's readers and add nothing. A missing file throws.
    ''' </summary>
    Public Sub MergeFile(fileName As String)
      If Not IO.File.Exists(fileName) Then Throw New IO.FileNotFoundException("File not found", fileName)
      If IO.Path.GetExtension(fileName).Equals(".stl", StringComparison.OrdinalIgnoreCase) Then
        GraphicsCollection.Add(New STL_Model() With {.Name = IO.Path.GetFileNameWithoutExtension(fileName), .FileName = fileName})
      ElseIf IsSolidFile(fileName) Then
        MergeSolidFile(fileName)
      End If
    End Sub

    Private Shared Function IsSolidFile(fileName As String) As Boolean
      Return {".x_b", ".x_t"}.Contains(IO.Path.GetExtension(fileName).ToLowerInvariant())
    End Function

    ''' <summary>
    ''' Exports objects to a file. The facets of STL models need the host's kernel: the stand-in
    ''' writes the STL file with the model's name and no facets.
    ''' </summary>
    Public Sub ExportFile(fileName As String, objects As Object)
      Dim names = CType(objects, IEnumerable).OfType(Of GraphicObject)().Select(Function(o) o.Name)
      IO.File.WriteAllLines(fileName, names.SelectMany(Function(n) {"solid " & n, "endsolid " & n}))
    End Sub

    ''' <summary>Tool profiles need the host's geometry kernel: the stand-in gives an empty chain.</summary>
    Public Function CreateCutterProfile(tool As Object) As FeatureChain
      Return New FeatureChain() With {.Document = Me}
    End Function
    Public Function CreateHolderProfile(tool As Object) As FeatureChain
      Return New FeatureChain() With {.Document = Me}
    End Function
    Public Function CreateShankProfile(tool As Object) As FeatureChain
      Return New FeatureChain() With {.Document = Me}
    End Function
    Public Function CreateToolProfile(tool As Object) As FeatureChain
      Return New FeatureChain() With {.Document = Me}
    End Function
  End Class

  ''' <summary>
  ''' Every object of the document. Add takes a host object or COM geometry (which it turns into
  ''' the matching host object), gives it a key and the active layer, and raises OnCreate. An
  ''' object added or removed leaves the document not saved.
  ''' </summary>
  Partial Public Class GraphicsCollection
    Inherits HostCollection(Of GraphicObject)

    Public Event OnCreate(graphicsArray As Object)
    Public Event OnDelete(graphicsArray As Object)

    Private ReadOnly _document As Document

    Public Sub New(document As Document)
      _document = document
    End Sub

    Friend Function FindKey(key As String) As GraphicObject
      Return _items.Cast(Of GraphicObject)().FirstOrDefault(Function(o) o.Key = key)
    End Function

    Public Function Add(entry As Object) As Object
      Dim graphicObject = ToGraphicObject(entry)
      If graphicObject Is Nothing Then Return Nothing
      Register(graphicObject)
      RaiseEvent OnCreate(New GraphicsArray({graphicObject}))
      Return graphicObject
    End Function

    ''' <summary>Adds several objects at once; OnCreate is raised once for all of them.</summary>
    Public Function AddElements(items As Object) As Object()
      Dim added As New List(Of Object)
      For Each entry In CType(items, IEnumerable)
        Dim graphicObject = ToGraphicObject(entry)
        If graphicObject IsNot Nothing Then
          Register(graphicObject)
          added.Add(graphicObject)
        End If
      Next
      RaiseEvent OnCreate(New GraphicsArray(added))
      Return added.ToArray()
    End Function

    ''' <summary>Removes an object by its index, key or itself, and raises OnDelete.</summary>
    Public Overrides Sub Remove(index As Object)
      Dim graphicObject As GraphicObject = If(TypeOf index Is GraphicObject, CType(index, GraphicObject), CType(ItemAt(index), GraphicObject))
      If graphicObject Is Nothing OrElse Not _items.Remove(graphicObject) Then Return
      _document.Saved = False
      For i = 0 To _items.Count - 1
        CType(_items(i), GraphicObject).GraphicsCollectionIndex = i + 1
      Next
      RaiseEvent OnDelete(New GraphicsArray({graphicObject}))
    End Sub

    Friend Sub Register(graphicObject As GraphicObject)
      If _items.Contains(graphicObject) Then Return
      graphicObject.Document = _document
      If String.IsNullOrEmpty(graphicObject.Key) Then graphicObject.Key = _document.NextKey()
      If graphicObject.Layer Is Nothing Then graphicObject.Layer = _document.ActiveLayer
      _items.Add(graphicObject)
      _document.Saved = False
      graphicObject.GraphicsCollectionIndex = _items.Count
    End Sub

    Private Function ToGraphicObject(entry As Object) As GraphicObject
      If TypeOf entry Is GraphicObject Then Return CType(entry, GraphicObject)
      Dim d = _document
      Select Case True
        Case TypeOf entry Is Global.EspritGeometryBase.IComPoint
          Dim p = CType(entry, Global.EspritGeometryBase.IComPoint)
          Return d.GetPoint(p.X, p.Y, p.Z)
        Case TypeOf entry Is Global.EspritGeometryBase.IComSegment
          Dim s = CType(entry, Global.EspritGeometryBase.IComSegment)
          Return d.GetSegment(d.GetPoint(s.StartPoint.X, s.StartPoint.Y, s.StartPoint.Z), d.GetPoint(s.EndPoint.X, s.EndPoint.Y, s.EndPoint.Z))
        Case TypeOf entry Is Global.EspritGeometryBase.IComArc
          Dim a = CType(entry, Global.EspritGeometryBase.IComArc)
          Dim arc = d.GetArc(d.GetPoint(a.CenterPoint.X, a.CenterPoint.Y, a.CenterPoint.Z), a.Radius, a.StartAngle, a.EndAngle)
          arc.Ux = a.U.X : arc.Uy = a.U.Y : arc.Uz = a.U.Z : arc.Vx = a.V.X : arc.Vy = a.V.Y : arc.Vz = a.V.Z
          Return arc
        Case TypeOf entry Is Global.EspritGeometryBase.IComCircle
          Dim c = CType(entry, Global.EspritGeometryBase.IComCircle)
          Dim circle = d.GetCircle(d.GetPoint(c.CenterPoint.X, c.CenterPoint.Y, c.CenterPoint.Z), c.Radius)
          circle.Ux = c.U.X : circle.Uy = c.U.Y : circle.Uz = c.U.Z : circle.Vx = c.V.X : circle.Vy = c.V.Y : circle.Vz = c.V.Z
          Return circle
        Case TypeOf entry Is Global.EspritGeometryBase.IComLine
          Dim l = CType(entry, Global.EspritGeometryBase.IComLine)
          Return d.GetLine(d.GetPoint(l.Point.X, l.Point.Y, l.Point.Z), l.Vector.X, l.Vector.Y, l.Vector.Z)
        Case TypeOf entry Is Global.EspritGeometryBase.IComCurve
          Return New Curve() With {.ComCurve = entry}
        Case TypeOf entry Is Global.EspritFeatures.ComFeature
          Return FeatureChain.FromComFeature(CType(entry, Global.EspritFeatures.ComFeature), AddressOf ToGraphicObject, d)
      End Select
      Return Nothing
    End Function
  End Class

  ''' <summary>The objects a create or delete event is about, numbered from 1.</summary>
  Partial Public Class GraphicsArray
    Inherits HostCollection(Of GraphicObject)

    Public Sub New(items As IEnumerable(Of Object))
      _items.AddRange(items)
    End Sub
  End Class

  ''' <summary>
  ''' A typed view of the document's graphics collection (a stand-in helper): it lists the objects
  ''' of one kind, and Add puts a new one into the document.
  ''' </summary>
  Public MustInherit Class DocumentCollection(Of T As GraphicObject)
    Inherits HostCollection(Of T)

    Protected ReadOnly Document As Document

    Protected Sub New(document As Document)
      Me.Document = document
    End Sub

    Protected Overrides ReadOnly Property Items As IList(Of Object)
      Get
        If Document Is Nothing Then Return _items
        Return Document.GraphicsCollection.Cast(Of Object)().Where(Function(o) TypeOf o Is T).ToList()
      End Get
    End Property

    Protected Function AddNew(entry As T) As T
      If Document Is Nothing Then _items.Add(entry) Else Document.GraphicsCollection.Add(entry)
      Return entry
    End Function

    Public Overrides Sub Remove(index As Object)
      Dim graphicObject = If(TypeOf index Is T, CType(index, T), Item(index))
      If Document Is Nothing Then _items.Remove(graphicObject) Else Document.GraphicsCollection.Remove(graphicObject)
    End Sub
  End Class

  Partial Public Interface IPoints
    Inherits IHostCollection(Of Point)
  End Interface
  Partial Public Class Points
    Inherits DocumentCollection(Of Point)
    Implements IPoints
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
    Public Function Add(x As Double, y As Double, z As Double) As Point
      Return AddNew(New DocumentPoint(x, y, z))
    End Function
  End Class

  Partial Public Interface ISegments
    Inherits IHostCollection(Of Segment)
  End Interface
  Partial Public Class Segments
    Inherits DocumentCollection(Of Segment)
    Implements ISegments
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
    Public Function Add(startPoint As Point, endPoint As Point) As Segment
      Return AddNew(New Segment(startPoint, endPoint))
    End Function
  End Class

  Partial Public Interface IArcs
    Inherits IHostCollection(Of Arc)
  End Interface
  Partial Public Class Arcs
    Inherits DocumentCollection(Of Arc)
    Implements IArcs
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
    Public Function Add(centerPoint As Point, radius As Double, startAngle As Double, endAngle As Double) As Arc
      Return AddNew(New Arc(centerPoint, radius, startAngle, endAngle))
    End Function
  End Class

  Partial Public Interface ICircles
    Inherits IHostCollection(Of Circle)
  End Interface
  Partial Public Class Circles
    Inherits DocumentCollection(Of Circle)
    Implements ICircles
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
    Public Function Add(centerPoint As Point, radius As Double) As Circle
      Return AddNew(New Circle(centerPoint, radius))
    End Function
  End Class

  Partial Public Interface ILines
    Inherits IHostCollection(Of Line)
  End Interface
  Partial Public Class Lines
    Inherits DocumentCollection(Of Line)
    Implements ILines
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
    Public Function Add(point As Point, x As Double, y As Double, z As Double) As Line
      Return AddNew(New Line(point, x, y, z))
    End Function
  End Class

  Partial Public Interface ICurves
    Inherits IHostCollection(Of Curve)
  End Interface
  Partial Public Class Curves
    Inherits DocumentCollection(Of Curve)
    Implements ICurves
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
    Public Function Add(comCurve As Object) As Curve
      Return AddNew(New Curve() With {.ComCurve = comCurve})
    End Function
    ''' <summary>
    ''' A helix (as COM geometry, not added) about the axis from startCenter to endCenter,
    ''' starting at the radial point and rising by the pitch each turn (32 points a turn).
    ''' </summary>
    Public Function Helix(startCenter As Point, endCenter As Point, radialPoint As Point, pitch As Double, Optional taperAngle As Double = 0) As Global.EspritGeometryBase.ComGeoBounded
      Dim axis = {endCenter.X - startCenter.X, endCenter.Y - startCenter.Y, endCenter.Z - startCenter.Z}
      Dim height = Math.Sqrt(axis(0) ^ 2 + axis(1) ^ 2 + axis(2) ^ 2)
      Dim k = If(height = 0, {0.0, 0.0, 1.0}, {axis(0) / height, axis(1) / height, axis(2) / height})
      Dim r = {radialPoint.X - startCenter.X, radialPoint.Y - startCenter.Y, radialPoint.Z - startCenter.Z}
      Dim turns = If(pitch > 0, height / pitch, 0)
      Dim steps = Math.Max(1, CInt(Math.Ceiling(turns * 32)))
      Dim curve As New Global.EspritGeometry.ComCurveClass()
      For i = 0 To steps
        Dim f = i / steps, a = 2 * Math.PI * turns * f, c = Math.Cos(a), s = Math.Sin(a)
        Dim d = k(0) * r(0) + k(1) * r(1) + k(2) * r(2)
        Dim x = r(0) * c + (k(1) * r(2) - k(2) * r(1)) * s + k(0) * d * (1 - c)
        Dim y = r(1) * c + (k(2) * r(0) - k(0) * r(2)) * s + k(1) * d * (1 - c)
        Dim z = r(2) * c + (k(0) * r(1) - k(1) * r(0)) * s + k(2) * d * (1 - c)
        curve.Points.Add(New Global.EspritGeometry.ComPointClass(startCenter.X + x + axis(0) * f, startCenter.Y + y + axis(1) * f, startCenter.Z + z + axis(2) * f))
      Next
      Return curve
    End Function
  End Class

  Partial Public Interface IFeatureChains
    Inherits IHostCollection(Of FeatureChain)
  End Interface
  Partial Public Class FeatureChains
    Inherits DocumentCollection(Of FeatureChain)
    Implements IFeatureChains
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
    ''' <summary>A new chain that starts at a point, on the active plane and work coordinate; its elements are added to it.</summary>
    Public Function Add(startPoint As Point) As FeatureChain
      Return AddNew(New FeatureChain() With {.Plane = Document.ActivePlane, .WorkCoordinate = Document.ActiveWorkCoordinate})
    End Function
  End Class

  Partial Public Interface IFeaturePtops
    Inherits IHostCollection(Of FeaturePtop)
  End Interface
  Partial Public Class FeaturePtops
    Inherits DocumentCollection(Of FeaturePtop)
    Implements IFeaturePtops
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
    Public Function Add(firstPoint As Point) As FeaturePtop
      Dim ptop = New FeaturePtop() With {.Plane = Document.ActivePlane}
      If firstPoint IsNot Nothing Then ptop.Add(firstPoint)
      Return AddNew(ptop)
    End Function
  End Class

  Partial Public Interface IFeatureSets
    Inherits IHostCollection(Of FeatureSet)
  End Interface
  Partial Public Class FeatureSets
    Inherits DocumentCollection(Of FeatureSet)
    Implements IFeatureSets
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
    Public Function Add(Optional firstFeature As Object = Nothing) As FeatureSet
      Dim featureSet = New FeatureSet() With {.Plane = Document.ActivePlane}
      If firstFeature IsNot Nothing Then featureSet.Add(firstFeature)
      Return AddNew(featureSet)
    End Function
  End Class

  Partial Public Interface IDraftConicFeatures
    Inherits IHostCollection(Of DraftConicFeature)
  End Interface
  Partial Public Class DraftConicFeatures
    Inherits DocumentCollection(Of DraftConicFeature)
    Implements IDraftConicFeatures
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
  End Class

  Partial Public Interface IRuledFeatures
    Inherits IHostCollection(Of RuledFeature)
  End Interface
  Partial Public Class RuledFeatures
    Inherits DocumentCollection(Of RuledFeature)
    Implements IRuledFeatures
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
  End Class

  Partial Public Interface IFreeFormFeatures
    Inherits IHostCollection(Of FreeFormFeature)
  End Interface
  Partial Public Class FreeFormFeatures
    Inherits DocumentCollection(Of FreeFormFeature)
    Implements IFreeFormFeatures
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
  End Class

  Partial Public Class TurningFeatureChains
    Inherits DocumentCollection(Of TurningFeatureChain)
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
  End Class

  Partial Public Class HolesFeatures
    Inherits DocumentCollection(Of HolesFeature)
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
  End Class

  Partial Public Class AdditiveFeatures
    Inherits DocumentCollection(Of AdditiveFeature)
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
  End Class

  Partial Public Interface IPartOperations
    Inherits IHostCollection(Of PartOperation)
  End Interface
  Partial Public Class PartOperations
    Inherits DocumentCollection(Of PartOperation)
    Implements IPartOperations
    Public Sub New(Optional document As Document = Nothing)
      MyBase.New(document)
    End Sub
    ''' <summary>Adds an operation, or a new operation of a technology on a feature.</summary>
    Public Function Add(technology As Object, Optional feature As Object = Nothing) As PartOperation
      If TypeOf technology Is PartOperation Then Return AddNew(CType(technology, PartOperation))
      Return AddNew(New PartOperation() With {.Technology = CType(technology, Global.EspritTechnology.Technology), .Feature = TryCast(feature, IFeature)})
    End Function
  End Class

  Partial Public Interface ISolids
    Inherits IHostCollection(Of Solid)
  End Interface
  Partial Public Class Solids
    Inherits DocumentCollection(Of Solid)
    Implements ISolids
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
    Public Function Add(Optional solidBody As Global.EspritSolids.SolidBody = Nothing) As Solid
      Return AddNew(New Solid() With {.SolidBody = solidBody})
    End Function
  End Class

  Partial Public Interface IWorkCoordinates
    Inherits IHostCollection(Of WorkCoordinate)
  End Interface
  Partial Public Class WorkCoordinates
    Inherits DocumentCollection(Of WorkCoordinate)
    Implements IWorkCoordinates
    Public Sub New(document As Document)
      MyBase.New(document)
    End Sub
  End Class

  Partial Public Interface IAnnotations
    Inherits IHostCollection(Of Annotation)
  End Interface
  Partial Public Interface IMachineOperations
    Inherits IHostCollection(Of MachineOperation)
  End Interface

  ''' <summary>The planes of a document; the first one is the XYZ plane.</summary>
  Partial Public Class Planes
    Inherits HostCollection(Of Plane)

    Private ReadOnly _document As Document

    Public Sub New(document As Document)
      _document = document
    End Sub

    Public Function Add(name As String) As Plane
      Dim plane = New Plane() With {.Name = name, .Document = _document, .Key = name}
      _items.Add(plane)
      Return plane
    End Function
  End Class

  ''' <summary>
  ''' The layers of a document; the first one added becomes the active layer. A layer removed
  ''' takes the objects on it out of the document.
  ''' </summary>
  Partial Public Class Layers
    Inherits HostCollection(Of Layer)

    Private ReadOnly _document As Document

    Public Sub New(document As Document)
      _document = document
    End Sub

    Public Function Add(name As String) As Layer
      Dim layer = New Layer() With {.Name = name, .Document = _document, .Number = _items.Count + 1}
      _items.Add(layer)
      If _document.ActiveLayer Is Nothing Then _document.ActiveLayer = layer
      Return layer
    End Function

    Public Overrides Sub Remove(index As Object)
      Dim layer As Layer = If(TypeOf index Is Layer, CType(index, Layer), Item(index))
      If layer Is Nothing Then Return
      For Each graphicObject In _document.GraphicsCollection.Cast(Of GraphicObject)().Where(Function(o) o.Layer Is layer).ToList()
        _document.GraphicsCollection.Remove(graphicObject)
      Next
      MyBase.Remove(layer)
    End Sub
  End Class

  ''' <summary>
  ''' The objects the user has selected. <see cref="Add"/> raises OnAdd as the host does when the
  ''' user picks objects.
  ''' </summary>
  Partial Public Class Group
    Inherits HostCollection(Of Object)

    Public Event OnAdd(ByRef objects As Array, digitizedInfo As Object)

    Private ReadOnly _document As Document

    Public Sub New(document As Document)
      _document = document
    End Sub

    Public Sub Add(entry As Object, Optional digitizedInfo As Object = Nothing)
      _items.Add(entry)
      If TypeOf entry Is GraphicObject Then CType(entry, GraphicObject).Grouped = True
      Dim objects As Array = New Object() {entry}
      RaiseEvent OnAdd(objects, digitizedInfo)
    End Sub

    Public Sub Clear()
      For Each entry In _items.OfType(Of GraphicObject)()
        entry.Grouped = False
      Next
      _items.Clear()
    End Sub
  End Class

  Partial Public Interface ISelectionSet
    ReadOnly Property Document As Document
    ReadOnly Property Name As String
  End Interface

  ''' <summary>A named set of objects kept by the document.</summary>
  Partial Public Class SelectionSet
    Inherits HostCollection(Of Object)
    Implements ISelectionSet

    Public Sub New(document As Document, name As String)
      Me.Document = document
      Me.Name = name
    End Sub

    Public ReadOnly Property Document As Document Implements ISelectionSet.Document
    Public ReadOnly Property Name As String Implements ISelectionSet.Name
    Public Property AddCopiesToSelectionSet As Boolean

    Public Sub Add(entry As Object, Optional digitizeInfo As Object = Nothing)
      If Not _items.Contains(entry) Then _items.Add(entry)
    End Sub

    ''' <summary>Adds the objects of the document's group.</summary>
    Public Sub AddGroup()
      For Each entry In Document.Group
        Add(entry)
      Next
    End Sub

    Public Sub RemoveAll()
      _items.Clear()
    End Sub

    ''' <summary>
    ''' Moves the points, segments, arcs, circles, lines and box solids of the set (other objects
    ''' need the geometry kernel and stay where they are). With copies, each object is copied that
    ''' many times, each copy moved once more (a solid's copy stays in its original's place),
    ''' and the copies join the set when AddCopiesToSelectionSet is on.
    ''' </summary>
    Public Sub Translate(dx As Double, dy As Double, dz As Double, Optional copies As Integer = 0)
      If copies <= 0 Then
        For Each entry In _items
          Move(entry, dx, dy, dz)
        Next
        TransformBodies(Function(p) New Global.EspritGeometry.ComPointClass(p.X + dx, p.Y + dy, p.Z + dz))
        Return
      End If
      For Each original In _items.OfType(Of GraphicObject)().ToList()
        For n = 1 To copies
          Dim copy = original.Duplicate()
          Move(copy, dx * n, dy * n, dz * n)
          Document.GraphicsCollection.Add(copy)
          If AddCopiesToSelectionSet Then _items.Add(copy)
        Next
      Next
    End Sub

    Private Shared Sub Move(entry As Object, dx As Double, dy As Double, dz As Double)
      If TypeOf entry Is Point Then
        With CType(entry, Point)
          .X += dx : .Y += dy : .Z += dz
        End With
      ElseIf TypeOf entry Is Segment Then
        With CType(entry, Segment)
          .XStart += dx : .YStart += dy : .ZStart += dz : .XEnd += dx : .YEnd += dy : .ZEnd += dz
        End With
      ElseIf TypeOf entry Is CircularObject Then
        With CType(entry, CircularObject)
          .CenterPoint = New Point(.CenterPoint.X + dx, .CenterPoint.Y + dy, .CenterPoint.Z + dz)
        End With
      ElseIf TypeOf entry Is Line Then
        With CType(entry, Line)
          .X += dx : .Y += dy : .Z += dz
        End With
      End If
    End Sub

    ''' <summary>Aligning, rotating and projecting need the geometry kernel: the objects stay as they are.</summary>
    Public Sub AlignPlane(plane As Plane, mode As espAlignPlaneMode)
    End Sub

    Public Sub Rotate(line As Object, angle As Double, Optional copies As Integer = 0)
    End Sub

    Public Sub ProjectNormal(plane As Plane, Optional keepOriginal As Boolean = False)
    End Sub

    ''' <summary>Mirroring needs the geometry kernel: the stand-in leaves the objects as they are.</summary>
    Public Sub Mirror(line As Object, Optional copies As Integer = 0)
    End Sub

    ''' <summary>Scaling needs the geometry kernel: the stand-in leaves the objects as they are.</summary>
    Public Sub ScaleUniform(center As Object, factor As Double, Optional copies As Integer = 0)
    End Sub
  End Class

  Partial Public Interface ISelectionSets
    Inherits IEnumerable
    Function Add(name As String) As SelectionSet
    Sub Remove(index As Object)
    Default ReadOnly Property Item(index As Object) As SelectionSet
  End Interface

  Partial Public Class SelectionSets
    Inherits HostCollection
    Implements ISelectionSets

    Private ReadOnly _document As Document

    Public Sub New(document As Document)
      _document = document
    End Sub

    Default Public ReadOnly Property Item(index As Object) As SelectionSet Implements ISelectionSets.Item
      Get
        Dim found = ItemAt(index)
        If found Is Nothing Then Throw New ArgumentException("No selection set " & CStr(index))
        Return CType(found, SelectionSet)
      End Get
    End Property

    Public Function Add(name As String) As SelectionSet Implements ISelectionSets.Add
      If _items.Cast(Of SelectionSet)().Any(Function(s) s.Name = name) Then Throw New ArgumentException("A selection set " & name & " exists")
      Dim selectionSet = New SelectionSet(_document, name)
      _items.Add(selectionSet)
      Return selectionSet
    End Function

    Public Sub Remove(index As Object) Implements ISelectionSets.Remove
      RemoveItem(index)
    End Sub

    Friend Function GetOrAdd(name As String) As SelectionSet
      Return If(_items.Cast(Of SelectionSet)().FirstOrDefault(Function(s) s.Name = name), Add(name))
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  ''' <summary>A toolpath: its items, numbered from 1.</summary>
  Partial Public Interface IToolPath
    ReadOnly Property Count As Integer
    Function ItemCopy(index As Integer) As ToolPathItem
    Function ItemCopyArray(startIndex As Integer, count As Integer) As ToolPathItem()
    Sub Insert(index As Integer, entry As ToolPathItem)
    Sub Replace(index As Integer, entry As ToolPathItem)
    Sub ReplaceArray(index As Integer, items As ToolPathItem())
    Sub Close()
  End Interface

  Partial Public Class ToolPath
    Implements IToolPath

    Public ReadOnly Property Items As New List(Of ToolPathItem)

    Public ReadOnly Property Count As Integer Implements IToolPath.Count
      Get
        Return Items.Count
      End Get
    End Property

    Public Function ItemCopy(index As Integer) As ToolPathItem Implements IToolPath.ItemCopy
      Return Items(index - 1)
    End Function

    Public Function ItemCopyArray(startIndex As Integer, count As Integer) As ToolPathItem() Implements IToolPath.ItemCopyArray
      Return Items.Skip(startIndex - 1).Take(count).ToArray()
    End Function

    Public Sub Insert(index As Integer, entry As ToolPathItem) Implements IToolPath.Insert
      Items.Insert(Math.Min(Math.Max(index - 1, 0), Items.Count), entry)
    End Sub

    Public Sub Replace(index As Integer, entry As ToolPathItem) Implements IToolPath.Replace
      Items(index - 1) = entry
    End Sub

    Public Sub ReplaceArray(index As Integer, items As ToolPathItem()) Implements IToolPath.ReplaceArray
      For i = 0 To items.Length - 1
        If index - 1 + i < Me.Items.Count Then Me.Items(index - 1 + i) = items(i) Else Me.Items.Add(items(i))
      Next
    End Sub

    Public Sub Close() Implements IToolPath.Close
    End Sub
  End Class

  ''' <summary>The tool assemblies mounted in the machine of a document.</summary>
  Partial Public Class ToolAssemblies
    Inherits HostCollection(Of ComToolAssembly)

    Public Function Add(assembly As ComToolAssembly) As ComToolAssembly
      _items.Add(assembly)
      Return assembly
    End Function

    ''' <summary>The station the tool of that id is mounted in.</summary>
    Public Function GetStation(toolId As String) As Station
      Return FindTool(toolId).Station
    End Function

    Public Function GetTurret(toolId As String) As Turret
      Return FindTool(toolId).Turret
    End Function

    Private Function FindTool(toolId As String) As ComToolAssembly
      Dim found = _items.Cast(Of ComToolAssembly)().FirstOrDefault(Function(a) a.Id = toolId)
      If found Is Nothing Then Throw New ArgumentException("No tool assembly " & toolId)
      Return found
    End Function
  End Class

  Partial Public Class ComToolAssembly
    Public Property Id As String = ""
    Public Property Station As New Station()
    Public Property Turret As New Turret()
    Public ReadOnly Property AllMountedTools As New List(Of MountedTool)

    Public Sub Unmount()
      AllMountedTools.Clear()
    End Sub
  End Class

  Partial Public Class MountedTool
    Public Property Tool As Object
  End Class

  ''' <summary>Feature recognition needs the host's geometry kernel: the stand-in finds nothing.</summary>
  Partial Public Class FeatureRecognition
    Public Function CreatePartProfileCrossSection1(ParamArray args As Object()) As Object()
      Return New Object() {}
    End Function

    Public Function CreatePartProfileShadow1(ParamArray args As Object()) As Object()
      Return New Object() {}
    End Function
  End Class

End Namespace
