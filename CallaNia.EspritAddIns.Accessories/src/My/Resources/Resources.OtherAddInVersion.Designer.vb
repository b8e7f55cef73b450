Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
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
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Automatic Chains.
        '''</summary>
        Friend ReadOnly Property AutoChainCheckerTitle() As String
            Get
                Return ResourceManager.GetString("AutoChainCheckerTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to SOLIDWORKS Accessories.
        '''</summary>
        Friend ReadOnly Property AddInFriendlyName() As String
            Get
                Return ResourceManager.GetString("AddInFriendlyName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to All ESPRIT Operation Types.
        '''</summary>
        Friend ReadOnly Property AllOperationType() As String
            Get
                Return ResourceManager.GetString("AllOperationType", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to This operation type may appear differently based on the options selected.  Please consult the documentation for its current appearance..
        '''</summary>
        Friend ReadOnly Property Appearance() As String
            Get
                Return ResourceManager.GetString("Appearance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Automatic Face on Path.
        '''</summary>
        Friend ReadOnly Property AutoFaceOnPathWizard() As String
            Get
                Return ResourceManager.GetString("AutoFaceOnPathWizard", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to BiLevel.
        '''</summary>
        Friend ReadOnly Property BiLevelOperationType() As String
            Get
                Return ResourceManager.GetString("BiLevelOperationType", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Cancel Copy/Paste.
        '''</summary>
        Friend ReadOnly Property CancelCopyPasteMenu() As String
            Get
                Return ResourceManager.GetString("CancelCopyPasteMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Clear Work Items.
        '''</summary>
        Friend ReadOnly Property ClearWorkItemsMenu() As String
            Get
                Return ResourceManager.GetString("ClearWorkItemsMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Cal&amp;culator....
        '''</summary>
        Friend ReadOnly Property CalculatorMenu() As String
            Get
                Return ResourceManager.GetString("CalculatorMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Close Notepad.
        '''</summary>
        Friend ReadOnly Property CloseNotepadMenu() As String
            Get
                Return ResourceManager.GetString("CloseNotepadMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Convert Feats To.
        '''</summary>
        Friend ReadOnly Property ConvertFeatsToMenu() As String
            Get
                Return ResourceManager.GetString("ConvertFeatsToMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Convert Levels to Geometry.
        '''</summary>
        Friend ReadOnly Property ConvertLevelsToGeometryMenu() As String
            Get
                Return ResourceManager.GetString("ConvertLevelsToGeometryMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Convert NC Program Time to Realtime.
        '''</summary>
        Friend ReadOnly Property ConvertProgramTimeToRealTimeMenu() As String
            Get
                Return ResourceManager.GetString("ConvertProgramTimeToRealTimeMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Operations Todo To XML....
        '''</summary>
        Friend ReadOnly Property ConvertTodoToXMLMenu() As String
            Get
                Return ResourceManager.GetString("ConvertTodoToXMLMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Text File To Excel?.
        '''</summary>
        Friend ReadOnly Property ConvertToExcelMenu() As String
            Get
                Return ResourceManager.GetString("ConvertToExcelMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Convert to Toolpool with Xrefs.
        '''</summary>
        Friend ReadOnly Property ConvertWspToSmp_XrefMenu() As String
            Get
                Return ResourceManager.GetString("ConvertWspToSmp_XrefMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Convert WSP to Smp with Zero Based Stock.
        '''</summary>
        Friend ReadOnly Property ConvertWspToSmp_ZeroStockMenu() As String
            Get
                Return ResourceManager.GetString("ConvertWspToSmp_ZeroStockMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Copy/Paste Machine to Stock.
        '''</summary>
        Friend ReadOnly Property CopyPasteMachineToStockMenu() As String
            Get
                Return ResourceManager.GetString("CopyPasteMachineToStockMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Tolerance is too strict a match. Creating new Point..
        '''</summary>
        Friend ReadOnly Property CreateNewPointMessage() As String
            Get
                Return ResourceManager.GetString("CreateNewPointMessage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Enable/Disable Right-Click for TechDB.
        '''</summary>
        Friend ReadOnly Property DisableTechDBContextMenu() As String
            Get
                Return ResourceManager.GetString("DisableTechDBContextMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Delete Tool-in-Toolpool Macros.
        '''</summary>
        Friend ReadOnly Property DeleteAllToolpoolMacrosMenu() As String
            Get
                Return ResourceManager.GetString("DeleteAllToolpoolMacrosMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Delete UDPs.
        '''</summary>
        Friend ReadOnly Property DeleteUDPMenu() As String
            Get
                Return ResourceManager.GetString("DeleteUDPMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Disp&amp;lay Technology Options.
        '''</summary>
        Friend ReadOnly Property DisplayTechnologyOptionsMenu() As String
            Get
                Return ResourceManager.GetString("DisplayTechnologyOptionsMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Diameter.
        '''</summary>
        Friend ReadOnly Property DiameterPropertyCaption() As String
            Get
                Return ResourceManager.GetString("DiameterPropertyCaption", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Edit Stock.
        '''</summary>
        Friend ReadOnly Property EditStockMenu() As String
            Get
                Return ResourceManager.GetString("EditStockMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Enable System Variable Modification.
        '''</summary>
        Friend ReadOnly Property EnableSysVarMenu() As String
            Get
                Return ResourceManager.GetString("EnableSysVarMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Enable Trace for Macro Writers.
        '''</summary>
        Friend ReadOnly Property EnableTraceMenu() As String
            Get
                Return ResourceManager.GetString("EnableTraceMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to End User Preferences.
        '''</summary>
        Friend ReadOnly Property EndUserPreferencesMenu() As String
            Get
                Return ResourceManager.GetString("EndUserPreferencesMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Can&apos;t erase stock because it is not a Defined or Automatic type. No actions taken..
        '''</summary>
        Friend ReadOnly Property EraseImportedStockError() As String
            Get
                Return ResourceManager.GetString("EraseImportedStockError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The file &apos;{0}&apos; is locked by another user. Do you wish to commit changes without saving?.
        '''</summary>
        Friend ReadOnly Property FileIsLockedByAnotherUserMessage() As String
            Get
                Return ResourceManager.GetString("FileIsLockedByAnotherUserMessage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Force Backplot.
        '''</summary>
        Friend ReadOnly Property ForceBackplotMenu() As String
            Get
                Return ResourceManager.GetString("ForceBackplotMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to N/A.
        '''</summary>
        Friend ReadOnly Property GroupSizeText() As String
            Get
                Return ResourceManager.GetString("GroupSizeText", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Import Layers and Mill Levels to Geometry.
        '''</summary>
        Friend ReadOnly Property ImportLayersMillLevelsToGeometryMenu() As String
            Get
                Return ResourceManager.GetString("ImportLayersMillLevelsToGeometryMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Intelligent Navigation.
        '''</summary>
        Friend ReadOnly Property IntelligentNavigationMenu() As String
            Get
                Return ResourceManager.GetString("IntelligentNavigationMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Design Prism.
        '''</summary>
        Friend ReadOnly Property LeadMenu() As String
            Get
                Return ResourceManager.GetString("LeadMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Link Current Operation to Source.
        '''</summary>
        Friend ReadOnly Property LinkCurrentOperationToSourceMenu() As String
            Get
                Return ResourceManager.GetString("LinkCurrentOperationToSourceMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Load Docking Template.
        '''</summary>
        Friend ReadOnly Property LoadDockTemplateMenu() As String
            Get
                Return ResourceManager.GetString("LoadDockTemplateMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Locked File.
        '''</summary>
        Friend ReadOnly Property LockedByAnotherUserDlg() As String
            Get
                Return ResourceManager.GetString("LockedByAnotherUserDlg", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The file &apos;{0}&apos; is locked by another user. Do you wish to open it read only?.
        '''</summary>
        Friend ReadOnly Property LockedReadOnlyPrompt() As String
            Get
                Return ResourceManager.GetString("LockedReadOnlyPrompt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Make Blend Tool Assembly.
        '''</summary>
        Friend ReadOnly Property MakeBlendToolAssemblyMenu() As String
            Get
                Return ResourceManager.GetString("MakeBlendToolAssemblyMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Make Solid Rail Assembly.
        '''</summary>
        Friend ReadOnly Property MakeSolidRailAssemblyMenu() As String
            Get
                Return ResourceManager.GetString("MakeSolidRailAssemblyMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Select Feature Chains.
        '''</summary>
        Friend ReadOnly Property ManageChainsMenu() As String
            Get
                Return ResourceManager.GetString("ManageChainsMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Manage References.
        '''</summary>
        Friend ReadOnly Property ManageReferencesMenu() As String
            Get
                Return ResourceManager.GetString("ManageReferencesMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Manage Tools.
        '''</summary>
        Friend ReadOnly Property ManageToolsMenu() As String
            Get
                Return ResourceManager.GetString("ManageToolsMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Manage Tool with Geometry.
        '''</summary>
        Friend ReadOnly Property ManageToolWithGeometryMenu() As String
            Get
                Return ResourceManager.GetString("ManageToolWithGeometryMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Match Chains to Named Points....
        '''</summary>
        Friend ReadOnly Property MatchFeatureChainsMenu() As String
            Get
                Return ResourceManager.GetString("MatchFeatureChainsMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Measure From.
        '''</summary>
        Friend ReadOnly Property MeasureFromMenu() As String
            Get
                Return ResourceManager.GetString("MeasureFromMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Measure Until.
        '''</summary>
        Friend ReadOnly Property MeasureUntilMenu() As String
            Get
                Return ResourceManager.GetString("MeasureUntilMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Mill Text.
        '''</summary>
        Friend ReadOnly Property MillTextWizard() As String
            Get
                Return ResourceManager.GetString("MillTextWizard", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Move Feature Start.
        '''</summary>
        Friend ReadOnly Property MoveFeatureStartMenu() As String
            Get
                Return ResourceManager.GetString("MoveFeatureStartMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Move GeomOp Tool Positions.
        '''</summary>
        Friend ReadOnly Property MoveGeomOpToolPositionMenu() As String
            Get
                Return ResourceManager.GetString("MoveGeomOpToolPositionMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Navigate to Todo Operation.
        '''</summary>
        Friend ReadOnly Property NavigateToOpMenu() As String
            Get
                Return ResourceManager.GetString("NavigateToOpMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to NC Compare.
        '''</summary>
        Friend ReadOnly Property NCCompareMenu() As String
            Get
                Return ResourceManager.GetString("NCCompareMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Notepad.
        '''</summary>
        Friend ReadOnly Property NotepadMenu() As String
            Get
                Return ResourceManager.GetString("NotepadMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to OK.
        '''</summary>
        Friend ReadOnly Property OK() As String
            Get
                Return ResourceManager.GetString("OK", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property OldAutoChainConfirmationMessage1() As String
            Get
                Return ResourceManager.GetString("OldAutoChainConfirmationMessage1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property OldAutoChainConfirmationMessage2() As String
            Get
                Return ResourceManager.GetString("OldAutoChainConfirmationMessage2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property OldAutoChainConfirmationMessage3() As String
            Get
                Return ResourceManager.GetString("OldAutoChainConfirmationMessage3", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Operation Finder.
        '''</summary>
        Friend ReadOnly Property OperationFinderMenu() As String
            Get
                Return ResourceManager.GetString("OperationFinderMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Operation Params.
        '''</summary>
        Friend ReadOnly Property OperationParamsColumn() As String
            Get
                Return ResourceManager.GetString("OperationParamsColumn", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Options.
        '''</summary>
        Friend ReadOnly Property OptionsMenu() As String
            Get
                Return ResourceManager.GetString("OptionsMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to List points on chains...\r\n\r\nTolerance: {0}\r\nStartpoint tolerance: {1}\r\n\r\nOnly list coincident points..
        '''</summary>
        Friend ReadOnly Property PointListDescription() As String
            Get
                Return ResourceManager.GetString("PointListDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Point List....
        '''</summary>
        Friend ReadOnly Property PointListMenu() As String
            Get
                Return ResourceManager.GetString("PointListMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Preselect NC Code.
        '''</summary>
        Friend ReadOnly Property PreselectNCMenu() As String
            Get
                Return ResourceManager.GetString("PreselectNCMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Relimit Surfaces.
        '''</summary>
        Friend ReadOnly Property RelimitSurfacesMenu() As String
            Get
                Return ResourceManager.GetString("RelimitSurfacesMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Remember Origin.
        '''</summary>
        Friend ReadOnly Property RememberOriginMenu() As String
            Get
                Return ResourceManager.GetString("RememberOriginMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Remove All Path Tolerance Messages.
        '''</summary>
        Friend ReadOnly Property RemoveAllPathToleranceMenu() As String
            Get
                Return ResourceManager.GetString("RemoveAllPathToleranceMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string that describes removing Esprit Annex from the helper registry without affecting the main ESPRIT registry entries.
        '''</summary>
        Friend ReadOnly Property RemoveESPRITAnnexRegistryDescription() As String
            Get
                Return ResourceManager.GetString("RemoveESPRITAnnexRegistryDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Remove ESPRIT Annex Registry only....
        '''</summary>
        Friend ReadOnly Property RemoveESPRITAnnexRegistryMenu() As String
            Get
                Return ResourceManager.GetString("RemoveESPRITAnnexRegistryMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Removes most ESPRIT entries in Machine registry and Shared User data..
        '''</summary>
        Friend ReadOnly Property RemoveMachineRegistryAndSettingsMenuDescription() As String
            Get
                Return ResourceManager.GetString("RemoveMachineRegistryAndSettingsMenuDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Remove Machine Registry and Settings....
        '''</summary>
        Friend ReadOnly Property RemoveMachineRegistryAndSettingsMenu() As String
            Get
                Return ResourceManager.GetString("RemoveMachineRegistryAndSettingsMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Removes most ESPRIT registry keys in current Designer&apos;s User registry..
        '''</summary>
        Friend ReadOnly Property RemoveUserRegistryMenuDescription() As String
            Get
                Return ResourceManager.GetString("RemoveUserRegistryMenuDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Remove User Registry....
        '''</summary>
        Friend ReadOnly Property RemoveUserRegistryMenu() As String
            Get
                Return ResourceManager.GetString("RemoveUserRegistryMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Rename Stock with Document Name.
        '''</summary>
        Friend ReadOnly Property RenameStockMenu() As String
            Get
                Return ResourceManager.GetString("RenameStockMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Report Output to Spreadsheet.
        '''</summary>
        Friend ReadOnly Property ReportToExcelMenu() As String
            Get
                Return ResourceManager.GetString("ReportToExcelMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Restore Menubars.
        '''</summary>
        Friend ReadOnly Property RestoreMenubarsMenu() As String
            Get
                Return ResourceManager.GetString("RestoreMenubarsMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Save Docking Template.
        '''</summary>
        Friend ReadOnly Property SaveDockTemplateMenu() As String
            Get
                Return ResourceManager.GetString("SaveDockTemplateMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to &lt;Select an Operation Type&gt;.
        '''</summary>
        Friend ReadOnly Property SelectOpMenu() As String
            Get
                Return ResourceManager.GetString("SelectOpMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Set All Chains Feed Rate.
        '''</summary>
        Friend ReadOnly Property SetAllChainsFeedrateMenu() As String
            Get
                Return ResourceManager.GetString("SetAllChainsFeedrateMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Set Automatic Naming....
        '''</summary>
        Friend ReadOnly Property SetAutomaticNamingTechDBMenu() As String
            Get
                Return ResourceManager.GetString("SetAutomaticNamingTechDBMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Set Default Naming....
        '''</summary>
        Friend ReadOnly Property SetDefaultNamingTechDBMenu() As String
            Get
                Return ResourceManager.GetString("SetDefaultNamingTechDBMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Set Feature Chain Feed Rate.
        '''</summary>
        Friend ReadOnly Property SetFeaturechainFeedrateMenu() As String
            Get
                Return ResourceManager.GetString("SetFeaturechainFeedrateMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Set Manual Naming....
        '''</summary>
        Friend ReadOnly Property SetManualNamingTechDBMenu() As String
            Get
                Return ResourceManager.GetString("SetManualNamingTechDBMenu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property UnableToUnlockFileForWriting() As String
            Get
                Return ResourceManager.GetString("UnableToUnlockFileForWriting", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property UnableToUnlockFileForWritingToNetwork() As String
            Get
                Return ResourceManager.GetString("UnableToUnlockFileForWritingToNetwork", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The end result was unable to produce a stock size that meets your tolerance requirements. An automatic stock can&apos;t be created..
        '''</summary>
        Friend ReadOnly Property WsptoSMPinvalidTolerance() As String
            Get
                Return ResourceManager.GetString("WsptoSMPinvalidTolerance", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
