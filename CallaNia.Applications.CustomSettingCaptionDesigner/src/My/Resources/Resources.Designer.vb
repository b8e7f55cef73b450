Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CallaNia.Applications.CustomSettingCaptionDesigner.Resources", GetType(Resources).Assembly)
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
        
        Friend ReadOnly Property AddTechnologyTypeGroup() As String
            Get
                Return ResourceManager.GetString("AddTechnologyTypeGroup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property All() As String
            Get
                Return ResourceManager.GetString("All", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AllOperations() As String
            Get
                Return ResourceManager.GetString("AllOperations", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AllTools() As String
            Get
                Return ResourceManager.GetString("AllTools", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AssignedTo() As String
            Get
                Return ResourceManager.GetString("AssignedTo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AssignmentFailed() As String
            Get
                Return ResourceManager.GetString("AssignmentFailed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AssignmentSuccessful() As String
            Get
                Return ResourceManager.GetString("AssignmentSuccessful", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CommonMachiningSolidMill() As String
            Get
                Return ResourceManager.GetString("CommonMachiningSolidMill", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CommonMachiningSolidTurn() As String
            Get
                Return ResourceManager.GetString("CommonMachiningSolidTurn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CommonMachiningSolidWire() As String
            Get
                Return ResourceManager.GetString("CommonMachiningSolidWire", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConfirmDelete() As String
            Get
                Return ResourceManager.GetString("ConfirmDelete", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CustomCaptions() As String
            Get
                Return ResourceManager.GetString("CustomCaptions", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CustomCaptionsDefaultGroup() As String
            Get
                Return ResourceManager.GetString("CustomCaptionsDefaultGroup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CustomSettingCaptionDesigner() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("CustomSettingCaptionDesigner", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property CustomSettingCaptionDesignerTitle() As String
            Get
                Return ResourceManager.GetString("CustomSettingCaptionDesignerTitle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DataFolder() As String
            Get
                Return ResourceManager.GetString("DataFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DataFolderNotFound() As String
            Get
                Return ResourceManager.GetString("DataFolderNotFound", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DefaultGroupAlreadyExistsCaption() As String
            Get
                Return ResourceManager.GetString("DefaultGroupAlreadyExistsCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DefaultGroupAlreadyExistsMessage() As String
            Get
                Return ResourceManager.GetString("DefaultGroupAlreadyExistsMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeleteGroup() As String
            Get
                Return ResourceManager.GetString("DeleteGroup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EditGroup() As String
            Get
                Return ResourceManager.GetString("EditGroup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EnterGroupName() As String
            Get
                Return ResourceManager.GetString("EnterGroupName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EspritIsNotRunning() As String
            Get
                Return ResourceManager.GetString("EspritIsNotRunning", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GroupExists() As String
            Get
                Return ResourceManager.GetString("GroupExists", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageBulgarian() As String
            Get
                Return ResourceManager.GetString("LanguageBulgarian", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageChinesePrc() As String
            Get
                Return ResourceManager.GetString("LanguageChinesePrc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageChineseTaiwan() As String
            Get
                Return ResourceManager.GetString("LanguageChineseTaiwan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageCzech() As String
            Get
                Return ResourceManager.GetString("LanguageCzech", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageDutchNetherlands() As String
            Get
                Return ResourceManager.GetString("LanguageDutchNetherlands", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageEnglish() As String
            Get
                Return ResourceManager.GetString("LanguageEnglish", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageFrench() As String
            Get
                Return ResourceManager.GetString("LanguageFrench", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageGerman() As String
            Get
                Return ResourceManager.GetString("LanguageGerman", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageHungarian() As String
            Get
                Return ResourceManager.GetString("LanguageHungarian", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageItalian() As String
            Get
                Return ResourceManager.GetString("LanguageItalian", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageJapanese() As String
            Get
                Return ResourceManager.GetString("LanguageJapanese", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageKorean() As String
            Get
                Return ResourceManager.GetString("LanguageKorean", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguagePolish() As String
            Get
                Return ResourceManager.GetString("LanguagePolish", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguagePortugueseBrazil() As String
            Get
                Return ResourceManager.GetString("LanguagePortugueseBrazil", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageRussian() As String
            Get
                Return ResourceManager.GetString("LanguageRussian", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageSpanish() As String
            Get
                Return ResourceManager.GetString("LanguageSpanish", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageSwedish() As String
            Get
                Return ResourceManager.GetString("LanguageSwedish", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LanguageTurkish() As String
            Get
                Return ResourceManager.GetString("LanguageTurkish", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LegacyFormatXmlFileDetectedCaption() As String
            Get
                Return ResourceManager.GetString("LegacyFormatXmlFileDetectedCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LegacyFormatXmlFileDetectedError() As String
            Get
                Return ResourceManager.GetString("LegacyFormatXmlFileDetectedError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LegacyFormatXmlFileDetectedMessage() As String
            Get
                Return ResourceManager.GetString("LegacyFormatXmlFileDetectedMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MachiningModeNotSetCaption() As String
            Get
                Return ResourceManager.GetString("MachiningModeNotSetCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MachiningModeNotSetMessage() As String
            Get
                Return ResourceManager.GetString("MachiningModeNotSetMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MakeDefaultGroupCaption() As String
            Get
                Return ResourceManager.GetString("MakeDefaultGroupCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MakeDefaultGroupMessage() As String
            Get
                Return ResourceManager.GetString("MakeDefaultGroupMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MillingTools() As String
            Get
                Return ResourceManager.GetString("MillingTools", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MultipleEspritsRunning() As String
            Get
                Return ResourceManager.GetString("MultipleEspritsRunning", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MustStartEsprit() As String
            Get
                Return ResourceManager.GetString("MustStartEsprit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NewScheme() As String
            Get
                Return ResourceManager.GetString("NewScheme", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoEspritDocumentCaption() As String
            Get
                Return ResourceManager.GetString("NoEspritDocumentCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoEspritDocumentMessage() As String
            Get
                Return ResourceManager.GetString("NoEspritDocumentMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OpenCustomSettingCaptionsScheme() As String
            Get
                Return ResourceManager.GetString("OpenCustomSettingCaptionsScheme", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SaveChangesCaption() As String
            Get
                Return ResourceManager.GetString("SaveChangesCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SaveChangesMessage() As String
            Get
                Return ResourceManager.GetString("SaveChangesMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SaveCustomSettingCaptionsScheme() As String
            Get
                Return ResourceManager.GetString("SaveCustomSettingCaptionsScheme", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SaveSchemeSelectMachineProject() As String
            Get
                Return ResourceManager.GetString("SaveSchemeSelectMachineProject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidMill() As String
            Get
                Return ResourceManager.GetString("SolidMill", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidMillAndSolidMillTurn() As String
            Get
                Return ResourceManager.GetString("SolidMillAndSolidMillTurn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidMillFreeForm() As String
            Get
                Return ResourceManager.GetString("SolidMillFreeForm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidMillMold() As String
            Get
                Return ResourceManager.GetString("SolidMillMold", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidMillMold5Axis() As String
            Get
                Return ResourceManager.GetString("SolidMillMold5Axis", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidMillProduction() As String
            Get
                Return ResourceManager.GetString("SolidMillProduction", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidMillTraditional() As String
            Get
                Return ResourceManager.GetString("SolidMillTraditional", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidMillTurn() As String
            Get
                Return ResourceManager.GetString("SolidMillTurn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidMillTurnFreeForm() As String
            Get
                Return ResourceManager.GetString("SolidMillTurnFreeForm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidMillTurnMold() As String
            Get
                Return ResourceManager.GetString("SolidMillTurnMold", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidMillTurnMold5Axis() As String
            Get
                Return ResourceManager.GetString("SolidMillTurnMold5Axis", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidMillTurnTraditionalAndProduction() As String
            Get
                Return ResourceManager.GetString("SolidMillTurnTraditionalAndProduction", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidMold() As String
            Get
                Return ResourceManager.GetString("SolidMold", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidTurn() As String
            Get
                Return ResourceManager.GetString("SolidTurn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidTurnAndSolidMillTurn() As String
            Get
                Return ResourceManager.GetString("SolidTurnAndSolidMillTurn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWire() As String
            Get
                Return ResourceManager.GetString("SolidWire", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireAgie() As String
            Get
                Return ResourceManager.GetString("SolidWireAgie", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireAgieVision() As String
            Get
                Return ResourceManager.GetString("SolidWireAgieVision", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireCharmilles() As String
            Get
                Return ResourceManager.GetString("SolidWireCharmilles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireCharmillesFanuc() As String
            Get
                Return ResourceManager.GetString("SolidWireCharmillesFanuc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireCharmillesMillennium() As String
            Get
                Return ResourceManager.GetString("SolidWireCharmillesMillennium", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireCharmillesOrange() As String
            Get
                Return ResourceManager.GetString("SolidWireCharmillesOrange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireFanuc() As String
            Get
                Return ResourceManager.GetString("SolidWireFanuc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireGeneric() As String
            Get
                Return ResourceManager.GetString("SolidWireGeneric", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireGold() As String
            Get
                Return ResourceManager.GetString("SolidWireGold", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireMakino() As String
            Get
                Return ResourceManager.GetString("SolidWireMakino", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireMitsubishi() As String
            Get
                Return ResourceManager.GetString("SolidWireMitsubishi", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireOnaArionAricut() As String
            Get
                Return ResourceManager.GetString("SolidWireOnaArionAricut", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireOnaPrima() As String
            Get
                Return ResourceManager.GetString("SolidWireOnaPrima", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWirePartSetup() As String
            Get
                Return ResourceManager.GetString("SolidWirePartSetup", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWirePlatinum() As String
            Get
                Return ResourceManager.GetString("SolidWirePlatinum", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SolidWireSodick() As String
            Get
                Return ResourceManager.GetString("SolidWireSodick", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TechnologyGroupEditor() As String
            Get
                Return ResourceManager.GetString("TechnologyGroupEditor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TurningTools() As String
            Get
                Return ResourceManager.GetString("TurningTools", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UnableToDisplayTechnology() As String
            Get
                Return ResourceManager.GetString("UnableToDisplayTechnology", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UnableToGenerateXmlOutput() As String
            Get
                Return ResourceManager.GetString("UnableToGenerateXmlOutput", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UnableToReadFile() As String
            Get
                Return ResourceManager.GetString("UnableToReadFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UnableToWriteToSelectedFile() As String
            Get
                Return ResourceManager.GetString("UnableToWriteToSelectedFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property WarningCaption() As String
            Get
                Return ResourceManager.GetString("WarningCaption", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
