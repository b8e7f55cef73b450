' Plain stand-in of the host CAM program's API (not the maker's code): the members that the
' Accessories add-in (014) calls and the other parts do not, with plain behaviour.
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
    ReadOnly Property CommandId As Integer
    ReadOnly Property ItemType As RibbonItemType
  End Interface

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
  End Enum

  Public Enum espLatheExitMode1
    espLatheNoRetractExit = 1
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

  ''' <summary>The host's technology page dialog: the stand-in accepts the technology as it is.</summary>
  Partial Public Class GUI
    Implements IGUI
    Public Function EditTechnology(technology As Object) As espGuiReturnVal Implements IGUI.EditTechnology
      Return espGuiReturnVal.espGUI_OK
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

    Public ReadOnly Property GUI As New GUI()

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
