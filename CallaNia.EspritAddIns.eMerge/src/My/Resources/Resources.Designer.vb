Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CallaNia.EspritAddIns.eMerge.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property ActiveWorkPlaneDisplay() As String
            Get
                Return ResourceManager.GetString("ActiveWorkPlaneDisplay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddInDescription() As String
            Get
                Return ResourceManager.GetString("AddInDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddInDescriptionEspritEdge() As String
            Get
                Return ResourceManager.GetString("AddInDescriptionEspritEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddInFriendlyName() As String
            Get
                Return ResourceManager.GetString("AddInFriendlyName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AllSelectedFeatures() As String
            Get
                Return ResourceManager.GetString("AllSelectedFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AllSelectedItems() As String
            Get
                Return ResourceManager.GetString("AllSelectedItems", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Angle() As String
            Get
                Return ResourceManager.GetString("Angle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AnglePrimary() As String
            Get
                Return ResourceManager.GetString("AnglePrimary", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AngleSecondary() As String
            Get
                Return ResourceManager.GetString("AngleSecondary", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Attributes() As String
            Get
                Return ResourceManager.GetString("Attributes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AutoExportErrorFileDoesNotExist() As String
            Get
                Return ResourceManager.GetString("AutoExportErrorFileDoesNotExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AutoExportInvalidPathError() As String
            Get
                Return ResourceManager.GetString("AutoExportInvalidPathError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AutoImportErrorFileDoesNotExist() As String
            Get
                Return ResourceManager.GetString("AutoImportErrorFileDoesNotExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AutoImportFailed() As String
            Get
                Return ResourceManager.GetString("AutoImportFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AutoImportSucceeded() As String
            Get
                Return ResourceManager.GetString("AutoImportSucceeded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BottomAngle() As String
            Get
                Return ResourceManager.GetString("BottomAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ChamferAngle() As String
            Get
                Return ResourceManager.GetString("ChamferAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ChamferDiameter() As String
            Get
                Return ResourceManager.GetString("ChamferDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Close() As String
            Get
                Return ResourceManager.GetString("Close", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Comment() As String
            Get
                Return ResourceManager.GetString("Comment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConfigFolderNotFound() As String
            Get
                Return ResourceManager.GetString("ConfigFolderNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Coolant() As String
            Get
                Return ResourceManager.GetString("Coolant", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CornerRadiusMode() As String
            Get
                Return ResourceManager.GetString("CornerRadiusMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CounterBoreDepth() As String
            Get
                Return ResourceManager.GetString("CounterBoreDepth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CounterBoreDiameter() As String
            Get
                Return ResourceManager.GetString("CounterBoreDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomizeExportSelection() As String
            Get
                Return ResourceManager.GetString("CustomizeExportSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomizeImportSelection() As String
            Get
                Return ResourceManager.GetString("CustomizeImportSelection", resourceCulture)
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

        Friend ReadOnly Property CustomSetting2() As String
            Get
                Return ResourceManager.GetString("CustomSetting2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting3() As String
            Get
                Return ResourceManager.GetString("CustomSetting3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CustomSetting4() As String
            Get
                Return ResourceManager.GetString("CustomSetting4", resourceCulture)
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

        Friend ReadOnly Property CutSide() As String
            Get
                Return ResourceManager.GetString("CutSide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Depth() As String
            Get
                Return ResourceManager.GetString("Depth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Diameter() As String
            Get
                Return ResourceManager.GetString("Diameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DocumentUnit() As String
            Get
                Return ResourceManager.GetString("DocumentUnit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DraftAngle() As String
            Get
                Return ResourceManager.GetString("DraftAngle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DraftConicFeatures() As String
            Get
                Return ResourceManager.GetString("DraftConicFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property eMergeAddInCaption() As String
            Get
                Return ResourceManager.GetString("eMergeAddInCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property eMergeExportManager() As String
            Get
                Return ResourceManager.GetString("eMergeExportManager", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property eMergeHelp16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eMergeHelp16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property eMergeHelp32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eMergeHelp32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property eMergeHelpHelpString() As String
            Get
                Return ResourceManager.GetString("eMergeHelpHelpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property eMergeHelpToolTip() As String
            Get
                Return ResourceManager.GetString("eMergeHelpToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property eMergeImportManager() As String
            Get
                Return ResourceManager.GetString("eMergeImportManager", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property eMergeToolbarName() As String
            Get
                Return ResourceManager.GetString("eMergeToolbarName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EmptyArchive() As String
            Get
                Return ResourceManager.GetString("EmptyArchive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EmptyArchiveEspritEdge() As String
            Get
                Return ResourceManager.GetString("EmptyArchiveEspritEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EnterNewExportInitialTimeoutPrompt() As String
            Get
                Return ResourceManager.GetString("EnterNewExportInitialTimeoutPrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EnterNewExportInitialTimeoutTitle() As String
            Get
                Return ResourceManager.GetString("EnterNewExportInitialTimeoutTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EspritMergePackage() As String
            Get
                Return ResourceManager.GetString("EspritMergePackage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EspritMergePackageEspritEdge() As String
            Get
                Return ResourceManager.GetString("EspritMergePackageEspritEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Export() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Export", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Export16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Export16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Export32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Export32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Export64() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Export64", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ExportAllSupportedElements() As String
            Get
                Return ResourceManager.GetString("ExportAllSupportedElements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExportButtonCaption() As String
            Get
                Return ResourceManager.GetString("ExportButtonCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExportMergePackage() As String
            Get
                Return ResourceManager.GetString("ExportMergePackage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExportSelectionSummary() As String
            Get
                Return ResourceManager.GetString("ExportSelectionSummary", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FaceColors() As String
            Get
                Return ResourceManager.GetString("FaceColors", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureChains() As String
            Get
                Return ResourceManager.GetString("FeatureChains", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureKey() As String
            Get
                Return ResourceManager.GetString("FeatureKey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeaturePtops() As String
            Get
                Return ResourceManager.GetString("FeaturePtops", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureSets() As String
            Get
                Return ResourceManager.GetString("FeatureSets", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FeatureType() As String
            Get
                Return ResourceManager.GetString("FeatureType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FloorAllowance() As String
            Get
                Return ResourceManager.GetString("FloorAllowance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FreeFormFeatures() As String
            Get
                Return ResourceManager.GetString("FreeFormFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectKey() As String
            Get
                Return ResourceManager.GetString("GraphicObjectKey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GraphicObjectType() As String
            Get
                Return ResourceManager.GetString("GraphicObjectType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HolesFeatures() As String
            Get
                Return ResourceManager.GetString("HolesFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Import() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Import", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Import16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Import16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Import32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Import32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Import64() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Import64", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ImportAllElements() As String
            Get
                Return ResourceManager.GetString("ImportAllElements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ImportButtonCaption() As String
            Get
                Return ResourceManager.GetString("ImportButtonCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ImportedSelectionBaseName() As String
            Get
                Return ResourceManager.GetString("ImportedSelectionBaseName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ImportMergePackage() As String
            Get
                Return ResourceManager.GetString("ImportMergePackage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ImportSelectionSummary() As String
            Get
                Return ResourceManager.GetString("ImportSelectionSummary", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IsSurfaceNormalReversed() As String
            Get
                Return ResourceManager.GetString("IsSurfaceNormalReversed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IsView() As String
            Get
                Return ResourceManager.GetString("IsView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IsWork() As String
            Get
                Return ResourceManager.GetString("IsWork", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ItemCounts() As String
            Get
                Return ResourceManager.GetString("ItemCounts", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Key() As String
            Get
                Return ResourceManager.GetString("Key", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LandDepth() As String
            Get
                Return ResourceManager.GetString("LandDepth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Layer() As String
            Get
                Return ResourceManager.GetString("Layer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LayerName() As String
            Get
                Return ResourceManager.GetString("LayerName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Layers() As String
            Get
                Return ResourceManager.GetString("Layers", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LeadInPoint() As String
            Get
                Return ResourceManager.GetString("LeadInPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LeadOutPoint() As String
            Get
                Return ResourceManager.GetString("LeadOutPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Machining() As String
            Get
                Return ResourceManager.GetString("Machining", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MaterialRemoval() As String
            Get
                Return ResourceManager.GetString("MaterialRemoval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Merge() As String
            Get
                Return ResourceManager.GetString("Merge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MergeStatus() As String
            Get
                Return ResourceManager.GetString("MergeStatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Name() As String
            Get
                Return ResourceManager.GetString("Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NeedSaveDirty() As String
            Get
                Return ResourceManager.GetString("NeedSaveDirty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NeedSaveDirtyEspritEdge() As String
            Get
                Return ResourceManager.GetString("NeedSaveDirtyEspritEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NeedSaveUnsaved() As String
            Get
                Return ResourceManager.GetString("NeedSaveUnsaved", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NeedSaveUnsavedEspritEdge() As String
            Get
                Return ResourceManager.GetString("NeedSaveUnsavedEspritEdge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NumberAdditional() As String
            Get
                Return ResourceManager.GetString("NumberAdditional", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NumberStandard() As String
            Get
                Return ResourceManager.GetString("NumberStandard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Operations() As String
            Get
                Return ResourceManager.GetString("Operations", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParentKey() As String
            Get
                Return ResourceManager.GetString("ParentKey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Plane() As String
            Get
                Return ResourceManager.GetString("Plane", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PlaneName() As String
            Get
                Return ResourceManager.GetString("PlaneName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Rebuildable() As String
            Get
                Return ResourceManager.GetString("Rebuildable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReferenceCount() As String
            Get
                Return ResourceManager.GetString("ReferenceCount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RotaryClearance() As String
            Get
                Return ResourceManager.GetString("RotaryClearance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RotateType() As String
            Get
                Return ResourceManager.GetString("RotateType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RuledFeatures() As String
            Get
                Return ResourceManager.GetString("RuledFeatures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Save() As String
            Get
                Return ResourceManager.GetString("Save", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SaveFailed() As String
            Get
                Return ResourceManager.GetString("SaveFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SaveIncomplete() As String
            Get
                Return ResourceManager.GetString("SaveIncomplete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SavePromptSaveAdditional() As String
            Get
                Return ResourceManager.GetString("SavePromptSaveAdditional", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SavePromptTryAgain() As String
            Get
                Return ResourceManager.GetString("SavePromptTryAgain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SaveStock() As String
            Get
                Return ResourceManager.GetString("SaveStock", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SaveSucceeded() As String
            Get
                Return ResourceManager.GetString("SaveSucceeded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Selected() As String
            Get
                Return ResourceManager.GetString("Selected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectFileForExport() As String
            Get
                Return ResourceManager.GetString("SelectFileForExport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectFileForImport() As String
            Get
                Return ResourceManager.GetString("SelectFileForImport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectLicenseCaption() As String
            Get
                Return ResourceManager.GetString("SelectLicenseCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectLicenseMessage() As String
            Get
                Return ResourceManager.GetString("SelectLicenseMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SharpCornerMode() As String
            Get
                Return ResourceManager.GetString("SharpCornerMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ShowEMergeToolbar() As String
            Get
                Return ResourceManager.GetString("ShowEMergeToolbar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SimulationColor() As String
            Get
                Return ResourceManager.GetString("SimulationColor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SolidBodyParentTag() As String
            Get
                Return ResourceManager.GetString("SolidBodyParentTag", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SolidEntityIdentity() As String
            Get
                Return ResourceManager.GetString("SolidEntityIdentity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SolidEntityType() As String
            Get
                Return ResourceManager.GetString("SolidEntityType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SolidParentKey() As String
            Get
                Return ResourceManager.GetString("SolidParentKey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Solids() As String
            Get
                Return ResourceManager.GetString("Solids", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SpindleDirection() As String
            Get
                Return ResourceManager.GetString("SpindleDirection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StationID() As String
            Get
                Return ResourceManager.GetString("StationID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STLModels() As String
            Get
                Return ResourceManager.GetString("STLModels", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SubType() As String
            Get
                Return ResourceManager.GetString("SubType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Suppress() As String
            Get
                Return ResourceManager.GetString("Suppress", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SuppressRebuildOnModify() As String
            Get
                Return ResourceManager.GetString("SuppressRebuildOnModify", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SystemUnitMismatch() As String
            Get
                Return ResourceManager.GetString("SystemUnitMismatch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Through() As String
            Get
                Return ResourceManager.GetString("Through", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolId() As String
            Get
                Return ResourceManager.GetString("ToolId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolIds() As String
            Get
                Return ResourceManager.GetString("ToolIds", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolMaterial() As String
            Get
                Return ResourceManager.GetString("ToolMaterial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolNumber() As String
            Get
                Return ResourceManager.GetString("ToolNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolRotationX() As String
            Get
                Return ResourceManager.GetString("ToolRotationX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolRotationY() As String
            Get
                Return ResourceManager.GetString("ToolRotationY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolRotationZ() As String
            Get
                Return ResourceManager.GetString("ToolRotationZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Tools() As String
            Get
                Return ResourceManager.GetString("Tools", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolShiftX() As String
            Get
                Return ResourceManager.GetString("ToolShiftX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolShiftY() As String
            Get
                Return ResourceManager.GetString("ToolShiftY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolShiftZ() As String
            Get
                Return ResourceManager.GetString("ToolShiftZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolStyle() As String
            Get
                Return ResourceManager.GetString("ToolStyle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolUnit() As String
            Get
                Return ResourceManager.GetString("ToolUnit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TotalCounts() As String
            Get
                Return ResourceManager.GetString("TotalCounts", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureChains() As String
            Get
                Return ResourceManager.GetString("TurningFeatureChains", resourceCulture)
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

        Friend ReadOnly Property TurningFeaturePartSideType() As String
            Get
                Return ResourceManager.GetString("TurningFeaturePartSideType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TurningFeatureProfileType() As String
            Get
                Return ResourceManager.GetString("TurningFeatureProfileType", resourceCulture)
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

        Friend ReadOnly Property TurningFeatureWorkType() As String
            Get
                Return ResourceManager.GetString("TurningFeatureWorkType", resourceCulture)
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

        Friend ReadOnly Property TurretID() As String
            Get
                Return ResourceManager.GetString("TurretID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Type() As String
            Get
                Return ResourceManager.GetString("Type", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnableToOpenError() As String
            Get
                Return ResourceManager.GetString("UnableToOpenError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Ux() As String
            Get
                Return ResourceManager.GetString("Ux", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Uy() As String
            Get
                Return ResourceManager.GetString("Uy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Uz() As String
            Get
                Return ResourceManager.GetString("Uz", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Visible() As String
            Get
                Return ResourceManager.GetString("Visible", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Vx() As String
            Get
                Return ResourceManager.GetString("Vx", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Vy() As String
            Get
                Return ResourceManager.GetString("Vy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Vz() As String
            Get
                Return ResourceManager.GetString("Vz", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Wall_Allowance() As String
            Get
                Return ResourceManager.GetString("Wall Allowance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WorkCoordinateName() As String
            Get
                Return ResourceManager.GetString("WorkCoordinateName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WorkCoordinates() As String
            Get
                Return ResourceManager.GetString("WorkCoordinates", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WorkPlane() As String
            Get
                Return ResourceManager.GetString("WorkPlane", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WorkPlanes() As String
            Get
                Return ResourceManager.GetString("WorkPlanes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Wx() As String
            Get
                Return ResourceManager.GetString("Wx", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Wy() As String
            Get
                Return ResourceManager.GetString("Wy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Wz() As String
            Get
                Return ResourceManager.GetString("Wz", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property X() As String
            Get
                Return ResourceManager.GetString("X", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XOffset() As String
            Get
                Return ResourceManager.GetString("XOffset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XToolChangeLocation() As String
            Get
                Return ResourceManager.GetString("XToolChangeLocation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XToolChangeMovement() As String
            Get
                Return ResourceManager.GetString("XToolChangeMovement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Y() As String
            Get
                Return ResourceManager.GetString("Y", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property YOffset() As String
            Get
                Return ResourceManager.GetString("YOffset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property YToolChangeLocation() As String
            Get
                Return ResourceManager.GetString("YToolChangeLocation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property YToolChangeMovement() As String
            Get
                Return ResourceManager.GetString("YToolChangeMovement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Z() As String
            Get
                Return ResourceManager.GetString("Z", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZOffset() As String
            Get
                Return ResourceManager.GetString("ZOffset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZToolChangeLocation() As String
            Get
                Return ResourceManager.GetString("ZToolChangeLocation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZToolChangeMovement() As String
            Get
                Return ResourceManager.GetString("ZToolChangeMovement", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
