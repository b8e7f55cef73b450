' Plain stand-in of the host CAM program's API (not the maker's code): the members that the
' Accessories add-in calls and the other parts do not, with plain behaviour.
Imports EspritConstants


Namespace EspritConstants

  Public Enum espCannedCycleType
    espDrillCycleCannedDrill = 0
    espDrillCycleCannedDrill2 = 1
    espDrillCycleCannedPeckDrill = 2
    espDrillCycleCannedPeckDrill2 = 3
    espDrillCycleCannedTap = 4
    espDrillCycleCannedTap2 = 5
    espDrillCycleCannedBore = 6
    espDrillCycleCannedBore2 = 7
    espDrillCycleCannedBore3 = 8
    espDrillCycleCannedBore4 = 9
    espDrillCycleCannedBore5 = 10
    espDrillCycleCannedBore6 = 11
    espDrillCycleCannedBore7 = 12
  End Enum

  Public Enum espDrillReturnPlane
    espDrillReturnPlaneInitial = 0
    espDrillReturnPlaneRapid = 1
    espDrillReturnPlaneSafe = 2
    espDrillReturnPlaneClearance = 3
  End Enum

  Public Enum espGrooveWorkType
    espOutside = 0
    espInside = 1
    espFace = 2
    espEnd = 3
    espGrooveOD = 4
    espGrooveID = 5
    espGROOVE_WORK_DEPTH_DIAMETER = 6
    espGROOVE_WORK_DEPTH_RADIUS = 7
    espGROOVE_WORK_WIDTH_DIAMETER = 8
    espGROOVE_WORK_WIDTH_RADIUS = 9
  End Enum

  Public Enum espDepthVariation
    espDepthVariationNone = 0
    espDepthVariationConstantStepPercent = 1
    espDepthVariationVariableStepPercent = 2
  End Enum

  Public Enum espThreadLeadType1
    espThreadLeadInRapid = 0
    espThreadLeadOutRapid = 1
    espThreadLeadChamfer = 2
    espThreadLeadRadius = 3
  End Enum

  Public Enum espLatheOffsetPositioningType
    espStartPrevious = 0
    espEndPrevious = 1
  End Enum

  Public Enum espLatheUndercuttingMode
    espLatheNoUndercutting = 0
  End Enum

End Namespace

Namespace EspritTechnology

  Partial Public Class TechLatheThread1
    Inherits Technology
  End Class

End Namespace

Namespace ESPRIT.NetApi.Ribbon

  Public Enum RibbonItemType
    Button = 0
    SplitButton = 4
  End Enum

  ''' <summary>An item of a ribbon group: a button or a split button.</summary>
  Partial Public Interface IRibbonItem
    ReadOnly Property Key As String
    ''' <summary>The host's command id of the item, which OnCommand carries with cookie -1.</summary>
    ReadOnly Property CommandId As Integer
    ReadOnly Property ItemType As RibbonItemType
  End Interface

  Partial Public Interface IRibbonItems
    Inherits IEnumerable(Of IRibbonItem)
  End Interface

  Partial Public Interface IRibbonButton
    Inherits IRibbonItem
  End Interface

  Partial Public Interface IRibbonSplitButton
    ReadOnly Property Items As IEnumerable(Of IRibbonButton)
  End Interface

  Partial Public Class RibbonGroup
    Public Function GetEnumerator() As IEnumerator(Of IRibbonItem) Implements IEnumerable(Of IRibbonItem).GetEnumerator
      Return Buttons.Cast(Of IRibbonItem)().GetEnumerator()
    End Function
    Private Function GetItemsEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Partial Public Class RibbonButton
    Private Shared lastCommandId As Integer = 40000
    Private _commandId As Integer

    ''' <summary>Given when first asked for, one number for each button of the ribbon.</summary>
    Public ReadOnly Property CommandId As Integer Implements IRibbonItem.CommandId
      Get
        If _commandId = 0 Then _commandId = Threading.Interlocked.Increment(lastCommandId)
        Return _commandId
      End Get
    End Property

    Public Overridable ReadOnly Property ItemType As RibbonItemType Implements IRibbonItem.ItemType
      Get
        Return RibbonItemType.Button
      End Get
    End Property

    Private ReadOnly Property IRibbonItem_Key As String Implements IRibbonItem.Key
      Get
        Return Key
      End Get
    End Property
  End Class

  Partial Public Class RibbonSplitButton
    Private _items As List(Of IRibbonButton)

    Public Overrides ReadOnly Property ItemType As RibbonItemType
      Get
        Return RibbonItemType.SplitButton
      End Get
    End Property

    ''' <summary>A button for each entry of the split button, with the entry's key and caption.</summary>
    Public ReadOnly Property Items As IEnumerable(Of IRibbonButton) Implements IRibbonSplitButton.Items
      Get
        If _items Is Nothing Then _items = Buttons.Select(Function(info) CType(New RibbonButton(info.Key, info.Caption), IRibbonButton)).ToList()
        Return _items
      End Get
    End Property
  End Class

End Namespace

Namespace EspritConstants

  Public Enum espGroupPlottingMethod
    espNormal = 0
    espCurvature = 1
    espZebra = 2
  End Enum

  Public Enum espRefreshType
    espRefreshAll = 0
    espRefreshGroupDisplay = 1
  End Enum

  Public Enum espWindowArrangement
    espWindowTileVertical = 3
  End Enum

  Public Enum espMachiningType
    espMachiningTypeMill = 0
    espMachiningTypeWireEDM = 2
  End Enum

  Public Enum espGrooveFinishDirection
    espLatheFinishCenterOutward = 2
    espLatheFinishReverseAlong = 3
  End Enum

  Public Enum espGrooveFinishMode
    espFullEngagement = 1
  End Enum

  Public Enum espLatheEntryMode1
    espLatheNoRetractEntry = 1
    espLatheStartEndPointFirst = 2
    espLatheStartEntryPointFirst = 3
    espLatheClearanceStartEndPointFirst = 4
    espLatheClearanceStartEntryPointFirst = 5
  End Enum

  Public Enum espLatheExitMode1
    espLatheNoRetractExit = 1
    espLatheStartEndPointLast = 2
    espLatheRetractEndPointLast = 3
    espLatheClearanceStartEndPointLast = 4
    espLatheClearanceRetractEndPointLast = 5
  End Enum

  Public Enum espMachiningArea
    espThreadFinish = 2
  End Enum

  Public Enum espThreadCannedCycleType1
    espNoCannedCyle = 1
  End Enum

  Public Enum espThreadDefinition
    espThreadDefinitionNumberOfLeads = 1
  End Enum

  Public Enum espThreadInfeedSide
    espInfeedLeft = 2
  End Enum

  Public Enum espTurningProfileLocationType
    espTurningProfileLocationOnSketchPlaneUsingToolPlane = 2
  End Enum

  Public Enum espTurningProfileType
    espTurningProfileTypeRight = 1
  End Enum

End Namespace


Namespace Esprit

  Partial Public Class Application
    ''' <summary>The text of the host's main window title bar.</summary>
    Public Property Caption As String = ""
  End Class

  Partial Public Class Configuration
    Public Property ShowUVWAxis As Boolean
    Public Property EnableGridMode As Boolean
    Public Property GapTolerance As Double = 0.001
    Public Property SurfaceSolidTolerance As Double = 0.001
  End Class

  ''' <summary>The CAD files merged into a document, by file name.</summary>
  Public Class CadFiles
    Inherits HostCollection
    Friend Sub AddFile(fileName As String)
      _items.Add(fileName)
    End Sub
  End Class

  ''' <summary>The annotations of a document: dimensions added to its graphics collection.</summary>
  Public Class Annotations
    Private ReadOnly _document As Document
    Public Sub New(document As Document)
      _document = document
    End Sub
    Public Function AddDimension() As Dimension
      Return CType(_document.GraphicsCollection.Add(New Dimension()), Dimension)
    End Function
  End Class

  ''' <summary>
  ''' The host's technology page dialog: the document's technology utility tells the add-ins that
  ''' the page opens (they may refuse it), lets them lay out the page, then the technology is
  ''' accepted as it is; the page shown last stays readable.
  ''' </summary>
  Partial Public Class GUI
    Implements IGUI
    Friend Document As Document
    Public Property LastTechPage As Global.ESPRIT.TechPageGUI.TechInfo

    Public Function EditTechnology(technology As Object) As espGuiReturnVal Implements IGUI.EditTechnology
      Dim utility = CType(Document?.TechnologyUtility, Global.EspritTechnology.TechnologyUtility)
      If utility Is Nothing Then Return espGuiReturnVal.espGUI_OK
      ' The host's page has its Custom tab (the technology's custom settings) before the add-ins add theirs.
      LastTechPage = New Global.ESPRIT.TechPageGUI.TechInfo()
      LastTechPage.Groups.Add(New Global.ESPRIT.TechPageGUI.Group With {.Name = "Custom", .ResourceID = "Custom"})
      Return utility.ShowTechPage(technology, LastTechPage)
    End Function
  End Class

  Partial Public Interface IGUI
    Function EditTechnology(technology As Object) As espGuiReturnVal
  End Interface

  Partial Public Class Document
    Public Event OnDocumentMerge(FileName As String)

    Private _cadFiles As CadFiles
    Private _annotations As Annotations

    ''' <summary>The file the document was saved to or will be saved to; empty for a new document.</summary>
    Public Property FileName As String
      Get
        Return DocumentProperties.Path
      End Get
      Set(value As String)
        DocumentProperties.Path = If(value, "")
      End Set
    End Property

    ''' <summary>The document's name: its file name without folder and extension, else "Document1".</summary>
    Public ReadOnly Property Name As String
      Get
        Return If(String.IsNullOrEmpty(FileName), "Document1", IO.Path.GetFileNameWithoutExtension(FileName))
      End Get
    End Property

    Public ReadOnly Property CadFiles As CadFiles
      Get
        If _cadFiles Is Nothing Then _cadFiles = New CadFiles()
        Return _cadFiles
      End Get
    End Property

    Public ReadOnly Property Annotations As Annotations
      Get
        If _annotations Is Nothing Then _annotations = New Annotations(Me)
        Return _annotations
      End Get
    End Property

    Private _GUI As GUI
    Public ReadOnly Property GUI As GUI
      Get
        If _GUI Is Nothing Then _GUI = New GUI With {.Document = Me}
        Return _GUI
      End Get
    End Property

    Public Property MachiningType As espMachiningType = espMachiningType.espMachiningTypeMill

    ''' <summary>
    ''' What the user does by merging a CAD file into the document: the file is merged, counted
    ''' among the CAD files and OnDocumentMerge is raised.
    ''' </summary>
    Public Sub MergeCadFile(fileName As String)
      MergeFile(fileName)
      CadFiles.AddFile(fileName)
      RaiseEvent OnDocumentMerge(fileName)
    End Sub

    ''' <summary>
    ''' Saves the document with what it refers to as one file; the stand-in document refers to
    ''' nothing outside itself, so the file holds the document.
    ''' </summary>
    Public Sub PackAndGo(fileName As String)
      SaveAs(fileName)
    End Sub

    ''' <summary>Moves the origin of the active plane to the point.</summary>
    Public Sub MoveP0(point As Point)
      ActivePlane.X = point.X
      ActivePlane.Y = point.Y
      ActivePlane.Z = point.Z
    End Sub

    ''' <summary>
    ''' The objects the user will pick next, in order (the stand-in host and the tests queue them).
    ''' </summary>
    Public ReadOnly Property PendingPicks As New Queue(Of Object)

    ''' <summary>
    ''' Prompts the user to pick an object of the given types: the next queued pick. With nothing
    ''' queued it throws, as the host does when the user presses Escape.
    ''' </summary>
    Public Function GetAnyElement(prompt As String, graphicObjectTypes As Object) As Object
      If PendingPicks.Count = 0 Then Throw New OperationCanceledException(prompt)
      Return PendingPicks.Dequeue()
    End Function

    Public Sub Refresh(refreshType As espRefreshType)
      Refresh()
    End Sub
  End Class

  Partial Public Class GroupDisplay
    Public Property PlottingMethod As espGroupPlottingMethod = espGroupPlottingMethod.espNormal
    Public Property ShowNormals As Boolean
  End Class

  Partial Public Interface IGraphicObject
    ReadOnly Property GuiTypeName As String
  End Interface

  Partial Public Class GraphicObject
    ''' <summary>The type name the host shows, for example "Segment".</summary>
    Public ReadOnly Property GuiTypeName As String Implements IGraphicObject.GuiTypeName
      Get
        Dim name As String = GraphicObjectType.ToString()
        Return If(name.StartsWith("esp"), name.Substring(3), name)
      End Get
    End Property
  End Class

  Partial Public Class Windows
    ''' <summary>Arranges the windows; the stand-in has no screen layout to change.</summary>
    Public Sub Arrange(arrangement As espWindowArrangement)
    End Sub
  End Class

  Partial Public Class Panes
    ''' <summary>The pane shown last, if any.</summary>
    Public Function GetActivePane() As Pane
      Return _items.OfType(Of Pane)().LastOrDefault(Function(pane) pane.Visible)
    End Function
  End Class

  Partial Public Class Dimension
    Public Property ArrowType As Integer
    Public Property ArrowHeight As Double
    Public Property ArrowWidth As Double
    Public ReadOnly Property AnnotationSegments As New List(Of Object)
    Public ReadOnly Property ArrowedObjects As New List(Of Object)
    Public ReadOnly Property Notes As New Notes()
  End Class

  Partial Public Interface INote
    Property [String] As String
    Property Font As Object
    Property X As Double
    Property Y As Double
    Property Z As Double
  End Interface

  ''' <summary>One line of text of a dimension.</summary>
  Partial Public Class Note
    Implements INote
    Public Property [String] As String = "" Implements INote.String
    Public Property Font As Object = New NoteFont() Implements INote.Font
    Public Property X As Double Implements INote.X
    Public Property Y As Double Implements INote.Y
    Public Property Z As Double Implements INote.Z
  End Class

  ''' <summary>The font of a note (a stand-in helper).</summary>
  Public Class NoteFont
    Public Property Name As String = "Arial"
    Public Property Size As Decimal = 10
    Public Property Bold As Boolean
    Public Property Italic As Boolean
    Public Property Underline As Boolean
    Public Property Strikethrough As Boolean
  End Class

  Partial Public Class Notes
    Private ReadOnly _notes As New List(Of Note)
    ''' <summary>The direction the text runs along.</summary>
    Public Property Vx As Double = 1
    Public Property Vy As Double
    Public Property Vz As Double
    Public ReadOnly Property Count As Integer
      Get
        Return _notes.Count
      End Get
    End Property
    Default Public ReadOnly Property Item(index As Integer) As Note
      Get
        Return _notes(index - 1)
      End Get
    End Property
    Public Function Add() As Note
      Dim note As New Note()
      _notes.Add(note)
      Return note
    End Function
    Public Sub Remove(index As Integer)
      _notes.RemoveAt(index - 1)
    End Sub
  End Class

  Partial Public Class Plane
    ''' <summary>Moves the origin along the plane's own axes.</summary>
    Public Sub Parallel(u As Double, v As Double, w As Double)
      X += u * Ux + v * Vx + w * Wx
      Y += u * Uy + v * Vy + w * Wy
      Z += u * Uz + v * Vz + w * Wz
    End Sub

    ''' <summary>Rotates the plane's axes about the axis (a line, segment or vector) by the angle.</summary>
    Public Sub Rotate(axis As Object, angle As Double)
      Dim ax, ay, az As Double
      GetDirection(axis, ax, ay, az)
      RotateVector(Ux, Uy, Uz, ax, ay, az, angle)
      RotateVector(Vx, Vy, Vz, ax, ay, az, angle)
      RotateVector(Wx, Wy, Wz, ax, ay, az, angle)
    End Sub

    ''' <summary>Reflects the plane in the mirror plane: origin and axes.</summary>
    Public Sub Mirror(mirrorPlane As Plane)
      Dim d As Double = (X - mirrorPlane.X) * mirrorPlane.Wx + (Y - mirrorPlane.Y) * mirrorPlane.Wy + (Z - mirrorPlane.Z) * mirrorPlane.Wz
      X -= 2 * d * mirrorPlane.Wx : Y -= 2 * d * mirrorPlane.Wy : Z -= 2 * d * mirrorPlane.Wz
      ReflectVector(Ux, Uy, Uz, mirrorPlane)
      ReflectVector(Vx, Vy, Vz, mirrorPlane)
      ReflectVector(Wx, Wy, Wz, mirrorPlane)
    End Sub

    Private Shared Sub ReflectVector(ByRef x As Double, ByRef y As Double, ByRef z As Double, mirrorPlane As Plane)
      Dim d As Double = x * mirrorPlane.Wx + y * mirrorPlane.Wy + z * mirrorPlane.Wz
      x -= 2 * d * mirrorPlane.Wx : y -= 2 * d * mirrorPlane.Wy : z -= 2 * d * mirrorPlane.Wz
    End Sub

    Private Shared Sub GetDirection(axis As Object, ByRef x As Double, ByRef y As Double, ByRef z As Double)
      Dim vector = TryCast(axis, Global.EspritGeometryBase.IComVector)
      If vector IsNot Nothing Then
        x = vector.X : y = vector.Y : z = vector.Z
      Else
        Dim line = TryCast(axis, Line)
        If line IsNot Nothing Then
          x = line.Ux : y = line.Uy : z = line.Uz
        Else
          x = 0 : y = 0 : z = 1
        End If
      End If
      Dim length As Double = Math.Sqrt(x * x + y * y + z * z)
      If length > 0 Then x /= length : y /= length : z /= length
    End Sub

    ''' <summary>Rodrigues' rotation of the vector about the unit axis.</summary>
    Private Shared Sub RotateVector(ByRef x As Double, ByRef y As Double, ByRef z As Double, ax As Double, ay As Double, az As Double, angle As Double)
      Dim c As Double = Math.Cos(angle), s As Double = Math.Sin(angle)
      Dim dot As Double = ax * x + ay * y + az * z
      Dim cx As Double = ay * z - az * y, cy As Double = az * x - ax * z, cz As Double = ax * y - ay * x
      Dim nx As Double = x * c + cx * s + ax * dot * (1 - c)
      Dim ny As Double = y * c + cy * s + ay * dot * (1 - c)
      Dim nz As Double = z * c + cz * s + az * dot * (1 - c)
      x = nx : y = ny : z = nz
    End Sub
  End Class

  Partial Public Interface ILayer
    ReadOnly Property Number As Integer
    ReadOnly Property Document As Document
  End Interface

  Partial Public Class Layer
    Private ReadOnly Property ILayer_Number As Integer Implements ILayer.Number
      Get
        Return Number
      End Get
    End Property
    Private ReadOnly Property ILayer_Document As Document Implements ILayer.Document
      Get
        Return Document
      End Get
    End Property
  End Class

  Partial Public Class ESPBOUNDINGBOX
    Public ReadOnly Property Width As Double
      Get
        Return MaxPointx - MinPointx
      End Get
    End Property
    Public ReadOnly Property Height As Double
      Get
        Return MaxPointy - MinPointy
      End Get
    End Property
  End Class

End Namespace

Namespace EspritTechnology

  Partial Public Interface IParameter
    Property Expression As String
  End Interface

  Partial Public Class Parameter
    Implements IParameter
    Private Property IParameter_Value As Object Implements IParameter.Value
      Get
        Return Value
      End Get
      Set(value As Object)
        Me.Value = value
      End Set
    End Property
    Private Property IParameter_Expression As String Implements IParameter.Expression
      Get
        Return Expression
      End Get
      Set(value As String)
        Expression = value
      End Set
    End Property
    ''' <summary>Where the parameter comes from, as the host's expression list shows it.</summary>
    Public Property OperationIndex As Integer
    Public Property OperationKey As String
    Public Property OperationName As String
    Public Property TechnologyClassName As String
    Public Property TechnologyDescription As String
    Public Property Group As String
    Public Property SubGroup As String
    Public Property BuiltIn As Boolean = True
  End Class

End Namespace

Namespace Esprit

  Partial Public Class SelectionSet
    ''' <summary>
    ''' Reflects the points and segments of the set in the plane's XY plane; with copy, reflected
    ''' copies are added (and join the set when asked) and the originals stay.
    ''' </summary>
    Public Sub Mirror(plane As Plane, copy As Boolean, addCopiesToSet As Boolean)
      For Each original In _items.OfType(Of GraphicObject)().ToList()
        Dim target As GraphicObject = If(copy, original.Duplicate(), original)
        If TypeOf target Is Point Then
          With CType(target, Point)
            Reflect(plane, .X, .Y, .Z)
          End With
        ElseIf TypeOf target Is Segment Then
          With CType(target, Segment)
            Reflect(plane, .XStart, .YStart, .ZStart)
            Reflect(plane, .XEnd, .YEnd, .ZEnd)
          End With
        End If
        If copy Then
          Document.GraphicsCollection.Add(target)
          If addCopiesToSet OrElse AddCopiesToSelectionSet Then _items.Add(target)
        End If
      Next
    End Sub

    Private Shared Sub Reflect(plane As Plane, ByRef x As Double, ByRef y As Double, ByRef z As Double)
      Dim d As Double = (x - plane.X) * plane.Wx + (y - plane.Y) * plane.Wy + (z - plane.Z) * plane.Wz
      x -= 2 * d * plane.Wx : y -= 2 * d * plane.Wy : z -= 2 * d * plane.Wz
    End Sub
  End Class

End Namespace

Namespace EspritSolids

  Partial Public Interface SolidLoop
    Sub Box(matrix As Global.EspritGeometryBase.IComMatrix, ByRef minimumPoint As Global.EspritGeometryBase.IComPoint, ByRef maximumPoint As Global.EspritGeometryBase.IComPoint)
    Function GetLength() As Double
  End Interface

  ''' <summary>The loops of a face or body.</summary>
  Partial Public Interface SolidLoops
    Inherits ISolidLoops
  End Interface

  Partial Public Class SolidLoopClass
    ''' <summary>The box of the loop's vertices in the coordinates of the matrix.</summary>
    Public Sub Box(matrix As Global.EspritGeometryBase.IComMatrix, ByRef minimumPoint As Global.EspritGeometryBase.IComPoint, ByRef maximumPoint As Global.EspritGeometryBase.IComPoint) Implements SolidLoop.Box
      Dim points = Vertices.Items.OfType(Of ISolidVertex)().Select(Function(v) CType(v.Geometry, Global.EspritGeometryBase.IComPoint))
      SolidBodyClass.BoxOf(points, matrix, minimumPoint, maximumPoint)
    End Sub

    ''' <summary>The length around the loop: the sum of its edges' lengths.</summary>
    Public Function GetLength() As Double Implements SolidLoop.GetLength
      Return Edges.Items.OfType(Of ISolidEdge)().Sum(Function(e) If(TypeOf e.EdgeGeometry Is Global.EspritGeometryBase.ComGeoBounded, CType(e.EdgeGeometry, Global.EspritGeometryBase.ComGeoBounded).Length, 0))
    End Function
  End Class

  Partial Public Interface ISolidSelections
    ''' <summary>The faces connected to the face that share its axis of revolution.</summary>
    Sub PropagateByRevolved(face As Object, axis As Object, includeSeed As Boolean, tolerance As Double, angleTolerance As Double, ByRef returnFaces As SolidFaces)
  End Interface

End Namespace

Namespace Esprit

  Partial Public Interface IGroup
    Inherits IEnumerable
    ReadOnly Property Count As Integer
    Default ReadOnly Property Item(index As Object) As Object
  End Interface

  Partial Public Class Group
    Implements IGroup
    Private ReadOnly Property IGroup_Count As Integer Implements IGroup.Count
      Get
        Return Count
      End Get
    End Property
    Private ReadOnly Property IGroup_Item(index As Object) As Object Implements IGroup.Item
      Get
        Return ItemAt(index)
      End Get
    End Property
  End Class

  Partial Public Interface IOperation
    ReadOnly Property ToolPath As IToolPath
  End Interface

  Partial Public Class GraphicsArray
    Public Property Document As Document
  End Class

  Partial Public Class GraphicsCollection
    Public ReadOnly Property Document As Document
      Get
        Return _document
      End Get
    End Property
  End Class

  Partial Public Class Curve
    Public ReadOnly Property Length As Double
      Get
        Return CType(Me, ICurve).Length
      End Get
    End Property
    Public Function PointAlong(lengthAlong As Double) As Point
      Return CType(Me, ICurve).PointAlong(lengthAlong)
    End Function
    Public Function LengthAlong(point As Object) As Double
      Return CType(Me, ICurve).LengthAlong(point)
    End Function
    Public Function Extremity(extremityType As espExtremityType) As Point
      Return CType(Me, ICurve).Extremity(extremityType)
    End Function
  End Class

  Partial Public Class Arc
    Public ReadOnly Property Length As Double
      Get
        Return CType(Me, Global.EspritGeometryBase.ComGeoBounded).Length
      End Get
    End Property
    Public Function PointAlong(lengthAlong As Double) As Global.EspritGeometry.ComPoint
      Return CType(Me, Global.EspritGeometryBase.ComGeoBounded).PointAlong(lengthAlong)
    End Function
  End Class

  Partial Public Class FeatureChain
    ''' <summary>The length of the chain: the sum of its elements' lengths.</summary>
    Public ReadOnly Property Length As Double
      Get
        Dim total As Double
        For index As Integer = 1 To Count
          Dim element = TryCast(Item(index), Global.EspritGeometryBase.ComGeoBounded)
          If element IsNot Nothing Then total += element.Length
        Next
        Return total
      End Get
    End Property
  End Class

  Partial Public Interface IPoint
    Sub GetXyz(ByRef x As Double, ByRef y As Double, ByRef z As Double)
  End Interface

  Partial Public Class Point
    Private Sub IPoint_GetXyz(ByRef x As Double, ByRef y As Double, ByRef z As Double) Implements IPoint.GetXyz
      x = Me.X : y = Me.Y : z = Me.Z
    End Sub
  End Class

  Partial Public Interface INote
    ReadOnly Property Height As Double
  End Interface

  Partial Public Class Note
    ''' <summary>The height of the text: its font size in points as a length (1/72).</summary>
    Public ReadOnly Property Height As Double Implements INote.Height
      Get
        Return CDbl(CType(Font, NoteFont).Size) / 72
      End Get
    End Property
  End Class

  Partial Public Class PartOperations
    ''' <summary>Moves the operations to the position (from 1) in the order of operations.</summary>
    Public Sub Reorder(operations As Object, position As Integer, before As Boolean)
      Dim moving = CType(operations, IEnumerable).Cast(Of Object)().ToList()
      For Each operation In moving
        _items.Remove(operation)
      Next
      Dim index As Integer = Math.Max(0, Math.Min(position - 1, _items.Count))
      _items.InsertRange(index, moving)
    End Sub
  End Class

  Partial Public Class SelectionSet
    ''' <summary>The prompt the host shows while the user picks into the set.</summary>
    Public Property DigitizePrompt As String

    Public Sub AddRange(entries As Object)
      For Each entry In CType(entries, IEnumerable)
        Add(entry)
      Next
    End Sub

    ''' <summary>Puts the objects of the set on the layer; with copy, copies are made there (and join the set when asked).</summary>
    Public Sub ChangeLayer(layer As Layer, copy As Boolean)
      For Each original In _items.OfType(Of GraphicObject)().ToList()
        Dim target As GraphicObject = If(copy, original.Duplicate(), original)
        target.Layer = layer
        If copy Then
          Document.GraphicsCollection.Add(target)
          target.Layer = layer
          If AddCopiesToSelectionSet Then _items.Add(target)
        End If
      Next
    End Sub

    ''' <summary>
    ''' The box of the set's points and segment ends, taken through the matrix (as the callers pass
    ''' it, the inverse of a plane's frame: the box in the plane's coordinates).
    ''' </summary>
    Public Function Box3D(matrix As Global.EspritGeometryBase.IComMatrix) As ESPBOUNDINGBOX
      Dim points As New List(Of Global.EspritGeometryBase.IComPoint)
      For Each entry In _items
        If TypeOf entry Is Point Then
          With CType(entry, Point)
            points.Add(New Global.EspritGeometry.ComPointClass(.X, .Y, .Z))
          End With
        ElseIf TypeOf entry Is Segment Then
          With CType(entry, Segment)
            points.Add(New Global.EspritGeometry.ComPointClass(.XStart, .YStart, .ZStart))
            points.Add(New Global.EspritGeometry.ComPointClass(.XEnd, .YEnd, .ZEnd))
          End With
        End If
      Next
      Dim box As New ESPBOUNDINGBOX()
      If points.Count = 0 Then Return box
      Dim minimum As Global.EspritGeometryBase.IComPoint = Nothing, maximum As Global.EspritGeometryBase.IComPoint = Nothing
      Global.EspritSolids.SolidBodyClass.BoxOf(points, matrix.Inverse(), minimum, maximum)
      box.MinPointx = minimum.X : box.MinPointy = minimum.Y : box.MinPointz = minimum.Z
      box.MaxPointx = maximum.X : box.MaxPointy = maximum.Y : box.MaxPointz = maximum.Z
      Return box
    End Function

    ''' <summary>Aligns the set with copies; the stand-in has no coordinate systems to map between.</summary>
    Public Sub AlignPlane(plane As Plane, mode As espAlignPlaneMode, copies As Integer)
      AlignPlane(plane, mode)
    End Sub
  End Class

  Partial Public Class FeatureRecognition
    ''' <summary>Recognising features on faces needs the host's kernel: the stand-in finds none.</summary>
    Public Function CreateFaceProfileFeatures(faces As Object, planes As Object) As Object()
      Return New Object() {}
    End Function
    Public Function CreateTurningProfile(ParamArray args As Object()) As Object()
      Return New Object() {}
    End Function
    Public Function CreateHoleFeatures2(faces As Object, parameters As Object) As Object()
      Return New Object() {}
    End Function
    Public Function CreatePartProfileCrossSection(ParamArray args As Object()) As Object()
      Return New Object() {}
    End Function
  End Class

End Namespace

Namespace EspritProperties

  Partial Public Class CustomProperties
    Public Function GetCustomBooleanValue(name As String) As Boolean
      Return CBool(FindValue(name, False))
    End Function

    Public Function GetCustomInt32Value(name As String) As Integer
      Return CInt(FindValue(name, 0))
    End Function

    Private Function FindValue(name As String, defaultValue As Object) As Object
      For Each customProperty As CustomProperty In Me
        If customProperty.Name = name Then Return customProperty.Value
      Next
      Return defaultValue
    End Function
  End Class

End Namespace

Namespace EspritTechnology

  Partial Public Interface ITechnology
    ''' <summary>Writes the parameters to a file.</summary>
    Sub Save(path As String)
    ''' <summary>Reads the parameter values a file holds.</summary>
    Sub Open(path As String)
    Function Parameter(index As Object) As Parameter
    ReadOnly Property Parameters As TechnologyParameters
  End Interface

  ''' <summary>The parameters of a technology, found by CL code.</summary>
  Public Class TechnologyParameters
    Private ReadOnly _technology As ITechnology
    Public Sub New(technology As ITechnology)
      _technology = technology
    End Sub
    Public Function ItemByCLCode(clCode As Object) As Parameter
      Return CType(_technology, IEnumerable).OfType(Of Parameter)().FirstOrDefault(Function(p) p.ClCode = CInt(clCode))
    End Function
  End Class

  Partial Public MustInherit Class TechnologyBase
    ''' <summary>One line a parameter: CL code, name and value, tab-separated.</summary>
    Public Sub Save(path As String) Implements ITechnology.Save
      IO.File.WriteAllLines(path, _items.OfType(Of Parameter)().Select(Function(p) p.ClCode & vbTab & p.Name & vbTab & Convert.ToString(p.Value, Globalization.CultureInfo.InvariantCulture)))
    End Sub

    ''' <summary>Gives the parameters of the same CL code the values the file holds (as text).</summary>
    Public Sub Open(path As String) Implements ITechnology.Open
      For Each line In IO.File.ReadAllLines(path)
        Dim fields = line.Split(ControlChars.Tab)
        If fields.Length < 3 Then Continue For
        Dim parameter = FindParameter(fields(0))
        If parameter IsNot Nothing Then parameter.Value = fields(2)
      Next
    End Sub

    Private Function ITechnology_Parameter(index As Object) As Parameter Implements ITechnology.Parameter
      Return TryCast(FindItem(index), Parameter)
    End Function

    Public ReadOnly Property Parameters As TechnologyParameters Implements ITechnology.Parameters
      Get
        Return New TechnologyParameters(Me)
      End Get
    End Property

    Public Function AddClCode(clCode As Object, codeType As Object, name As String) As Parameter
      Return CType(CType(Me, ITechnology).AddClCode(clCode, codeType, name), Parameter)
    End Function

    Public Function CopyTo(target As Object, Optional arg2 As Object = Nothing) As Object
      Return CType(Me, ITechnology).CopyTo(target, arg2)
    End Function

    Public Property CustomProperties As Global.EspritProperties.CustomProperties
      Get
        Return CType(Me, ITechnology).CustomProperties
      End Get
      Set(value As Global.EspritProperties.CustomProperties)
        CType(Me, ITechnology).CustomProperties = value
      End Set
    End Property

    Public Property TechnologySubType As Integer
      Get
        Return CInt(If(CType(Me, ITechnology).TechnologySubType, 0))
      End Get
      Set(value As Integer)
        CType(Me, ITechnology).TechnologySubType = value
      End Set
    End Property
  End Class

End Namespace

Namespace EspritSolids

  Partial Public Class SolidSession
    ''' <summary>
    ''' The seed face with the faces of its body that share its surface's kind (the stand-in has no
    ''' axes of revolution to compare).
    ''' </summary>
    Public Sub PropagateByRevolved(face As Object, axis As Object, includeSeed As Boolean, tolerance As Double, angleTolerance As Double, ByRef returnFaces As SolidFaces) Implements ISolidSelections.PropagateByRevolved
      Dim result As New SolidCollection(Of SolidFace)()
      Dim seed = TryCast(face, ISolidFace)
      If seed IsNot Nothing Then
        For Each other As ISolidFace In seed.SolidBody.SolidFaces
          If (other IsNot seed OrElse includeSeed) AndAlso other.SolidSurface.SurfaceType = seed.SolidSurface.SurfaceType Then result.Items.Add(other)
        Next
      End If
      returnFaces = result
    End Sub
  End Class

  Partial Public Class SolidBodyClass
    ''' <summary>A copy of the box: a body of its own whose faces keep the identities of this one's faces.</summary>
    Friend Function Copy() As SolidBodyClass
      Dim result As New SolidBodyClass(MinimumCorner, MaximumCorner)
      For index As Integer = 0 To SolidFaces.Count - 1
        CType(CType(result.SolidFaces, SolidCollection(Of SolidFace)).Items(index), SolidFaceClass).CopyOf = CType(CType(SolidFaces, SolidCollection(Of SolidFace)).Items(index), SolidFaceClass)
      Next
      Return result
    End Function
  End Class

End Namespace

Namespace Esprit

  Partial Public Class Solid
    ''' <summary>A copy of the solid has its own body (see SolidBodyClass.Copy).</summary>
    Friend Overrides Function Duplicate() As GraphicObject
      Dim copy = CType(MyBase.Duplicate(), Solid)
      Dim body = TryCast(SolidBody, Global.EspritSolids.SolidBodyClass)
      If body IsNot Nothing Then copy.SolidBody = body.Copy()
      Return copy
    End Function
  End Class

End Namespace

Namespace EspritTechnology

  Partial Public Class TechLatheThread1
    Public Property StartExtensionIn As Object
    Public Property EndExtensionIn As Object
    Public Property LeadInType As Object
    Public Property LeadOutType As Object
    Public Property ThreadDepth As Object
    Public Property Clearance As Object
    Public Property EntryMode As Object
    Public Property EntryPointX As Object
    Public Property EntryPointZ As Object
    Public Property ExitMode As Object
    Public Property ExitPointX As Object
    Public Property ExitPointZ As Object
    Public Property HeadID As Object
    Public Property LatheToolOrientation As Object
    Public Property LatheToolOrientationAngle As Object
    Public Property NumberOfFinishPasses As Object
    Public Property NumberOfRoughPasses As Object
    Public Property ToolID As Object
    Public Property TurretName As Object
    Public Property TypeOfWork As Object
  End Class

  Partial Public Interface ITechLatheContour1
    Property BackClearanceAngle As Object
    Property ChamferAngle As Object
    Property ChamferDistance As Object
    Property Clearance As Object
    Property CollisionDetection As Object
    Property ControlEdgeShift As Object
    Property CutterCompNC As Object
    Property EndExtension As Object
    Property EndOffsetPositioningType As Object
    Property EntryMode As Object
    Property EntryPointX As Object
    Property EntryPointZ As Object
    Property ExitMode As Object
    Property ExitPointX As Object
    Property ExitPointZ As Object
    Property ExtensionDistance As Object
    Property FinishLeadInType As Object
    Property FinishLeadOutType As Object
    Property FrontClearanceAngle As Object
    Property HeadID As Object
    Property LatheToolOrientation As Object
    Property LatheToolOrientationAngle As Object
    Property MachiningArea As Object
    Property MachiningDirection As Object
    Property OperationName As Object
    Property StartExtension As Object
    Property StartOffsetPositioningType As Object
    Property ToolBlend As Object
    Property ToolID As Object
    Property TurretName As Object
    Property TypeOfWork As Object
    Property UndercuttingMode As Object
    Property XStock As Object
    Property ZStock As Object
  End Interface

  Partial Public Interface ITechLatheGroove1
    Property AlternateCutDirection As Object
    Property Clearance As Object
    Property ControlEdgeShift As Object
    Property CutterCompNC As Object
    Property EngagementAngle As Object
    Property EntryExitClearance As Object
    Property EntryMode As Object
    Property EntryPointX As Object
    Property EntryPointZ As Object
    Property ExitMode As Object
    Property ExitPointX As Object
    Property ExitPointZ As Object
    Property ExtraPlungeDepth As Object
    Property FinishEnableExtraPlunge As Object
    Property FinishMode As Object
    Property FinishPass As Object
    Property FullRetractIdepth As Object
    Property HeadID As Object
    Property LatheToolOrientation As Object
    Property LatheToolOrientationAngle As Object
    Property OperationName As Object
    Property RoughPass As Object
    Property ToolBlend As Object
    Property ToolID As Object
    Property TurretName As Object
    Property TypeOfWork As Object
    Property XStockForFinish As Object
    Property ZStockForFinish As Object
  End Interface

End Namespace

Namespace EspritFeatures

  Partial Public Class FeatureUtilityClass
    Inherits FeatureUtility
  End Class

End Namespace

Namespace EspritConstants

  Public Enum espCommandId
    espCmdSplitFaces = 3301
  End Enum

End Namespace

Namespace Esprit

  Partial Public Class FeatureChain
    ''' <summary>Removes the last element.</summary>
    Public Sub RemoveEnd()
      If _elements.Count > 0 Then RemoveEnd(_elements.Count)
    End Sub
  End Class

End Namespace

Namespace EspritGeometry

  Partial Public Interface ComArc
    ''' <summary>The unit normal of the arc's plane (U cross V).</summary>
    Function GetNormal() As ComVector
  End Interface

  Partial Public Class ComArcClass
    Public Function GetNormal() As ComVector Implements ComArc.GetNormal
      Return New ComVectorClass(U.Y * V.Z - U.Z * V.Y, U.Z * V.X - U.X * V.Z, U.X * V.Y - U.Y * V.X)
    End Function
  End Class

End Namespace

Namespace Esprit

  Partial Public Class Arc
    Private Function ComArc_GetNormal() As Global.EspritGeometry.ComVector Implements Global.EspritGeometry.ComArc.GetNormal
      Return New Global.EspritGeometry.ComVectorClass(Uy * Vz - Uz * Vy, Uz * Vx - Ux * Vz, Ux * Vy - Uy * Vx)
    End Function
  End Class

End Namespace

Namespace EspritGeometryBase

  Partial Public Interface IComVector
    ''' <summary>True when the vectors point the same or opposite ways.</summary>
    Function AreParallel(vector As IComVector) As Boolean
  End Interface

End Namespace

Namespace EspritGeometry

  Partial Public Class ComVectorClass
    Public Function AreParallel(vector As Global.EspritGeometryBase.IComVector) As Boolean Implements Global.EspritGeometryBase.IComVector.AreParallel
      Dim cx As Double = Y * vector.Z - Z * vector.Y, cy As Double = Z * vector.X - X * vector.Z, cz As Double = X * vector.Y - Y * vector.X
      Dim lengths As Double = Math.Sqrt(X * X + Y * Y + Z * Z) * Math.Sqrt(vector.X * vector.X + vector.Y * vector.Y + vector.Z * vector.Z)
      Return lengths > 0 AndAlso Math.Sqrt(cx * cx + cy * cy + cz * cz) <= 0.000001 * lengths
    End Function
  End Class

End Namespace

Namespace Esprit

  Partial Public Class SelectionSet
    Public Event OnAdd(ByRef objects As Array, digitizedInfo As Object)

    ''' <summary>What the user does by picking an object while the set is the active one.</summary>
    Public Sub Digitize(entry As Object, Optional digitizedInfo As Object = Nothing)
      Add(entry, digitizedInfo)
      Dim objects As Array = _items.ToArray()
      RaiseEvent OnAdd(objects, digitizedInfo)
    End Sub
  End Class

End Namespace

Namespace Esprit

  Partial Public Class Application
    ''' <summary>Raised after a host command has run (RunHostCommand).</summary>
    Public Event AfterCommandRun(CmdId As Integer, AuxId As Integer)
    ''' <summary>Raised before the host shows the prompt of a command.</summary>
    Public Event BeforePromptDisplayed(CmdId As Integer, SubCmdId As Integer, ByRef PromptStr As String)

    ''' <summary>
    ''' What the user does by starting a host command: BeforeCommandRun lets the add-ins cancel it,
    ''' else AfterCommandRun follows. True when the command ran.
    ''' </summary>
    Public Function RunHostCommand(cmdId As Integer, Optional auxId As Integer = 0) As Boolean
      Return RunHostCommand(cmdId, auxId, New Object() {})
    End Function

    ''' <summary>
    ''' A command whose picks go to the active selection set while it runs. Split Faces splits each
    ''' picked face in two: the plainest split, a second face beside it sharing its edges.
    ''' </summary>
    Public Function RunHostCommand(cmdId As Integer, auxId As Integer, picks As Object()) As Boolean
      Dim override As Boolean
      RaiseEvent BeforeCommandRun(cmdId, auxId, override)
      If override Then Return False
      For Each pick In picks
        Document.ActiveSelectionSet.Digitize(pick)
      Next
      If cmdId = espCommandId.espCmdSplitFaces Then
        For Each face In picks.OfType(Of Global.EspritSolids.SolidFaceClass)()
          Dim body = CType(face.SolidBody, Global.EspritSolids.SolidBodyClass)
          Dim newFace As New Global.EspritSolids.SolidFaceClass(body, 0, 1, 2)
          newFace.Loop = New Global.EspritSolids.SolidLoopClass(newFace)
          For Each edge As Global.EspritSolids.SolidEdgeClass In face.Loop.Edges
            newFace.Loop.Edges.Items.Add(edge)
            edge.Faces.Items.Add(newFace)
          Next
          CType(body.SolidFaces, Global.EspritSolids.SolidCollection(Of Global.EspritSolids.SolidFace)).Items.Add(newFace)
        Next
      End If
      RaiseEvent AfterCommandRun(cmdId, auxId)
      Return True
    End Function
  End Class

End Namespace

Namespace ESPRIT.TechPageGUI

  Partial Public Class Groups
    ''' <summary>The group of the name, or Nothing where the page has none (as the host answers).</summary>
    Default Public Overloads ReadOnly Property Item(name As String) As Group
      Get
        Return If(Contains(name), MyBase.Item(name), Nothing)
      End Get
    End Property

    ''' <summary>The position (from 0) of the group of the name, or -1.</summary>
    Public Overloads Function IndexOf(name As String) As Integer
      Return Items.ToList().FindIndex(Function(item) item.Name = name)
    End Function
  End Class

  Partial Public Class SubGroups
    ''' <summary>The sub-group of the name, or Nothing where the group has none.</summary>
    Default Public Overloads ReadOnly Property Item(name As String) As SubGroup
      Get
        Return If(Contains(name), MyBase.Item(name), Nothing)
      End Get
    End Property

    Public Overloads Function IndexOf(name As String) As Integer
      Return Items.ToList().FindIndex(Function(item) item.Name = name)
    End Function
  End Class

End Namespace

Namespace Esprit

  Partial Public Class VisualAttributes
    Implements IEnumerable(Of VisualAttribute)

    Private Function GetVisualAttributeEnumerator() As IEnumerator(Of VisualAttribute) Implements IEnumerable(Of VisualAttribute).GetEnumerator
      Return _items.OfType(Of VisualAttribute)().GetEnumerator()
    End Function
  End Class

End Namespace

Namespace EspritGeometryBase

  Partial Public Interface ComGeoBounded
    ''' <summary>The unit tangent at the length along from the start.</summary>
    Function TangentAlong(lengthAlong As Double) As Global.EspritGeometry.ComVector
  End Interface

End Namespace

Namespace EspritGeometry

  Partial Public MustInherit Class ComBoundedGeometry
    Public Function TangentAlong(lengthAlong As Double) As ComVector Implements Global.EspritGeometryBase.ComGeoBounded.TangentAlong
      Return TangentAt(If(Length > 0, lengthAlong / Length, 0))
    End Function
  End Class

End Namespace

Namespace Esprit

  Partial Public Class Segment
    Private Function ComGeoBounded_TangentAlong(lengthAlong As Double) As Global.EspritGeometry.ComVector Implements Global.EspritGeometryBase.ComGeoBounded.TangentAlong
      Return AsCom().TangentAlong(lengthAlong)
    End Function
  End Class

End Namespace

Namespace EspritFeatures

  Partial Public Interface IComChainFeature
    ''' <summary>The element of the chain at the index (from 1).</summary>
    Default ReadOnly Property Item(index As Integer) As Object
  End Interface

End Namespace

Namespace ESPRIT.NetApi.Ribbon

  Partial Public Class RibbonStandIn
    ''' <summary>The host window's own tabs, by the keys the host gives them.</summary>
    Public Shared ReadOnly HostTabKeys As String() = {"Tab.Home", "Tab.Manipulation", "Tab.Geometry", "Tab.Dimensioning",
      "Tab.Modeling", "Tab.Feature", "Tab.Tooling", "Tab.Turning", "Tab.Milling", "Tab.FreeForm", "Tab.EDM", "Tab.Additive",
      "Tab.Evaluate", "Tab.Simulation"}

    Public Sub New()
      For Each key In HostTabKeys
        Tabs.Add(key, key.Substring("Tab.".Length))
      Next
    End Sub
  End Class

End Namespace

Namespace EspritTechnology

  Partial Public Class TechnologyUtility
    Public Event OnEdit(Technology As Object, TechEditType As espTechEditType, ByRef Override As Boolean, ByRef ResultCode As Integer)
    Public Event OnCustomizeGui(Technology As Object, TechPageGuiInfo As Object)
    Public Event OnShutdown(Technology As Object, ResultCode As Integer)

    ''' <summary>The events of a technology page that opens, is laid out and closes; an add-in's override keeps it closed (not OK).</summary>
    Friend Function ShowTechPage(technology As Object, page As Global.ESPRIT.TechPageGUI.TechInfo) As espGuiReturnVal
      Dim override As Boolean, resultCode As Integer
      RaiseEvent OnEdit(technology, espTechEditType.espTET_DEFAULT, override, resultCode)
      If override Then Return CType(1, espGuiReturnVal)
      RaiseEvent OnCustomizeGui(technology, page)
      RaiseEvent OnShutdown(technology, espGuiReturnVal.espGUI_OK)
      Return espGuiReturnVal.espGUI_OK
    End Function
  End Class

End Namespace
