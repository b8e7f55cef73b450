Option Strict On
Option Explicit On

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
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property AccessoriesTabCaption() As String
            Get
                Return ResourceManager.GetString("AccessoriesTabCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AddInsTabCaption() As String
            Get
                Return ResourceManager.GetString("AddInsTabCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AllAutomationCadFileTypes() As String
            Get
                Return ResourceManager.GetString("AllAutomationCadFileTypes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AutomationTabCaption() As String
            Get
                Return ResourceManager.GetString("AutomationTabCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeAcisFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeAcisFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeCatiaV4Files() As String
            Get
                Return ResourceManager.GetString("CadFileTypeCatiaV4Files", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeCatiaV5Files() As String
            Get
                Return ResourceManager.GetString("CadFileTypeCatiaV5Files", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeCatiaV6Files() As String
            Get
                Return ResourceManager.GetString("CadFileTypeCatiaV6Files", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeCgrFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeCgrFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeDesignerFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeDesignerFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeDwgFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeDwgFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeDxfFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeDxfFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeIgesFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeIgesFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeInventorFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeInventorFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeJtFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeJtFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeKompasFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeKompasFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeParasolidFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeParasolidFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypePtcCreoFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypePtcCreoFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeSiemensNxFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeSiemensNxFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeSolidEdgeFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeSolidEdgeFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeSolidWorksFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeSolidWorksFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeStepFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeStepFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeStlFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeStlFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeThreeDMFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeThreeDMFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeThreeDPdfFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeThreeDPdfFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeVisiFiles() As String
            Get
                Return ResourceManager.GetString("CadFileTypeVisiFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CadFileTypeWaveFront() As String
            Get
                Return ResourceManager.GetString("CadFileTypeWaveFront", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CloneName() As String
            Get
                Return ResourceManager.GetString("CloneName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopyName() As String
            Get
                Return ResourceManager.GetString("CopyName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopyNameWithCount() As String
            Get
                Return ResourceManager.GetString("CopyNameWithCount", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DraftConicFeaturesDefaultName() As String
            Get
                Return ResourceManager.GetString("DraftConicFeaturesDefaultName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DuplicatedName() As String
            Get
                Return ResourceManager.GetString("DuplicatedName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ESPRIT_EDGE_Release() As String
            Get
                Return ResourceManager.GetString("ESPRIT_EDGE_Release", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ESPRIT_EDGE_Version() As String
            Get
                Return ResourceManager.GetString("ESPRIT_EDGE_Version", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EventWindowDefaultCategoryError() As String
            Get
                Return ResourceManager.GetString("EventWindowDefaultCategoryError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EventWindowDefaultCategoryInformation() As String
            Get
                Return ResourceManager.GetString("EventWindowDefaultCategoryInformation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EventWindowDefaultCategoryWarning() As String
            Get
                Return ResourceManager.GetString("EventWindowDefaultCategoryWarning", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FeatureId() As String
            Get
                Return ResourceManager.GetString("FeatureId", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FeatureName() As String
            Get
                Return ResourceManager.GetString("FeatureName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MemberDoesNotExistError() As String
            Get
                Return ResourceManager.GetString("MemberDoesNotExistError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MillCutOff() As String
            Get
                Return ResourceManager.GetString("MillCutOff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MillCutOff16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MillCutOff16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MillCutOff32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MillCutOff32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MillCutOffClearExisting() As String
            Get
                Return ResourceManager.GetString("MillCutOffClearExisting", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MillCutOffClickHelpButton() As String
            Get
                Return ResourceManager.GetString("MillCutOffClickHelpButton", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MillCutOffFlagSelected() As String
            Get
                Return ResourceManager.GetString("MillCutOffFlagSelected", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MillCutOffIncompatibleTechnology() As String
            Get
                Return ResourceManager.GetString("MillCutOffIncompatibleTechnology", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MillCutOffNoSelection() As String
            Get
                Return ResourceManager.GetString("MillCutOffNoSelection", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NotLicensedCaption() As String
            Get
                Return ResourceManager.GetString("NotLicensedCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NotLicensedMessage() As String
            Get
                Return ResourceManager.GetString("NotLicensedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NotLicensedMessageEspritEdge() As String
            Get
                Return ResourceManager.GetString("NotLicensedMessageEspritEdge", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OperationNumberAndName() As String
            Get
                Return ResourceManager.GetString("OperationNumberAndName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RuledFeaturesDefaultName() As String
            Get
                Return ResourceManager.GetString("RuledFeaturesDefaultName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidEntityUtilities_EdgeTypeNotSupported() As String
            Get
                Return ResourceManager.GetString("SolidEntityUtilities_EdgeTypeNotSupported", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SubSpindleWorkPlaneDefaultName() As String
            Get
                Return ResourceManager.GetString("SubSpindleWorkPlaneDefaultName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TechPageCustomTabSettingsText() As String
            Get
                Return ResourceManager.GetString("TechPageCustomTabSettingsText", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TechPageCustomTabText() As String
            Get
                Return ResourceManager.GetString("TechPageCustomTabText", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VersionInformation16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VersionInformation16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property VersionInformation32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VersionInformation32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property VersionInformationAddInVersion() As String
            Get
                Return ResourceManager.GetString("VersionInformationAddInVersion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VersionInformationCheckForUpdates() As String
            Get
                Return ResourceManager.GetString("VersionInformationCheckForUpdates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VersionInformationESPRITVersion() As String
            Get
                Return ResourceManager.GetString("VersionInformationESPRITVersion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VersionInformationHelpString() As String
            Get
                Return ResourceManager.GetString("VersionInformationHelpString", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VersionInformationToolTip() As String
            Get
                Return ResourceManager.GetString("VersionInformationToolTip", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
