''' <summary>
''' Maps values of several EspritConstants enumerations to display strings read from the project's
''' resources, with one shared dictionary per enumeration. Each dictionary is built on the first
''' read of its property and kept in a private shared field, so every later read returns that same
''' instance. Each Get function indexes the matching property and throws KeyNotFoundException for a
''' value with no entry. The coolant type also has a TryGet form that reports a missing value
''' through its Boolean result. The maps share no state with one another, and no call order is
''' needed because each property builds itself on demand.
''' </summary>
Public Class EnumDescriptions

  ''' <summary>
  ''' Stays Nothing until CoolantTypeDescriptions is first read. After that it holds the one
  ''' dictionary that every later read returns, for the life of the process.
  ''' </summary>
  Private Shared _CoolantTypeDescriptions As Dictionary(Of EspritConstants.espCoolantType, String)
  ''' <summary>
  ''' The dictionary itself is handed out, not a copy, so an entry a caller adds or removes through
  ''' this property is seen by every later lookup in this class, including the Get and TryGet
  ''' functions.
  ''' </summary>
  Public Shared ReadOnly Property CoolantTypeDescriptions As Dictionary(Of EspritConstants.espCoolantType, String)
    Get
      ' This Nothing test is what limits the build to one run. Without it, every read would create
      ' a new dictionary and fetch all nine resource strings again.
      If _CoolantTypeDescriptions Is Nothing Then
        ' The collection initializer calls Add for each pair, so two keys with the same underlying
        ' value would throw ArgumentException here on first access. Each resource string is
        ' fetched once at this point, so the cached text reflects the resource culture in effect
        ' at that first access, not at any later one.
        _CoolantTypeDescriptions = New Dictionary(Of EspritConstants.espCoolantType, String) From
        {
          {EspritConstants.espCoolantType.espFloodOff, My.Resources.Resources.CoolantFlood},
          {EspritConstants.espCoolantType.espFloodOff2, My.Resources.Resources.CoolantFlood2},
          {EspritConstants.espCoolantType.espFloodThroughSpindle, My.Resources.Resources.CoolantFloodThroughSpindle},
          {EspritConstants.espCoolantType.espFloodThroughSpindle2, My.Resources.Resources.CoolantFlood2ThroughSpindle},
          {EspritConstants.espCoolantType.espMistOff, My.Resources.Resources.CoolantMist},
          {EspritConstants.espCoolantType.espMistThroughSpindle, My.Resources.Resources.CoolantMistThroughSpindle},
          {EspritConstants.espCoolantType.espCoolantOff, My.Resources.Resources.CoolantOff},
          {EspritConstants.espCoolantType.espCoolantOn, My.Resources.Resources.CoolantOn},
          {EspritConstants.espCoolantType.espOnThroughSpindle, My.Resources.Resources.CoolantOnThroughSpindle}
        }
      End If
      Return _CoolantTypeDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Kept for existing callers. Unlike the other Get functions it never lets an exception escape;
  ''' for an unmapped value it returns a number as text, which has the same type as a real
  ''' description.
  ''' </summary>
  <Obsolete("Use TryGetCoolantTypeDescription instead")>
  Public Shared Function GetCoolantTypeDescription(value As EspritConstants.espCoolantType) As String
    ' The property read sits inside the Try, so an exception raised while the dictionary is first
    ' being built is caught below as well.
    Try
      ' Item throws KeyNotFoundException when value has no entry, which sends control to the
      ' Catch.
      Return CoolantTypeDescriptions.Item(value)
    Catch ex As Exception
      ' CInt gives the enumeration's underlying integer, and Visual Basic converts that Integer to
      ' String for the return. For example, an unmapped value whose integer is 42 comes back as
      ' the text "42".
      Return CInt(value)
    End Try
  End Function

  ''' <summary>
  ''' Reports through its Boolean result whether value has an entry. The description is written to
  ''' returnDescription only on success.
  ''' </summary>
  Public Shared Function TryGetCoolantTypeDescription(value As EspritConstants.espCoolantType, ByRef returnDescription As String) As Boolean
    ' Building the dictionary on the first call happens inside this Try as well, so a failure
    ' during that build is also reported as False.
    Try
      ' If Item throws, this assignment never runs, so after a False result the ByRef argument
      ' still holds whatever the caller passed in.
      returnDescription = CoolantTypeDescriptions.Item(value)
      Return True
    Catch ex As Exception
      ' Any exception, not only a missing key, ends up here and is reported as False, with no
      ' detail kept.
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Follows the same build-once rule as the coolant field: Nothing until
  ''' ClockDirectionDescriptions is first read.
  ''' </summary>
  Private Shared _ClockDirectionDescriptions As Dictionary(Of EspritConstants.espClockDirection, String)
  Public Shared ReadOnly Property ClockDirectionDescriptions As Dictionary(Of EspritConstants.espClockDirection, String)
    Get
      If _ClockDirectionDescriptions Is Nothing Then
        ' Only two directions are mapped, so any other value of espClockDirection makes
        ' GetClockDirectionDescription throw.
        _ClockDirectionDescriptions = New Dictionary(Of EspritConstants.espClockDirection, String) From
        {
          {EspritConstants.espClockDirection.espClockwise, My.Resources.Resources.DirectionClockwise},
          {EspritConstants.espClockDirection.espCounterClockwise, My.Resources.Resources.DirectionCounterClockwise}
        }
      End If
      ' Every call after the first returns the instance stored above, so callers may hold on to
      ' the reference.
      Return _ClockDirectionDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Has no fallback. An unmapped value raises KeyNotFoundException to the caller, unlike
  ''' TryGetCoolantTypeDescription.
  ''' </summary>
  Public Shared Function GetClockDirectionDescription(value As EspritConstants.espClockDirection) As String
      Return ClockDirectionDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for feature types, filled in two steps the first time FeatureTypeDescriptions is
  ''' read.
  ''' </summary>
  Private Shared _FeatureTypeDescriptions As Dictionary(Of EspritConstants.espFeatureType, String)
  Public Shared ReadOnly Property FeatureTypeDescriptions As Dictionary(Of EspritConstants.espFeatureType, String)
    Get
      If _FeatureTypeDescriptions Is Nothing Then
        ' The initializer supplies ten entries, and three more are added just below, giving
        ' thirteen mapped feature types in all.
        _FeatureTypeDescriptions = New Dictionary(Of EspritConstants.espFeatureType, String) From
        {
          {EspritConstants.espFeatureType.espBasic, My.Resources.Resources.FeatureTypeBasic},
          {EspritConstants.espFeatureType.espBoundary, My.Resources.Resources.FeatureTypeBoundary},
          {EspritConstants.espFeatureType.espDraftGroup, My.Resources.Resources.FeatureTypeDraftGroup},
          {EspritConstants.espFeatureType.espGroup, My.Resources.Resources.FeatureTypeGroup},
          {EspritConstants.espFeatureType.espHole, My.Resources.Resources.FeatureTypeHole},
          {EspritConstants.espFeatureType.espIsland, My.Resources.Resources.FeatureTypeIsland},
          {EspritConstants.espFeatureType.espPocket, My.Resources.Resources.FeatureTypePocket},
          {EspritConstants.espFeatureType.espProfile, My.Resources.Resources.FeatureTypeProfile},
          {EspritConstants.espFeatureType.espRuled, My.Resources.Resources.FeatureTypeRuled},
          {EspritConstants.espFeatureType.espRuledGroup, My.Resources.Resources.FeatureTypeRuledGroup}
        }
        ' These Add calls act on the dictionary the initializer has just stored in the field, so
        ' they must come after it. Add throws ArgumentException if one of these keys has the same
        ' underlying value as an entry already present.
        _FeatureTypeDescriptions.Add(EspritConstants.espFeatureType.espAdditive, My.Resources.Resources.FeatureTypeAdditive)
        _FeatureTypeDescriptions.Add(EspritConstants.espFeatureType.espFreeForm, My.Resources.Resources.FeatureTypeFreeForm)
        _FeatureTypeDescriptions.Add(EspritConstants.espFeatureType.espWall, My.Resources.Resources.FeatureTypeWall)
      End If
      ' On the first call this line is reached only after all thirteen entries are in place.
      Return _FeatureTypeDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Throws KeyNotFoundException for any feature type outside the thirteen mapped values.
  ''' </summary>
  Public Shared Function GetFeatureTypeDescription(value As EspritConstants.espFeatureType) As String
    Return FeatureTypeDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for free-form element types, built on the first read of its property.
  ''' </summary>
  Private Shared _FreeFormElementTypeDescriptions As Dictionary(Of EspritConstants.espFreeFormElementType, String)
  Public Shared ReadOnly Property FreeFormElementTypeDescriptions As Dictionary(Of EspritConstants.espFreeFormElementType, String)
    Get
      If _FreeFormElementTypeDescriptions Is Nothing Then
        ' espUndefinedFreeFormElement is given the shared TypeUnknown text, so the undefined value
        ' looks up a description instead of throwing.
        _FreeFormElementTypeDescriptions = New Dictionary(Of EspritConstants.espFreeFormElementType, String) From
        {
          {EspritConstants.espFreeFormElementType.espCheckSurface, My.Resources.Resources.FreeFormElementCheckSurface},
          {EspritConstants.espFreeFormElementType.espPartSurface, My.Resources.Resources.FreeFormElementPartSurface},
          {EspritConstants.espFreeFormElementType.espStockElement, My.Resources.Resources.FreeFormElementStock},
          {EspritConstants.espFreeFormElementType.espUndefinedFreeFormElement, My.Resources.Resources.TypeUnknown}
        }
      End If
      Return _FreeFormElementTypeDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Indexes the four-entry map. Any value not listed in it throws KeyNotFoundException.
  ''' </summary>
  Public Shared Function GetFreeFormElementTypeDescription(value As EspritConstants.espFreeFormElementType) As String
    Return FreeFormElementTypeDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for graphic object types. It is the largest map in this class and is built in two
  ''' steps on first read.
  ''' </summary>
  Private Shared _GraphicObjectTypeDescriptions As Dictionary(Of EspritConstants.espGraphicObjectType, String)
  Public Shared ReadOnly Property GraphicObjectTypeDescriptions As Dictionary(Of EspritConstants.espGraphicObjectType, String)
    Get
      If _GraphicObjectTypeDescriptions Is Nothing Then
        ' The initializer supplies twenty-seven entries, with the undefined value mapped to
        ' TypeUnknown. Five more are added afterwards, thirty-two in total.
        _GraphicObjectTypeDescriptions = New Dictionary(Of EspritConstants.espGraphicObjectType, String) From
        {
          {EspritConstants.espGraphicObjectType.espAnnotation, My.Resources.Resources.GraphicObjectTypeAnnotation},
          {EspritConstants.espGraphicObjectType.espArc, My.Resources.Resources.GraphicObjectTypeArc},
          {EspritConstants.espGraphicObjectType.espChainFeature, My.Resources.Resources.GraphicObjectTypeChainFeature},
          {EspritConstants.espGraphicObjectType.espCircle, My.Resources.Resources.GraphicObjectTypeCircle},
          {EspritConstants.espGraphicObjectType.espComGraphicObject, My.Resources.Resources.GraphicObjectTypeComGraphicObject},
          {EspritConstants.espGraphicObjectType.espCurve, My.Resources.Resources.GraphicObjectTypeCurve},
          {EspritConstants.espGraphicObjectType.espDimension, My.Resources.Resources.GraphicObjectTypeDimension},
          {EspritConstants.espGraphicObjectType.espDraftConicFeature, My.Resources.Resources.GraphicObjectTypeDraftConicFeature},
          {EspritConstants.espGraphicObjectType.espFeatureChain, My.Resources.Resources.GraphicObjectTypeFeatureChain},
          {EspritConstants.espGraphicObjectType.espFeaturePtop, My.Resources.Resources.GraphicObjectTypeFeaturePtop},
          {EspritConstants.espGraphicObjectType.espFeatureSet, My.Resources.Resources.GraphicObjectTypeFeatureSet},
          {EspritConstants.espGraphicObjectType.espFreeFormFeature, My.Resources.Resources.GraphicObjectTypeFreeFormFeature},
          {EspritConstants.espGraphicObjectType.espGroupFeature, My.Resources.Resources.GraphicObjectTypeGroupFeature},
          {EspritConstants.espGraphicObjectType.espHatch, My.Resources.Resources.GraphicObjectTypeHatch},
          {EspritConstants.espGraphicObjectType.espHolesFeature, My.Resources.Resources.GraphicObjectTypeHolesFeature},
          {EspritConstants.espGraphicObjectType.espLeader, My.Resources.Resources.GraphicObjectTypeLeader},
          {EspritConstants.espGraphicObjectType.espLine, My.Resources.Resources.GraphicObjectTypeLine},
          {EspritConstants.espGraphicObjectType.espOperation, My.Resources.Resources.GraphicObjectTypeOperation},
          {EspritConstants.espGraphicObjectType.espPoint, My.Resources.Resources.GraphicObjectTypePoint},
          {EspritConstants.espGraphicObjectType.espRuledFeature, My.Resources.Resources.GraphicObjectTypeRuledFeature},
          {EspritConstants.espGraphicObjectType.espSegment, My.Resources.Resources.GraphicObjectTypeSegment},
          {EspritConstants.espGraphicObjectType.espSolidModel, My.Resources.Resources.GraphicObjectTypeSolidModel},
          {EspritConstants.espGraphicObjectType.espSTL_Model, My.Resources.Resources.GraphicObjectTypeSTL_Model},
          {EspritConstants.espGraphicObjectType.espSurface, My.Resources.Resources.GraphicObjectTypeSurface},
          {EspritConstants.espGraphicObjectType.espSurfaceCurve, My.Resources.Resources.GraphicObjectTypeSurfaceCurve},
          {EspritConstants.espGraphicObjectType.espUndefinedGraphicObject, My.Resources.Resources.TypeUnknown},
          {EspritConstants.espGraphicObjectType.espWorkCoordinate, My.Resources.Resources.GraphicObjectTypeWorkCoordinate}
        }
        ' As with the feature types, these additions need the field to hold the dictionary
        ' already. A key whose underlying value duplicates an existing entry would throw
        ' ArgumentException during the first build.
        _GraphicObjectTypeDescriptions.Add(EspritConstants.espGraphicObjectType.espAdditiveFeature, My.Resources.Resources.GraphicObjectTypeAdditiveFeature)
        _GraphicObjectTypeDescriptions.Add(EspritConstants.espGraphicObjectType.espPart, My.Resources.Resources.GraphicObjectTypePart)
        _GraphicObjectTypeDescriptions.Add(EspritConstants.espGraphicObjectType.espPmiAnnotation, My.Resources.Resources.GraphicObjectTypePmiAnnotation)
        _GraphicObjectTypeDescriptions.Add(EspritConstants.espGraphicObjectType.espPolyline, My.Resources.Resources.GraphicObjectTypePolyline)
        _GraphicObjectTypeDescriptions.Add(EspritConstants.espGraphicObjectType.espTurningChainFeature, My.Resources.Resources.GraphicObjectTypeTurningChainFeature)
      End If
      ' Returns the full thirty-two-entry map once the first build has finished.
      Return _GraphicObjectTypeDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Indexes the graphic object map directly, so an object type that is not among the thirty-two
  ''' mapped values throws KeyNotFoundException.
  ''' </summary>
  Public Shared Function GetGraphicObjectTypeDesctription(value As EspritConstants.espGraphicObjectType) As String
    Return GraphicObjectTypeDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for line types, built on the first read of LineTypeDescriptions.
  ''' </summary>
  Private Shared _LineTypeDescriptions As Dictionary(Of EspritConstants.espLineType, String)
  Public Shared ReadOnly Property LineTypeDescriptions As Dictionary(Of EspritConstants.espLineType, String)
    Get
      If _LineTypeDescriptions Is Nothing Then
        ' Five line types are mapped and there is no TypeUnknown entry, so any other value throws
        ' in GetLineTypeDescription.
        _LineTypeDescriptions = New Dictionary(Of EspritConstants.espLineType, String) From
        {
          {EspritConstants.espLineType.espDashed, My.Resources.Resources.LineTypeDashed},
          {EspritConstants.espLineType.espDotted, My.Resources.Resources.LineTypeDotted},
          {EspritConstants.espLineType.espHidden, My.Resources.Resources.LineTypeHidden},
          {EspritConstants.espLineType.espPhantom, My.Resources.Resources.LineTypePhantom},
          {EspritConstants.espLineType.espSolid, My.Resources.Resources.LineTypeSolid}
        }
      End If
      Return _LineTypeDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Plain indexer lookup on the five-entry map.
  ''' </summary>
  Public Shared Function GetLineTypeDescription(value As EspritConstants.espLineType) As String
    Return LineTypeDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for line weights, built on the first read of LineWeightDescriptions.
  ''' </summary>
  Private Shared _LineWeightDescriptions As Dictionary(Of EspritConstants.espLineWeight, String)
  Public Shared ReadOnly Property LineWeightDescriptions As Dictionary(Of EspritConstants.espLineWeight, String)
    Get
      If _LineWeightDescriptions Is Nothing Then
        ' The resource names do not follow the enum names one to one: espUltraThin reads
        ' LineWeightExtraThin and espVeryThin reads LineWeightThin. When editing, go by the key on
        ' each line, not by matching names.
        _LineWeightDescriptions = New Dictionary(Of EspritConstants.espLineWeight, String) From
        {
          {EspritConstants.espLineWeight.espBold, My.Resources.Resources.LineWeightBold},
          {EspritConstants.espLineWeight.espExtraBold, My.Resources.Resources.LineWeightExtraBold},
          {EspritConstants.espLineWeight.espMedium, My.Resources.Resources.LineWeightMedium},
          {EspritConstants.espLineWeight.espSemiBold, My.Resources.Resources.LineWeightSemiBold},
          {EspritConstants.espLineWeight.espThick, My.Resources.Resources.LineWeightThick},
          {EspritConstants.espLineWeight.espUltraThin, My.Resources.Resources.LineWeightExtraThin},
          {EspritConstants.espLineWeight.espVeryThin, My.Resources.Resources.LineWeightThin}
        }
      End If
      Return _LineWeightDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Seven weights are mapped. Any other value throws KeyNotFoundException.
  ''' </summary>
  Public Shared Function GetLineWeightDescription(value As EspritConstants.espLineWeight) As String
    Return LineWeightDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for material removal sides, built on first read.
  ''' </summary>
  Private Shared _MaterialRemovalDescriptions As Dictionary(Of EspritConstants.espMaterialRemoval, String)
  Public Shared ReadOnly Property MaterialRemovalDescriptions As Dictionary(Of EspritConstants.espMaterialRemoval, String)
    Get
      If _MaterialRemovalDescriptions Is Nothing Then
        ' Three entries, each with its own resource string. There is no TypeUnknown fallback
        ' entry.
        _MaterialRemovalDescriptions = New Dictionary(Of EspritConstants.espMaterialRemoval, String) From
        {
          {EspritConstants.espMaterialRemoval.espMaterialInside, My.Resources.Resources.MaterialRemovalInside},
          {EspritConstants.espMaterialRemoval.espMaterialOutside, My.Resources.Resources.MaterialRemovalOutside},
          {EspritConstants.espMaterialRemoval.espMaterialNone, My.Resources.Resources.MaterialRemovalNone}
        }
      End If
      Return _MaterialRemovalDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Throws for any material removal value other than the three mapped above.
  ''' </summary>
  Public Shared Function GetMaterialRemovalDescription(value As EspritConstants.espMaterialRemoval) As String
    Return MaterialRemovalDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for offset sides, built on first read.
  ''' </summary>
  Private Shared _OffsetSideDescriptions As Dictionary(Of EspritConstants.espOffsetSide, String)
  Public Shared ReadOnly Property OffsetSideDescriptions As Dictionary(Of EspritConstants.espOffsetSide, String)
    Get
      If _OffsetSideDescriptions Is Nothing Then
        ' espOffsetNone reads the OffsetOff resource, so the no-offset value is shown with that
        ' text.
        _OffsetSideDescriptions = New Dictionary(Of EspritConstants.espOffsetSide, String) From
        {
          {EspritConstants.espOffsetSide.espOffsetNone, My.Resources.Resources.OffsetOff},
          {EspritConstants.espOffsetSide.espOffsetLeft, My.Resources.Resources.OffsetLeft},
          {EspritConstants.espOffsetSide.espOffsetRight, My.Resources.Resources.OffsetRight}
        }
      End If
      Return _OffsetSideDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Indexer lookup on the three offset entries. Other values throw.
  ''' </summary>
  Public Shared Function GetOffsetSideDescription(value As EspritConstants.espOffsetSide) As String
    Return OffsetSideDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for park return modes, built on first read.
  ''' </summary>
  Private Shared _ParkReturnModeDescriptions As Dictionary(Of EspritConstants.espParkReturnMode, String)
  Public Shared ReadOnly Property ParkReturnModeDescriptions As Dictionary(Of EspritConstants.espParkReturnMode, String)
    Get
      If _ParkReturnModeDescriptions Is Nothing Then
        ' Ten modes are mapped: none, three single-axis modes, and six two-axis orderings. The six
        ' come from one ordering for each ordered pair of distinct axes among X, Y and Z, that is
        ' 3 × 2 = 6.
        _ParkReturnModeDescriptions = New Dictionary(Of EspritConstants.espParkReturnMode, String) From
        {
          {EspritConstants.espParkReturnMode.espNone, My.Resources.Resources.ParkReturnModeNone},
          {EspritConstants.espParkReturnMode.espSingleXFirst, My.Resources.Resources.ParkReturnModeXFirst},
          {EspritConstants.espParkReturnMode.espSingleYFirst, My.Resources.Resources.ParkReturnModeYFirst},
          {EspritConstants.espParkReturnMode.espSingleZFirst, My.Resources.Resources.ParkReturnModeZFirst},
          {EspritConstants.espParkReturnMode.espDoubleXY, My.Resources.Resources.ParkReturnModeXThenY},
          {EspritConstants.espParkReturnMode.espDoubleXZ, My.Resources.Resources.ParkReturnModeXThenZ},
          {EspritConstants.espParkReturnMode.espDoubleYX, My.Resources.Resources.ParkReturnModeYThenX},
          {EspritConstants.espParkReturnMode.espDoubleYZ, My.Resources.Resources.ParkReturnModeYThenZ},
          {EspritConstants.espParkReturnMode.espDoubleZX, My.Resources.Resources.ParkReturnModeZThenX},
          {EspritConstants.espParkReturnMode.espDoubleZY, My.Resources.Resources.ParkReturnModeZThenY}
        }
      End If
      Return _ParkReturnModeDescriptions
    End Get
  End Property

  ''' <summary>
  ''' An unmapped park return value throws KeyNotFoundException.
  ''' </summary>
  Public Shared Function GetParkReturnModeDescription(value As EspritConstants.espParkReturnMode) As String
    Return ParkReturnModeDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for spindle directions, built on first read.
  ''' </summary>
  Private Shared _SpindleDirectionDescriptions As Dictionary(Of EspritConstants.espSpindleDirection, String)
  Public Shared ReadOnly Property SpindleDirectionDescriptions As Dictionary(Of EspritConstants.espSpindleDirection, String)
    Get
      If _SpindleDirectionDescriptions Is Nothing Then
        ' Three states are mapped, two rotation directions and off, each with its own resource
        ' string.
        _SpindleDirectionDescriptions = New Dictionary(Of EspritConstants.espSpindleDirection, String) From
        {
          {EspritConstants.espSpindleDirection.espCW, My.Resources.Resources.SpindleDirectionCW},
          {EspritConstants.espSpindleDirection.espCCW, My.Resources.Resources.SpindleDirectionCCW},
          {EspritConstants.espSpindleDirection.espOff, My.Resources.Resources.SpindleDirectionOff}
        }
      End If
      Return _SpindleDirectionDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Lookup on the three spindle entries. Other values throw.
  ''' </summary>
  Public Shared Function GetSpindleDirectionDescription(value As EspritConstants.espSpindleDirection) As String
    Return SpindleDirectionDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for stop modes, built on first read.
  ''' </summary>
  Private Shared _StopModeDescriptions As Dictionary(Of EspritConstants.espStopMode, String)
  Public Shared ReadOnly Property StopModeDescriptions As Dictionary(Of EspritConstants.espStopMode, String)
    Get
      If _StopModeDescriptions Is Nothing Then
        ' Three stop modes are mapped, including espStopNone, which has its own text rather than
        ' TypeUnknown.
        _StopModeDescriptions = New Dictionary(Of EspritConstants.espStopMode, String) From
        {
          {EspritConstants.espStopMode.espStopNone, My.Resources.Resources.StopNone},
          {EspritConstants.espStopMode.espStopOptional, My.Resources.Resources.StopOptional},
          {EspritConstants.espStopMode.espStopProgram, My.Resources.Resources.StopProgram}
        }
      End If
      Return _StopModeDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Throws KeyNotFoundException for any stop mode beyond the three mapped.
  ''' </summary>
  Public Shared Function GetStopModeDescription(value As EspritConstants.espStopMode) As String
    Return StopModeDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for tool change movement types, built on first read.
  ''' </summary>
  Private Shared _ToolChangeMovementTypeDescriptions As Dictionary(Of EspritConstants.espToolChangeMovementType, String)
  Public Shared ReadOnly Property ToolChangeMovementTypeDescriptions As Dictionary(Of EspritConstants.espToolChangeMovementType, String)
    Get
      If _ToolChangeMovementTypeDescriptions Is Nothing Then
        ' Four movement types are mapped, with espNoMove given its own resource text.
        _ToolChangeMovementTypeDescriptions = New Dictionary(Of EspritConstants.espToolChangeMovementType, String) From
        {
          {EspritConstants.espToolChangeMovementType.espNoMove, My.Resources.Resources.ToolChangeMovementNone},
          {EspritConstants.espToolChangeMovementType.espHomeMove, My.Resources.Resources.ToolChangeMovementHome},
          {EspritConstants.espToolChangeMovementType.espMachinePointMove, My.Resources.Resources.ToolChangeMovementMachine},
          {EspritConstants.espToolChangeMovementType.espPositionMove, My.Resources.Resources.ToolChangeMovementPosition}
        }
      End If
      Return _ToolChangeMovementTypeDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Indexer lookup on the four movement entries.
  ''' </summary>
  Public Shared Function GetToolChangeMovementTypeDescription(value As EspritConstants.espToolChangeMovementType) As String
    Return ToolChangeMovementTypeDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for tool types, built in two steps on the first read of ToolTypeDescriptions.
  ''' </summary>
  Private Shared _ToolTypeDescriptions As Dictionary(Of EspritConstants.espToolType, String)
  Public Shared ReadOnly Property ToolTypeDescriptions As Dictionary(Of EspritConstants.espToolType, String)
    Get
      If _ToolTypeDescriptions Is Nothing Then
        ' The initializer holds twenty-seven entries: nine lathe tools, seventeen mill tools and
        ' the undefined type mapped to TypeUnknown.
        _ToolTypeDescriptions = New Dictionary(Of EspritConstants.espToolType, String) From
        {
          {EspritConstants.espToolType.espLatheCustom, My.Resources.Resources.ToolLatheCustom},
          {EspritConstants.espToolType.espLatheFullRadius, My.Resources.Resources.ToolLatheFullRadius},
          {EspritConstants.espToolType.espLatheGroove, My.Resources.Resources.ToolLatheGroove},
          {EspritConstants.espToolType.espLatheLayDown, My.Resources.Resources.ToolLatheLayDown},
          {EspritConstants.espToolType.espLatheMiniBoring, My.Resources.Resources.ToolLatheMiniBoring},
          {EspritConstants.espToolType.espLatheMiniGrooving, My.Resources.Resources.ToolLatheMiniGrooving},
          {EspritConstants.espToolType.espLatheMiniTurning, My.Resources.Resources.ToolLatheMiniTurning},
          {EspritConstants.espToolType.espLatheTopNotch, My.Resources.Resources.ToolLatheTopNotch},
          {EspritConstants.espToolType.espLatheTurning, My.Resources.Resources.ToolLatheTurning},
          {EspritConstants.espToolType.espMillBallMill, My.Resources.Resources.ToolMillBallMill},
          {EspritConstants.espToolType.espMillBoringBar, My.Resources.Resources.ToolMillBoringBar},
          {EspritConstants.espToolType.espMillBullNose, My.Resources.Resources.ToolMillBullNose},
          {EspritConstants.espToolType.espMillCenterDrill, My.Resources.Resources.ToolMillCenterDrill},
          {EspritConstants.espToolType.espMillChamferMill, My.Resources.Resources.ToolMillChamferMill},
          {EspritConstants.espToolType.espMillCornerRoundMill, My.Resources.Resources.ToolMillCornerRoundMill},
          {EspritConstants.espToolType.espMillCustom, My.Resources.Resources.ToolMillCustom},
          {EspritConstants.espToolType.espMillDoveTail, My.Resources.Resources.ToolMillDoveTail},
          {EspritConstants.espToolType.espMillDrill, My.Resources.Resources.ToolMillDrill},
          {EspritConstants.espToolType.espMillEndMill, My.Resources.Resources.ToolMillEndMill},
          {EspritConstants.espToolType.espMillFaceMill, My.Resources.Resources.ToolMillFaceMill},
          {EspritConstants.espToolType.espMillReamer, My.Resources.Resources.ToolMillReamer},
          {EspritConstants.espToolType.espMillSlotMill, My.Resources.Resources.ToolMillSlotMill},
          {EspritConstants.espToolType.espMillTap, My.Resources.Resources.ToolMillTap},
          {EspritConstants.espToolType.espMillTaperRadiusEndMill, My.Resources.Resources.ToolMillTaperRadiusEndMill},
          {EspritConstants.espToolType.espMillThreadMill, My.Resources.Resources.ToolMillThreadMill},
          {EspritConstants.espToolType.espMillUndercutMill, My.Resources.Resources.ToolMillUndercutMill},
          {EspritConstants.espToolType.espUndefinedToolType, My.Resources.Resources.TypeUnknown}
        }
        ' Three more tool types are added after the initializer, bringing the map to thirty
        ' entries. A duplicate underlying value would throw ArgumentException here.
        _ToolTypeDescriptions.Add(EspritConstants.espToolType.espAdditiveCustom, My.Resources.Resources.ToolAdditiveCustom)
        _ToolTypeDescriptions.Add(EspritConstants.espToolType.espMillCircleSegment, My.Resources.Resources.ToolMillCircleSegment)
        _ToolTypeDescriptions.Add(EspritConstants.espToolType.espMillProbe, My.Resources.Resources.ToolMillProbe)
      End If
      Return _ToolTypeDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Throws KeyNotFoundException for a tool type outside the thirty mapped values.
  ''' </summary>
  Public Shared Function GetToolTypeDescription(value As EspritConstants.espToolType) As String
    Return ToolTypeDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for unit systems, built on first read.
  ''' </summary>
  Private Shared _UnitTypeDescriptions As Dictionary(Of EspritConstants.espUnitType, String)
  Public Shared ReadOnly Property UnitTypeDescriptions As Dictionary(Of EspritConstants.espUnitType, String)
    Get
      If _UnitTypeDescriptions Is Nothing Then
        ' Only inch and metric are mapped.
        _UnitTypeDescriptions = New Dictionary(Of EspritConstants.espUnitType, String) From
        {
          {EspritConstants.espUnitType.espInch, My.Resources.Resources.Inch},
          {EspritConstants.espUnitType.espMetric, My.Resources.Resources.Metric}
        }
      End If
      Return _UnitTypeDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Any unit value other than the two mapped throws KeyNotFoundException.
  ''' </summary>
  Public Shared Function GetUnitTypeDescription(value As EspritConstants.espUnitType) As String
    Return UnitTypeDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for work coordinate rotate types, built on first read.
  ''' </summary>
  Private Shared _WorkCoordinateRotateTypeDescriptions As Dictionary(Of EspritConstants.espWorkCoordinateRotateType, String)
  Public Shared ReadOnly Property WorkCoordinateRotateTypeDescriptions As Dictionary(Of EspritConstants.espWorkCoordinateRotateType, String)
    Get
      If _WorkCoordinateRotateTypeDescriptions Is Nothing Then
        ' Three rotate types are mapped, each with its own resource string.
        _WorkCoordinateRotateTypeDescriptions = New Dictionary(Of EspritConstants.espWorkCoordinateRotateType, String) From
        {
          {EspritConstants.espWorkCoordinateRotateType.espRotateNone, My.Resources.Resources.WorkCoordinateRotateNone},
          {EspritConstants.espWorkCoordinateRotateType.espRotatePointAndOrientation, My.Resources.Resources.WorkCoordinateRotatePointAndOrientation},
          {EspritConstants.espWorkCoordinateRotateType.espRotatePointOnly, My.Resources.Resources.WorkCoordinateRotatePointOnly}
        }
      End If
      Return _WorkCoordinateRotateTypeDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Indexer lookup on the three rotate entries. Other values throw.
  ''' </summary>
  Public Shared Function GetWorkCoordinateRotateTypeDescription(value As EspritConstants.espWorkCoordinateRotateType) As String
    Return WorkCoordinateRotateTypeDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for turning feature profile types, built on first read.
  ''' </summary>
  Private Shared _TurningFeatureProfileTypeDescriptions As Dictionary(Of EspritConstants.espTurningFeatureProfileType, String)
  Public Shared ReadOnly Property TurningFeatureProfileTypeDescriptions As Dictionary(Of EspritConstants.espTurningFeatureProfileType, String)
    Get
      If _TurningFeatureProfileTypeDescriptions Is Nothing Then
        ' Only contour and groove are mapped, so any other profile type throws on lookup.
        _TurningFeatureProfileTypeDescriptions = New Dictionary(Of EspritConstants.espTurningFeatureProfileType, String) From
        {
          {EspritConstants.espTurningFeatureProfileType.espContour, My.Resources.Resources.TurningFeatureProfileTypeContour},
          {EspritConstants.espTurningFeatureProfileType.espGroove, My.Resources.Resources.TurningFeatureProfileTypeGroove}
        }
      End If
      Return _TurningFeatureProfileTypeDescriptions
    End Get
  End Property

  Public Shared Function GetTurningFeatureProfileTypeDescription(value As EspritConstants.espTurningFeatureProfileType) As String
    Return TurningFeatureProfileTypeDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for turning feature part sides, built on first read.
  ''' </summary>
  Private Shared _TurningFeaturePartSideTypeDescriptions As Dictionary(Of EspritConstants.espTurningFeaturePartSideType, String)
  Public Shared ReadOnly Property TurningFeaturePartSideTypeDescriptions As Dictionary(Of EspritConstants.espTurningFeaturePartSideType, String)
    Get
      If _TurningFeaturePartSideTypeDescriptions Is Nothing Then
        ' Two sides are mapped, back and front.
        _TurningFeaturePartSideTypeDescriptions = New Dictionary(Of EspritConstants.espTurningFeaturePartSideType, String) From
        {
          {EspritConstants.espTurningFeaturePartSideType.espBack, My.Resources.Resources.TurningFeaturePartSideBack},
          {EspritConstants.espTurningFeaturePartSideType.espFront, My.Resources.Resources.TurningFeaturePartSideFront}
        }
      End If
      Return _TurningFeaturePartSideTypeDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Throws KeyNotFoundException for a part side other than the two mapped.
  ''' </summary>
  Public Shared Function GetTurningFeaturePartSideTypeDescription(value As EspritConstants.espTurningFeaturePartSideType) As String
    Return TurningFeaturePartSideTypeDescriptions.Item(value)
  End Function

  ''' <summary>
  ''' Cached map for turning feature work types, built on first read.
  ''' </summary>
  Private Shared _TurningFeatureWorkTypeDescriptions As Dictionary(Of EspritConstants.espTurningFeatureWorkType, String)
  Public Shared ReadOnly Property TurningFeatureWorkTypeDescriptions As Dictionary(Of EspritConstants.espTurningFeatureWorkType, String)
    Get
      If _TurningFeatureWorkTypeDescriptions Is Nothing Then
        ' Three work types are mapped: face, inner diameter and outer diameter, going by the enum
        ' member names.
        _TurningFeatureWorkTypeDescriptions = New Dictionary(Of EspritConstants.espTurningFeatureWorkType, String) From
            {
              {EspritConstants.espTurningFeatureWorkType.espFace, My.Resources.Resources.TurningFeatureWorkTypeFace},
              {EspritConstants.espTurningFeatureWorkType.espID, My.Resources.Resources.TurningFeatureWorkTypeID},
              {EspritConstants.espTurningFeatureWorkType.espOD, My.Resources.Resources.TurningFeatureWorkTypeOD}
            }
      End If
      Return _TurningFeatureWorkTypeDescriptions
    End Get
  End Property

  ''' <summary>
  ''' Indexer lookup on the three work type entries, throwing KeyNotFoundException for any other
  ''' value.
  ''' </summary>
  Public Shared Function GetTurningFeatureWorkTypeDescription(value As EspritConstants.espTurningFeatureWorkType) As String
    Return TurningFeatureWorkTypeDescriptions.Item(value)
  End Function
End Class
