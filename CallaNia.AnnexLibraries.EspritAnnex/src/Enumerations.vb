''' <summary>
''' Defines integer-backed enumerations for licensed accessories, licensed features, main ribbon
''' tabs and technology-type filters. The filter values are built to combine as bit flags.
''' </summary>
Public Enum LicensedAccessory As Integer
  BaseLicense = 1
  VBA = 29
  MachiningCloudConnection = 81
  AccessoriesAddIn = 82
  ExcelReport = 83
  eMerge = 84
  MeasurePlus = 85
  SolidProperties = 86
  PostTestAutomation = 87
  AdvancedTimeStudy = 88
  AdvancedSorting = 89
  RenumberTools = 90
  ToolEditor = 91
  SteadyRestEditor = 92
  TombstoneManager = 93
  JawSpinner = 94
  StationSolidSimulation = 95
  CustomSettingCaptionManager = 96
  PartConfigurationManager = 97
  TurningWorkCoordinates = 98
  ''' <summary>
  ''' Probing is 801 rather than continuing the run from 98 to 106, so the values are not contiguous
  ''' and a range check on this enum cannot assume a dense block.
  ''' </summary>
  Probing = 801
  ProfileThreading = 101
  UAxisTurning = 102
  WilleminMacodel = 103
  Broaching = 104
  Grinding = 105
  Bumotec = 106
End Enum

''' <summary>
''' Shares numbering with LicensedAccessory at 1, 29 and from 81 onward, so a member present in both
''' converts to the same integer. For example, RenumberTools is 90 in each.
''' </summary>
Public Enum LicensedFeature As Integer
  BaseLicense = 1
  Editor = 2
  Dnc = 3
  SolidWireGold = 4
  SolidWirePlatinum = 5
  SolidMillTraditional = 6
  SolidMillFreeForm3Axis = 7
  SolidMillProduction = 8
  SolidMillFreeForm5Axis = 9
  SurfaceModeler = 10
  SolidTurnTraditional = 11
  SolidMillTurnTraditional = 12
  SolidTurnMultiSpindle = 13
  KnowledgeBase = 14
  CutData = 15
  GearGenerator = 16
  CamGenerator = 17
  CatiaV4 = 18
  Unigraphics = 19
  ProEngineer = 20
  PostProcessor = 21
  DWG_DXF = 22
  IGES = 23
  StepFile = 24
  VDA_FS = 25
  CatiaV5 = 26
  SolidModeler = 27
  FormTool = 28
  VBA = 29
  MachineSimulation = 30
  STL = 31
  SolidMillTurnAdvanced = 32
  SolidMillTurnProduction = 33
  SolidMillTurnFreeForm3Axis = 34
  SolidMillTurnFreeForm5Axis = 35
  CuttingToolKB = 36
  DefaultKBManager = 37
  Parasolid = 38
  MiscellaneousTechnology = 39
  CT_Expert = 40
  FreeForm3Axis = 41
  FreeForm5Axis = 42
  ''' <summary>
  ''' No members exist for 43 to 45, 62, 67 to 70 or 73 to 79, so casting those integers yields an
  ''' unnamed value.
  ''' </summary>
  SolidTurnMultiTurrets = 46
  ReadEvaluationFiles = 47
  ReadAcademicFiles = 48
  SaveFile = 49
  DefineTools = 50
  JTReader = 51
  ACIS = 52
  ReportGenerator = 53
  FeatureExchange = 54
  SlugRetention = 55
  SolidDraftFeature = 56
  Citizen = 57
  Mold3Axis = 58
  Mold5Axis = 59
  MoldMillTurn3Axis = 60
  MoldMillTurn5Axis = 61
  SolidWireTurnAndBurn = 63
  LicensedPosts = 64
  ToolSimulation = 65
  ThirdRotaryAxis = 66
  MachineToolBuilder = 71
  Kompas3D = 72
  AccessoresPack = 80
  MachiningCloudConnection = 81
  AccessoriesAddIn = 82
  ExcelReport = 83
  eMerge = 84
  MeasurePlus = 85
  SolidProperties = 86
  PostTestAutomation = 87
  AdvancedTimeStudy = 88
  AdvancedSorting = 89
  RenumberTools = 90
  ToolEditor = 91
  SteadyRestEditor = 92
  TombstoneManager = 93
  JawSpinner = 94
  StationSolidSimulation = 95
  CustomSettingCaptionManager = 96
  PartConfigurationManager = 97
  TurningWorkCoordinates = 98
  Probing = 801
  ProfileThreading = 101
  UAxisTurning = 102
  WilleminMacodel = 103
  Broaching = 104
  Grinding = 105
  Bumotec = 106
End Enum

''' <summary>
''' Zero-based and consecutive from 0 to 13, matching the tab order listed here.
''' </summary>
Public Enum MainRibbonTab As Integer
  Home = 0
  Manipulation = 1
  Geometry = 2
  Dimensioning = 3
  Modeling = 4
  Feature = 5
  Tooling = 6
  Turning = 7
  Milling = 8
  FreeForm = 9
  EDM = 10
  Additive = 11
  Analysis = 12
  Simulation = 13
End Enum

''' <summary>
''' Single-bit members from NotCreateable (1) to MillTools (2048) are flags, and the combined
''' members below are their bitwise Or. All is -1, which has every bit set. Createable is 0, so
''' testing it with And is always false.
''' </summary>
Public Enum TechnologyTypeFilter As Integer
  All = -1
  Createable = 0
  NotCreateable = 1
  EdmMaster = 2
  EdmSubordinate = 4
  LatheMillOperations = 8
  LatheMoldOperations = 16
  LatheTurningOperations = 32
  MillOperations = 64
  MillMoldOperations = 128
  CustomCycles = 256
  CustomTools = 512
  LatheTools = 1024
  MillTools = 2048
  ''' <summary>
  ''' 6 = EdmMaster 2 + EdmSubordinate 4.
  ''' </summary>
  AllEdmOperations = 6
  ''' <summary>
  ''' 56 = LatheMillOperations 8 + LatheMoldOperations 16 + LatheTurningOperations 32.
  ''' </summary>
  AllLatheOperations = 56
  LatheMillAndMillOperations = 72
  MillAndMillMoldOperations = 192
  ''' <summary>
  ''' 24 = LatheMillOperations 8 + LatheMoldOperations 16.
  ''' </summary>
  MillTurnOperations = 24
  AllMoldOperations = 144
  ''' <summary>
  ''' 216 = 8 + 16 + 64 + 128, so it includes both lathe mill and lathe mold operations alongside
  ''' the mill sets.
  ''' </summary>
  AllMillOperations = 216
  ''' <summary>
  ''' 3072 = LatheTools 1024 + MillTools 2048, so CustomTools 512 is not included.
  ''' </summary>
  AllTools = 3072
End Enum
