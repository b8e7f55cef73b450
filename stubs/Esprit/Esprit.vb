' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace Esprit

  Partial Public Class AdditiveFeature
  End Class

  Partial Public Class Annotation
  End Class

  Partial Public Class Application
    Public Property AddIn As Global.EspritCommands.AddIn
    Public Property BuildNumber As Integer
    Public Property CommandProcessingState As Object
    Public Property Configuration As Global.Esprit.Configuration
    Public Property Document As Global.Esprit.Document
    Public Property LicenseKey As String
    Public Property MajorVersion As Integer
    Public Property MinorVersion As Integer
    Public Function OptionLicensed(Optional arg1 As Object = Nothing) As Boolean
      Return Nothing
    End Function
    Public Property Processing As Object
    Public Property ReleaseNumber As Integer
    Public Property Ribbon As Global.ESPRIT.NetApi.Ribbon.IRibbon
    Public Property TempDir As String
    Public Property VBE As Global.Microsoft.Vbe.Interop.VBE
  End Class

  Partial Public Class Arc
    Public Property CenterPoint As Object
    Public Property EndAngle As Double
    Public Function Extremity(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property Radius As Double
    Public Property Ux As Double
    Public Property Uy As Double
    Public Property Uz As Double
    Public Property Vx As Double
    Public Property Vy As Double
    Public Property Vz As Double
  End Class

  Partial Public Class Arcs
    Inherits Global.Esprit.HostCollection
  End Class

  Partial Public Class CadFeature
    Public Property Faces As Object
  End Class

  Partial Public Class Circle
    Public Property Ux As Double
    Public Property Uy As Double
    Public Property Uz As Double
    Public Property Vx As Double
    Public Property Vy As Double
    Public Property Vz As Double
  End Class

  Partial Public Class Circles
    Inherits Global.Esprit.HostCollection
  End Class

  Partial Public Class ComToolAssembly
    Public Property AllMountedTools As Object
    Public Property Id As String
    Public Sub Unmount()
    End Sub
  End Class

  Partial Public Class Configuration
    Public Property ApproximationTolerance As Double
    Public Property BmpFile As Object
    Public Function GetFileDirectory(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property Language As Object
    Public Property STLFile As Object
    Public Property SystemUnit As Object
    Public Property UseDefaultAttributes As Boolean
  End Class

  Partial Public Class Curve
  End Class

  Partial Public Class Curves
    Inherits Global.Esprit.HostCollection
    Public Property Add As Object
    Public Property Helix As Object
  End Class

  Partial Public Class CustomSetting
    Public Property SettingType As Object
    Public Property Value As Object
  End Class

  Partial Public Class DigitizeInformation
    Public Property DigitizedObject As Object
    Public Property DigitizedPoint As Object
  End Class

  Partial Public Class Dimension
  End Class

  Partial Public Class Document
    Public Property ActivePlane As Object
    Public Property ActiveSelectionSet As Object
    Public Property AdditiveFeatures As Object
    Public Property Arcs As Global.Esprit.Arcs
    Public Property Circles As Global.Esprit.Circles
    Public Sub CloseUndoTransaction(Optional arg1 As Object = Nothing)
    End Sub
    Public Function CreateCutterProfile(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function CreateHolderProfile(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function CreateShankProfile(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function CreateToolProfile(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property Curves As Global.Esprit.Curves
    Public Function DecodeTechnologyGeometry(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property DocumentProperties As Global.Esprit.DocumentProperties
    Public Property DraftConicFeatures As Global.Esprit.DraftConicFeatures
    Public Function EncodeTechnologyGeometry(Optional arg1 As Object = Nothing) As String
      Return Nothing
    End Function
    Public Property FeatureChains As Global.Esprit.FeatureChains
    Public Property FeaturePtops As Global.Esprit.FeaturePtops
    Public Property FeatureRecognition As Global.Esprit.FeatureRecognition
    Public Property FeatureSets As Global.Esprit.FeatureSets
    Public Property FreeFormFeatures As Global.Esprit.FreeFormFeatures
    Public Function GetArc(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing, Optional arg4 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function GetCircle(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function GetLine(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing, Optional arg4 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function GetPoint(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function GetSegment(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property GraphicsCollection As Global.Esprit.GraphicsCollection
    Public Property HolesFeatures As Object
    Public Property InitialMachineSetup As Object
    Public Function Lines(Optional arg1 As Object = Nothing) As String
      Return Nothing
    End Function
    Public Function OpenUndoTransaction() As Object
      Return Nothing
    End Function
    Public Property PartOperations As Global.Esprit.PartOperations
    Public Function Points(Optional arg1 As Object = Nothing) As Global.Esprit.Points
      Return Nothing
    End Function
    Public Property RuledFeatures As Global.Esprit.RuledFeatures
    Public Function SaveCopyAs(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property Saved As Boolean
    Public Property Segments As Global.Esprit.Segments
    Public Property Solids As Global.Esprit.Solids
    Public Property SystemUnit As Object
    Public Property ToolAssemblies As Object
    Public Function ToolInUse(Optional arg1 As Object = Nothing) As Boolean
      Return Nothing
    End Function
    Public Property TurningFeatureChains As Object
    Public Property Windows As Global.Esprit.Windows
    Public Property WorkCoordinates As Global.Esprit.WorkCoordinates
    Public Property Application As Global.Esprit.Application
    Public Property SelectionSets As Global.Esprit.ISelectionSets
  End Class

  Partial Public Class DocumentProperties
    Public Property Path As String
    Public Property DateLastSaved As String
    Public Property Notes As String
  End Class

  Partial Public Class DraftConicFeature
    Public Property ComGraphicObject As Object
    Public Function Extremity(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property GraphicsCollectionIndex As Integer
    Public Property Key As String
    Public Property Name As String
    Public Property Part As Boolean
    Public Property Plane As Global.Esprit.Plane
    Public Property WorkCoordinate As Global.Esprit.WorkCoordinate
  End Class

  Partial Public Class DraftConicFeatures
    Inherits Global.Esprit.HostCollection
  End Class

  Partial Public Class ESPBOUNDINGBOX
    Public Property MaxPointx As Double
    Public Property MaxPointy As Double
    Public Property MaxPointz As Double
    Public Property MinPointx As Double
    Public Property MinPointy As Double
    Public Property MinPointz As Double
  End Class

  Partial Public Class ESPPLANE
    Public Property Ux As Double
    Public Property Uy As Double
    Public Property Uz As Double
    Public Property Vx As Double
    Public Property Vy As Double
    Public Property Vz As Double
    Public Property Wx As Double
    Public Property Wy As Double
    Public Property Wz As Double
    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double
  End Class

  Partial Public Class EventWindow
    Public Function AddMessage(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing) As Object
      Return Nothing
    End Function
  End Class

  Partial Public Class FeatureChain
    Inherits Global.Esprit.HostCollection
    Public Function Add(Optional arg1 As Object = Nothing) As Object
      _items.Add(arg1)
      Return arg1
    End Function
    Public Property Color As Integer
    Public Property ComGraphicObject As Object
    Public Property CustomProperties As Global.EspritProperties.CustomProperties
    Public Property CutSide As Object
    Public Property Depth As Double
    Public Property Document As Global.Esprit.Document
    Public Property Draft As Boolean
    Public Property DraftAngle As Double
    Public Function Extremity(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property IsClosed As Boolean
    Default Public ReadOnly Property Item(index As Object) As Object
      Get
        Return CType(ItemAt(index), Object)
      End Get
    End Property
    Public Property Layer As Global.Esprit.Layer
    Public Property LeadInPoint As Object
    Public Property LeadOutPoint As Object
    Public Property LineType As Object
    Public Property LineWeight As Object
    Public Property MaterialRemoval As Boolean
    Public Property MaxZ As Double
    Public Property MinZ As Double
    Public Property Name As String
    Public Property Part As Boolean
    Public Property Plane As Global.Esprit.Plane
    Public Sub RemoveEnd(Optional arg1 As Object = Nothing)
    End Sub
    Public Function Reverse() As Object
      Return Nothing
    End Function
    Public Function Split(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property Through As Boolean
    Public Property Type As Object
    Public Property WorkCoordinate As Global.Esprit.WorkCoordinate
  End Class

  Partial Public Class FeatureChains
    Inherits Global.Esprit.HostCollection
    Public Property Add As Object
  End Class

  Partial Public Class FeaturePtop
    Inherits Global.Esprit.HostCollection
    Public Function Add(Optional arg1 As Object = Nothing) As Object
      _items.Add(arg1)
      Return arg1
    End Function
    Public Property BottomAngle As Double
    Public Property ChamferAngle As Double
    Public Property CounterBoreDepth As Double
    Public Property CounterBoreDiameter As Double
    Public Property Depth As Double
    Public Property Diameter As Double
    Public Function Extremity(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function Insert(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Default Public ReadOnly Property Item(index As Object) As Object
      Get
        Return CType(ItemAt(index), Object)
      End Get
    End Property
    Public Property Name As String
    Public Property Part As Boolean
    Public Property Plane As Global.Esprit.Plane
    Public Sub Remove(Optional arg1 As Object = Nothing)
      RemoveItem(arg1)
    End Sub
    Public Property Through As Boolean
    Public Property Type As Object
    Public Property WorkCoordinate As Global.Esprit.WorkCoordinate
  End Class

  Partial Public Class FeaturePtops
    Inherits Global.Esprit.HostCollection
    Public Property Add As Object
  End Class

  Partial Public Class FeatureRecognition
    Public Function CreatePartProfileCrossSection1(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing, Optional arg4 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property CreatePartProfileShadow1 As Object
  End Class

  Partial Public Class FeatureSet
    Inherits Global.Esprit.HostCollection
    Public Function Add(Optional arg1 As Object = Nothing) As Object
      _items.Add(arg1)
      Return arg1
    End Function
    Default Public ReadOnly Property Item(index As Object) As Object
      Get
        Return CType(ItemAt(index), Object)
      End Get
    End Property
    Public Property Part As Boolean
    Public Property Plane As Global.Esprit.Plane
    Public Sub Remove(Optional arg1 As Object = Nothing)
      RemoveItem(arg1)
    End Sub
    Public Property WorkCoordinate As Global.Esprit.WorkCoordinate
  End Class

  Partial Public Class FeatureSets
    Inherits Global.Esprit.HostCollection
    Public Property Add As Object
  End Class

  Partial Public Class FreeFormFeature
    Public Property Part As Boolean
    Public Property Plane As Global.Esprit.Plane
    Public Property WorkCoordinate As Global.Esprit.WorkCoordinate
  End Class

  Partial Public Class FreeFormFeatures
    Inherits Global.Esprit.HostCollection
  End Class

  Partial Public Class GraphicObject
    Public Property Document As Global.Esprit.Document
    Public Property GraphicObjectType As Object
    Public Property Grouped As Boolean
    Public Property Key As String
    Public Property Layer As Global.Esprit.Layer
  End Class

  Partial Public Class GraphicsArray
    Inherits Global.Esprit.HostCollection
    Default Public ReadOnly Property Item(index As Object) As Object
      Get
        Return CType(ItemAt(index), Object)
      End Get
    End Property
  End Class

  Partial Public Class GraphicsCollection
    Inherits Global.Esprit.HostCollection
    Public Function Add(Optional arg1 As Object = Nothing) As Object
      _items.Add(arg1)
      Return arg1
    End Function
    Public Function AddElements(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Sub Remove(Optional arg1 As Object = Nothing)
      RemoveItem(arg1)
    End Sub
  End Class

  Partial Public Class Group
    Inherits Global.Esprit.HostCollection
    Public Function Add(Optional arg1 As Object = Nothing) As Object
      _items.Add(arg1)
      Return arg1
    End Function
    Public Sub Clear()
      _items.Clear()
    End Sub
    Default Public ReadOnly Property Item(index As Object) As Object
      Get
        Return CType(ItemAt(index), Object)
      End Get
    End Property
  End Class

  Partial Public Class Hatch
  End Class

  Partial Public Class HolesFeature
    Public Property Part As Boolean
  End Class

  Partial Public Interface IAnnotations
  End Interface

  Partial Public Interface IArc
    Property EndAngle As Double
    Property StartAngle As Double
    Property Wx As Double
    Property Wy As Double
    Property Wz As Double
  End Interface

  Partial Public Interface IArcs
  End Interface

  Partial Public Interface ICircle
    Property Radius As Double
    Property Wx As Double
    Property Wy As Double
    Property Wz As Double
  End Interface

  Partial Public Interface ICircles
  End Interface

  Partial Public Interface ICurves
  End Interface

  Partial Public Interface ICustomSettings
  End Interface

  Partial Public Interface IDraftConicFeature
    Property Area As Double
    Property IsClosed As Boolean
  End Interface

  Partial Public Interface IDraftConicFeatures
  End Interface

  Partial Public Interface IDualDocument
    Property GraphicsCollection As Global.Esprit.GraphicsCollection
    Property Group As Global.Esprit.Group
  End Interface

  Partial Public Interface IFeature
    Property ComGraphicObject As Object
    Property CustomProperties As Global.EspritProperties.CustomProperties
    Property Document As Global.Esprit.Document
    Property GraphicObjectType As Object
    Property Key As String
  End Interface

  Partial Public Interface IFeatureChain
    Property Area As Double
    Property IsClosed As Boolean
  End Interface

  Partial Public Interface IFeatureChains
  End Interface

  Partial Public Interface IFeaturePtop
    Inherits IEnumerable
    ReadOnly Property Count As Integer
    Default ReadOnly Property Item(index As Object) As Object
  End Interface

  Partial Public Interface IFeaturePtops
  End Interface

  Partial Public Interface IFeatureSets
  End Interface

  Partial Public Interface IFreeFormFeatures
  End Interface

  Partial Public Interface IGraphicObject
    Property Color As Integer
    Property CustomProperties As Global.EspritProperties.CustomProperties
    Property GraphicObjectType As Object
    Property Key As String
    Property Layer As Global.Esprit.Layer
    Property LineType As Object
    Property LineWeight As Object
  End Interface

  Partial Public Interface ILine
  End Interface

  Partial Public Interface ILines
  End Interface

  Partial Public Interface IMachineAxis
    Property Line As Global.Esprit.Line
  End Interface

  Partial Public Interface IMachineOperations
  End Interface

  Partial Public Interface IOutputWindow
    Sub Clear()
    Function Text(Optional arg1 As Object = Nothing) As String
    Property Visible As Boolean
  End Interface

  Partial Public Interface IPartOperation
    Inherits IEnumerable
    ReadOnly Property Count As Integer
    Default ReadOnly Property Item(index As Object) As Object
    Property ToolPath As Global.Esprit.ToolPath
  End Interface

  Partial Public Interface IPartOperations
  End Interface

  Partial Public Interface IPoint
    Property Document As Global.Esprit.Document
    Property X As Double
    Property Y As Double
    Property Z As Double
  End Interface

  Partial Public Interface IPoints
  End Interface

  Partial Public Interface IRuledFeature
    Inherits IEnumerable
    Property Area As Double
    ReadOnly Property Count As Integer
    Property IsClosed As Boolean
    Default ReadOnly Property Item(index As Object) As Object
  End Interface

  Partial Public Interface IRuledFeatures
  End Interface

  Partial Public Interface ISegment
  End Interface

  Partial Public Interface ISegments
  End Interface

  Partial Public Interface ISelectionSet
    Property Document As Global.Esprit.Document
    Property Name As String
  End Interface

  Partial Public Interface ISelectionSets
    Function Add(Optional arg1 As Object = Nothing) As Object
    Sub Remove(Optional arg1 As Object = Nothing)
  End Interface

  Partial Public Interface IToolPath
    Inherits IEnumerable
    Sub Close()
    Function Count() As Integer
    Function Insert(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
    Function ItemCopy(Optional arg1 As Object = Nothing) As Object
    Function ItemCopyArray(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
    Function Replace(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
    Function ReplaceArray(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
  End Interface

  Partial Public Interface IWindow
  End Interface

  Partial Public Interface IWindows
  End Interface

  Partial Public Interface IWorkCoordinates
  End Interface

  Partial Public Class Layer
    Public Property Document As Global.Esprit.Document
    Public Property Name As String
    Public Property Visible As Boolean
  End Class

  Partial Public Class Leader
  End Class

  Partial Public Class Line
  End Class

  Partial Public Class Lines
    Inherits Global.Esprit.HostCollection
  End Class

  Partial Public Class MachineDefinition
    Public Function WorkpieceSpindleMaxRPM(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
  End Class

  Partial Public Class MachineOperation
  End Class

  Partial Public Class MountedTool
  End Class

  Partial Public Class Notes
  End Class

  Partial Public Class OutputWindow
  End Class

  Partial Public Class Pane
    Public Sub SetControl(Optional arg1 As Object = Nothing)
    End Sub
    Public Property Visible As Boolean
  End Class

  Partial Public Class Part
  End Class

  Partial Public Class PartOperation
    Inherits Global.Esprit.HostCollection
    Public Property Color As Integer
    Public Property ComGraphicObject As Object
    Public Property CustomProperties As Global.EspritProperties.CustomProperties
    Public Property Document As Global.Esprit.Document
    Public Function EditTechnology() As Object
      Return Nothing
    End Function
    Public Property Feature As Global.Esprit.IFeature
    Public Sub FireProgrammableEvent()
    End Sub
    Public Function GetMachineSetupForOperation(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property GraphicObjectType As Object
    Public Property GraphicsCollectionIndex As Integer
    Public Property Grouped As Boolean
    Public Property GuiTypeName As String
    Public Function InsertTechnology(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property InsertTechnologyCount As Integer
    Public Function InsertTechnologyItem(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property Key As String
    Public Property Layer As Global.Esprit.Layer
    Public Property LengthOfFeed As Double
    Public Property LengthOfRapid As Double
    Public Property LineType As Object
    Public Property LineWeight As Object
    Public Sub MakeDirty()
    End Sub
    Public Property Name As String
    Public Property NeedsPartialRebuild As Boolean
    Public Property NeedsRebuild As Boolean
    Public Property Parent As Object
    Public Property Part As Boolean
    Public Sub PartialRebuild()
    End Sub
    Public Function Rebuild(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property Rebuildable As Boolean
    Public Sub RemoveInsertTechnology(Optional arg1 As Object = Nothing)
    End Sub
    Public Property Suppress As Boolean
    Public Property SuppressRebuildOnModify As Boolean
    Public Property Technology As Global.EspritTechnology.Technology
    Public Property ToolPath As Global.Esprit.ToolPath
    Public Property TypeName As String
    Public Property WorkPlaneMatrix As Object
  End Class

  Partial Public Class PartOperations
    Inherits Global.Esprit.HostCollection
    Public Function Add(Optional arg1 As Object = Nothing) As Object
      _items.Add(arg1)
      Return arg1
    End Function
  End Class

  Partial Public Class Plane
    Public Property Ux As Double
    Public Property Uy As Double
    Public Property Uz As Double
    Public Property Vx As Double
    Public Property Vy As Double
    Public Property Vz As Double
    Public Property Wx As Double
    Public Property Wy As Double
    Public Property Wz As Double
    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double
  End Class

  Partial Public Class Point
    Public Property Document As Global.Esprit.Document
    Public Property X As Double
    Public Property Y As Double
    Public Property Z As Double
  End Class

  Partial Public Class Points
    Inherits Global.Esprit.HostCollection
  End Class

  Partial Public Class RuledFeature
    Public Function Extremity(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property Key As String
    Public Property Name As String
    Public Property Part As Boolean
    Public Property Plane As Global.Esprit.Plane
    Public Property WorkCoordinate As Global.Esprit.WorkCoordinate
  End Class

  Partial Public Class RuledFeatures
    Inherits Global.Esprit.HostCollection
  End Class

  Partial Public Class Segment
    Public Property XEnd As Object
    Public Property XStart As Object
    Public Property YEnd As Object
    Public Property YStart As Object
    Public Property ZEnd As Object
    Public Property ZStart As Object
  End Class

  Partial Public Class Segments
    Inherits Global.Esprit.HostCollection
  End Class

  Partial Public Class SelectionSet
    Inherits Global.Esprit.HostCollection
    Public Function Add(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      _items.Add(arg1)
      Return arg1
    End Function
    Public Property AddCopiesToSelectionSet As Boolean
    Public Function AddGroup() As Object
      Return Nothing
    End Function
    Public Property Document As Global.Esprit.Document
    Default Public ReadOnly Property Item(index As Object) As Object
      Get
        Return CType(ItemAt(index), Object)
      End Get
    End Property
    Public Function Mirror(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Property Name As String
    Public Sub Remove(Optional arg1 As Object = Nothing)
      RemoveItem(arg1)
    End Sub
    Public Sub RemoveAll()
      _items.Clear()
    End Sub
    Public Function ScaleUniform(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function Translate(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing, Optional arg4 As Object = Nothing) As Object
      Return Nothing
    End Function
  End Class

  Partial Public Class Solid
    Public Property SolidBody As Global.EspritSolids.SolidBody
    Public Property Document As Global.Esprit.Document
    Public Property GravityPoint As Object
    Public Property Key As String
  End Class

  Partial Public Class Solids
    Inherits Global.Esprit.HostCollection
    Public Sub Remove(Optional arg1 As Object = Nothing)
      RemoveItem(arg1)
    End Sub
  End Class

  Partial Public Class Station
    Public Property AutomaticToolChange As Boolean
  End Class

  Partial Public Class Stations
    Inherits Global.Esprit.HostCollection
    Default Public ReadOnly Property Item(index As Object) As Global.Esprit.Station
      Get
        Return CType(ItemAt(index), Global.Esprit.Station)
      End Get
    End Property
  End Class

  Partial Public Class STL_Model
    Public Property GraphicsCollectionIndex As Integer
    Public Property Key As String
    Public Property Layer As Global.Esprit.Layer
  End Class

  Partial Public Class ToolPath
    Inherits Global.Esprit.HostCollection
    Public Sub Close()
    End Sub
    Public Function ItemCopy(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
  End Class

  ''' <summary>One item of a toolpath: its kind, its geometry and its numbers.</summary>
  Partial Public Structure ToolPathItem
    Public Property AuxCode As Integer
    Public Property data As Object
    Public Property ElementData As Double()
    Public Property Type As Global.EspritConstants.espToolPathItemType
  End Structure

  Partial Public Class TurningFeatureChain
    Inherits Global.Esprit.HostCollection
    Public Function Extremity(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
  End Class

  Partial Public Class Turret
    Public Property Stations As Global.Esprit.Stations
  End Class

  Partial Public Class Window
    Public Sub Fit()
    End Sub
    Public Sub Refresh()
    End Sub
  End Class

  Partial Public Class Windows
    Public Property ActiveWindow As Object
  End Class

  Partial Public Class WorkCoordinate
  End Class

  Partial Public Class WorkCoordinates
    Inherits Global.Esprit.HostCollection
  End Class

End Namespace
