Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports ESPRIT.NetApi.Ribbon
Imports EspritConstants

Partial Public Class AddInManager

#Region "Connection"

    ''' <summary>
    ''' The licence is read once from the host for the accessory bit. The commands of this add-in are
    ''' registered under its cookie by CommandUserId, and the ribbon groups are built.
    ''' </summary>
    Friend Sub New(espritApplication As Esprit.Application)
        ' The licence flag is ReadOnly and read only here, so it stays fixed for the life of this
        ' manager. Both ribbon clicks and cookie -1 commands check it before running anything.
        application = espritApplication
        licensed = ApplicationUtilities.AccessoryLicensed(licenseBit)

        ' addIn_OnCommand compares the cookie against myCookie to tell this add-in's own commands
        ' apart from ribbon commands, which arrive with cookie -1.
        addIn = application.AddIn
        myCookie = addIn.GetCookie()
        myCommands = New List(Of Integer)
        ' Each CommandUserId member is registered in enum order under its name with the prefix,
        ' for example "Accessories.ScratchCommand". The member is passed as the user id, which
        ' addIn_OnCommand casts back. The returned ids are kept so that Disconnect can delete
        ' them.
        For Each id As CommandUserId In [Enum].GetValues(GetType(CommandUserId))
            myCommands.Add(addIn.AddCommand(myCookie, id, commandPrefix & id.ToString()))
        Next

        ' These ReadOnly collections can be created only in the constructor. They must exist
        ' before RefreshRibbon, because every Add*Button call writes into them.
        allCommandButtons = New Dictionary(Of String, IRibbonItem)
        docCommandButtons = New List(Of IRibbonItem)
        helpFilePath = IO.Path.Combine(EspritRegistryUtilities.GetEspritProgFolder(), HelpFileNames.Item(HelpId.AccessoriesHelp))

        ' The pane handler goes through its guarded helper because EnableNotesEditor later removes
        ' and re-adds it. The flag keeps it from being attached twice.
        AddHandler addIn.OnCommand, AddressOf addIn_OnCommand
        AddHandler application.BeforeCommandRun, AddressOf application_BeforeCommandRun
        AddHandlerOnPaneNotifyChange()

        ' RefreshRibbon attaches the ribbon click handler, builds the groups and fills
        ' addedCommandIds. Cookie -1 commands find nothing to run until it has completed.
        RefreshRibbon()
    End Sub

    ''' <summary>
    ''' Removes the handlers, the document's managers and the ribbon groups, and deletes the
    ''' commands last, as the host asks.
    ''' </summary>
    Friend Sub Disconnect()
        ' Teardown mirrors the constructor. The ribbon handler is removed only if RefreshRibbon
        ' ever assigned the ribbon.
        RemoveHandler addIn.OnCommand, AddressOf addIn_OnCommand
        RemoveHandler application.BeforeCommandRun, AddressOf application_BeforeCommandRun
        RemoveHandlerOnPaneNotifyChange()
        If ribbon IsNot Nothing Then RemoveHandler ribbon.OnButtonClick, AddressOf ribbon_OnButtonClick

        ' ReleaseDocument clears document first. DisableNotesEditor then stores the pane order and
        ' the copy-to-properties setting without running the before-save notes write. Passing True
        ' also drops the pane reference.
        ReleaseDocument()
        DisableNotesEditor(True)

        ' Groups that were never created stay Nothing and are skipped. The beta-tester groups are
        ' an example when that setting was off during RefreshRibbon.
        If addedRibbonGroups IsNot Nothing Then
            For Each addedRibbonGroup As IRibbonGroup In addedRibbonGroups
                If addedRibbonGroup IsNot Nothing Then RibbonUtilities.RemoveGroup(addedRibbonGroup)
            Next
        End If

        ' The command ids recorded in the constructor are removed after everything that could
        ' still raise OnCommand has been detached.
        AddInUtilities.DeleteCommands(addIn, myCommands)
    End Sub

    ''' <summary>
    ''' A document is open: its buttons are enabled, its events followed and the managers the
    ''' options ask for are created for it.
    ''' </summary>
    Friend Sub SetDocument()
        ' Detaching from the previous document first means repeated calls never leave handlers or
        ' managers attached twice.
        ReleaseDocument()

        document = application.Document
        ' With no open document the buttons are not enabled, and every per-document manager stays
        ' released.
        If document Is Nothing Then Return
        graphicsCollection = document.GraphicsCollection

        ' Only buttons that were added as document-dependent are in this list. Items that do not
        ' cast to IRibbonButton are left unchanged.
        For Each item As IRibbonItem In docCommandButtons
            Dim button = TryCast(item, IRibbonButton)
            If button IsNot Nothing Then button.Enabled = True
        Next

        AddHandler document.BeforeDocumentSave, AddressOf document_BeforeDocumentSave
        AddHandler document.AfterDocumentSave, AddressOf document_AfterDocumentSave
        ' The merge handler is attached or left off according to the current option.
        ' ReleaseDocument always removes it.
        CheckStatusDefaultFilenameToFirstImportedCadFile()

        ' Each of these discards or recreates its manager according to the current settings. The
        ' same calls run again after the Options dialog closes with OK.
        CheckStatusAdvancedOperationProperties()
        CheckStatusSplitFaceAutomation()
        EnableFreeFormFeatureCopier()
        ' Both managers are created fresh for every document and disconnected by ReleaseDocument.
        diameterPropertyManager = New DiameterPropertyManager
        customParameterManager = New CustomParameterManager

        If My.Settings.EnableTurningInsertPullouts Then
            ' Unlike the managers above, the pullout manager is reused across documents and only
            ' re-pointed. ReleaseDocument does not disconnect it.
            If turningPulloutManager Is Nothing Then turningPulloutManager = New TurningPulloutManager
            turningPulloutManager.SetDocument()
        End If

        ' After the user closes the pane, userClosedNotesEditor keeps the editor off for later
        ' documents. This lasts until the Options dialog turns the tab back on.
        If My.Settings.ProjectManagerShowNotesEditorTab AndAlso Not userClosedNotesEditor Then EnableNotesEditor()

        ' Last: under Mono the lock itself (kernel32) fails and stops here.
        If Not String.IsNullOrWhiteSpace(document.FileName) Then espritDocumentLockerManager = New EspritDocumentLockerManager(application)
    End Sub

    ''' <summary>Stops following the document that was open.</summary>
    Private Sub ReleaseDocument()
        ' Without a document there is nothing to detach, so a second call does nothing.
        If document Is Nothing Then Return
        RemoveHandler document.BeforeDocumentSave, AddressOf document_BeforeDocumentSave
        RemoveHandler document.AfterDocumentSave, AddressOf document_AfterDocumentSave
        RemoveHandler document.OnDocumentMerge, AddressOf document_OnDocumentMerge
        ' splitFaceManager and turningPulloutManager are not released here, so they outlive the
        ' document.
        DisableFreeFormFeatureCopier()
        diameterPropertyManager?.Disconnect()
        customParameterManager?.Disconnect()
        customParameterManager = Nothing
        diameterPropertyManager = Nothing
        espritDocumentLockerManager?.Disconnect()
        espritDocumentLockerManager = Nothing
        If operationPropertiesManager IsNot Nothing Then
            operationPropertiesManager.Disconnect()
            operationPropertiesManager = Nothing
        End If
        ' The fields are cleared last because every handler above had to be removed from this same
        ' document object.
        document = Nothing
        graphicsCollection = Nothing
    End Sub

    ''' <summary>
    ''' The merge handler follows the option: a new document is named after the first CAD file
    ''' merged into it only while the option is on.
    ''' </summary>
    Private Sub CheckStatusDefaultFilenameToFirstImportedCadFile()
        ' The handler is removed before the conditional Add. Switching the option repeatedly
        ' therefore never stacks a second handler on the event.
        If document Is Nothing Then Return
        RemoveHandler document.OnDocumentMerge, AddressOf document_OnDocumentMerge
        If My.Settings.DefaultFilenameToFirstCadFileImported Then AddHandler document.OnDocumentMerge, AddressOf document_OnDocumentMerge
    End Sub

    Private Sub AddHandlerOnPaneNotifyChange()
        ' The flag records whether the handler is attached, so Add and Remove stay paired.
        If Not OnPaneNotifyChangeHandlerAdded Then
            AddHandler application.OnPaneNotifyChange, AddressOf application_OnPaneNotifyChange
            OnPaneNotifyChangeHandlerAdded = True
        End If
    End Sub

    Private Sub RemoveHandlerOnPaneNotifyChange()
        If OnPaneNotifyChangeHandlerAdded Then
            RemoveHandler application.OnPaneNotifyChange, AddressOf application_OnPaneNotifyChange
            OnPaneNotifyChangeHandlerAdded = False
        End If
    End Sub

#End Region

#Region "Command Dispatch"

    ''' <summary>
    ''' Runs the command of a ribbon key ("Accessories." and the command's id): every key that
    ''' RefreshRibbon registers. Other keys do nothing.
    ''' </summary>
    Private Sub RunCommand(key As String)
        ' Only the prefix is stripped, so "Accessories.SwapLayers" becomes "SwapLayers". A key
        ' without the prefix is matched as it is.
        Dim id As String = If(key.StartsWith(commandPrefix), key.Substring(commandPrefix.Length), key)

        Select Case id
            ' Accessories group
            Case "Options" : ShowOptionsDialog()
            ' The form fields are handed to ShowModelessDialog, which shows the existing dialog or
            ' a new one.
            Case "ExpressionEditor" : ModelessFormAssistant.ShowModelessDialog(expressionEditor, Nothing)
            Case "PackAndSaveAsNewName" : Accessories.PackAndSaveAsNewName()
            Case "SaveAsNewName" : Accessories.SaveAsNewName()
            Case "SaveAllProcesses" : MachiningAccessories.SaveAllProcesses()
            Case "SelectionManager" : ModelessFormAssistant.ShowModelessDialog(selectionManager, Nothing)
            Case "SelectionAssistant" : ModelessFormAssistant.ShowModelessDialog(selectionAssistant, Nothing)
            Case "VbaProjectManager"
                ' vbaProjectMgr is typed Form, so it is cast into a local for the call and the
                ' local is stored back. TryCast gives Nothing when the field is empty or holds
                ' another form type.
                Dim manager As VBAProjectManager = TryCast(vbaProjectMgr, VBAProjectManager)
                ModelessFormAssistant.ShowModelessDialog(manager, Nothing)
                vbaProjectMgr = manager
            Case "VersionInformation" : ShowVersionInformation()

            ' Help group
            Case "AccessoriesHelp" : LaunchHelp(HelpId.AccessoriesHelp)
            Case "eMergeHelp" : LaunchHelp(HelpId.eMergeHelp)
            Case "EspritFileManagerHelp" : LaunchHelp(HelpId.EspritFileManagerHelp)
            Case "MeasurePlusHelp" : LaunchHelp(HelpId.MeasurePlusHelp)
            Case "PostTestAutomationHelp" : LaunchHelp(HelpId.PostTestAutomationHelp)
            Case "SolidPropertiesHelp" : LaunchHelp(HelpId.SolidPropertiesHelp)
            ' These three help ids are shown through HelpManager topics, not through a HelpId file
            ' path.
            Case "AnalysisAccessoriesHelp", "FeatureAccessoriesHelp", "ToolingAccessoriesHelp"
                Connect.HelpManager.ShowHelpAt(id)

            ' Analysis group
            Case "BoundingBoxGroup" : AnalysisAccessories.BoundingBoxGroup()
            Case "CurvatureDisplayEvenBands" : AnalysisAccessories.CurvatureDisplayEvenBands()
            Case "CurvatureDisplayLogarithmic" : AnalysisAccessories.CurvatureDisplayLogarithmic()
            Case "ZebraDisplayRandomized" : AnalysisAccessories.ZebraDisplayRandomized()
            ' FeatureShapes and View Accessories groups
            Case "FeatureShapesDDHole" : FeatureShapesManager.DDHole()
            Case "FeatureShapesDHole" : FeatureShapesManager.DHole()
            Case "FeatureShapesPolygon" : FeatureShapesManager.Polygon()
            Case "FeatureShapesRectangle" : FeatureShapesManager.Rectangle()
            Case "FeatureShapesSlot" : FeatureShapesManager.Slot()
            Case "ShowCustomIsometricViewsDialog" : LayersAndPlanesAccessories.ShowCustomIsometricViewsDialog()
            Case "OpenAnalysisParameters" : AnalysisAccessories.OpenAnalysisParameters()
            Case "SaveAnalysisParameters" : AnalysisAccessories.SaveAnalysisParameters()

            ' Features group
            Case "CloneFreeFormFeature" : FeatureAccessories.CloneFreeFormFeatures()
            Case "MirrorFreeFormFeature"
                ' Only FreeFormFeature items of the current group are passed on. An empty group
                ' gives an empty list.
                FeatureAccessories.MirrorFreeFormFeatures(GroupUtilities.GroupToSelectionSet().OfType(Of Esprit.FreeFormFeature)().ToList())
            Case "CreateFeatureSet" : FeatureAccessories.CreateFeatureSet()
            Case "RemoveFromFeatureSet" : FeatureAccessories.RemoveFromFeatureSet()

            ' Layers & Planes group
            Case "CopyWorkPlaneToPoints" : LayersAndPlanesAccessories.CopyWorkPlaneToPoints()
            Case "SwapLayers" : LayersAndPlanesAccessories.SwapLayers()
            ' Each plane function changes document.ActivePlane in place. The returned plane is not
            ' used here.
            Case "FlipPlaneUtoVtoW" : Accessories.FlipUtoVtoW(document.ActivePlane)
            Case "FlipPlaneWtoVtoU" : Accessories.FlipWtoVtoU(document.ActivePlane)
            Case "ReverseWU" : Accessories.ReverseWU(document.ActivePlane)
            Case "ReverseWV" : Accessories.ReverseWV(document.ActivePlane)
            Case "RotatePlanePlus90" : Accessories.RotatePlanePlus90(document.ActivePlane)
            Case "RotatePlaneMinus90" : Accessories.RotatePlaneMinus90(document.ActivePlane)

            ' Tooling group
            Case "PlotCustomToolGeometry" : ToolingAccessories.TryPlotCustomToolGeometry()
            ' This calls straight into the utility with no dialog wrapper, unlike the two tooling
            ' commands around it.
            Case "RemoveUnusedTools" : ToolUtilities.RemoveUnusedTools()
            Case "ShowToolUsageDialog" : ToolingAccessories.TryShowToolUsageDialog()

            ' BetaTester groups
            Case "CenterLineDimension" : DimensioningAccessories.CenterLineDimension()
            Case "CoordinateDimension" : DimensioningAccessories.CoordinateDimension()
            Case "ModifyText" : DimensioningAccessories.ModifyText()
            Case "MoveDimensionText" : DimensioningAccessories.MoveDimensionText()
            Case "OpenDimensioningParameters" : DimensioningAccessories.OpenDimensioningParameters()
            Case "SaveDimensioningParameters" : DimensioningAccessories.SaveDimensioningParameters()
            Case "ScaleDimensioningParameters" : DimensioningAccessories.ScaleDimensioningParameters()
            Case "SplitAll" : TransformationAccessories.SplitAll()
            Case "SimpleSplit" : TransformationAccessories.SimpleSplit()
            Case "ResetArcs" : TransformationAccessories.ResetArcs()
            Case "XYSymmetry" : TransformationAccessories.XYSymmetry()
            ' About1, About2, ... (each RefreshRibbon numbers its About buttons on)
            Case Else : If key.StartsWith(commandPrefixAboutAccessories) Then ShowVersionInformation()
        End Select
    End Sub

#End Region

End Class
