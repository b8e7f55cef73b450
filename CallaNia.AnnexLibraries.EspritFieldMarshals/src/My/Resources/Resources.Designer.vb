Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property ActiveDocument() As String
            Get
                Return ResourceManager.GetString("ActiveDocument", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AdditiveToolsCategory() As String
            Get
                Return ResourceManager.GetString("AdditiveToolsCategory", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Angle() As String
            Get
                Return ResourceManager.GetString("Angle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AngleValues() As String
            Get
                Return ResourceManager.GetString("AngleValues", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ArcDirectionClockwise() As String
            Get
                Return ResourceManager.GetString("ArcDirectionClockwise", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ArcDirectionCounterclockwise() As String
            Get
                Return ResourceManager.GetString("ArcDirectionCounterclockwise", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ArcLabel() As String
            Get
                Return ResourceManager.GetString("ArcLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AssemblySolidIsCollet() As String
            Get
                Return ResourceManager.GetString("AssemblySolidIsCollet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AssemblySolidIsJaw() As String
            Get
                Return ResourceManager.GetString("AssemblySolidIsJaw", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AssemblySolidName() As String
            Get
                Return ResourceManager.GetString("AssemblySolidName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AssemblySolidParentName() As String
            Get
                Return ResourceManager.GetString("AssemblySolidParentName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AssemblySolidParentType() As String
            Get
                Return ResourceManager.GetString("AssemblySolidParentType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AssemblySolidXShift() As String
            Get
                Return ResourceManager.GetString("AssemblySolidXShift", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AssemblySolidYShift() As String
            Get
                Return ResourceManager.GetString("AssemblySolidYShift", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AssemblySolidZShift() As String
            Get
                Return ResourceManager.GetString("AssemblySolidZShift", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BottomCenter() As String
            Get
                Return ResourceManager.GetString("BottomCenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Category() As String
            Get
                Return ResourceManager.GetString("Category", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CategoryLegacyObsolete() As String
            Get
                Return ResourceManager.GetString("CategoryLegacyObsolete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CenterPoint() As String
            Get
                Return ResourceManager.GetString("CenterPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CenterX() As String
            Get
                Return ResourceManager.GetString("CenterX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CenterY() As String
            Get
                Return ResourceManager.GetString("CenterY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CircleLabel() As String
            Get
                Return ResourceManager.GetString("CircleLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColumnHeaderAvailable() As String
            Get
                Return ResourceManager.GetString("ColumnHeaderAvailable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColumnHeaderDescription() As String
            Get
                Return ResourceManager.GetString("ColumnHeaderDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColumnHeaderName() As String
            Get
                Return ResourceManager.GetString("ColumnHeaderName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Command() As String
            Get
                Return ResourceManager.GetString("Command", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ComplexArcLabel() As String
            Get
                Return ResourceManager.GetString("ComplexArcLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CoolantFlood() As String
            Get
                Return ResourceManager.GetString("CoolantFlood", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CoolantFlood2() As String
            Get
                Return ResourceManager.GetString("CoolantFlood2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CoolantFlood2ThroughSpindle() As String
            Get
                Return ResourceManager.GetString("CoolantFlood2ThroughSpindle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CoolantFloodThroughSpindle() As String
            Get
                Return ResourceManager.GetString("CoolantFloodThroughSpindle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CoolantMist() As String
            Get
                Return ResourceManager.GetString("CoolantMist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CoolantMistThroughSpindle() As String
            Get
                Return ResourceManager.GetString("CoolantMistThroughSpindle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CoolantOff() As String
            Get
                Return ResourceManager.GetString("CoolantOff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CoolantOn() As String
            Get
                Return ResourceManager.GetString("CoolantOn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CoolantOnThroughSpindle() As String
            Get
                Return ResourceManager.GetString("CoolantOnThroughSpindle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CoolantType() As String
            Get
                Return ResourceManager.GetString("CoolantType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CurveLabel() As String
            Get
                Return ResourceManager.GetString("CurveLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting1() As String
            Get
                Return ResourceManager.GetString("CustomSetting1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting10() As String
            Get
                Return ResourceManager.GetString("CustomSetting10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting11() As String
            Get
                Return ResourceManager.GetString("CustomSetting11", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting12() As String
            Get
                Return ResourceManager.GetString("CustomSetting12", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting13() As String
            Get
                Return ResourceManager.GetString("CustomSetting13", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting14() As String
            Get
                Return ResourceManager.GetString("CustomSetting14", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting15() As String
            Get
                Return ResourceManager.GetString("CustomSetting15", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting16() As String
            Get
                Return ResourceManager.GetString("CustomSetting16", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting17() As String
            Get
                Return ResourceManager.GetString("CustomSetting17", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting18() As String
            Get
                Return ResourceManager.GetString("CustomSetting18", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting19() As String
            Get
                Return ResourceManager.GetString("CustomSetting19", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting2() As String
            Get
                Return ResourceManager.GetString("CustomSetting2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting20() As String
            Get
                Return ResourceManager.GetString("CustomSetting20", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting21() As String
            Get
                Return ResourceManager.GetString("CustomSetting21", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting22() As String
            Get
                Return ResourceManager.GetString("CustomSetting22", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting23() As String
            Get
                Return ResourceManager.GetString("CustomSetting23", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting24() As String
            Get
                Return ResourceManager.GetString("CustomSetting24", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting25() As String
            Get
                Return ResourceManager.GetString("CustomSetting25", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting26() As String
            Get
                Return ResourceManager.GetString("CustomSetting26", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting27() As String
            Get
                Return ResourceManager.GetString("CustomSetting27", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting28() As String
            Get
                Return ResourceManager.GetString("CustomSetting28", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting29() As String
            Get
                Return ResourceManager.GetString("CustomSetting29", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting3() As String
            Get
                Return ResourceManager.GetString("CustomSetting3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting30() As String
            Get
                Return ResourceManager.GetString("CustomSetting30", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting31() As String
            Get
                Return ResourceManager.GetString("CustomSetting31", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting32() As String
            Get
                Return ResourceManager.GetString("CustomSetting32", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting33() As String
            Get
                Return ResourceManager.GetString("CustomSetting33", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting34() As String
            Get
                Return ResourceManager.GetString("CustomSetting34", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting35() As String
            Get
                Return ResourceManager.GetString("CustomSetting35", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting36() As String
            Get
                Return ResourceManager.GetString("CustomSetting36", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting37() As String
            Get
                Return ResourceManager.GetString("CustomSetting37", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting38() As String
            Get
                Return ResourceManager.GetString("CustomSetting38", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting39() As String
            Get
                Return ResourceManager.GetString("CustomSetting39", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting4() As String
            Get
                Return ResourceManager.GetString("CustomSetting4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting40() As String
            Get
                Return ResourceManager.GetString("CustomSetting40", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting5() As String
            Get
                Return ResourceManager.GetString("CustomSetting5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting6() As String
            Get
                Return ResourceManager.GetString("CustomSetting6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting7() As String
            Get
                Return ResourceManager.GetString("CustomSetting7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting8() As String
            Get
                Return ResourceManager.GetString("CustomSetting8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting9() As String
            Get
                Return ResourceManager.GetString("CustomSetting9", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomString1() As String
            Get
                Return ResourceManager.GetString("CustomString1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomString10() As String
            Get
                Return ResourceManager.GetString("CustomString10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomString2() As String
            Get
                Return ResourceManager.GetString("CustomString2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomString3() As String
            Get
                Return ResourceManager.GetString("CustomString3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomString4() As String
            Get
                Return ResourceManager.GetString("CustomString4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomString5() As String
            Get
                Return ResourceManager.GetString("CustomString5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomString6() As String
            Get
                Return ResourceManager.GetString("CustomString6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomString7() As String
            Get
                Return ResourceManager.GetString("CustomString7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomString8() As String
            Get
                Return ResourceManager.GetString("CustomString8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomString9() As String
            Get
                Return ResourceManager.GetString("CustomString9", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeltaZ() As String
            Get
                Return ResourceManager.GetString("DeltaZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Diameter() As String
            Get
                Return ResourceManager.GetString("Diameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DiamondAngle() As String
            Get
                Return ResourceManager.GetString("DiamondAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Direction() As String
            Get
                Return ResourceManager.GetString("Direction", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DirectionClockwise() As String
            Get
                Return ResourceManager.GetString("DirectionClockwise", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DirectionCounterClockwise() As String
            Get
                Return ResourceManager.GetString("DirectionCounterClockwise", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EdmAgie() As String
            Get
                Return ResourceManager.GetString("EdmAgie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EdmAgieVision() As String
            Get
                Return ResourceManager.GetString("EdmAgieVision", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EdmCharmilles() As String
            Get
                Return ResourceManager.GetString("EdmCharmilles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EdmCharmillesFanuc() As String
            Get
                Return ResourceManager.GetString("EdmCharmillesFanuc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EdmCharmillesMillennium() As String
            Get
                Return ResourceManager.GetString("EdmCharmillesMillennium", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EdmCharmillesOrange() As String
            Get
                Return ResourceManager.GetString("EdmCharmillesOrange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EdmFanuc() As String
            Get
                Return ResourceManager.GetString("EdmFanuc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EdmGeneric() As String
            Get
                Return ResourceManager.GetString("EdmGeneric", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EdmMakino() As String
            Get
                Return ResourceManager.GetString("EdmMakino", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EdmMitsubishi() As String
            Get
                Return ResourceManager.GetString("EdmMitsubishi", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EdmOnaArionAricut() As String
            Get
                Return ResourceManager.GetString("EdmOnaArionAricut", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EdmOnaPrima() As String
            Get
                Return ResourceManager.GetString("EdmOnaPrima", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EdmSodick() As String
            Get
                Return ResourceManager.GetString("EdmSodick", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ElementIndex() As String
            Get
                Return ResourceManager.GetString("ElementIndex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ElementType() As String
            Get
                Return ResourceManager.GetString("ElementType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EllipseLabel() As String
            Get
                Return ResourceManager.GetString("EllipseLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EllipticalArcLabel() As String
            Get
                Return ResourceManager.GetString("EllipticalArcLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EndAngle() As String
            Get
                Return ResourceManager.GetString("EndAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EndParameter() As String
            Get
                Return ResourceManager.GetString("EndParameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EndPoint() As String
            Get
                Return ResourceManager.GetString("EndPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FaceSelection() As String
            Get
                Return ResourceManager.GetString("FaceSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapeDepth() As String
            Get
                Return ResourceManager.GetString("FeatureShapeDepth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapeDirection() As String
            Get
                Return ResourceManager.GetString("FeatureShapeDirection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapeDraftAngle() As String
            Get
                Return ResourceManager.GetString("FeatureShapeDraftAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapeFeatureType() As String
            Get
                Return ResourceManager.GetString("FeatureShapeFeatureType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapeFeatureTypeChain() As String
            Get
                Return ResourceManager.GetString("FeatureShapeFeatureTypeChain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapeFeatureTypeDraftConic() As String
            Get
                Return ResourceManager.GetString("FeatureShapeFeatureTypeDraftConic", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapeFeatureTypeRuled() As String
            Get
                Return ResourceManager.GetString("FeatureShapeFeatureTypeRuled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapeFlatAngle() As String
            Get
                Return ResourceManager.GetString("FeatureShapeFlatAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapeFlatOffset() As String
            Get
                Return ResourceManager.GetString("FeatureShapeFlatOffset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapeLandDepth() As String
            Get
                Return ResourceManager.GetString("FeatureShapeLandDepth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesDDHole() As String
            Get
                Return ResourceManager.GetString("FeatureShapesDDHole", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesDHole() As String
            Get
                Return ResourceManager.GetString("FeatureShapesDHole", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesPolygon() As String
            Get
                Return ResourceManager.GetString("FeatureShapesPolygon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesRectangle() As String
            Get
                Return ResourceManager.GetString("FeatureShapesRectangle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureShapesSlot() As String
            Get
                Return ResourceManager.GetString("FeatureShapesSlot", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeAdditive() As String
            Get
                Return ResourceManager.GetString("FeatureTypeAdditive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeBasic() As String
            Get
                Return ResourceManager.GetString("FeatureTypeBasic", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeBoundary() As String
            Get
                Return ResourceManager.GetString("FeatureTypeBoundary", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeDraftGroup() As String
            Get
                Return ResourceManager.GetString("FeatureTypeDraftGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeFreeForm() As String
            Get
                Return ResourceManager.GetString("FeatureTypeFreeForm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeGroup() As String
            Get
                Return ResourceManager.GetString("FeatureTypeGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeHole() As String
            Get
                Return ResourceManager.GetString("FeatureTypeHole", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeHoleCounterbore() As String
            Get
                Return ResourceManager.GetString("FeatureTypeHoleCounterbore", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeHoleCountersink() As String
            Get
                Return ResourceManager.GetString("FeatureTypeHoleCountersink", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeHoleCustom() As String
            Get
                Return ResourceManager.GetString("FeatureTypeHoleCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeHoleDrill() As String
            Get
                Return ResourceManager.GetString("FeatureTypeHoleDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeHoleTapered() As String
            Get
                Return ResourceManager.GetString("FeatureTypeHoleTapered", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeHoleThread() As String
            Get
                Return ResourceManager.GetString("FeatureTypeHoleThread", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeIsland() As String
            Get
                Return ResourceManager.GetString("FeatureTypeIsland", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypePocket() As String
            Get
                Return ResourceManager.GetString("FeatureTypePocket", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeProfile() As String
            Get
                Return ResourceManager.GetString("FeatureTypeProfile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeRuled() As String
            Get
                Return ResourceManager.GetString("FeatureTypeRuled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeRuledGroup() As String
            Get
                Return ResourceManager.GetString("FeatureTypeRuledGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureTypeWall() As String
            Get
                Return ResourceManager.GetString("FeatureTypeWall", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilletRadius() As String
            Get
                Return ResourceManager.GetString("FilletRadius", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FreeFormElementCheckSurface() As String
            Get
                Return ResourceManager.GetString("FreeFormElementCheckSurface", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FreeFormElementPartSurface() As String
            Get
                Return ResourceManager.GetString("FreeFormElementPartSurface", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FreeFormElementStock() As String
            Get
                Return ResourceManager.GetString("FreeFormElementStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeAdditiveFeature() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeAdditiveFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeAnnotation() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeAnnotation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeArc() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeArc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeChainFeature() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeChainFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeCircle() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeCircle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeComGraphicObject() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeComGraphicObject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeCurve() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeCurve", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeDimension() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeDimension", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeDraftConicFeature() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeDraftConicFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeFeatureChain() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeFeatureChain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeFeaturePtop() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeFeaturePtop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeFeatureSet() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeFeatureSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeFreeFormFeature() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeFreeFormFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeGroupFeature() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeGroupFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeHatch() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeHatch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeHolesFeature() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeHolesFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeLeader() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeLeader", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeLine() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeOperation() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypePart() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypePart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypePmiAnnotation() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypePmiAnnotation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypePoint() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypePoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypePolyline() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypePolyline", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeRuledFeature() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeRuledFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeSegment() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeSegment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeSolidModel() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeSolidModel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeSTL_Model() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeSTL_Model", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeSurface() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeSurface", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeSurfaceCurve() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeSurfaceCurve", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeTurningChainFeature() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeTurningChainFeature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectTypeWorkCoordinate() As String
            Get
                Return ResourceManager.GetString("GraphicObjectTypeWorkCoordinate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Height() As String
            Get
                Return ResourceManager.GetString("Height", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ICDiameter() As String
            Get
                Return ResourceManager.GetString("ICDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Inch() As String
            Get
                Return ResourceManager.GetString("Inch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LandOffsetEnd() As String
            Get
                Return ResourceManager.GetString("LandOffsetEnd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LandOffsetStart() As String
            Get
                Return ResourceManager.GetString("LandOffsetStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Length() As String
            Get
                Return ResourceManager.GetString("Length", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineLabel() As String
            Get
                Return ResourceManager.GetString("LineLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineType() As String
            Get
                Return ResourceManager.GetString("LineType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineTypeDashed() As String
            Get
                Return ResourceManager.GetString("LineTypeDashed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineTypeDotted() As String
            Get
                Return ResourceManager.GetString("LineTypeDotted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineTypeHidden() As String
            Get
                Return ResourceManager.GetString("LineTypeHidden", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineTypePhantom() As String
            Get
                Return ResourceManager.GetString("LineTypePhantom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineTypeSolid() As String
            Get
                Return ResourceManager.GetString("LineTypeSolid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineWeight() As String
            Get
                Return ResourceManager.GetString("LineWeight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineWeightBold() As String
            Get
                Return ResourceManager.GetString("LineWeightBold", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineWeightExtraBold() As String
            Get
                Return ResourceManager.GetString("LineWeightExtraBold", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineWeightExtraThin() As String
            Get
                Return ResourceManager.GetString("LineWeightExtraThin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineWeightMedium() As String
            Get
                Return ResourceManager.GetString("LineWeightMedium", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineWeightSemiBold() As String
            Get
                Return ResourceManager.GetString("LineWeightSemiBold", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineWeightThick() As String
            Get
                Return ResourceManager.GetString("LineWeightThick", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineWeightThin() As String
            Get
                Return ResourceManager.GetString("LineWeightThin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineSetupAssemblyHead() As String
            Get
                Return ResourceManager.GetString("MachineSetupAssemblyHead", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineSetupAssemblyLowerGuide() As String
            Get
                Return ResourceManager.GetString("MachineSetupAssemblyLowerGuide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineSetupAssemblyMachineBase() As String
            Get
                Return ResourceManager.GetString("MachineSetupAssemblyMachineBase", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineSetupAssemblySpindle() As String
            Get
                Return ResourceManager.GetString("MachineSetupAssemblySpindle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineSetupAssemblySteadyRest() As String
            Get
                Return ResourceManager.GetString("MachineSetupAssemblySteadyRest", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineSetupAssemblyTable() As String
            Get
                Return ResourceManager.GetString("MachineSetupAssemblyTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineSetupAssemblyTailstock() As String
            Get
                Return ResourceManager.GetString("MachineSetupAssemblyTailstock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineSetupAssemblyTurret() As String
            Get
                Return ResourceManager.GetString("MachineSetupAssemblyTurret", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MachineSetupAssemblyUpperGuide() As String
            Get
                Return ResourceManager.GetString("MachineSetupAssemblyUpperGuide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MajorDiameter() As String
            Get
                Return ResourceManager.GetString("MajorDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MajorRadius() As String
            Get
                Return ResourceManager.GetString("MajorRadius", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaterialRemovalInside() As String
            Get
                Return ResourceManager.GetString("MaterialRemovalInside", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaterialRemovalNone() As String
            Get
                Return ResourceManager.GetString("MaterialRemovalNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaterialRemovalOutside() As String
            Get
                Return ResourceManager.GetString("MaterialRemovalOutside", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MatrixLabel() As String
            Get
                Return ResourceManager.GetString("MatrixLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaximumCurvature() As String
            Get
                Return ResourceManager.GetString("MaximumCurvature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaximumRadius() As String
            Get
                Return ResourceManager.GetString("MaximumRadius", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuCommonMachiningSolidMill() As String
            Get
                Return ResourceManager.GetString("MenuCommonMachiningSolidMill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuCommonMachiningSolidTurn() As String
            Get
                Return ResourceManager.GetString("MenuCommonMachiningSolidTurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuCommonMachiningSolidWire() As String
            Get
                Return ResourceManager.GetString("MenuCommonMachiningSolidWire", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuMillingTools() As String
            Get
                Return ResourceManager.GetString("MenuMillingTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuSolidMillFreeForm() As String
            Get
                Return ResourceManager.GetString("MenuSolidMillFreeForm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuSolidMillMold() As String
            Get
                Return ResourceManager.GetString("MenuSolidMillMold", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuSolidMillMold5Axis() As String
            Get
                Return ResourceManager.GetString("MenuSolidMillMold5Axis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuSolidMillProduction() As String
            Get
                Return ResourceManager.GetString("MenuSolidMillProduction", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuSolidMillTraditional() As String
            Get
                Return ResourceManager.GetString("MenuSolidMillTraditional", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuSolidMillTurn() As String
            Get
                Return ResourceManager.GetString("MenuSolidMillTurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuSolidMillTurnFreeForm() As String
            Get
                Return ResourceManager.GetString("MenuSolidMillTurnFreeForm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuSolidMillTurnMold() As String
            Get
                Return ResourceManager.GetString("MenuSolidMillTurnMold", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuSolidMillTurnMold5Axis() As String
            Get
                Return ResourceManager.GetString("MenuSolidMillTurnMold5Axis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuSolidTurn() As String
            Get
                Return ResourceManager.GetString("MenuSolidTurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuSolidWireGold() As String
            Get
                Return ResourceManager.GetString("MenuSolidWireGold", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuSolidWirePartSetup() As String
            Get
                Return ResourceManager.GetString("MenuSolidWirePartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuSolidWirePlatinum() As String
            Get
                Return ResourceManager.GetString("MenuSolidWirePlatinum", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MenuTurningTools() As String
            Get
                Return ResourceManager.GetString("MenuTurningTools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Metric() As String
            Get
                Return ResourceManager.GetString("Metric", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MinimumCurvature() As String
            Get
                Return ResourceManager.GetString("MinimumCurvature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MinimumRadius() As String
            Get
                Return ResourceManager.GetString("MinimumRadius", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MinorDiameter() As String
            Get
                Return ResourceManager.GetString("MinorDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MinorRadius() As String
            Get
                Return ResourceManager.GetString("MinorRadius", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MovementModeFeed() As String
            Get
                Return ResourceManager.GetString("MovementModeFeed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MovementModeRapid() As String
            Get
                Return ResourceManager.GetString("MovementModeRapid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NodeIndex() As String
            Get
                Return ResourceManager.GetString("NodeIndex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoseRadius() As String
            Get
                Return ResourceManager.GetString("NoseRadius", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NumberOfDecimalPlaces() As String
            Get
                Return ResourceManager.GetString("NumberOfDecimalPlaces", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NumberOfSides() As String
            Get
                Return ResourceManager.GetString("NumberOfSides", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OffsetLeft() As String
            Get
                Return ResourceManager.GetString("OffsetLeft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OffsetOff() As String
            Get
                Return ResourceManager.GetString("OffsetOff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OffsetRight() As String
            Get
                Return ResourceManager.GetString("OffsetRight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OpenEdge() As String
            Get
                Return ResourceManager.GetString("OpenEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OperationKey() As String
            Get
                Return ResourceManager.GetString("OperationKey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OrientationAngle() As String
            Get
                Return ResourceManager.GetString("OrientationAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property P() As String
            Get
                Return ResourceManager.GetString("P", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParametricUV() As String
            Get
                Return ResourceManager.GetString("ParametricUV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParkReturnModeNone() As String
            Get
                Return ResourceManager.GetString("ParkReturnModeNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParkReturnModeXFirst() As String
            Get
                Return ResourceManager.GetString("ParkReturnModeXFirst", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParkReturnModeXThenY() As String
            Get
                Return ResourceManager.GetString("ParkReturnModeXThenY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParkReturnModeXThenZ() As String
            Get
                Return ResourceManager.GetString("ParkReturnModeXThenZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParkReturnModeYFirst() As String
            Get
                Return ResourceManager.GetString("ParkReturnModeYFirst", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParkReturnModeYThenX() As String
            Get
                Return ResourceManager.GetString("ParkReturnModeYThenX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParkReturnModeYThenZ() As String
            Get
                Return ResourceManager.GetString("ParkReturnModeYThenZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParkReturnModeZFirst() As String
            Get
                Return ResourceManager.GetString("ParkReturnModeZFirst", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParkReturnModeZThenX() As String
            Get
                Return ResourceManager.GetString("ParkReturnModeZThenX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParkReturnModeZThenY() As String
            Get
                Return ResourceManager.GetString("ParkReturnModeZThenY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PercentIncrementU() As String
            Get
                Return ResourceManager.GetString("PercentIncrementU", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PercentIncrementV() As String
            Get
                Return ResourceManager.GetString("PercentIncrementV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PercentValues() As String
            Get
                Return ResourceManager.GetString("PercentValues", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Placement() As String
            Get
                Return ResourceManager.GetString("Placement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlaneIsView() As String
            Get
                Return ResourceManager.GetString("PlaneIsView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlaneIsWork() As String
            Get
                Return ResourceManager.GetString("PlaneIsWork", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlaneName() As String
            Get
                Return ResourceManager.GetString("PlaneName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Point() As String
            Get
                Return ResourceManager.GetString("Point", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PointLabel() As String
            Get
                Return ResourceManager.GetString("PointLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PolygonStartPointCenter() As String
            Get
                Return ResourceManager.GetString("PolygonStartPointCenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PolygonStartPointSideMidpoint() As String
            Get
                Return ResourceManager.GetString("PolygonStartPointSideMidpoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PolygonStartPointType() As String
            Get
                Return ResourceManager.GetString("PolygonStartPointType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PolygonStartPointTypeCenter() As String
            Get
                Return ResourceManager.GetString("PolygonStartPointTypeCenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PolygonStartPointTypeSideMidpoint() As String
            Get
                Return ResourceManager.GetString("PolygonStartPointTypeSideMidpoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PolygonStartPointTypeVertex() As String
            Get
                Return ResourceManager.GetString("PolygonStartPointTypeVertex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PolygonStartPointVertex() As String
            Get
                Return ResourceManager.GetString("PolygonStartPointVertex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PrimaryAngle() As String
            Get
                Return ResourceManager.GetString("PrimaryAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProgramIndex() As String
            Get
                Return ResourceManager.GetString("ProgramIndex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RadialBandWidth() As String
            Get
                Return ResourceManager.GetString("RadialBandWidth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Radius() As String
            Get
                Return ResourceManager.GetString("Radius", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RadiusStyle() As String
            Get
                Return ResourceManager.GetString("RadiusStyle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SecondaryAngle() As String
            Get
                Return ResourceManager.GetString("SecondaryAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SegmentLabel() As String
            Get
                Return ResourceManager.GetString("SegmentLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SideLength() As String
            Get
                Return ResourceManager.GetString("SideLength", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SnapLocationCenterPoint() As String
            Get
                Return ResourceManager.GetString("SnapLocationCenterPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SnapLocationDigitized() As String
            Get
                Return ResourceManager.GetString("SnapLocationDigitized", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SnapLocationEndPoint() As String
            Get
                Return ResourceManager.GetString("SnapLocationEndPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SnapLocationMidPoint() As String
            Get
                Return ResourceManager.GetString("SnapLocationMidPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SnapLocationNearestExtremity() As String
            Get
                Return ResourceManager.GetString("SnapLocationNearestExtremity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SnapLocationPrevious() As String
            Get
                Return ResourceManager.GetString("SnapLocationPrevious", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SnapLocationStartPoint() As String
            Get
                Return ResourceManager.GetString("SnapLocationStartPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SortCoordinate() As String
            Get
                Return ResourceManager.GetString("SortCoordinate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SortOrder() As String
            Get
                Return ResourceManager.GetString("SortOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SortOrderAscending() As String
            Get
                Return ResourceManager.GetString("SortOrderAscending", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SortOrderDescending() As String
            Get
                Return ResourceManager.GetString("SortOrderDescending", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SpindleDirectionCCW() As String
            Get
                Return ResourceManager.GetString("SpindleDirectionCCW", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SpindleDirectionCW() As String
            Get
                Return ResourceManager.GetString("SpindleDirectionCW", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SpindleDirectionOff() As String
            Get
                Return ResourceManager.GetString("SpindleDirectionOff", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StartAngle() As String
            Get
                Return ResourceManager.GetString("StartAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StartCorner() As String
            Get
                Return ResourceManager.GetString("StartCorner", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StartCornerLowerLeft() As String
            Get
                Return ResourceManager.GetString("StartCornerLowerLeft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StartCornerLowerRight() As String
            Get
                Return ResourceManager.GetString("StartCornerLowerRight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StartCornerUpperLeft() As String
            Get
                Return ResourceManager.GetString("StartCornerUpperLeft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StartCornerUpperRight() As String
            Get
                Return ResourceManager.GetString("StartCornerUpperRight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StartParameter() As String
            Get
                Return ResourceManager.GetString("StartParameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StartPoint() As String
            Get
                Return ResourceManager.GetString("StartPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StepOver() As String
            Get
                Return ResourceManager.GetString("StepOver", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StopNone() As String
            Get
                Return ResourceManager.GetString("StopNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StopOptional() As String
            Get
                Return ResourceManager.GetString("StopOptional", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StopProgram() As String
            Get
                Return ResourceManager.GetString("StopProgram", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SubString() As String
            Get
                Return ResourceManager.GetString("SubString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SubType() As String
            Get
                Return ResourceManager.GetString("SubType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemUnit() As String
            Get
                Return ResourceManager.GetString("SystemUnit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TaperAngleEnd() As String
            Get
                Return ResourceManager.GetString("TaperAngleEnd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TaperAngleStart() As String
            Get
                Return ResourceManager.GetString("TaperAngleStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_Agie123Contour2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_Agie123Contour2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_Agie123Contour4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_Agie123Contour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_Agie123Custom() As String
            Get
                Return ResourceManager.GetString("TechEDM_Agie123Custom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_Agie123Drill() As String
            Get
                Return ResourceManager.GetString("TechEDM_Agie123Drill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_Agie123Insert() As String
            Get
                Return ResourceManager.GetString("TechEDM_Agie123Insert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_Agie123Manual() As String
            Get
                Return ResourceManager.GetString("TechEDM_Agie123Manual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_Agie123PartSetup() As String
            Get
                Return ResourceManager.GetString("TechEDM_Agie123PartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_Agie123Pocket2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_Agie123Pocket2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_Agie123Pocket4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_Agie123Pocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_Agie123TurnContour() As String
            Get
                Return ResourceManager.GetString("TechEDM_Agie123TurnContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_Agie123TurnFace() As String
            Get
                Return ResourceManager.GetString("TechEDM_Agie123TurnFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_Agie123TurnWhileBurn() As String
            Get
                Return ResourceManager.GetString("TechEDM_Agie123TurnWhileBurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_AgieVisionContour2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_AgieVisionContour2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_AgieVisionContour4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_AgieVisionContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_AgieVisionCustom() As String
            Get
                Return ResourceManager.GetString("TechEDM_AgieVisionCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_AgieVisionDrill() As String
            Get
                Return ResourceManager.GetString("TechEDM_AgieVisionDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_AgieVisionInsert() As String
            Get
                Return ResourceManager.GetString("TechEDM_AgieVisionInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_AgieVisionManual() As String
            Get
                Return ResourceManager.GetString("TechEDM_AgieVisionManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_AgieVisionPartSetup() As String
            Get
                Return ResourceManager.GetString("TechEDM_AgieVisionPartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_AgieVisionPocket2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_AgieVisionPocket2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_AgieVisionPocket4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_AgieVisionPocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_AgieVisionTurnContour() As String
            Get
                Return ResourceManager.GetString("TechEDM_AgieVisionTurnContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_AgieVisionTurnFace() As String
            Get
                Return ResourceManager.GetString("TechEDM_AgieVisionTurnFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_AgieVisionTurnWhileBurn() As String
            Get
                Return ResourceManager.GetString("TechEDM_AgieVisionTurnWhileBurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesContour2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesContour2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesContour4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesCustom() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesDrill() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesFanucContour2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesFanucContour2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesFanucContour4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesFanucContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesFanucCustom() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesFanucCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesFanucDrill() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesFanucDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesFanucInsert() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesFanucInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesFanucManual() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesFanucManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesFanucPartSetup() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesFanucPartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesFanucPocket2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesFanucPocket2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesFanucPocket4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesFanucPocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesFanucTurnContour() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesFanucTurnContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesFanucTurnFace() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesFanucTurnFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesFanucTurnWhileBurn() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesFanucTurnWhileBurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesInsert() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesManual() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesMillenniumContour2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesMillenniumContour2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesMillenniumContour4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesMillenniumContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesMillenniumCustom() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesMillenniumCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesMillenniumDrill() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesMillenniumDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesMillenniumInsert() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesMillenniumInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesMillenniumManual() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesMillenniumManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesMillenniumPartSetup() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesMillenniumPartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesMillenniumPocket2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesMillenniumPocket2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesMillenniumPocket4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesMillenniumPocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesMillenniumTurnContour() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesMillenniumTurnContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesMillenniumTurnFace() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesMillenniumTurnFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesMillenniumTurnWhileBurn() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesMillenniumTurnWhileBurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesOrangeContour2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesOrangeContour2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesOrangeContour4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesOrangeContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesOrangeCustom() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesOrangeCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesOrangeDrill() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesOrangeDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesOrangeInsert() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesOrangeInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesOrangeManual() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesOrangeManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesOrangePartSetup() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesOrangePartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesOrangePocket2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesOrangePocket2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesOrangePocket4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesOrangePocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesOrangeTurnContour() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesOrangeTurnContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesOrangeTurnFace() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesOrangeTurnFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesOrangeTurnWhileBurn() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesOrangeTurnWhileBurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesPartSetup() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesPartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesPocket2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesPocket2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesPocket4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesPocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesTurnContour() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesTurnContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesTurnFace() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesTurnFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_CharmillesTurnWhileBurn() As String
            Get
                Return ResourceManager.GetString("TechEDM_CharmillesTurnWhileBurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_FanucContour2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_FanucContour2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_FanucContour4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_FanucContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_FanucCustom() As String
            Get
                Return ResourceManager.GetString("TechEDM_FanucCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_FanucDrill() As String
            Get
                Return ResourceManager.GetString("TechEDM_FanucDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_FanucInsert() As String
            Get
                Return ResourceManager.GetString("TechEDM_FanucInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_FanucManual() As String
            Get
                Return ResourceManager.GetString("TechEDM_FanucManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_FanucPartSetup() As String
            Get
                Return ResourceManager.GetString("TechEDM_FanucPartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_FanucPocket2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_FanucPocket2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_FanucPocket4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_FanucPocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_FanucTurnContour() As String
            Get
                Return ResourceManager.GetString("TechEDM_FanucTurnContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_FanucTurnFace() As String
            Get
                Return ResourceManager.GetString("TechEDM_FanucTurnFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_FanucTurnWhileBurn() As String
            Get
                Return ResourceManager.GetString("TechEDM_FanucTurnWhileBurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_GenericContour2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_GenericContour2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_GenericContour4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_GenericContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_GenericCustom() As String
            Get
                Return ResourceManager.GetString("TechEDM_GenericCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_GenericDrill() As String
            Get
                Return ResourceManager.GetString("TechEDM_GenericDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_GenericInsert() As String
            Get
                Return ResourceManager.GetString("TechEDM_GenericInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_GenericManual() As String
            Get
                Return ResourceManager.GetString("TechEDM_GenericManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_GenericPartSetup() As String
            Get
                Return ResourceManager.GetString("TechEDM_GenericPartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_GenericPocket2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_GenericPocket2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_GenericPocket4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_GenericPocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_GenericTurnContour() As String
            Get
                Return ResourceManager.GetString("TechEDM_GenericTurnContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_GenericTurnFace() As String
            Get
                Return ResourceManager.GetString("TechEDM_GenericTurnFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_GenericTurnWhileBurn() As String
            Get
                Return ResourceManager.GetString("TechEDM_GenericTurnWhileBurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MakinoContour2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_MakinoContour2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MakinoContour4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_MakinoContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MakinoCustom() As String
            Get
                Return ResourceManager.GetString("TechEDM_MakinoCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MakinoDrill() As String
            Get
                Return ResourceManager.GetString("TechEDM_MakinoDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MakinoInsert() As String
            Get
                Return ResourceManager.GetString("TechEDM_MakinoInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MakinoManual() As String
            Get
                Return ResourceManager.GetString("TechEDM_MakinoManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MakinoPartSetup() As String
            Get
                Return ResourceManager.GetString("TechEDM_MakinoPartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MakinoPocket2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_MakinoPocket2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MakinoPocket4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_MakinoPocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MakinoTurnContour() As String
            Get
                Return ResourceManager.GetString("TechEDM_MakinoTurnContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MakinoTurnFace() As String
            Get
                Return ResourceManager.GetString("TechEDM_MakinoTurnFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MakinoTurnWhileBurn() As String
            Get
                Return ResourceManager.GetString("TechEDM_MakinoTurnWhileBurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MitsubishiContour2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_MitsubishiContour2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MitsubishiContour4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_MitsubishiContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MitsubishiCustom() As String
            Get
                Return ResourceManager.GetString("TechEDM_MitsubishiCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MitsubishiDrill() As String
            Get
                Return ResourceManager.GetString("TechEDM_MitsubishiDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MitsubishiInsert() As String
            Get
                Return ResourceManager.GetString("TechEDM_MitsubishiInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MitsubishiManual() As String
            Get
                Return ResourceManager.GetString("TechEDM_MitsubishiManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MitsubishiPartSetup() As String
            Get
                Return ResourceManager.GetString("TechEDM_MitsubishiPartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MitsubishiPocket2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_MitsubishiPocket2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MitsubishiPocket4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_MitsubishiPocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MitsubishiTurnContour() As String
            Get
                Return ResourceManager.GetString("TechEDM_MitsubishiTurnContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MitsubishiTurnFace() As String
            Get
                Return ResourceManager.GetString("TechEDM_MitsubishiTurnFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_MitsubishiTurnWhileBurn() As String
            Get
                Return ResourceManager.GetString("TechEDM_MitsubishiTurnWhileBurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaArionContour2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaArionContour2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaArionContour4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaArionContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaArionCustom() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaArionCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaArionDrill() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaArionDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaArionInsert() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaArionInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaArionManual() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaArionManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaArionPartSetup() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaArionPartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaArionPocket2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaArionPocket2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaArionPocket4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaArionPocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaArionTurnContour() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaArionTurnContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaArionTurnFace() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaArionTurnFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaArionTurnWhileBurn() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaArionTurnWhileBurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaPrimaContour2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaPrimaContour2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaPrimaContour4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaPrimaContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaPrimaCustom() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaPrimaCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaPrimaDrill() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaPrimaDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaPrimaInsert() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaPrimaInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaPrimaManual() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaPrimaManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaPrimaPartSetup() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaPrimaPartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaPrimaPocket2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaPrimaPocket2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaPrimaPocket4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaPrimaPocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaPrimaTurnContour() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaPrimaTurnContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaPrimaTurnFace() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaPrimaTurnFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_OnaPrimaTurnWhileBurn() As String
            Get
                Return ResourceManager.GetString("TechEDM_OnaPrimaTurnWhileBurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_SodickContour2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_SodickContour2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_SodickContour4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_SodickContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_SodickCustom() As String
            Get
                Return ResourceManager.GetString("TechEDM_SodickCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_SodickDrill() As String
            Get
                Return ResourceManager.GetString("TechEDM_SodickDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_SodickInsert() As String
            Get
                Return ResourceManager.GetString("TechEDM_SodickInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_SodickManual() As String
            Get
                Return ResourceManager.GetString("TechEDM_SodickManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_SodickPartSetup() As String
            Get
                Return ResourceManager.GetString("TechEDM_SodickPartSetup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_SodickPocket2x() As String
            Get
                Return ResourceManager.GetString("TechEDM_SodickPocket2x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_SodickPocket2xSodick() As String
            Get
                Return ResourceManager.GetString("TechEDM_SodickPocket2xSodick", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_SodickPocket4x() As String
            Get
                Return ResourceManager.GetString("TechEDM_SodickPocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_SodickTurnContour() As String
            Get
                Return ResourceManager.GetString("TechEDM_SodickTurnContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_SodickTurnFace() As String
            Get
                Return ResourceManager.GetString("TechEDM_SodickTurnFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechEDM_SodickTurnWhileBurn() As String
            Get
                Return ResourceManager.GetString("TechEDM_SodickTurnWhileBurn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheBalanceRough1() As String
            Get
                Return ResourceManager.GetString("TechLatheBalanceRough1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheBarfeed() As String
            Get
                Return ResourceManager.GetString("TechLatheBarfeed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheBAxisContour() As String
            Get
                Return ResourceManager.GetString("TechLatheBAxisContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheContour1() As String
            Get
                Return ResourceManager.GetString("TechLatheContour1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheCustom() As String
            Get
                Return ResourceManager.GetString("TechLatheCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheCutoff1() As String
            Get
                Return ResourceManager.GetString("TechLatheCutoff1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheDrill() As String
            Get
                Return ResourceManager.GetString("TechLatheDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheGroove1() As String
            Get
                Return ResourceManager.GetString("TechLatheGroove1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheInsert() As String
            Get
                Return ResourceManager.GetString("TechLatheInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheManual() As String
            Get
                Return ResourceManager.GetString("TechLatheManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill3DFinish() As String
            Get
                Return ResourceManager.GetString("TechLatheMill3DFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill3DProject() As String
            Get
                Return ResourceManager.GetString("TechLatheMill3DProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill3DRemachining() As String
            Get
                Return ResourceManager.GetString("TechLatheMill3DRemachining", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill3DRough() As String
            Get
                Return ResourceManager.GetString("TechLatheMill3DRough", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill3DVarZRough() As String
            Get
                Return ResourceManager.GetString("TechLatheMill3DVarZRough", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill3DZLevelFinish() As String
            Get
                Return ResourceManager.GetString("TechLatheMill3DZLevelFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill5xBlade() As String
            Get
                Return ResourceManager.GetString("TechLatheMill5xBlade", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill5xBladeRoughing() As String
            Get
                Return ResourceManager.GetString("TechLatheMill5xBladeRoughing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill5xComposite() As String
            Get
                Return ResourceManager.GetString("TechLatheMill5xComposite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill5xContourMilling() As String
            Get
                Return ResourceManager.GetString("TechLatheMill5xContourMilling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill5xImpeller() As String
            Get
                Return ResourceManager.GetString("TechLatheMill5xImpeller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill5xPortFinishing() As String
            Get
                Return ResourceManager.GetString("TechLatheMill5xPortFinishing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill5xPortRoughing() As String
            Get
                Return ResourceManager.GetString("TechLatheMill5xPortRoughing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill5xSurfaceSwarf() As String
            Get
                Return ResourceManager.GetString("TechLatheMill5xSurfaceSwarf", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill5xSwarf() As String
            Get
                Return ResourceManager.GetString("TechLatheMill5xSwarf", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill5xSwarfMerged() As String
            Get
                Return ResourceManager.GetString("TechLatheMill5xSwarfMerged", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMill5xTrochoidalChannelRoughing() As String
            Get
                Return ResourceManager.GetString("TechLatheMill5xTrochoidalChannelRoughing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillContour1() As String
            Get
                Return ResourceManager.GetString("TechLatheMillContour1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillContour4x() As String
            Get
                Return ResourceManager.GetString("TechLatheMillContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillDrill2() As String
            Get
                Return ResourceManager.GetString("TechLatheMillDrill2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillDrill4x() As String
            Get
                Return ResourceManager.GetString("TechLatheMillDrill4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillDrillInsert() As String
            Get
                Return ResourceManager.GetString("TechLatheMillDrillInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillEngraving() As String
            Get
                Return ResourceManager.GetString("TechLatheMillEngraving", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillFace() As String
            Get
                Return ResourceManager.GetString("TechLatheMillFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillInsert() As String
            Get
                Return ResourceManager.GetString("TechLatheMillInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillManual() As String
            Get
                Return ResourceManager.GetString("TechLatheMillManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillPocket2() As String
            Get
                Return ResourceManager.GetString("TechLatheMillPocket2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillPocket4x() As String
            Get
                Return ResourceManager.GetString("TechLatheMillPocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillPocketTrochoid() As String
            Get
                Return ResourceManager.GetString("TechLatheMillPocketTrochoid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillRestMaterial() As String
            Get
                Return ResourceManager.GetString("TechLatheMillRestMaterial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillSpiral() As String
            Get
                Return ResourceManager.GetString("TechLatheMillSpiral", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillThread() As String
            Get
                Return ResourceManager.GetString("TechLatheMillThread", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillWireFrame() As String
            Get
                Return ResourceManager.GetString("TechLatheMillWireFrame", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillWrapContour() As String
            Get
                Return ResourceManager.GetString("TechLatheMillWrapContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillWrapFaceContour() As String
            Get
                Return ResourceManager.GetString("TechLatheMillWrapFaceContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillWrapFacePocket() As String
            Get
                Return ResourceManager.GetString("TechLatheMillWrapFacePocket", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMillWrapPocket() As String
            Get
                Return ResourceManager.GetString("TechLatheMillWrapPocket", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMold3dContour() As String
            Get
                Return ResourceManager.GetString("TechLatheMold3dContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMoldBetweenCurves() As String
            Get
                Return ResourceManager.GetString("TechLatheMoldBetweenCurves", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMoldConcentricFinishing() As String
            Get
                Return ResourceManager.GetString("TechLatheMoldConcentricFinishing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMoldCornerRemachining() As String
            Get
                Return ResourceManager.GetString("TechLatheMoldCornerRemachining", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMoldFloorFinishing() As String
            Get
                Return ResourceManager.GetString("TechLatheMoldFloorFinishing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMoldGlobalFinish() As String
            Get
                Return ResourceManager.GetString("TechLatheMoldGlobalFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMoldParallelPlanes() As String
            Get
                Return ResourceManager.GetString("TechLatheMoldParallelPlanes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMoldParametric() As String
            Get
                Return ResourceManager.GetString("TechLatheMoldParametric", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMoldPencilTracing() As String
            Get
                Return ResourceManager.GetString("TechLatheMoldPencilTracing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMoldRadial() As String
            Get
                Return ResourceManager.GetString("TechLatheMoldRadial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMoldRoughing() As String
            Get
                Return ResourceManager.GetString("TechLatheMoldRoughing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMoldSpiral() As String
            Get
                Return ResourceManager.GetString("TechLatheMoldSpiral", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheMoldZLevel() As String
            Get
                Return ResourceManager.GetString("TechLatheMoldZLevel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLathePark() As String
            Get
                Return ResourceManager.GetString("TechLathePark", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLathePickup() As String
            Get
                Return ResourceManager.GetString("TechLathePickup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheRelease() As String
            Get
                Return ResourceManager.GetString("TechLatheRelease", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheRough1() As String
            Get
                Return ResourceManager.GetString("TechLatheRough1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheSteadyRest() As String
            Get
                Return ResourceManager.GetString("TechLatheSteadyRest", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheTailstock() As String
            Get
                Return ResourceManager.GetString("TechLatheTailstock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechLatheThread1() As String
            Get
                Return ResourceManager.GetString("TechLatheThread1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill3DFinish() As String
            Get
                Return ResourceManager.GetString("TechMill3DFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill3DProject() As String
            Get
                Return ResourceManager.GetString("TechMill3DProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill3DRemachining() As String
            Get
                Return ResourceManager.GetString("TechMill3DRemachining", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill3DRough() As String
            Get
                Return ResourceManager.GetString("TechMill3DRough", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill3DVarZRough() As String
            Get
                Return ResourceManager.GetString("TechMill3DVarZRough", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill3DZLevelFinish() As String
            Get
                Return ResourceManager.GetString("TechMill3DZLevelFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill5xBlade() As String
            Get
                Return ResourceManager.GetString("TechMill5xBlade", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill5xBladeRoughing() As String
            Get
                Return ResourceManager.GetString("TechMill5xBladeRoughing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill5xComposite() As String
            Get
                Return ResourceManager.GetString("TechMill5xComposite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill5xContourMilling() As String
            Get
                Return ResourceManager.GetString("TechMill5xContourMilling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill5xDeburring() As String
            Get
                Return ResourceManager.GetString("TechMill5xDeburring", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill5xImpeller() As String
            Get
                Return ResourceManager.GetString("TechMill5xImpeller", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill5xPortFinishing() As String
            Get
                Return ResourceManager.GetString("TechMill5xPortFinishing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill5xPortRoughing() As String
            Get
                Return ResourceManager.GetString("TechMill5xPortRoughing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill5xSurfaceSwarf() As String
            Get
                Return ResourceManager.GetString("TechMill5xSurfaceSwarf", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill5xSwarf() As String
            Get
                Return ResourceManager.GetString("TechMill5xSwarf", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill5xSwarfMerged() As String
            Get
                Return ResourceManager.GetString("TechMill5xSwarfMerged", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill5xTangentPlaneFinishing() As String
            Get
                Return ResourceManager.GetString("TechMill5xTangentPlaneFinishing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMill5xTrochoidalChannelRoughing() As String
            Get
                Return ResourceManager.GetString("TechMill5xTrochoidalChannelRoughing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillContour1() As String
            Get
                Return ResourceManager.GetString("TechMillContour1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillContour4x() As String
            Get
                Return ResourceManager.GetString("TechMillContour4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillCustom() As String
            Get
                Return ResourceManager.GetString("TechMillCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillDeburring() As String
            Get
                Return ResourceManager.GetString("TechMillDeburring", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillDrill() As String
            Get
                Return ResourceManager.GetString("TechMillDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillDrill4x() As String
            Get
                Return ResourceManager.GetString("TechMillDrill4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillDrillInsert() As String
            Get
                Return ResourceManager.GetString("TechMillDrillInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillEngraving() As String
            Get
                Return ResourceManager.GetString("TechMillEngraving", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillFace() As String
            Get
                Return ResourceManager.GetString("TechMillFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillInsert() As String
            Get
                Return ResourceManager.GetString("TechMillInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillManual() As String
            Get
                Return ResourceManager.GetString("TechMillManual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillPark() As String
            Get
                Return ResourceManager.GetString("TechMillPark", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillPocket2() As String
            Get
                Return ResourceManager.GetString("TechMillPocket2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillPocket4x() As String
            Get
                Return ResourceManager.GetString("TechMillPocket4x", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillPocketTrochoid() As String
            Get
                Return ResourceManager.GetString("TechMillPocketTrochoid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillProbing() As String
            Get
                Return ResourceManager.GetString("TechMillProbing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillRestMaterial() As String
            Get
                Return ResourceManager.GetString("TechMillRestMaterial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillSpiral() As String
            Get
                Return ResourceManager.GetString("TechMillSpiral", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillThread() As String
            Get
                Return ResourceManager.GetString("TechMillThread", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillWireFrame() As String
            Get
                Return ResourceManager.GetString("TechMillWireFrame", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillWrapContour() As String
            Get
                Return ResourceManager.GetString("TechMillWrapContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillWrapFaceContour() As String
            Get
                Return ResourceManager.GetString("TechMillWrapFaceContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillWrapFacePocket() As String
            Get
                Return ResourceManager.GetString("TechMillWrapFacePocket", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMillWrapPocket() As String
            Get
                Return ResourceManager.GetString("TechMillWrapPocket", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMold3dContour() As String
            Get
                Return ResourceManager.GetString("TechMold3dContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldBetweenCurves() As String
            Get
                Return ResourceManager.GetString("TechMoldBetweenCurves", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldConcentricFinishing() As String
            Get
                Return ResourceManager.GetString("TechMoldConcentricFinishing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldCornerRemachining() As String
            Get
                Return ResourceManager.GetString("TechMoldCornerRemachining", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldDMD() As String
            Get
                Return ResourceManager.GetString("TechMoldDMD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldFilletDED() As String
            Get
                Return ResourceManager.GetString("TechMoldFilletDED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldFloorFinishing() As String
            Get
                Return ResourceManager.GetString("TechMoldFloorFinishing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldGlobalFinish() As String
            Get
                Return ResourceManager.GetString("TechMoldGlobalFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldParallelPlanes() As String
            Get
                Return ResourceManager.GetString("TechMoldParallelPlanes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldParametric() As String
            Get
                Return ResourceManager.GetString("TechMoldParametric", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldPencilTracing() As String
            Get
                Return ResourceManager.GetString("TechMoldPencilTracing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldRadial() As String
            Get
                Return ResourceManager.GetString("TechMoldRadial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldRotaryDMD() As String
            Get
                Return ResourceManager.GetString("TechMoldRotaryDMD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldRoughing() As String
            Get
                Return ResourceManager.GetString("TechMoldRoughing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldSpiral() As String
            Get
                Return ResourceManager.GetString("TechMoldSpiral", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechMoldZLevel() As String
            Get
                Return ResourceManager.GetString("TechMoldZLevel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TechVenturaAM() As String
            Get
                Return ResourceManager.GetString("TechVenturaAM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolAdditiveCustom() As String
            Get
                Return ResourceManager.GetString("ToolAdditiveCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolChangeMovementHome() As String
            Get
                Return ResourceManager.GetString("ToolChangeMovementHome", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolChangeMovementMachine() As String
            Get
                Return ResourceManager.GetString("ToolChangeMovementMachine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolChangeMovementNone() As String
            Get
                Return ResourceManager.GetString("ToolChangeMovementNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolChangeMovementPosition() As String
            Get
                Return ResourceManager.GetString("ToolChangeMovementPosition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLatheCustom() As String
            Get
                Return ResourceManager.GetString("ToolLatheCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLatheFullRadius() As String
            Get
                Return ResourceManager.GetString("ToolLatheFullRadius", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLatheGroove() As String
            Get
                Return ResourceManager.GetString("ToolLatheGroove", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLatheLayDown() As String
            Get
                Return ResourceManager.GetString("ToolLatheLayDown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLatheMiniBoring() As String
            Get
                Return ResourceManager.GetString("ToolLatheMiniBoring", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLatheMiniGrooving() As String
            Get
                Return ResourceManager.GetString("ToolLatheMiniGrooving", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLatheMiniTurning() As String
            Get
                Return ResourceManager.GetString("ToolLatheMiniTurning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLatheTopNotch() As String
            Get
                Return ResourceManager.GetString("ToolLatheTopNotch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolLatheTurning() As String
            Get
                Return ResourceManager.GetString("ToolLatheTurning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillBallMill() As String
            Get
                Return ResourceManager.GetString("ToolMillBallMill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillBoringBar() As String
            Get
                Return ResourceManager.GetString("ToolMillBoringBar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillBullNose() As String
            Get
                Return ResourceManager.GetString("ToolMillBullNose", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillCenterDrill() As String
            Get
                Return ResourceManager.GetString("ToolMillCenterDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillChamferMill() As String
            Get
                Return ResourceManager.GetString("ToolMillChamferMill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillCircleSegment() As String
            Get
                Return ResourceManager.GetString("ToolMillCircleSegment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillCornerRoundMill() As String
            Get
                Return ResourceManager.GetString("ToolMillCornerRoundMill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillCustom() As String
            Get
                Return ResourceManager.GetString("ToolMillCustom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillDoveTail() As String
            Get
                Return ResourceManager.GetString("ToolMillDoveTail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillDrill() As String
            Get
                Return ResourceManager.GetString("ToolMillDrill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillEndMill() As String
            Get
                Return ResourceManager.GetString("ToolMillEndMill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillFaceMill() As String
            Get
                Return ResourceManager.GetString("ToolMillFaceMill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillProbe() As String
            Get
                Return ResourceManager.GetString("ToolMillProbe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillReamer() As String
            Get
                Return ResourceManager.GetString("ToolMillReamer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillSlotMill() As String
            Get
                Return ResourceManager.GetString("ToolMillSlotMill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillTap() As String
            Get
                Return ResourceManager.GetString("ToolMillTap", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillTaperRadiusEndMill() As String
            Get
                Return ResourceManager.GetString("ToolMillTaperRadiusEndMill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillThreadMill() As String
            Get
                Return ResourceManager.GetString("ToolMillThreadMill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMillUndercutMill() As String
            Get
                Return ResourceManager.GetString("ToolMillUndercutMill", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TopCenter() As String
            Get
                Return ResourceManager.GetString("TopCenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeaturePartSideBack() As String
            Get
                Return ResourceManager.GetString("TurningFeaturePartSideBack", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeaturePartSideFront() As String
            Get
                Return ResourceManager.GetString("TurningFeaturePartSideFront", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureProfileTypeContour() As String
            Get
                Return ResourceManager.GetString("TurningFeatureProfileTypeContour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureProfileTypeGroove() As String
            Get
                Return ResourceManager.GetString("TurningFeatureProfileTypeGroove", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureWorkTypeFace() As String
            Get
                Return ResourceManager.GetString("TurningFeatureWorkTypeFace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureWorkTypeID() As String
            Get
                Return ResourceManager.GetString("TurningFeatureWorkTypeID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureWorkTypeOD() As String
            Get
                Return ResourceManager.GetString("TurningFeatureWorkTypeOD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TypeUnknown() As String
            Get
                Return ResourceManager.GetString("TypeUnknown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property U() As String
            Get
                Return ResourceManager.GetString("U", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property V() As String
            Get
                Return ResourceManager.GetString("V", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Vector() As String
            Get
                Return ResourceManager.GetString("Vector", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VectorLabel() As String
            Get
                Return ResourceManager.GetString("VectorLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VisualizationBox() As String
            Get
                Return ResourceManager.GetString("VisualizationBox", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property VisualizationRectangle() As String
            Get
                Return ResourceManager.GetString("VisualizationRectangle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property W() As String
            Get
                Return ResourceManager.GetString("W", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Width() As String
            Get
                Return ResourceManager.GetString("Width", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WorkCoordinateRotateNone() As String
            Get
                Return ResourceManager.GetString("WorkCoordinateRotateNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WorkCoordinateRotatePointAndOrientation() As String
            Get
                Return ResourceManager.GetString("WorkCoordinateRotatePointAndOrientation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WorkCoordinateRotatePointOnly() As String
            Get
                Return ResourceManager.GetString("WorkCoordinateRotatePointOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property X() As String
            Get
                Return ResourceManager.GetString("X", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XYZCoordinateFormat() As String
            Get
                Return ResourceManager.GetString("XYZCoordinateFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Y() As String
            Get
                Return ResourceManager.GetString("Y", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Z() As String
            Get
                Return ResourceManager.GetString("Z", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
