Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Partial Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CallaNia.EspritAddIns.Accessories.Resources", GetType(Resources).Assembly)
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
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property _Error() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("_Error", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AboutAccessoriesToolTip() As String
            Get
                Return ResourceManager.GetString("AboutAccessoriesToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AccessoriesAddInOptions16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AccessoriesAddInOptions16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AccessoriesAddInOptions32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AccessoriesAddInOptions32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AccessoriesAddInOptionsHelpString() As String
            Get
                Return ResourceManager.GetString("AccessoriesAddInOptionsHelpString", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AccessoriesAddInOptionsToolTip() As String
            Get
                Return ResourceManager.GetString("AccessoriesAddInOptionsToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AccessoriesHelp16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AccessoriesHelp16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AccessoriesHelp32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AccessoriesHelp32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AccessoriesHelpHelpString() As String
            Get
                Return ResourceManager.GetString("AccessoriesHelpHelpString", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AccessoriesHelpToolTip() As String
            Get
                Return ResourceManager.GetString("AccessoriesHelpToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AccessoriesPackHelp() As String
            Get
                Return ResourceManager.GetString("AccessoriesPackHelp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AccessoriesPrintOptions() As String
            Get
                Return ResourceManager.GetString("AccessoriesPrintOptions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AccessoriesToolbarName() As String
            Get
                Return ResourceManager.GetString("AccessoriesToolbarName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Add", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AddFolder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AddFolder", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AddInDescription() As String
            Get
                Return ResourceManager.GetString("AddInDescription", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AddInDescriptionEspritEdge() As String
            Get
                Return ResourceManager.GetString("AddInDescriptionEspritEdge", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AddInFriendlyName() As String
            Get
                Return ResourceManager.GetString("AddInFriendlyName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AddInNeedsUpdating() As String
            Get
                Return ResourceManager.GetString("AddInNeedsUpdating", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AddInNeedsUpdatingEspritEdge() As String
            Get
                Return ResourceManager.GetString("AddInNeedsUpdatingEspritEdge", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AddInNeedsUpdatingOpenVersionInformationPrompt() As String
            Get
                Return ResourceManager.GetString("AddInNeedsUpdatingOpenVersionInformationPrompt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AdvancedOperationPropertiesFolderCaption() As String
            Get
                Return ResourceManager.GetString("AdvancedOperationPropertiesFolderCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AdvancedOperationPropertiesPostCycleCode() As String
            Get
                Return ResourceManager.GetString("AdvancedOperationPropertiesPostCycleCode", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AdvancedOperationPropertiesTechnologyClassDescription() As String
            Get
                Return ResourceManager.GetString("AdvancedOperationPropertiesTechnologyClassDescription", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AdvancedOperationPropertiesTechnologyClassName() As String
            Get
                Return ResourceManager.GetString("AdvancedOperationPropertiesTechnologyClassName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AdvancedOperationPropertiesTechnologySubType() As String
            Get
                Return ResourceManager.GetString("AdvancedOperationPropertiesTechnologySubType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AdvancedOperationPropertiesTechnologyTypeName() As String
            Get
                Return ResourceManager.GetString("AdvancedOperationPropertiesTechnologyTypeName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AdvancedOperationPropertiesTechnologyTypeValue() As String
            Get
                Return ResourceManager.GetString("AdvancedOperationPropertiesTechnologyTypeValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AdvancedSortingHelpHelpString() As String
            Get
                Return ResourceManager.GetString("AdvancedSortingHelpHelpString", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AnalysisAccessoriesHelpToolTip() As String
            Get
                Return ResourceManager.GetString("AnalysisAccessoriesHelpToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AnalysisAccessoriesToolbarName() As String
            Get
                Return ResourceManager.GetString("AnalysisAccessoriesToolbarName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AnalysisCurvatureInputBaseMultiplier() As String
            Get
                Return ResourceManager.GetString("AnalysisCurvatureInputBaseMultiplier", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AnalysisCurvatureInputNumberOfSteps() As String
            Get
                Return ResourceManager.GetString("AnalysisCurvatureInputNumberOfSteps", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AutoChainCheckerTitle() As String
            Get
                Return ResourceManager.GetString("AutoChainCheckerTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BarrelToolBarrelRadiusTooSmall() As String
            Get
                Return ResourceManager.GetString("BarrelToolBarrelRadiusTooSmall", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BarrelToolCuttingLengthCannotBeZero() As String
            Get
                Return ResourceManager.GetString("BarrelToolCuttingLengthCannotBeZero", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BarrelToolCuttingLengthInsufficient() As String
            Get
                Return ResourceManager.GetString("BarrelToolCuttingLengthInsufficient", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BarrelToolDiameterCannotBeZero() As String
            Get
                Return ResourceManager.GetString("BarrelToolDiameterCannotBeZero", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BarrelToolInvalidToolGeometry() As String
            Get
                Return ResourceManager.GetString("BarrelToolInvalidToolGeometry", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BarrelToolTipRadiusTooLarge() As String
            Get
                Return ResourceManager.GetString("BarrelToolTipRadiusTooLarge", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BoundingBoxGroup16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BoundingBoxGroup16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BoundingBoxGroup32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BoundingBoxGroup32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingBoxGroupError() As String
            Get
                Return ResourceManager.GetString("BoundingBoxGroupError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingBoxGroupHelpString() As String
            Get
                Return ResourceManager.GetString("BoundingBoxGroupHelpString", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingBoxGroupToolTip() As String
            Get
                Return ResourceManager.GetString("BoundingBoxGroupToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingBoxPlaneError() As String
            Get
                Return ResourceManager.GetString("BoundingBoxPlaneError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingAccessoriesToolbarName() As String
            Get
                Return ResourceManager.GetString("BroachingAccessoriesToolbarName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingAutomaticRotaryAnglesPropertyCaption() As String
            Get
                Return ResourceManager.GetString("BroachingAutomaticRotaryAnglesPropertyCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingErrorLinearBroachToolRequired() As String
            Get
                Return ResourceManager.GetString("BroachingErrorLinearBroachToolRequired", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingErrorNoLinearBroachingTools() As String
            Get
                Return ResourceManager.GetString("BroachingErrorNoLinearBroachingTools", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingErrorNoRotaryBroachingTools() As String
            Get
                Return ResourceManager.GetString("BroachingErrorNoRotaryBroachingTools", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingErrorRotaryBroachToolRequired() As String
            Get
                Return ResourceManager.GetString("BroachingErrorRotaryBroachToolRequired", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BroachingHelp16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BroachingHelp16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BroachingHelp32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BroachingHelp32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingHelpHelpString() As String
            Get
                Return ResourceManager.GetString("BroachingHelpHelpString", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingHelpToolTip() As String
            Get
                Return ResourceManager.GetString("BroachingHelpToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingInvalidFeatureNotPlanar() As String
            Get
                Return ResourceManager.GetString("BroachingInvalidFeatureNotPlanar", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingInvalidFeatureNotPlanarToYZX() As String
            Get
                Return ResourceManager.GetString("BroachingInvalidFeatureNotPlanarToYZX", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingMultipleFeatureChainsSelected() As String
            Get
                Return ResourceManager.GetString("BroachingMultipleFeatureChainsSelected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingMultipleFeaturePtopsSelected() As String
            Get
                Return ResourceManager.GetString("BroachingMultipleFeaturePtopsSelected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingProjectFeatureToActiveWorkPlane() As String
            Get
                Return ResourceManager.GetString("BroachingProjectFeatureToActiveWorkPlane", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingPropertiesFolderCaption() As String
            Get
                Return ResourceManager.GetString("BroachingPropertiesFolderCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingTabText() As String
            Get
                Return ResourceManager.GetString("BroachingTabText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolBottomClearance() As String
            Get
                Return ResourceManager.GetString("BroachingToolBottomClearance", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolBroachType() As String
            Get
                Return ResourceManager.GetString("BroachingToolBroachType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolBroachTypeLinear() As String
            Get
                Return ResourceManager.GetString("BroachingToolBroachTypeLinear", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolBroachTypeLinearDoubleSided() As String
            Get
                Return ResourceManager.GetString("BroachingToolBroachTypeLinearDoubleSided", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolBroachTypeLinearSingleSided() As String
            Get
                Return ResourceManager.GetString("BroachingToolBroachTypeLinearSingleSided", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolBroachTypeRotary() As String
            Get
                Return ResourceManager.GetString("BroachingToolBroachTypeRotary", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolBroachTypeRotaryExternal() As String
            Get
                Return ResourceManager.GetString("BroachingToolBroachTypeRotaryExternal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolBroachTypeRotaryInternal() As String
            Get
                Return ResourceManager.GetString("BroachingToolBroachTypeRotaryInternal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolCornerRadius() As String
            Get
                Return ResourceManager.GetString("BroachingToolCornerRadius", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolCornerRadiusError() As String
            Get
                Return ResourceManager.GetString("BroachingToolCornerRadiusError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolCustomGeometryError() As String
            Get
                Return ResourceManager.GetString("BroachingToolCustomGeometryError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolDefaultToolId() As String
            Get
                Return ResourceManager.GetString("BroachingToolDefaultToolId", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolDiameterOverPoints() As String
            Get
                Return ResourceManager.GetString("BroachingToolDiameterOverPoints", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolDiamondAngle() As String
            Get
                Return ResourceManager.GetString("BroachingToolDiamondAngle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolEdgeLength() As String
            Get
                Return ResourceManager.GetString("BroachingToolEdgeLength", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolEnterOrientationAngle() As String
            Get
                Return ResourceManager.GetString("BroachingToolEnterOrientationAngle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolErrors() As String
            Get
                Return ResourceManager.GetString("BroachingToolErrors", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolGroupText() As String
            Get
                Return ResourceManager.GetString("BroachingToolGroupText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolICDiameter() As String
            Get
                Return ResourceManager.GetString("BroachingToolICDiameter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolIndexable() As String
            Get
                Return ResourceManager.GetString("BroachingToolIndexable", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolIndexableReset() As String
            Get
                Return ResourceManager.GetString("BroachingToolIndexableReset", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolIndexAngle() As String
            Get
                Return ResourceManager.GetString("BroachingToolIndexAngle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolInsertGroupText() As String
            Get
                Return ResourceManager.GetString("BroachingToolInsertGroupText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolInsertHeight() As String
            Get
                Return ResourceManager.GetString("BroachingToolInsertHeight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolInsertWidth() As String
            Get
                Return ResourceManager.GetString("BroachingToolInsertWidth", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolInvalidCustomGeometryFeature() As String
            Get
                Return ResourceManager.GetString("BroachingToolInvalidCustomGeometryFeature", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolInvalidCustomGeometryFile() As String
            Get
                Return ResourceManager.GetString("BroachingToolInvalidCustomGeometryFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolKBMError() As String
            Get
                Return ResourceManager.GetString("BroachingToolKBMError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolLinearProfileType() As String
            Get
                Return ResourceManager.GetString("BroachingToolLinearProfileType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolMaximumCutIn() As String
            Get
                Return ResourceManager.GetString("BroachingToolMaximumCutIn", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolMaximumStroke() As String
            Get
                Return ResourceManager.GetString("BroachingToolMaximumStroke", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolPlotToGraphics() As String
            Get
                Return ResourceManager.GetString("BroachingToolPlotToGraphics", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileGeometryGroupText() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileGeometryGroupText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileOrientation() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileOrientation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileOrientationCorner() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileOrientationCorner", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileOrientationEdge() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileOrientationEdge", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileType() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileTypeCustom() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileTypeCustom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileTypeDiamond() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileTypeDiamond", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileTypeHexagonal() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileTypeHexagonal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileTypeOctagonal() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileTypeOctagonal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileTypePentagonal() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileTypePentagonal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileTypeRectangular() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileTypeRectangular", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileTypeSquare() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileTypeSquare", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileTypeTorx() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileTypeTorx", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolProfileTypeTriangular() As String
            Get
                Return ResourceManager.GetString("BroachingToolProfileTypeTriangular", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolRectangleInsertLength() As String
            Get
                Return ResourceManager.GetString("BroachingToolRectangleInsertLength", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolRotaryProfileType() As String
            Get
                Return ResourceManager.GetString("BroachingToolRotaryProfileType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolSize() As String
            Get
                Return ResourceManager.GetString("BroachingToolSize", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolSizeOther() As String
            Get
                Return ResourceManager.GetString("BroachingToolSizeOther", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolStokeDirection() As String
            Get
                Return ResourceManager.GetString("BroachingToolStokeDirection", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolStokeDirectionPull() As String
            Get
                Return ResourceManager.GetString("BroachingToolStokeDirectionPull", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolStokeDirectionPush() As String
            Get
                Return ResourceManager.GetString("BroachingToolStokeDirectionPush", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolToolTip() As String
            Get
                Return ResourceManager.GetString("BroachingToolToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingToolTypeChangedWhileInUse() As String
            Get
                Return ResourceManager.GetString("BroachingToolTypeChangedWhileInUse", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingTotalDepthWarning() As String
            Get
                Return ResourceManager.GetString("BroachingTotalDepthWarning", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingValidToolNotSelected() As String
            Get
                Return ResourceManager.GetString("BroachingValidToolNotSelected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingWorkSideOfCenter() As String
            Get
                Return ResourceManager.GetString("BroachingWorkSideOfCenter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingWorkSideOfCenterDefault() As String
            Get
                Return ResourceManager.GetString("BroachingWorkSideOfCenterDefault", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BroachingWorkSideOfCenterOpposite() As String
            Get
                Return ResourceManager.GetString("BroachingWorkSideOfCenterOpposite", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BrowseFolder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BrowseFolder", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Bullets_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bullets_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Bullets_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bullets_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CenterLineDimension0() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CenterLineDimension0", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CenterLineDimension16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CenterLineDimension16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CenterLineDimension32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CenterLineDimension32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CenterLineDimensionHelpString() As String
            Get
                Return ResourceManager.GetString("CenterLineDimensionHelpString", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CenterLineDimensionPrompt() As String
            Get
                Return ResourceManager.GetString("CenterLineDimensionPrompt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CenterLineDimensionToolTip() As String
            Get
                Return ResourceManager.GetString("CenterLineDimensionToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ChangeColor16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ChangeColor16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ChangeColor32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ChangeColor32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ChangeColorHelpString() As String
            Get
                Return ResourceManager.GetString("ChangeColorHelpString", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ChangeColorToolTip() As String
            Get
                Return ResourceManager.GetString("ChangeColorToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CheckTurningMaximumRPM() As String
            Get
                Return ResourceManager.GetString("CheckTurningMaximumRPM", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CheckTurningMaximumRpmNoUpdates() As String
            Get
                Return ResourceManager.GetString("CheckTurningMaximumRpmNoUpdates", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CheckTurningMaximumRpmOperationsUpdated() As String
            Get
                Return ResourceManager.GetString("CheckTurningMaximumRpmOperationsUpdated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CloneFreeFormFeature16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CloneFreeFormFeature16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CloneFreeFormFeature32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CloneFreeFormFeature32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CloneFreeFormFeatureHelpString() As String
            Get
                Return ResourceManager.GetString("CloneFreeFormFeatureHelpString", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CloneFreeFormFeatureNoneSelected() As String
            Get
                Return ResourceManager.GetString("CloneFreeFormFeatureNoneSelected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CloneFreeFormFeatureToolTip() As String
            Get
                Return ResourceManager.GetString("CloneFreeFormFeatureToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CommandOnlyAppliesToSolidTurnMode() As String
            Get
                Return ResourceManager.GetString("CommandOnlyAppliesToSolidTurnMode", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessCreatedNewProcessFile() As String
            Get
                Return ResourceManager.GetString("ConvertProcessCreatedNewProcessFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessErrorConverting() As String
            Get
                Return ResourceManager.GetString("ConvertProcessErrorConverting", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessErrorNoConvertedTechnologiesToSave() As String
            Get
                Return ResourceManager.GetString("ConvertProcessErrorNoConvertedTechnologiesToSave", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessErrorUnableToOpenFile() As String
            Get
                Return ResourceManager.GetString("ConvertProcessErrorUnableToOpenFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ConvertProcessFileMachiningType16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ConvertProcessFileMachiningType16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ConvertProcessFileMachiningType32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ConvertProcessFileMachiningType32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessFileMachiningTypeHelpString() As String
            Get
                Return ResourceManager.GetString("ConvertProcessFileMachiningTypeHelpString", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessFileMachiningTypeToolTip() As String
            Get
                Return ResourceManager.GetString("ConvertProcessFileMachiningTypeToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessFilesCompletelyConverted() As String
            Get
                Return ResourceManager.GetString("ConvertProcessFilesCompletelyConverted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessFilesNotConverted() As String
            Get
                Return ResourceManager.GetString("ConvertProcessFilesNotConverted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessFilesPartiallyConverted() As String
            Get
                Return ResourceManager.GetString("ConvertProcessFilesPartiallyConverted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessNotConvertibleType() As String
            Get
                Return ResourceManager.GetString("ConvertProcessNotConvertibleType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessSaveConvertedFileSuffix() As String
            Get
                Return ResourceManager.GetString("ConvertProcessSaveConvertedFileSuffix", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessSavePartiallyConvertedFileSuffix() As String
            Get
                Return ResourceManager.GetString("ConvertProcessSavePartiallyConvertedFileSuffix", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessSelectPrcFile() As String
            Get
                Return ResourceManager.GetString("ConvertProcessSelectPrcFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ConvertProcessUnableToSaveConvertedProcess() As String
            Get
                Return ResourceManager.GetString("ConvertProcessUnableToSaveConvertedProcess", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CoordinateDimension16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CoordinateDimension16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CoordinateDimension32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CoordinateDimension32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CoordinateDimensionHelpString() As String
            Get
                Return ResourceManager.GetString("CoordinateDimensionHelpString", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CoordinateDimensionLocationPrompt() As String
            Get
                Return ResourceManager.GetString("CoordinateDimensionLocationPrompt", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
