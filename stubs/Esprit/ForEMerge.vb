' Plain stand-in of the host CAM program's API (not the maker's code): the members that the eMerge
' add-in calls, with plain behaviour.

Namespace ESPRIT.NetApi.Ribbon

  ''' <summary>The key of the ribbon button that was clicked.</summary>
  Public Class ButtonClickEventArgs
    Inherits EventArgs
    Public Sub New(key As String)
      Me.Key = key
    End Sub
    Public ReadOnly Property Key As String
  End Class

  Partial Public Interface IRibbon
    Event OnButtonClick As EventHandler(Of ButtonClickEventArgs)
  End Interface

  Partial Public Interface IRibbonButton
    Property Checked As Boolean
    Property Enabled As Boolean
  End Interface

  Partial Public Class RibbonStandIn
    Public Event OnButtonClick As EventHandler(Of ButtonClickEventArgs) Implements IRibbon.OnButtonClick

    ''' <summary>The user clicks the button of that key: the ribbon raises OnButtonClick.</summary>
    Public Sub ClickButton(key As String)
      RaiseEvent OnButtonClick(Me, New ButtonClickEventArgs(key))
    End Sub
  End Class

  Partial Public Class RibbonButton
    Public Property Checked As Boolean Implements IRibbonButton.Checked
    Public Property Enabled As Boolean = True Implements IRibbonButton.Enabled
  End Class

End Namespace

Namespace EspritCommands

  Public Delegate Sub _IAddInEvents_OnCommandEventHandler(Cookie As Integer, UserId As Integer)

  Partial Public Class AddIn
    Public Event OnCommand As _IAddInEvents_OnCommandEventHandler

    ''' <summary>The user runs a command that an add-in added: the host raises OnCommand.</summary>
    Public Sub RunCommand(cookie As Integer, userId As Integer)
      RaiseEvent OnCommand(cookie, userId)
    End Sub
  End Class

End Namespace

Namespace EspritTools

  Partial Public Class Tools
    ''' <summary>Adds a new tool of that style to the document's tools.</summary>
    Public Function Add(toolStyle As Global.EspritConstants.espToolType) As Global.EspritTechnology.Tool
      Dim tool As New Global.EspritTechnology.Tool() With {.ToolStyle = toolStyle}
      _items.Add(tool)
      Return tool
    End Function
  End Class

End Namespace

Namespace Esprit

  Partial Public Class Application
    ''' <summary>
    ''' A document the host opens or makes has its tools and an active part, whose operations are
    ''' the document's.
    ''' </summary>
    Private Sub CompleteDocument() Handles Me.AfterDocumentOpen, Me.AfterTemplateOpen, Me.AfterNewDocumentOpen
      If Document Is Nothing Then Return
      If Document.Tools Is Nothing Then Document.Tools = New Global.EspritTools.Tools()
      If Document.ActivePart Is Nothing Then Document.ActivePart = New Part() With {.Name = "Part 1"}
      If Document.ActivePart.PartOperations Is Nothing Then Document.ActivePart.PartOperations = Document.PartOperations
    End Sub
  End Class

  Partial Public Interface ILayer
    Property Name As String
    Property Visible As Boolean
  End Interface

  Partial Public Class Layer
    Implements ILayer
    Private Property ILayer_Name As String Implements ILayer.Name
      Get
        Return Name
      End Get
      Set(value As String)
        Name = value
      End Set
    End Property
    Private Property ILayer_Visible As Boolean Implements ILayer.Visible
      Get
        Return Visible
      End Get
      Set(value As Boolean)
        Visible = value
      End Set
    End Property
  End Class

  Partial Public Interface ISTL_Model
    Inherits IGraphicObject
  End Interface
  Partial Public Class STL_Model
    Implements ISTL_Model
  End Class

  Partial Public Interface ISolid
    Inherits IGraphicObject
  End Interface
  Partial Public Interface IPartOperation
    Inherits IGraphicObject
  End Interface

  Partial Public Interface IFeatureChain
    Inherits IFeature
  End Interface
  Partial Public Interface IFeaturePtop
    Inherits IFeature
  End Interface
  Partial Public Interface IDraftConicFeature
    Inherits IFeature
  End Interface
  Partial Public Interface IRuledFeature
    Inherits IFeature
  End Interface
  Partial Public Interface IFeatureSet
    Inherits IFeature
  End Interface
  Partial Public Class FeatureSet
    Implements IFeatureSet
  End Class
  Partial Public Interface IFreeFormFeature
    Inherits IFeature
  End Interface
  Partial Public Class FreeFormFeature
    Implements IFreeFormFeature
  End Class
  Partial Public Interface IHolesFeature
    Inherits IFeature
  End Interface
  Partial Public Class HolesFeature
    Implements IHolesFeature
  End Class
  Partial Public Interface ITurningFeatureChain
    Inherits IFeature
  End Interface
  Partial Public Class TurningFeatureChain
    Implements ITurningFeatureChain
  End Class

End Namespace

Namespace EspritFeatures

  Public Enum espFeatureHoleType
    espFeatureHoleTypeCustom = 0
    espFeatureHoleTypeDrill = 1
    espFeatureHoleTypeCounterbore = 2
    espFeatureHoleTypeCountersink = 3
    espFeatureHoleTypeThread = 4
    espFeatureHoleTypeTapered = 5
  End Enum

  Public Enum espFeatureHoleItemType
    espBlendHoleItem = 0
    espFaceHoleItem = 1
    espStraightHoleItem = 2
    espTaperHoleItem = 3
  End Enum

  ''' <summary>A blend segment of a hole.</summary>
  Partial Public Class FeatureHoleItemBlendData
    Public Property BlendRadius As Double
    Public Property Direction As Integer
    Public Property EndingRadius As Double
    Public Property Height As Double
    Public Property StartingRadius As Double
  End Class

  ''' <summary>A face segment of a hole.</summary>
  Partial Public Class FeatureHoleItemFaceData
  End Class

  ''' <summary>A straight segment of a hole.</summary>
  Partial Public Class FeatureHoleItemStraightData
  End Class

  ''' <summary>A taper segment of a hole.</summary>
  Partial Public Class FeatureHoleItemTaperData
  End Class

  ''' <summary>One segment of a hole: its type and the data of that type.</summary>
  Partial Public Interface IComFeatureHoleItem
    Property CustomProperties As Global.EspritProperties.CustomProperties
    Property Type As espFeatureHoleItemType
    Property BlendHoleItemData As FeatureHoleItemBlendData
    Property FaceHoleItemData As FeatureHoleItemFaceData
    Property StraightHoleItemData As FeatureHoleItemStraightData
    Property TaperHoleItemData As FeatureHoleItemTaperData
  End Interface

  Partial Public Class ComFeatureHoleItem
    Implements IComFeatureHoleItem
    Public Property CustomProperties As New Global.EspritProperties.CustomProperties() Implements IComFeatureHoleItem.CustomProperties
    Public Property Type As espFeatureHoleItemType Implements IComFeatureHoleItem.Type
    Public Property BlendHoleItemData As FeatureHoleItemBlendData Implements IComFeatureHoleItem.BlendHoleItemData
    Public Property FaceHoleItemData As FeatureHoleItemFaceData Implements IComFeatureHoleItem.FaceHoleItemData
    Public Property StraightHoleItemData As FeatureHoleItemStraightData Implements IComFeatureHoleItem.StraightHoleItemData
    Public Property TaperHoleItemData As FeatureHoleItemTaperData Implements IComFeatureHoleItem.TaperHoleItemData
  End Class

  ''' <summary>The segments of a hole, added by type.</summary>
  Partial Public Class ComFeatureHoleItems
    Inherits Global.Esprit.HostCollection
    Public Function Add(type As espFeatureHoleItemType) As IComFeatureHoleItem
      Dim item As New ComFeatureHoleItem() With {.Type = type}
      _items.Add(item)
      Return item
    End Function
  End Class

  ''' <summary>One hole of a holes feature.</summary>
  Partial Public Interface ComFeatureHole
  End Interface

  Partial Public Class ComFeatureHoleClass
    Implements ComFeatureHole
  End Class

  Partial Public Interface IComFeatureHoles
  End Interface

  ''' <summary>The holes of a holes feature and how they are ordered.</summary>
  Partial Public Class ComFeatureHoles
    Implements IComFeatureHoles
  End Class

  ''' <summary>One element of a free-form feature.</summary>
  Partial Public Interface IComFreeFormFeatureElement
  End Interface

  Partial Public Class ComFreeFormFeatureElement
    Implements IComFreeFormFeatureElement
  End Class

End Namespace

Namespace Esprit

  Partial Public Interface IFeatureChain
    Property CutSide As Global.EspritConstants.espOffsetSide
    Property Depth As Double
    Property DraftAngle As Double
    Property LeadInPoint As IPoint
    Property LeadOutPoint As IPoint
    Property Plane As Plane
    Property Through As Boolean
    Property WorkCoordinate As WorkCoordinate
  End Interface
  Partial Public Class FeatureChain
    Private Property IFeatureChain_CutSide As Global.EspritConstants.espOffsetSide Implements IFeatureChain.CutSide
      Get
        Return CutSide
      End Get
      Set(value As Global.EspritConstants.espOffsetSide)
        CutSide = value
      End Set
    End Property
    Private Property IFeatureChain_Depth As Double Implements IFeatureChain.Depth
      Get
        Return Depth
      End Get
      Set(value As Double)
        Depth = value
      End Set
    End Property
    Private Property IFeatureChain_DraftAngle As Double Implements IFeatureChain.DraftAngle
      Get
        Return DraftAngle
      End Get
      Set(value As Double)
        DraftAngle = value
      End Set
    End Property
    Private Property IFeatureChain_LeadInPoint As IPoint Implements IFeatureChain.LeadInPoint
      Get
        Return LeadInPoint
      End Get
      Set(value As IPoint)
        LeadInPoint = value
      End Set
    End Property
    Private Property IFeatureChain_LeadOutPoint As IPoint Implements IFeatureChain.LeadOutPoint
      Get
        Return LeadOutPoint
      End Get
      Set(value As IPoint)
        LeadOutPoint = value
      End Set
    End Property
    Private Property IFeatureChain_Plane As Plane Implements IFeatureChain.Plane
      Get
        Return Plane
      End Get
      Set(value As Plane)
        Plane = value
      End Set
    End Property
    Private Property IFeatureChain_Through As Boolean Implements IFeatureChain.Through
      Get
        Return Through
      End Get
      Set(value As Boolean)
        Through = value
      End Set
    End Property
    Private Property IFeatureChain_WorkCoordinate As WorkCoordinate Implements IFeatureChain.WorkCoordinate
      Get
        Return WorkCoordinate
      End Get
      Set(value As WorkCoordinate)
        WorkCoordinate = value
      End Set
    End Property
  End Class

  Partial Public Interface IFeaturePtop
    Property BottomAngle As Double
    Property ChamferAngle As Double
    Property ChamferDiameter As Double
    Property CounterBoreDepth As Double
    Property CounterBoreDiameter As Double
    Property Depth As Double
    Property Diameter As Double
    Property Through As Boolean
    Property Plane As Plane
    Property WorkCoordinate As WorkCoordinate
  End Interface
  Partial Public Class FeaturePtop
    Private Property IFeaturePtop_BottomAngle As Double Implements IFeaturePtop.BottomAngle
      Get
        Return BottomAngle
      End Get
      Set(value As Double)
        BottomAngle = value
      End Set
    End Property
    Private Property IFeaturePtop_ChamferAngle As Double Implements IFeaturePtop.ChamferAngle
      Get
        Return ChamferAngle
      End Get
      Set(value As Double)
        ChamferAngle = value
      End Set
    End Property
    Public Property ChamferDiameter As Double Implements IFeaturePtop.ChamferDiameter
    Private Property IFeaturePtop_CounterBoreDepth As Double Implements IFeaturePtop.CounterBoreDepth
      Get
        Return CounterBoreDepth
      End Get
      Set(value As Double)
        CounterBoreDepth = value
      End Set
    End Property
    Private Property IFeaturePtop_CounterBoreDiameter As Double Implements IFeaturePtop.CounterBoreDiameter
      Get
        Return CounterBoreDiameter
      End Get
      Set(value As Double)
        CounterBoreDiameter = value
      End Set
    End Property
    Private Property IFeaturePtop_Depth As Double Implements IFeaturePtop.Depth
      Get
        Return Depth
      End Get
      Set(value As Double)
        Depth = value
      End Set
    End Property
    Private Property IFeaturePtop_Diameter As Double Implements IFeaturePtop.Diameter
      Get
        Return Diameter
      End Get
      Set(value As Double)
        Diameter = value
      End Set
    End Property
    Private Property IFeaturePtop_Through As Boolean Implements IFeaturePtop.Through
      Get
        Return Through
      End Get
      Set(value As Boolean)
        Through = value
      End Set
    End Property
    Private Property IFeaturePtop_Plane As Plane Implements IFeaturePtop.Plane
      Get
        Return Plane
      End Get
      Set(value As Plane)
        Plane = value
      End Set
    End Property
    Private Property IFeaturePtop_WorkCoordinate As WorkCoordinate Implements IFeaturePtop.WorkCoordinate
      Get
        Return WorkCoordinate
      End Get
      Set(value As WorkCoordinate)
        WorkCoordinate = value
      End Set
    End Property
  End Class

  Partial Public Interface IDraftConicFeature
    Property CornerRadiusMode As Object
    Property CutSide As Global.EspritConstants.espOffsetSide
    Property Depth As Double
    Property DraftAngle As Double
    Property LandDepth As Double
    Property LeadInPoint As IPoint
    Property LeadOutPoint As IPoint
    Property MaterialRemoval As Global.EspritConstants.espMaterialRemoval
    Property SharpCornerMode As Object
    Property Plane As Plane
    Property WorkCoordinate As WorkCoordinate
  End Interface
  Partial Public Class DraftConicFeature
    Public Property CornerRadiusMode As Object Implements IDraftConicFeature.CornerRadiusMode
    Public Property CutSide As Global.EspritConstants.espOffsetSide Implements IDraftConicFeature.CutSide
    Public Property Depth As Double Implements IDraftConicFeature.Depth
    Public Property DraftAngle As Double Implements IDraftConicFeature.DraftAngle
    Public Property LandDepth As Double Implements IDraftConicFeature.LandDepth
    Public Property LeadInPoint As IPoint Implements IDraftConicFeature.LeadInPoint
    Public Property LeadOutPoint As IPoint Implements IDraftConicFeature.LeadOutPoint
    Public Property MaterialRemoval As Global.EspritConstants.espMaterialRemoval Implements IDraftConicFeature.MaterialRemoval
    Public Property SharpCornerMode As Object Implements IDraftConicFeature.SharpCornerMode
    Private Property IDraftConicFeature_Plane As Plane Implements IDraftConicFeature.Plane
      Get
        Return Plane
      End Get
      Set(value As Plane)
        Plane = value
      End Set
    End Property
    Private Property IDraftConicFeature_WorkCoordinate As WorkCoordinate Implements IDraftConicFeature.WorkCoordinate
      Get
        Return WorkCoordinate
      End Get
      Set(value As WorkCoordinate)
        WorkCoordinate = value
      End Set
    End Property
  End Class

  Partial Public Interface IRuledFeature
    Property CutSide As Global.EspritConstants.espOffsetSide
    Property LandDepth As Double
    Property LeadInPoint As IPoint
    Property LeadOutPoint As IPoint
    Property MaterialRemoval As Global.EspritConstants.espMaterialRemoval
    Property Plane As Plane
    Property WorkCoordinate As WorkCoordinate
  End Interface
  Partial Public Class RuledFeature
    Public Property CutSide As Global.EspritConstants.espOffsetSide Implements IRuledFeature.CutSide
    Public Property LandDepth As Double Implements IRuledFeature.LandDepth
    Public Property LeadInPoint As IPoint Implements IRuledFeature.LeadInPoint
    Public Property LeadOutPoint As IPoint Implements IRuledFeature.LeadOutPoint
    Public Property MaterialRemoval As Global.EspritConstants.espMaterialRemoval Implements IRuledFeature.MaterialRemoval
    Private Property IRuledFeature_Plane As Plane Implements IRuledFeature.Plane
      Get
        Return Plane
      End Get
      Set(value As Plane)
        Plane = value
      End Set
    End Property
    Private Property IRuledFeature_WorkCoordinate As WorkCoordinate Implements IRuledFeature.WorkCoordinate
      Get
        Return WorkCoordinate
      End Get
      Set(value As WorkCoordinate)
        WorkCoordinate = value
      End Set
    End Property
  End Class

  Partial Public Interface IFeatureSet
    ReadOnly Property Count As Integer
    Property Plane As Plane
    Property WorkCoordinate As WorkCoordinate
  End Interface
  Partial Public Class FeatureSet
    Private ReadOnly Property IFeatureSet_Count As Integer Implements IFeatureSet.Count
      Get
        Return Count
      End Get
    End Property
    Private Property IFeatureSet_Plane As Plane Implements IFeatureSet.Plane
      Get
        Return Plane
      End Get
      Set(value As Plane)
        Plane = value
      End Set
    End Property
    Private Property IFeatureSet_WorkCoordinate As WorkCoordinate Implements IFeatureSet.WorkCoordinate
      Get
        Return WorkCoordinate
      End Get
      Set(value As WorkCoordinate)
        WorkCoordinate = value
      End Set
    End Property
  End Class

  Partial Public Interface IFreeFormFeature
    ReadOnly Property Count As Integer
    Property Plane As Plane
    Property WorkCoordinate As WorkCoordinate
  End Interface
  Partial Public Class FreeFormFeature
    Private ReadOnly Property IFreeFormFeature_Count As Integer Implements IFreeFormFeature.Count
      Get
        Return Count
      End Get
    End Property
    Private Property IFreeFormFeature_Plane As Plane Implements IFreeFormFeature.Plane
      Get
        Return Plane
      End Get
      Set(value As Plane)
        Plane = value
      End Set
    End Property
    Private Property IFreeFormFeature_WorkCoordinate As WorkCoordinate Implements IFreeFormFeature.WorkCoordinate
      Get
        Return WorkCoordinate
      End Get
      Set(value As WorkCoordinate)
        WorkCoordinate = value
      End Set
    End Property
  End Class

  Partial Public Interface ITurningFeatureChain
    Property Axis As Object
    Property ProfileType As Global.EspritConstants.espTurningFeatureProfileType
    Property SideType As Global.EspritConstants.espTurningFeaturePartSideType
    Property WorkType As Global.EspritConstants.espTurningFeatureWorkType
  End Interface
  Partial Public Class TurningFeatureChain
    Public Property Axis As Object Implements ITurningFeatureChain.Axis
    Public Property ProfileType As Global.EspritConstants.espTurningFeatureProfileType Implements ITurningFeatureChain.ProfileType
    Public Property SideType As Global.EspritConstants.espTurningFeaturePartSideType Implements ITurningFeatureChain.SideType
    Public Property WorkType As Global.EspritConstants.espTurningFeatureWorkType Implements ITurningFeatureChain.WorkType
  End Class

  Partial Public Interface IPartOperation
    Property Feature As IFeature
    ReadOnly Property InsertTechnologyCount As Integer
    Property Name As String
    Property NeedsPartialRebuild As Boolean
    Property NeedsRebuild As Boolean
    Property Parent As Object
    Property Rebuildable As Boolean
    Property SaveStock As Boolean
    Property Suppress As Boolean
    Property SuppressRebuildOnModify As Boolean
    Property Technology As Object
    Property WorkPlaneMatrix As Global.EspritGeometry.ComMatrix
  End Interface
  Partial Public Class PartOperation
    Private Property IPartOperation_Feature As IFeature Implements IPartOperation.Feature
      Get
        Return Feature
      End Get
      Set(value As IFeature)
        Feature = value
      End Set
    End Property
    Private ReadOnly Property IPartOperation_InsertTechnologyCount As Integer Implements IPartOperation.InsertTechnologyCount
      Get
        Return InsertTechnologyCount
      End Get
    End Property
    Private Property IPartOperation_Name As String Implements IPartOperation.Name
      Get
        Return Name
      End Get
      Set(value As String)
        Name = value
      End Set
    End Property
    Private Property IPartOperation_NeedsPartialRebuild As Boolean Implements IPartOperation.NeedsPartialRebuild
      Get
        Return NeedsPartialRebuild
      End Get
      Set(value As Boolean)
        NeedsPartialRebuild = value
      End Set
    End Property
    Private Property IPartOperation_NeedsRebuild As Boolean Implements IPartOperation.NeedsRebuild
      Get
        Return NeedsRebuild
      End Get
      Set(value As Boolean)
        NeedsRebuild = value
      End Set
    End Property
    Private Property IPartOperation_Parent As Object Implements IPartOperation.Parent
      Get
        Return Parent
      End Get
      Set(value As Object)
        Parent = value
      End Set
    End Property
    Private Property IPartOperation_Rebuildable As Boolean Implements IPartOperation.Rebuildable
      Get
        Return Rebuildable
      End Get
      Set(value As Boolean)
        Rebuildable = value
      End Set
    End Property
    Public Property SaveStock As Boolean Implements IPartOperation.SaveStock
    Private Property IPartOperation_Suppress As Boolean Implements IPartOperation.Suppress
      Get
        Return Suppress
      End Get
      Set(value As Boolean)
        Suppress = value
      End Set
    End Property
    Private Property IPartOperation_SuppressRebuildOnModify As Boolean Implements IPartOperation.SuppressRebuildOnModify
      Get
        Return SuppressRebuildOnModify
      End Get
      Set(value As Boolean)
        SuppressRebuildOnModify = value
      End Set
    End Property
    Private Property IPartOperation_Technology As Object Implements IPartOperation.Technology
      Get
        Return Technology
      End Get
      Set(value As Object)
        Technology = value
      End Set
    End Property
    Private Property IPartOperation_WorkPlaneMatrix As Global.EspritGeometry.ComMatrix Implements IPartOperation.WorkPlaneMatrix
      Get
        Return WorkPlaneMatrix
      End Get
      Set(value As Global.EspritGeometry.ComMatrix)
        WorkPlaneMatrix = value
      End Set
    End Property
  End Class

  Partial Public Interface ISolid
    Property FaceColors As Boolean
  End Interface
  Partial Public Class Solid
    Private Property ISolid_FaceColors As Boolean Implements ISolid.FaceColors
      Get
        Return FaceColors
      End Get
      Set(value As Boolean)
        FaceColors = value
      End Set
    End Property
  End Class

End Namespace

Namespace EspritTechnology

  Partial Public Interface ITool
    Property Comment As String
    Property CustomSetting1 As Double
    Property CustomSetting2 As Double
    Property CustomSetting3 As Double
    Property CustomSetting4 As Double
    Property CustomSetting5 As Double
    Property CustomSetting6 As Double
    Property CustomSetting7 As Double
    Property CustomSetting8 As Double
    Property CustomSetting9 As Double
    Property CustomSetting10 As Double
    Property SimulationColor As Integer
    Property SpindleDirection As Global.EspritConstants.espSpindleDirection
    Property ToolMaterial As String
    Property ToolNumber As Integer
    Property ToolRotationX As Double
    Property ToolRotationY As Double
    Property ToolRotationZ As Double
    Property ToolShiftX As Double
    Property ToolShiftY As Double
    Property ToolShiftZ As Double
    Property ToolUnit As Global.EspritConstants.espUnitType
  End Interface
  Partial Public Class Tool
    Public Property Comment As String Implements ITool.Comment
    Public Property CustomSetting1 As Double Implements ITool.CustomSetting1
    Public Property CustomSetting2 As Double Implements ITool.CustomSetting2
    Public Property CustomSetting3 As Double Implements ITool.CustomSetting3
    Public Property CustomSetting4 As Double Implements ITool.CustomSetting4
    Public Property CustomSetting5 As Double Implements ITool.CustomSetting5
    Public Property CustomSetting6 As Double Implements ITool.CustomSetting6
    Public Property CustomSetting7 As Double Implements ITool.CustomSetting7
    Public Property CustomSetting8 As Double Implements ITool.CustomSetting8
    Public Property CustomSetting9 As Double Implements ITool.CustomSetting9
    Public Property CustomSetting10 As Double Implements ITool.CustomSetting10
    Public Property SimulationColor As Integer Implements ITool.SimulationColor
    Public Property SpindleDirection As Global.EspritConstants.espSpindleDirection Implements ITool.SpindleDirection
    Public Property ToolMaterial As String Implements ITool.ToolMaterial
    Public Property ToolNumber As Integer Implements ITool.ToolNumber
    Public Property ToolRotationX As Double Implements ITool.ToolRotationX
    Public Property ToolRotationY As Double Implements ITool.ToolRotationY
    Public Property ToolRotationZ As Double Implements ITool.ToolRotationZ
    Public Property ToolShiftX As Double Implements ITool.ToolShiftX
    Public Property ToolShiftY As Double Implements ITool.ToolShiftY
    Public Property ToolShiftZ As Double Implements ITool.ToolShiftZ
    Public Property ToolUnit As Global.EspritConstants.espUnitType Implements ITool.ToolUnit
  End Class

End Namespace

Namespace EspritFeatures

  Partial Public Interface ComFeatureHole
    Property BoreDepth As Double
    Property BoreDiameter As Double
    Property BottomAngleDeg As Double
    Property ChamferAngleDeg As Double
    Property ChamferDiameter As Double
    Property HeadClearance As Double
    Property HoleDepth As Double
    Property HoleDiameter As Double
    Property MajorDiameter As Double
    Property MinorDiameter As Double
    Property ThreadDepth As Double
    Property ThreadDiameter As Double
    Property ThreadPitch As Double
    Property ThroughAll As Boolean
    Property Type As espFeatureHoleType
    Property HoleNormal As Global.EspritGeometryBase.IComVector
    Property HolePoint As Global.EspritGeometryBase.IComPoint
  End Interface
  Partial Public Class ComFeatureHoleClass
    Public Property BoreDepth As Double Implements ComFeatureHole.BoreDepth
    Public Property BoreDiameter As Double Implements ComFeatureHole.BoreDiameter
    Public Property BottomAngleDeg As Double Implements ComFeatureHole.BottomAngleDeg
    Public Property ChamferAngleDeg As Double Implements ComFeatureHole.ChamferAngleDeg
    Public Property ChamferDiameter As Double Implements ComFeatureHole.ChamferDiameter
    Public Property HeadClearance As Double Implements ComFeatureHole.HeadClearance
    Public Property HoleDepth As Double Implements ComFeatureHole.HoleDepth
    Public Property HoleDiameter As Double Implements ComFeatureHole.HoleDiameter
    Public Property MajorDiameter As Double Implements ComFeatureHole.MajorDiameter
    Public Property MinorDiameter As Double Implements ComFeatureHole.MinorDiameter
    Public Property ThreadDepth As Double Implements ComFeatureHole.ThreadDepth
    Public Property ThreadDiameter As Double Implements ComFeatureHole.ThreadDiameter
    Public Property ThreadPitch As Double Implements ComFeatureHole.ThreadPitch
    Public Property ThroughAll As Boolean Implements ComFeatureHole.ThroughAll
    Public Property Type As espFeatureHoleType Implements ComFeatureHole.Type
    Public Property HoleNormal As Global.EspritGeometryBase.IComVector Implements ComFeatureHole.HoleNormal
    Public Property HolePoint As Global.EspritGeometryBase.IComPoint Implements ComFeatureHole.HolePoint
  End Class

  Partial Public Interface IComFeatureHoles
    Property ByLengthSortingReferencePoint As Global.EspritGeometryBase.IComPoint
    Property ByLengthSortingType As Integer
    Property CoordinateSortingByX As Boolean
    Property FeaturePlane As Global.EspritGeometryBase.IComMatrix
    Property Name As String
    Property OrderStrategy As Integer
    Property SpiralSortingBandWidth As Double
    Property SpiralSortingCenterPoint As Global.EspritGeometryBase.IComPoint
    Property SpiralSortingDirectionCW As Boolean
    Property SpiralSortingStartAngle As Double
    Property ZigzagSortingBandWidth As Double
    Property ZigzagSortingStartCorner As Integer
    Property ZigzagSortingType As Integer
    Property ZigzagSortingVectorAngle1 As Double
    Property ZigzagSortingVectorAngle2 As Double
  End Interface
  Partial Public Class ComFeatureHoles
    Public Property ByLengthSortingReferencePoint As Global.EspritGeometryBase.IComPoint Implements IComFeatureHoles.ByLengthSortingReferencePoint
    Public Property ByLengthSortingType As Integer Implements IComFeatureHoles.ByLengthSortingType
    Public Property CoordinateSortingByX As Boolean Implements IComFeatureHoles.CoordinateSortingByX
    Public Property FeaturePlane As Global.EspritGeometryBase.IComMatrix Implements IComFeatureHoles.FeaturePlane
    Public Property Name As String Implements IComFeatureHoles.Name
    Public Property OrderStrategy As Integer Implements IComFeatureHoles.OrderStrategy
    Public Property SpiralSortingBandWidth As Double Implements IComFeatureHoles.SpiralSortingBandWidth
    Public Property SpiralSortingCenterPoint As Global.EspritGeometryBase.IComPoint Implements IComFeatureHoles.SpiralSortingCenterPoint
    Public Property SpiralSortingDirectionCW As Boolean Implements IComFeatureHoles.SpiralSortingDirectionCW
    Public Property SpiralSortingStartAngle As Double Implements IComFeatureHoles.SpiralSortingStartAngle
    Public Property ZigzagSortingBandWidth As Double Implements IComFeatureHoles.ZigzagSortingBandWidth
    Public Property ZigzagSortingStartCorner As Integer Implements IComFeatureHoles.ZigzagSortingStartCorner
    Public Property ZigzagSortingType As Integer Implements IComFeatureHoles.ZigzagSortingType
    Public Property ZigzagSortingVectorAngle1 As Double Implements IComFeatureHoles.ZigzagSortingVectorAngle1
    Public Property ZigzagSortingVectorAngle2 As Double Implements IComFeatureHoles.ZigzagSortingVectorAngle2
  End Class

  Partial Public Interface IComFreeFormFeatureElement
    Property FloorAllowance As Double
    Property IsSurfaceNormalReversed As Boolean
    Property [Object] As Object
    Property Type As Global.EspritConstants.espFreeFormElementType
    Property WallAllowance As Double
  End Interface
  Partial Public Class ComFreeFormFeatureElement
    Public Property FloorAllowance As Double Implements IComFreeFormFeatureElement.FloorAllowance
    Public Property IsSurfaceNormalReversed As Boolean Implements IComFreeFormFeatureElement.IsSurfaceNormalReversed
    Public Property [Object] As Object Implements IComFreeFormFeatureElement.Object
    Public Property Type As Global.EspritConstants.espFreeFormElementType Implements IComFreeFormFeatureElement.Type
    Public Property WallAllowance As Double Implements IComFreeFormFeatureElement.WallAllowance
  End Class

End Namespace

Namespace Esprit

  Partial Public Interface IDualDocument
    Property ActivePlane As Plane
    Property ActiveWorkCoordinate As WorkCoordinate
  End Interface

  ''' <summary>The document as the host's dual interface names it.</summary>
  Partial Public Interface DualDocument
    Inherits IDualDocument
  End Interface

  Partial Public Class Document
    Implements DualDocument

    Private _TechnologyUtility As Global.EspritTechnology.TechnologyUtility

    ''' <summary>Reads and writes technologies as text for this document.</summary>
    Public ReadOnly Property TechnologyUtility As Object
      Get
        If _TechnologyUtility Is Nothing Then _TechnologyUtility = New Global.EspritTechnology.TechnologyUtilityClass()
        Return _TechnologyUtility
      End Get
    End Property

    Private Property IDualDocument_ActivePlane As Plane Implements IDualDocument.ActivePlane
      Get
        Return ActivePlane
      End Get
      Set(value As Plane)
        ActivePlane = value
      End Set
    End Property
    Private Property IDualDocument_ActiveWorkCoordinate As WorkCoordinate Implements IDualDocument.ActiveWorkCoordinate
      Get
        Return ActiveWorkCoordinate
      End Get
      Set(value As WorkCoordinate)
        ActiveWorkCoordinate = value
      End Set
    End Property
  End Class

  Partial Public Class GraphicsCollection
    ''' <summary>
    ''' Adds a feature read back from a stream (a ComFeature) to the document as a feature chain
    ''' holding its elements.
    ''' </summary>
    Public Function AddFeature(comFeature As Object) As GraphicObject
      Dim chain As New FeatureChain() With {.ComGraphicObject = comFeature}
      For Each element As Object In CType(comFeature, IEnumerable)
        chain.Add(element)
      Next
      Add(chain)
      Return chain
    End Function
  End Class

  Partial Public Interface IFeaturePtop
    Sub Add(point As Point)
  End Interface
  Partial Public Class FeaturePtop
    Private Sub IFeaturePtop_Add(point As Point) Implements IFeaturePtop.Add
      Add(point)
    End Sub
  End Class

  Partial Public Interface IFeaturePtops
    Function Add(firstPoint As Point) As IFeaturePtop
  End Interface
  Partial Public Class FeaturePtops
    Private Function IFeaturePtops_Add(firstPoint As Point) As IFeaturePtop Implements IFeaturePtops.Add
      Return Add(firstPoint)
    End Function
  End Class

  Partial Public Interface IFeatureSet
    Sub Add(feature As Object)
    Default ReadOnly Property Item(index As Integer) As Object
  End Interface
  Partial Public Class FeatureSet
    Private Sub IFeatureSet_Add(feature As Object) Implements IFeatureSet.Add
      Add(feature)
    End Sub
    Private ReadOnly Property IFeatureSet_Item(index As Integer) As Object Implements IFeatureSet.Item
      Get
        Return Item(index)
      End Get
    End Property
  End Class

  Partial Public Interface IFreeFormFeature
    Function Add(element As Object, type As Global.EspritConstants.espFreeFormElementType) As Global.EspritFeatures.IComFreeFormFeatureElement
    Default ReadOnly Property Item(index As Integer) As Global.EspritFeatures.IComFreeFormFeatureElement
  End Interface
  Partial Public Class FreeFormFeature
    ''' <summary>Adds a face, solid or model of that element type to the feature.</summary>
    Public Overloads Function Add(element As Object, type As Global.EspritConstants.espFreeFormElementType) As Global.EspritFeatures.IComFreeFormFeatureElement Implements IFreeFormFeature.Add
      Dim featureElement As New Global.EspritFeatures.ComFreeFormFeatureElement() With {.Object = element, .Type = type}
      Add(CObj(featureElement))
      Return featureElement
    End Function
    Private ReadOnly Property IFreeFormFeature_Item(index As Integer) As Global.EspritFeatures.IComFreeFormFeatureElement Implements IFreeFormFeature.Item
      Get
        Return CType(Item(index), Global.EspritFeatures.IComFreeFormFeatureElement)
      End Get
    End Property
  End Class

  Partial Public Class FreeFormFeatures
    Public Function Add() As FreeFormFeature
      Return AddNew(New FreeFormFeature() With {.Plane = Document.ActivePlane})
    End Function
  End Class

  Partial Public Class HolesFeatures
    Public Function Add() As HolesFeature
      Return AddNew(New HolesFeature() With {.Plane = Document.ActivePlane, .ComGraphicObject = New Global.EspritFeatures.ComFeatureHoles()})
    End Function
  End Class

  Partial Public Class WorkCoordinates
    Public Function Add(name As String) As WorkCoordinate
      Return AddNew(New WorkCoordinate() With {.Name = name})
    End Function
  End Class

  ''' <summary>A work coordinate: its numbers, offsets and planes.</summary>
  Partial Public Class WorkCoordinate
    Public Property Angle As Double
    Public Property Comment As String
    Public Property NumberAdditional As Integer
    Public Property NumberStandard As Integer
    Public Property RotaryClearance As Double
    Public Property RotateType As Global.EspritConstants.espWorkCoordinateRotateType
    Public Property WorkPlane As New ESPPLANE With {.Ux = 1, .Vy = 1, .Wz = 1}
    Public Property XOffset As Double
    Public Property YOffset As Double
    Public Property ZOffset As Double
  End Class

  Partial Public Interface IPartOperation
    Function InsertTechnologyItem(index As Integer) As Object
    Sub Rebuild(Optional force As Boolean = False)
  End Interface
  Partial Public Class PartOperation
    Private Function IPartOperation_InsertTechnologyItem(index As Integer) As Object Implements IPartOperation.InsertTechnologyItem
      Return InsertTechnologyItem(index)
    End Function
    Private Sub IPartOperation_Rebuild(Optional force As Boolean = False) Implements IPartOperation.Rebuild
      Rebuild(force)
    End Sub
  End Class

  Partial Public Class Part
    ''' <summary>The operations of the part (the host sets them to its document's).</summary>
    Public Property PartOperations As PartOperations
  End Class

  Partial Public Class ToolPath
    Public Sub AddArray(items As ToolPathItem())
      For Each item In items
        Insert(Count + 1, item)
      Next
    End Sub
    ''' <summary>Removes count items from the 1-based start.</summary>
    Public Sub Remove(start As Integer, count As Integer)
      For i As Integer = 1 To Math.Min(count, Me.Count - start + 1)
        Items.RemoveAt(start - 1)
      Next
    End Sub
  End Class

  Partial Public Class ToolAssemblies
    ''' <summary>The assembly whose mounted tool has that id, or Nothing.</summary>
    Public Function FindWithMountedToolName(toolId As String) As ComToolAssembly
      Return _items.OfType(Of ComToolAssembly)().FirstOrDefault(Function(assembly) assembly.AllMountedTools.Any(Function(mounted) TypeOf mounted.Tool Is Global.EspritTechnology.ITool AndAlso CType(mounted.Tool, Global.EspritTechnology.ITool).ToolID = toolId))
    End Function
  End Class

  Partial Public Class ComToolAssembly
    Public Property IsAssociatedToKbm As Boolean
    Public Property IsSavedInKbm As Boolean
  End Class

  Partial Public Class SelectionSet
    ''' <summary>Aligns the set from the plane (the default mode).</summary>
    Public Sub AlignPlane(plane As Plane)
      AlignPlane(plane, Global.EspritConstants.espAlignPlaneMode.espAlignFromPlane)
    End Sub
  End Class

End Namespace

Namespace ESPRIT.NetApi.Ribbon

  Partial Public Interface IRibbonGroup
    ReadOnly Property Items As IRibbonItems
  End Interface
  Partial Public Class RibbonGroup
    Private ReadOnly Property IRibbonGroup_Items As IRibbonItems Implements IRibbonGroup.Items
      Get
        Return Me
      End Get
    End Property
  End Class

End Namespace

Namespace EspritTechnology

  Partial Public Class Technology
    ''' <summary>Fills this technology's CL records from the text SaveToString wrote.</summary>
    Public Sub OpenFromString(text As String)
      Dim records As List(Of String) = TechnologyUtility.ReadProcess(If(text, "").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries), "The text").SelectMany(Function(technology) technology.ClRecords).ToList()
      If records.Count = 0 Then Throw New ArgumentException("The text holds no CL records.", NameOf(text))
      ClRecords.Clear()
      ClRecords.AddRange(records)
    End Sub
  End Class

  Partial Public Class Tool
    Implements ITool

    ''' <summary>A new tool holds its coolant parameter (CL code 7254), off.</summary>
    Public Sub New()
      AddParameter(New Parameter() With {.Name = "Coolant", .Caption = "Coolant", .ClCode = 7254, .Value = 0})
    End Sub
    Public Property Coolant As Object Implements ITool.Coolant
    Private Property ITool_ToolID As String Implements ITool.ToolID
      Get
        Return ToolID
      End Get
      Set(value As String)
        ToolID = value
      End Set
    End Property
    Private Property ITool_CustomProperties As Global.EspritProperties.CustomProperties Implements ITool.CustomProperties
      Get
        Return CType(Me, ITechnology).CustomProperties
      End Get
      Set(value As Global.EspritProperties.CustomProperties)
        CType(Me, ITechnology).CustomProperties = value
      End Set
    End Property
    Private Property ITool_ToolStyle As Object Implements ITool.ToolStyle
      Get
        Return ToolStyle
      End Get
      Set(value As Object)
        ToolStyle = value
      End Set
    End Property
  End Class

  Partial Public Interface ITool
    Property CustomProperties As Global.EspritProperties.CustomProperties
  End Interface

End Namespace

Namespace EspritFeatures

  Partial Public Interface ComFeatureHole
    Property CustomProperties As Global.EspritProperties.CustomProperties
    ReadOnly Property HoleItems As ComFeatureHoleItems
  End Interface
  Partial Public Class ComFeatureHoleClass
    Public Property CustomProperties As New Global.EspritProperties.CustomProperties() Implements ComFeatureHole.CustomProperties
    Public ReadOnly Property HoleItems As New ComFeatureHoleItems() Implements ComFeatureHole.HoleItems
  End Class

  Partial Public Interface IComFeatureHoles
    Property CustomProperties As Global.EspritProperties.CustomProperties
    Function GetHoles() As ComFeatureHole()
    Sub SetHoles(holes As ComFeatureHole())
  End Interface
  Partial Public Class ComFeatureHoles
    Private _holes As ComFeatureHole() = {}
    Public Property CustomProperties As New Global.EspritProperties.CustomProperties() Implements IComFeatureHoles.CustomProperties
    Public Function GetHoles() As ComFeatureHole() Implements IComFeatureHoles.GetHoles
      Return _holes
    End Function
    Public Sub SetHoles(holes As ComFeatureHole()) Implements IComFeatureHoles.SetHoles
      _holes = holes
    End Sub
  End Class

  Partial Public Interface IComFreeFormFeatureElement
    Property CustomProperties As Global.EspritProperties.CustomProperties
  End Interface
  Partial Public Class ComFreeFormFeatureElement
    Public Property CustomProperties As New Global.EspritProperties.CustomProperties() Implements IComFreeFormFeatureElement.CustomProperties
  End Class

  Partial Public Class FeatureHoleItemFaceData
    Public Property EndingRadius As Double
    Public Property StartingRadius As Double
  End Class
  Partial Public Class FeatureHoleItemStraightData
    Public Property Height As Double
    Public Property Radius As Double
  End Class
  Partial Public Class FeatureHoleItemTaperData
    Public Property Height As Double
    Public Property StartingRadius As Double
    Public Property TaperAngle As Double
  End Class

End Namespace
