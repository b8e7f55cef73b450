' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace EspritConstants

  Public Enum espAlignPlaneMode
    espAlignFromPlane = 0
    espAlignPlaneToFeatureSet = 1
  End Enum

  Public Enum espClockDirection
    espClockwiseMachining = 0
    espCounterClockwiseMachining = 1
  End Enum

  Public Enum espCoolantType
    espCoolantFlood = 0
  End Enum

  Public Enum espCustomSettingType
    espCustomSettingTypeBoolean = 0
    espCustomSettingTypeDouble = 1
    espCustomSettingTypeInteger = 2
    espCustomSettingTypeList = 3
    espCustomSettingTypeString = 4
  End Enum

  Public Enum espDraftFeaturePriority
    espDraftFeaturePriorityDefault = 0
  End Enum

  Public Enum espDraftFeatureType
    espDraftFeatureTypeDefault = 0
  End Enum

  Public Enum espExtremityType
    espExtremityStart = 0
    espExtremityMiddle = 1
    espExtremityEnd = 2
  End Enum

  Public Enum espFeatureType
    escSupportedFeatureTypePtop = 0
  End Enum

  Public Enum espFileLocationType
    espFileLocationTypeEsprit = 0
    espFileLocationTypeProduct = 1
  End Enum

  Public Enum espFileType
    espFileExtendedMacroPaths = 0
    espFileExtendedMacroSystem = 1
    espFileLibrary = 2
    espTechnologyFile = 3
  End Enum

  Public Enum espGraphicObjectReturnType
    espGraphicObjectReturnTypeSelectionSet = 0
  End Enum

  Public Enum espGraphicObjectType
    espAnnotation = 0
    espArc = 1
    espCircle = 2
    espCurve = 3
    espDimension = 4
    espDraftConic = 5
    espDraftConicFeature = 6
    espFeatureChain = 7
    espFeaturePtop = 8
    espFeatureSet = 9
    espFreeFormFeature = 10
    espHatch = 11
    espHoles = 12
    espLeader = 13
    espLine = 14
    espNotes = 15
    espNull = 16
    espOperation = 17
    espPartOperation = 18
    espPoint = 19
    espRuledFeature = 20
    espSegment = 21
    espSolid = 22
    espSTL_Model = 23
    espSurface = 24
    espTurningFeatureChain = 25
    espWorkCoordinate = 26
  End Enum

  Public Enum espGuiReturnVal
    espGUI_OK = 0
  End Enum

  Public Enum espLanguage
    espLanguageBulgarian = 0
    espLanguageChineseSimplified = 1
    espLanguageChineseTraditional = 2
    espLanguageCzech = 3
    espLanguageDutchNetherland = 4
    espLanguageEnglishUs = 5
    espLanguageFrenchFrance = 6
    espLanguageGermanGermany = 7
    espLanguageHungarian = 8
    espLanguageItalianItaly = 9
    espLanguageJapanese = 10
    espLanguageKorean = 11
    espLanguagePolish = 12
    espLanguagePortugueseBrazil = 13
    espLanguageRussian = 14
    espLanguageSpanishSpain = 15
    espLanguageSwedish = 16
    espLanguageTurkish = 17
    espLanguageChinesePrc = espLanguageChineseSimplified
    espLanguageChineseTaiwan = espLanguageChineseTraditional
    espLanguageDutch = espLanguageDutchNetherland
    espLanguageEnglish = espLanguageEnglishUs
    espLanguageFrench = espLanguageFrenchFrance
    espLanguageGerman = espLanguageGermanGermany
    espLanguageItalian = espLanguageItalianItaly
    espLanguagePortuguese = espLanguagePortugueseBrazil
    espLanguageSpanish = espLanguageSpanishSpain
    espLangBulgarian = espLanguageBulgarian
    espLangChinesePrc = espLanguageChineseSimplified
    espLangChineseTaiwan = espLanguageChineseTraditional
    espLangCzech = espLanguageCzech
    espLangDutchNetherlands = espLanguageDutchNetherland
    espLangEnglish = espLanguageEnglishUs
    espLangFrench = espLanguageFrenchFrance
    espLangDeutsch = espLanguageGermanGermany
    espLangHungarian = espLanguageHungarian
    espLangItalian = espLanguageItalianItaly
    espLangJapanese = espLanguageJapanese
    espLangKorean = espLanguageKorean
    espLangPolish = espLanguagePolish
    espLangPortugueseBrazil = espLanguagePortugueseBrazil
    espLangRussian = espLanguageRussian
    espLangSpanish = espLanguageSpanishSpain
    espLangSwedish = espLanguageSwedish
    espLangTurkish = espLanguageTurkish
  End Enum

  Public Enum espLineType
    espDashDottedLine = 0
  End Enum

  Public Enum espLineWeight
    espBold = 0
  End Enum

  Public Enum espMenuItemType
    espNormalMenuItem = 0
    espPopupMenu = 1
    espSeparator = 2
  End Enum

  Public Enum espMessageType
    espMessageError = 0
    espMessageInfo = 1
    espMessageWarning = 2
    espMTError = 3
    espMTInformation = 4
    espMTWarning = 5
  End Enum

  Public Enum espMiscTechSubType
    espMiscTechProbing = 0
  End Enum

  Public Enum espPropertyType
    espPTText = 0
    espPTNumeric = 1
    espPTBoolean = 2
    espPTCollection = 4
    espPTList = 5
    espPropertyCustomProperties = espPTCollection
  End Enum

  Public Enum espSortOrder
    espDesc = 0
  End Enum

  Public Enum espTechEditType
    espTET_DEFAULT = 0
  End Enum

  Public Enum espTechnologyCodeType
    espBooleanTechnologyCode = 0
    espBooleanYesNoTechnologyCode = 1
    espDoubleTechnologyCode = 2
    espEnumeratedTechnologyCode = 3
    espIntegerTechnologyCode = 4
    espStringTechnologyCode = 5
    espTechnologyBool = 6
    espTechnologyBoolYesNo = 7
    espTechnologyEnum = 8
    espTechnologyInt = 9
    espTechnologyReal = 10
    espTechnologyString = 11
    TechParType_BOOLE = 12
    TechParType_CUSTOMENUM = 13
    TechParType_ENUM_YES_NO = 14
    TechParType_INT = 15
    TechParType_REAL = 16
    TechParType_STRING = 17
  End Enum

  Public Enum espTechnologyType
    espCustomCycleOperationTechnology = 0
    espCustomOperationTechnology = 1
    espTechChamfer = 2
    espTechDraftFeatureRecognition = 3
    espTechMiscellaneous = 4
    espTechPickup = 5
    espTechRelease = 6
    espTechSeparating = 7
    espTechTurningInsert = 8
  End Enum

  Public Enum espToolMillShankType
    espCustomShank = 0
  End Enum

  Public Enum espToolPathItemType
    espBEGININSERT = 0
    espBEGININSERTPROD = 1
    espDIVIDEDLYINSERTED = 2
    espDIVIDEDWRAPENDINSERTED = 3
    espENDINSERT = 4
    espENDINSERTPROD = 5
    espENDPOINT = 6
    espLINEAR = 7
    espRAPID = 8
    espRAPID_Alternative = 9
    espRAPIDPATHINMACHSPACE = 10
    espSTARTDIVIDEDINSERT = 11
    espSTARTPOINT = 12
    espTECHNOLOGY = 13
    espTHREADKRE = 14
    espTOOLPAGE = 15
    espTOOLPAGENC = 16
    espLEADOUT = 17
  End Enum

  Public Enum espToolType
    espExtrusionCutterTool = 0
    espInsertByGeometry = 1
    espInsertByProfile = 2
  End Enum

  Public Enum espUnitType
    espInch = 0
    espMetric = 1
  End Enum

End Namespace
