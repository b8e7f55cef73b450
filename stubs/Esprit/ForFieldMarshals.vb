' Plain stand-in of the host CAM program's API (not the maker's code): the members that
' EspritFieldMarshals calls and the base stand-in lacks. A property keeps what is set; a
' collection holds what is added; simple answers are computed from stored values.

Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase

Namespace Esprit

  Partial Public Interface IPlane
    Property Name As String
    Property IsWork As Boolean
    Property X As Double
    Property Y As Double
    Property Z As Double
    Property Ux As Double
    Property Uy As Double
    Property Uz As Double
    Property Vx As Double
    Property Vy As Double
    Property Vz As Double
    Property Wx As Double
    Property Wy As Double
    Property Wz As Double
  End Interface

  Partial Public Class Plane
    Private Property IPlane_Name As String Implements IPlane.Name
      Get
        Return Name
      End Get
      Set(value As String)
        Name = value
      End Set
    End Property
    Private Property IPlane_IsWork As Boolean Implements IPlane.IsWork
      Get
        Return IsWork
      End Get
      Set(value As Boolean)
        IsWork = value
      End Set
    End Property
    Private Property IPlane_X As Double Implements IPlane.X
      Get
        Return X
      End Get
      Set(value As Double)
        X = value
      End Set
    End Property
    Private Property IPlane_Y As Double Implements IPlane.Y
      Get
        Return Y
      End Get
      Set(value As Double)
        Y = value
      End Set
    End Property
    Private Property IPlane_Z As Double Implements IPlane.Z
      Get
        Return Z
      End Get
      Set(value As Double)
        Z = value
      End Set
    End Property
    Private Property IPlane_Ux As Double Implements IPlane.Ux
      Get
        Return Ux
      End Get
      Set(value As Double)
        Ux = value
      End Set
    End Property
    Private Property IPlane_Uy As Double Implements IPlane.Uy
      Get
        Return Uy
      End Get
      Set(value As Double)
        Uy = value
      End Set
    End Property
    Private Property IPlane_Uz As Double Implements IPlane.Uz
      Get
        Return Uz
      End Get
      Set(value As Double)
        Uz = value
      End Set
    End Property
    Private Property IPlane_Vx As Double Implements IPlane.Vx
      Get
        Return Vx
      End Get
      Set(value As Double)
        Vx = value
      End Set
    End Property
    Private Property IPlane_Vy As Double Implements IPlane.Vy
      Get
        Return Vy
      End Get
      Set(value As Double)
        Vy = value
      End Set
    End Property
    Private Property IPlane_Vz As Double Implements IPlane.Vz
      Get
        Return Vz
      End Get
      Set(value As Double)
        Vz = value
      End Set
    End Property
    Private Property IPlane_Wx As Double Implements IPlane.Wx
      Get
        Return Wx
      End Get
      Set(value As Double)
        Wx = value
      End Set
    End Property
    Private Property IPlane_Wy As Double Implements IPlane.Wy
      Get
        Return Wy
      End Get
      Set(value As Double)
        Wy = value
      End Set
    End Property
    Private Property IPlane_Wz As Double Implements IPlane.Wz
      Get
        Return Wz
      End Get
      Set(value As Double)
        Wz = value
      End Set
    End Property
  End Class

  Partial Public Interface IWindow
    Property Caption As String
    Property Height As Integer
    Property HWND As Integer
    Property Left As Integer
    Property Top As Integer
    Property ViewCenter As ComPoint
    Property ViewMatrix As ComMatrix
    Property ViewMode As espViewModeType
    Property ViewScale As Double
    Property Visible As Boolean
    Property Width As Integer
    Property WindowState As espWindowState
  End Interface

  ''' <summary>A document window: each one gets its own handle; its view is kept as set.</summary>
  Partial Public Class Window
    Private Shared _lastHandle As Integer

    Public Property Caption As String = "" Implements IWindow.Caption
    Public Property Height As Integer = 300 Implements IWindow.Height
    ''' <summary>
    ''' Each window in this stub takes the next number of a process-wide counter as its handle,
    ''' starting at 1 and never reused. A real host window's HWND is the handle the operating system
    ''' gives that window, so a value from here names no actual window and can't be passed to
    ''' Windows API calls.
    ''' </summary>
    Public Property HWND As Integer = Threading.Interlocked.Increment(_lastHandle) Implements IWindow.HWND
    Public Property Left As Integer Implements IWindow.Left
    Public Property Top As Integer Implements IWindow.Top
    Public Property ViewCenter As ComPoint = New ComPointClass() Implements IWindow.ViewCenter
    Public Property ViewMatrix As ComMatrix = New ComMatrixClass() Implements IWindow.ViewMatrix
    Public Property ViewMode As espViewModeType Implements IWindow.ViewMode
    Public Property ViewScale As Double = 1 Implements IWindow.ViewScale
    Public Property Visible As Boolean = True Implements IWindow.Visible
    Public Property Width As Integer = 400 Implements IWindow.Width
    Public Property WindowState As espWindowState Implements IWindow.WindowState
  End Class

  Partial Public Interface IWindows
    Property ActiveWindow As Window
    Function Add(caption As String) As Window
    Default ReadOnly Property Item(index As Object) As Window
  End Interface

  ''' <summary>The windows of a document; the active window is the first one.</summary>
  Partial Public Class Windows
    Public Property Document As Document

    Public Function Add(caption As String) As Window Implements IWindows.Add
      Dim window As New Window() With {.Caption = caption}
      _items.Add(window)
      Return window
    End Function

    Private Property IWindows_ActiveWindow As Window Implements IWindows.ActiveWindow
      Get
        Return ActiveWindow
      End Get
      Set(value As Window)
        ActiveWindow = value
      End Set
    End Property

    Private ReadOnly Property IWindows_Item(index As Object) As Window Implements IWindows.Item
      Get
        Return Item(index)
      End Get
    End Property
  End Class

  Partial Public Class Document
    Public Property GroupDisplay As New GroupDisplay()
  End Class

  Partial Public Interface IConfiguration
    Property ConfigurationAnnotation As ConfigurationAnnotation
    Property ConfigurationDimension As ConfigurationDimension
    Property ConfigurationHatch As ConfigurationHatch
    Property ConfigurationLeader As ConfigurationLeader
  End Interface

  Partial Public Class Configuration
    Implements IConfiguration
    Public Property ConfigurationAnnotation As New ConfigurationAnnotation() Implements IConfiguration.ConfigurationAnnotation
    Public Property ConfigurationDimension As New ConfigurationDimension() Implements IConfiguration.ConfigurationDimension
    Public Property ConfigurationHatch As New ConfigurationHatch() Implements IConfiguration.ConfigurationHatch
    Public Property ConfigurationLeader As New ConfigurationLeader() Implements IConfiguration.ConfigurationLeader
    Public Property SolidWorksFile As New SolidWorksFile()
  End Class

  ''' <summary>Text settings of annotations; Font holds the OLE font object the host hands out.</summary>
  Partial Public Class ConfigurationAnnotation
    Public Property Font As Object
    Public Property HeightSpacing As Double
    Public Property Justification As espFontJustification
    Public Property RotationAngle As Double
  End Class

  Partial Public Interface IConfigurationDimension
    Property AllowMajorAngle As Boolean
    Property AngleTrailingDigits As Integer
    Property AngleUnit As espAngleUnitType
    Property ArcCenterLine As Boolean
    Property ArcType As espDimensionRoundType
    Property ArrowHeight As Double
    Property ArrowType As espArrowType
    Property ArrowWidth As Double
    Property AutoCenter As Boolean
    Property AutoDimensionSide As espDimensionAutoPlacementType
    Property CircleCenterLine As Boolean
    Property CircleType As espDimensionRoundType
    Property DatumDistance As Double
    Property DatumType As espDimensionDatumType
    Property DrawingScale As Double
    Property LeaderDistance As Double
    Property LengthTrailingDigits As Integer
    Property LengthUnit As espUnitType
    Property Prefix As String
    Property Suffix As String
    Property ToleranceMinus As Double
    Property TolerancePlus As Double
    Property ToleranceTextProportion As Double
    Property ToleranceType As espDimensionToleranceType
    Property WitnessDistance As Double
    Property WitnessExtentDistance As Double
  End Interface

  Partial Public Class ConfigurationDimension
    Implements IConfigurationDimension
    Public Property AllowMajorAngle As Boolean Implements IConfigurationDimension.AllowMajorAngle
    Public Property AngleTrailingDigits As Integer Implements IConfigurationDimension.AngleTrailingDigits
    Public Property AngleUnit As espAngleUnitType Implements IConfigurationDimension.AngleUnit
    Public Property ArcCenterLine As Boolean Implements IConfigurationDimension.ArcCenterLine
    Public Property ArcType As espDimensionRoundType Implements IConfigurationDimension.ArcType
    Public Property ArrowHeight As Double Implements IConfigurationDimension.ArrowHeight
    Public Property ArrowType As espArrowType Implements IConfigurationDimension.ArrowType
    Public Property ArrowWidth As Double Implements IConfigurationDimension.ArrowWidth
    Public Property AutoCenter As Boolean Implements IConfigurationDimension.AutoCenter
    Public Property AutoDimensionSide As espDimensionAutoPlacementType Implements IConfigurationDimension.AutoDimensionSide
    Public Property CircleCenterLine As Boolean Implements IConfigurationDimension.CircleCenterLine
    Public Property CircleType As espDimensionRoundType Implements IConfigurationDimension.CircleType
    Public Property DatumDistance As Double Implements IConfigurationDimension.DatumDistance
    Public Property DatumType As espDimensionDatumType Implements IConfigurationDimension.DatumType
    Public Property DrawingScale As Double = 1 Implements IConfigurationDimension.DrawingScale
    Public Property LeaderDistance As Double Implements IConfigurationDimension.LeaderDistance
    Public Property LengthTrailingDigits As Integer Implements IConfigurationDimension.LengthTrailingDigits
    Public Property LengthUnit As espUnitType Implements IConfigurationDimension.LengthUnit
    Public Property Prefix As String = "" Implements IConfigurationDimension.Prefix
    Public Property Suffix As String = "" Implements IConfigurationDimension.Suffix
    Public Property ToleranceMinus As Double Implements IConfigurationDimension.ToleranceMinus
    Public Property TolerancePlus As Double Implements IConfigurationDimension.TolerancePlus
    Public Property ToleranceTextProportion As Double Implements IConfigurationDimension.ToleranceTextProportion
    Public Property ToleranceType As espDimensionToleranceType Implements IConfigurationDimension.ToleranceType
    Public Property WitnessDistance As Double Implements IConfigurationDimension.WitnessDistance
    Public Property WitnessExtentDistance As Double Implements IConfigurationDimension.WitnessExtentDistance
  End Class

  Partial Public Interface IConfigurationHatch
    Property Angle As Double
    Property [Step] As Double
  End Interface

  Partial Public Class ConfigurationHatch
    Implements IConfigurationHatch
    Public Property Angle As Double Implements IConfigurationHatch.Angle
    Public Property [Step] As Double Implements IConfigurationHatch.Step
  End Class

  Partial Public Class ConfigurationLeader
    Public Property ArrowHeight As Double
    Public Property ArrowType As espArrowType
    Public Property ArrowWidth As Double
  End Class

  ''' <summary>
  ''' Reads the configurations of a SolidWorks part file. No SolidWorks reader is here: a file
  ''' shows no configurations.
  ''' </summary>
  Partial Public Class SolidWorksFile
    Public Function ConfigurationCount(path As String) As Integer
      Return 0
    End Function
    Public Function IsConfigurationDataAvailable(path As String, index As Integer) As Boolean
      Return False
    End Function
    Public Function ConfigurationName(path As String, index As Integer) As String
      Return ""
    End Function
    Public Function ConfigurationDescription(path As String, index As Integer) As String
      Return ""
    End Function
  End Class

  ''' <summary>How solids are shaded for analysis: curvature map, normals and zebra stripes.</summary>
  Partial Public Class GroupDisplay
    Public Property CurvatureParameters As New CurvatureParameters()
    Public Property NormalsParameters As New NormalsParameters()
    Public Property ZebraParameters As New ZebraParameters()
  End Class

  Partial Public Class CurvatureParameters
    ''' <summary>The colour of each curvature value, as an array of COLORVALUEPAIR.</summary>
    Public Property Map As Array = New COLORVALUEPAIR() {}
  End Class

  Partial Public Structure COLORVALUEPAIR
    Public Color As UInteger
    Public Curvature As Double
  End Structure

  Partial Public Class NormalsParameters
    Public Property Color As UInteger
    Public Property Height As Double
  End Class

  Partial Public Class ZebraParameters
    Public Property Color1 As UInteger
    Public Property Color2 As UInteger
    Public Property Resolution As Integer
    Public Property StripWidth As Integer
  End Class

  ''' <summary>A synchronization of operations, by its code, through its nodes.</summary>
  Partial Public Class Sync
    Public Property Nodes As ESPSYNCNODE()
    Public Property SyncCodeID As Integer
  End Class

  Partial Public Class Syncs
    Inherits HostCollection

    Default Public ReadOnly Property Item(index As Object) As Sync
      Get
        Return CType(ItemAt(index), Sync)
      End Get
    End Property

    Public Function Add(syncCodeID As Integer, nodes As ESPSYNCNODE()) As Sync
      Dim sync As New Sync() With {.SyncCodeID = syncCodeID, .Nodes = nodes}
      _items.Add(sync)
      Return sync
    End Function

    Public Sub Remove(index As Object)
      RemoveItem(index)
    End Sub
  End Class

  Partial Public Structure ESPSYNCNODE
    Public ElementIndex As Integer
    Public pIOperation As PartOperation
    Public ProgramIndex As Integer
    Public SubString As String
    Public SyncPlacement As espSyncPlacement
  End Structure

End Namespace

Namespace EspritConstants

  Public Enum espAngleUnitType
    espAngleDegrees = 0
    espAngleDegreesMinutesSeconds = 1
    espAngleRadians = 2
  End Enum

  Public Enum espArrowType
    espArrowClosed = 0
    espArrowOpen = 1
    espArrowFilled = 2
  End Enum

  Public Enum espDimensionAutoPlacementType
    espDimensionAutoPlacementNone = 0
    espDimensionAutoPlacementLeft = 1
    espDimensionAutoPlacementRight = 2
  End Enum

  Public Enum espDimensionDatumType
    espDimensionDatumNone = 0
    espDimensionDatumChain = 1
    espDimensionDatumBaseline = 2
  End Enum

  Public Enum espDimensionRoundType
    espDimensionRadius = 0
    espDimensionDiameter = 1
  End Enum

  Public Enum espDimensionToleranceType
    espDimensionToleranceNone = 0
    espDimensionTolerancePlusMinus = 1
    espDimensionToleranceLimits = 2
  End Enum

  Public Enum espFontJustification
    espFontJustificationLeft = 0
    espFontJustificationCenter = 1
    espFontJustificationRight = 2
  End Enum

  Public Enum espMaterialRemoval
    espMaterialNone = 0
    espMaterialInside = 1
    espMaterialOutside = 2
  End Enum

  Public Enum espOffsetSide
    espOffsetNone = 0
    espOffsetLeft = 1
    espOffsetRight = 2
  End Enum

  Public Enum espParkReturnMode
    espNone = 0
    espSingleXFirst = 1
    espSingleYFirst = 2
    espSingleZFirst = 3
    espDoubleXY = 4
    espDoubleXZ = 5
    espDoubleYX = 6
    espDoubleYZ = 7
    espDoubleZX = 8
    espDoubleZY = 9
    espPRMClearance = 10
    espPRMCounter = 11
    espPRMLeading = 12
    espPRMSequence = 13
    espPRMTangent = 14
  End Enum

  Public Enum espStopMode
    espStopNone = 0
    espStopOptional = 1
    espStopProgram = 2
  End Enum

  Public Enum espSyncPlacement
    espSyncPlacementOperation = 0
    espSyncPlacementPartProgram = 1
    espSyncPlacementSubProgram = 2
  End Enum

  Public Enum espToolChangeMovementType
    espNoMove = 0
    espAbsolute = 1
    espHome = 2
    espHomeMove = 3
    espMachinePointMove = 4
    espPositionMove = 5
    espRelativeToHome = 6
  End Enum

  Public Enum espFreeFormElementType
    espUndefinedFreeFormElement = 0
    espPartSurface = 1
    espCheckSurface = 2
    espStockElement = 3
    escFreeFormElementSurface = 4
  End Enum

  Public Enum espSpindleDirection
    espOff = 0
    espCW = 1
    espCCW = 2
  End Enum

  Public Enum espTurningFeaturePartSideType
    espFront = 0
    espBack = 1
  End Enum

  Public Enum espTurningFeatureProfileType
    espContour = 0
    espGroove = 1
  End Enum

  Public Enum espTurningFeatureWorkType
    espOD = 0
    espID = 1
    espFace = 2
    espTurningGrooveFeatureChainOutside = 3
    espTurningGrooveFeatureChainInside = 4
    espTurningGrooveFeatureChainFace = 5
  End Enum

  Public Enum espWorkCoordinateRotateType
    espRotateNone = 0
    espRotatePointOnly = 1
    espRotatePointAndOrientation = 2
  End Enum

  Public Enum espWindowState
    espWindowNormal = 0
    espWindowMinimized = 1
    espWindowMaximized = 2
  End Enum

End Namespace

Namespace EspritSort

  Public Enum espZigZagSortStartCorner
    espZigZagLowerLeft = 0
    espZigZagLowerRight = 1
    espZigZagUpperRight = 2
    espZigZagUpperLeft = 3
  End Enum

End Namespace

Namespace EspritGeometryBase

  Partial Public Interface IComPoint
    Function LocalPoint(matrix As IComMatrix) As ComPoint
  End Interface

  Partial Public Interface IComVector
    Sub GetXyz(ByRef x As Double, ByRef y As Double, ByRef z As Double)
  End Interface

  Partial Public Interface IComArc
    ''' <summary>1 when the arc runs counter-clockwise from its start angle, else -1.</summary>
    ReadOnly Property Direction As Integer
  End Interface

  Partial Public Interface IComComplexArc
    ''' <summary>1 when the arc runs counter-clockwise from its start parameter, else -1.</summary>
    ReadOnly Property Direction As Integer
  End Interface

  Partial Public Interface IComEllipse
    Inherits IComComplexArc
  End Interface

  Partial Public Interface IComEllipseArc
    Inherits IComEllipse
  End Interface

  Partial Public Interface IComCurve
    ReadOnly Property MaximumCurvature As Double
    ReadOnly Property MinimumCurvature As Double
  End Interface

  Partial Public Interface IComMatrix
    ''' <summary>True when the axes are the world's X, Y and Z.</summary>
    ReadOnly Property IsXYZ As Boolean
  End Interface

End Namespace

Namespace EspritGeometry

  Partial Public Interface ComEllipse
    Inherits IComEllipse
  End Interface

  Partial Public Interface ComEllipseArc
    Inherits IComEllipseArc
  End Interface

  Partial Public Class ComPointClass
    ''' <summary>This point in the coordinates of the given frame.</summary>
    Public Function LocalPoint(matrix As IComMatrix) As ComPoint Implements IComPoint.LocalPoint
      Return CType(ManipulateByMatrix(matrix.Inverse(), True), ComPoint)
    End Function
  End Class

  Partial Public Class ComVectorClass
    Public Sub GetXyz(ByRef x As Double, ByRef y As Double, ByRef z As Double) Implements IComVector.GetXyz
      x = Me.X : y = Me.Y : z = Me.Z
    End Sub
  End Class

  Partial Public Class ComArcClass
    Public ReadOnly Property Direction As Integer Implements IComArc.Direction
      Get
        Return If(EndAngle >= StartAngle, 1, -1)
      End Get
    End Property
  End Class

  Partial Public Class ComEllipseClass
    Public ReadOnly Property Direction As Integer Implements IComComplexArc.Direction
      Get
        Return If(EndParameter >= StartParameter, 1, -1)
      End Get
    End Property
  End Class

  ''' <summary>Curvature needs a geometry kernel: the stand-in's curves answer 0.</summary>
  Partial Public Class ComCurveClass
    Public ReadOnly Property MaximumCurvature As Double Implements IComCurve.MaximumCurvature
    Public ReadOnly Property MinimumCurvature As Double Implements IComCurve.MinimumCurvature
  End Class

  Partial Public Class ComMatrixClass
    Public ReadOnly Property IsXYZ As Boolean Implements IComMatrix.IsXYZ
      Get
        Return U.X = 1 AndAlso V.Y = 1 AndAlso W.Z = 1
      End Get
    End Property
  End Class

End Namespace

Namespace EspritFeatures

  ''' <summary>A feature built in memory (elements in order) before it is added to a document.</summary>
  Partial Public Class ComFeature
    Public Property Name As String = ""
    Public Property Bridges As ComBridges = New ComBridgesClass()
    Public Property CustomProperties As Object
    Public Property LeadInPoint As ComPoint = New ComPointClass()
    Public Property LeadOutPoint As ComPoint = New ComPointClass()
    Public Property WorkCoordinateNumber As Integer
    Public Property WorkPlaneNumber As Integer
  End Class

  Partial Public Class ComFeatureClass
    Inherits ComFeature
  End Class

  ''' <summary>The bridges (uncut tabs) of a feature.</summary>
  Partial Public Class ComBridges
    Inherits Global.Esprit.HostCollection
  End Class

  Partial Public Class ComBridgesClass
    Inherits ComBridges
  End Class

  Partial Public Interface IComFeature
    ReadOnly Property Count As Integer
  End Interface

  Partial Public Interface IComFeatureElement
    Property CustomProperties As Global.EspritProperties.CustomProperties
    Property ElementObject As Object
  End Interface

  Partial Public Class ComFeatureElement
    Public Property Marker As geoFeatureMarker
  End Class

  Partial Public Class FeatureUtility
    ''' <summary>The same feature run the other way: elements in reverse order, each reversed.</summary>
    Public Function Reverse(comFeature As ComFeature) As ComFeature
      Dim reversed As New ComFeatureClass() With {.Name = comFeature.Name, .FeatureType = comFeature.FeatureType, .CutSide = comFeature.CutSide}
      For i = comFeature.Count To 1 Step -1
        Dim element = CType(comFeature.Item(i), ComFeatureElement)
        CType(element.ElementObject, ComGeoBounded).Reverse()
        reversed.Add(element)
      Next
      Return reversed
    End Function
  End Class

End Namespace

Namespace EspritProperties

  Partial Public Class CustomPropertyClass
    Inherits CustomProperty
  End Class

  Partial Public Class CustomPropertiesClass
    Inherits CustomProperties
  End Class

  ''' <summary>The items of a list-type custom property.</summary>
  Partial Public Class CustomPropertyList
    Inherits Global.Esprit.HostCollection

    Default Public ReadOnly Property Item(index As Object) As CustomPropertyListItem
      Get
        Return CType(ItemAt(index), CustomPropertyListItem)
      End Get
    End Property

    Public Function Add(item As CustomPropertyListItem) As CustomPropertyListItem
      _items.Add(item)
      Return item
    End Function
  End Class

  Partial Public Class CustomPropertyListClass
    Inherits CustomPropertyList
  End Class

  Partial Public Class CustomPropertyListItem
    Public Property BackColor As Integer
    Public Property Bold As Boolean
    Public Property Caption As String = ""
    Public Property ForeColor As Integer
    Public Property Italic As Boolean
    Public Property Value As Object
  End Class

  Partial Public Class CustomPropertyListItemClass
    Inherits CustomPropertyListItem
  End Class

End Namespace

Namespace Esprit

  Partial Public Class FeatureChain
    ''' <summary>
    ''' The chain that a feature built in memory becomes when it is added to a document: its name,
    ''' depth and draft, and its elements as the document's own objects, in order.
    ''' </summary>
    Friend Shared Function FromComFeature(comFeature As Global.EspritFeatures.ComFeature, toGraphicObject As Func(Of Object, GraphicObject), document As Document) As FeatureChain
      Dim chain As New FeatureChain() With {.Name = comFeature.Name, .Plane = document.ActivePlane}
      Dim chainFeature = TryCast(comFeature, Global.EspritFeatures.IComChainFeature)
      If chainFeature IsNot Nothing Then
        chain.Depth = chainFeature.Depth
        chain.DraftAngle = chainFeature.DraftAngle
      End If
      For Each element In comFeature
        Dim featureElement = TryCast(element, Global.EspritFeatures.ComFeatureElement)
        chain.Add(toGraphicObject(If(featureElement Is Nothing, element, featureElement.ElementObject)))
      Next
      Return chain
    End Function
  End Class

End Namespace

Namespace Esprit

  ''' <summary>
  ''' A point of a document, which also answers as COM point geometry, as the host's points do
  ''' when they are asked for it (the type Point itself does not, so that overloads taking either
  ''' stay apart).
  ''' </summary>
  Public Class DocumentPoint
    Inherits Point
    Implements ComPoint

    Public Sub New(x As Double, y As Double, z As Double)
      MyBase.New(x, y, z)
    End Sub

    Private Property IComPoint_X As Double Implements IComPoint.X
      Get
        Return X
      End Get
      Set(value As Double)
        X = value
      End Set
    End Property
    Private Property IComPoint_Y As Double Implements IComPoint.Y
      Get
        Return Y
      End Get
      Set(value As Double)
        Y = value
      End Set
    End Property
    Private Property IComPoint_Z As Double Implements IComPoint.Z
      Get
        Return Z
      End Get
      Set(value As Double)
        Z = value
      End Set
    End Property

    Private Function ToComPoint() As ComPointClass
      Return New ComPointClass(X, Y, Z)
    End Function

    Private ReadOnly Property ComGeoBase_Type As geoElementType Implements ComGeoBase.Type
      Get
        Return geoElementType.geoPoint
      End Get
    End Property
    Private Function ComGeoBase_Clone() As ComGeoBase Implements ComGeoBase.Clone
      Return ToComPoint()
    End Function
    Public Sub GetXyz(ByRef x As Double, ByRef y As Double, ByRef z As Double) Implements IComPoint.GetXyz
      x = Me.X : y = Me.Y : z = Me.Z
    End Sub
    Public Sub SetXyz(x As Double, y As Double, z As Double) Implements IComPoint.SetXyz
      Me.X = x : Me.Y = y : Me.Z = z
    End Sub
    Public Function IsSame(point As IComPoint) As Boolean Implements IComPoint.IsSame
      Return ToComPoint().IsSame(point)
    End Function
    Public Function IsSameTolerance(point As IComPoint, tolerance As Double) As Boolean Implements IComPoint.IsSameTolerance
      Return ToComPoint().IsSameTolerance(point, tolerance)
    End Function
    Public Function LocalPoint(matrix As IComMatrix) As ComPoint Implements IComPoint.LocalPoint
      Return ToComPoint().LocalPoint(matrix)
    End Function
  End Class

End Namespace
