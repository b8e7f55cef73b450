Public Class ProfileThreadingManager

#Region "Constants and declarations"

    ''' <summary>
    ''' Technology type passed to CreateTechnology, compared in IsProfileThreading and used as the
    ''' key when registering icons.
    ''' </summary>
    Private Const profileThreadingTechType As EspritConstants.espTechnologyType = 180

    ''' <summary>
    ''' Document used for undo transactions, opening the technology editor, encoding the feature
    ''' geometry and refreshing the display.
    ''' </summary>
    Private document As Esprit.Document
    Private graphicsCollection As Esprit.GraphicsCollection

    Private group As Esprit.Group
    Private editedOperation As Esprit.PartOperation
    ''' <summary>
    ''' Holds the operation and feature pairs only between a group delete answered with No and the
    ''' next group_OnChanged; it is Nothing at all other times, which is how group_OnChanged knows
    ''' whether to re-group features.
    ''' </summary>
    Private elementsInUse As Dictionary(Of Esprit.PartOperation, Esprit.FeatureChain)
    ''' <summary>
    ''' Source collection scanned by GetElementsInUse for operations that reference a profile
    ''' feature.
    ''' </summary>
    Private operations As Esprit.PartOperations
    ''' <summary>
    ''' The technology being edited: OnCustomizeGui and OnGetCustomEnumValues act only on
    ''' technologies of its type and subtype, and GetReal, SetParameterValue and ToolId_OnModify
    ''' read and write it.
    ''' </summary>
    Private editedTechnology As EspritTechnology.Technology
    Private editCancelled As Boolean
    ''' <summary>
    ''' True for the rough-and-finish operation and False for the finish-only one; it picks the
    ''' validator, which page items are added and how NumberOfFinishPasses, TypeOfWork and step-over
    ''' changes are handled.
    ''' </summary>
    Private editedTechIsStandardOp As Boolean
    ''' <summary>
    ''' Passed as updateParameters to ToolId_OnModify from SetInitialDefaults, so tool-derived
    ''' values are pushed into the technology only while a new operation is being created.
    ''' </summary>
    Private newOperation As Boolean
    ''' <summary>
    ''' Nothing means no retry was asked for; CreateNewOperation clears it before editing, creates
    ''' the operation only if it is still Nothing afterwards, and starts the edit again only when it
    ''' holds True.
    ''' </summary>
    Private retryEdit As Boolean?
    Private kbmParameterManager As AnnexLibraries.EspritAnnex.KBMParameterManager
    ''' <summary>
    ''' Used for programmatic value changes inside the modify handlers, such as reverting a rejected
    ''' entry or writing a derived value.
    ''' </summary>
    Private parameterEventManager As AnnexLibraries.EspritAnnex.ParameterEventManager
    ''' <summary>
    ''' Feature facts filled in ByRef by the rough or finish FeatureIsValid call: minimum lead,
    ''' maximum thread depth, type of work, crest and root. Nothing means no valid profile feature
    ''' is selected, and the lead, depth and type-of-work limits then stop applying.
    ''' </summary>
    Private profileFeatureData As ProfileThreadingFeatureBase
    ''' <summary>
    ''' Recomputed from the spindle id through GetSpindleSideLeft and passed to both feature
    ''' validators.
    ''' </summary>
    Private spindleSideLeft As Boolean
    Private technologyUtility As EspritTechnology.TechnologyUtility
    ''' <summary>
    ''' Filled in ByRef by ToolExists with the selected tool's technology; its width parameters feed
    ''' toolWidth.
    ''' </summary>
    Private toolTech As EspritTechnology.Technology
    ''' <summary>
    ''' Width of the selected tool, used to convert between the absolute maximum step-over and the
    ''' percent-of-width value; Nothing when the tool id matches no tool.
    ''' </summary>
    Private toolWidth As Double?


#Region "Parameters"

    ''' <summary>
    ''' Technology parameters read and written by the _OnModify handlers below, which keep dependent
    ''' values, limits and visibility in step.
    ''' </summary>
    Private BackClearanceAngle As EspritTechnology.Parameter
    Private CollisionDetection As EspritTechnology.Parameter
    Private ControlEdgeShift As EspritTechnology.Parameter
    Private FirstDepth As EspritTechnology.Parameter
    Private FinishDirection As EspritTechnology.Parameter
    Private FinishMode As EspritTechnology.Parameter
    Private FinishStepAlong As EspritTechnology.Parameter
    Private FrontClearanceAngle As EspritTechnology.Parameter
    Private FullEngagePeckIncrement As EspritTechnology.Parameter
    Private LeadInType As EspritTechnology.Parameter
    Private LeadOutType As EspritTechnology.Parameter
    Private LeadValue As EspritTechnology.Parameter
    Private MajorDiameter As EspritTechnology.Parameter
    Private MinorDiameter As EspritTechnology.Parameter
    Private MaximumStepOver As EspritTechnology.Parameter
    Private MaximumStepPercentOfWidth As EspritTechnology.Parameter
    Private MinimumDepthOfCut As EspritTechnology.Parameter
    Private NumberOfFinishPasses As EspritTechnology.Parameter
    Private PassesEndMode As EspritTechnology.Parameter
    Private ProfileFeatureSelection As EspritTechnology.Parameter
    Private RoughDepthVariation As EspritTechnology.Parameter
    Private RoughingDirection As EspritTechnology.Parameter
    Private RoughPasses As EspritTechnology.Parameter
    Private StockForFinish As EspritTechnology.Parameter
    Private SpindleId As EspritTechnology.Parameter
    Private ThreadDepth As EspritTechnology.Parameter
    Private ToolBlend As EspritTechnology.Parameter
    Private ToolId As EspritTechnology.Parameter
    Private TotalThreadLeads As EspritTechnology.Parameter
    Private TotalThreadLength As EspritTechnology.Parameter
    Private TypeOfWork As EspritTechnology.Parameter
    Private UndercuttingMode As EspritTechnology.Parameter

#End Region

    ''' <summary>
    ''' Last lead-in and lead-out types that were not chamfer, used by LeadInOut_OnModify to undo a
    ''' chamfer choice.
    ''' </summary>
    Private previousLeadInType As EspritConstants.espThreadLeadType1?
    Private previousLeadOutType As EspritConstants.espThreadLeadType1?
    ''' <summary>
    ''' Last accepted lead; TotalThreadLeads_OnModify and TotalThreadLength_OnModify multiply or
    ''' divide by it to keep leads and length consistent.
    ''' </summary>
    Private previousLeadValue As Double

    'The value for _IsLicensed will be maintained thru the Esprit session. The level the user is licensed at can change only if eShop is open.
    'The assumption is that the user cannot open eShop with Esprit running.
    'If the user is not licensed, the user can open or close eShop with Esprit running. Therefore, we need to check if the user is licensed
    'each time the user enters the add-in and no license is found. When a license is found, the value is saved and not checked again.
    'Since a license cannot be turned off "on the fly" there isn't any point in checking it again after a license has been found.
    Private Shared _IsLicensed As Boolean
    ''' <summary>
    ''' Shared, so the security layer is initialized at most once per session, however many times
    ''' IsLicensed is called.
    ''' </summary>
    Private Shared securityInitialized As Boolean
    ''' <summary>
    ''' Cache for NotLicensedMessage, built on first read.
    ''' </summary>
    Private Shared _NotLicensedMessage As String

    ' two part fix to keep toolpath from re-creating when undo last Profile Threading feature
    Private afterGroupDelete As Boolean
    ''' <summary>
    ''' Keeps RegisterIcons from registering the two icons more than once per instance.
    ''' </summary>
    Private iconsRegistered As Boolean

#End Region

    ''' <summary>
    ''' Tries the accessory licence first and then the security licence manager, initializing that
    ''' manager once per session before asking it. A True result stays in the shared field, so later
    ''' calls return at once, while a False result is rechecked on every call.
    ''' </summary>
    Public Shared Function IsLicensed() As Boolean

        If Not _IsLicensed Then
            _IsLicensed = AnnexLibraries.EspritAnnex.ApplicationUtilities.AccessoryLicensed(AnnexLibraries.EspritAnnex.LicensedAccessory.ProfileThreading)
        End If

        If Not _IsLicensed Then

            If Not securityInitialized Then
                AnnexLibraries.SecurityAnnex.LicenseManagerProvider.EspritAddInSecurity.Initialize(My.Resources.Culture,
                    AnnexLibraries.EspritAddIn.Application.HWND)
                securityInitialized = True
            End If

            If Not _IsLicensed Then
                _IsLicensed = AnnexLibraries.SecurityAnnex.LicenseManagerProvider.EspritAddInSecurity.
                    Licensed(13)
                If Not _IsLicensed Then
                    _IsLicensed = AnnexLibraries.SecurityAnnex.LicenseManagerProvider.EspritAddInSecurity.
                        Licensed(13)
                End If
            End If

        End If

        Return _IsLicensed

    End Function

    ''' <summary>
    ''' Composed on first access from the resource text and the Profile Threading accessory id, then
    ''' returned from the cache on every later read.
    ''' </summary>
    Friend Shared ReadOnly Property NotLicensedMessage As String
        Get
            If _NotLicensedMessage Is Nothing Then
                _NotLicensedMessage = Accessories.GetNotLicensedMessage(
                    My.Resources.Resources.ProfileThreadingNotLicensedEspritEdge,
                    AnnexLibraries.EspritAnnex.LicensedAccessory.ProfileThreading,
                    "Profile Threading Accessories Option")
            End If
            Return _NotLicensedMessage
        End Get
    End Property

    ''' <summary>
    ''' Handles deletes of graphics that did not start as a group delete. It collects the deleted
    ''' feature chains and part operations and lists the surviving threading operations whose
    ''' profile feature is among the deleted chains. It only shows a warning and never stops the
    ''' delete.
    ''' </summary>
    Private Sub graphicsCollection_OnDelete(GraphicsArray As Object)
        ' A group delete has already asked the user in group_BeforeDelete, so this one delete is
        ' skipped and the flag cleared for the next.
        If afterGroupDelete Then
            afterGroupDelete = False
            Return
        End If
        Dim fcArray = AnnexLibraries.EspritAnnex.GraphicsArrayUtilities.GetFeatureChains(GraphicsArray)
        ' Only a deleted feature chain can leave an operation without its profile, so deletes with
        ' no chains are not checked.
        If fcArray.Any Then
            Dim poArray = AnnexLibraries.EspritAnnex.GraphicsArrayUtilities.GetPartOperations(GraphicsArray)
            Dim elements = GetElementsInUse(fcArray, poArray)
            If elements.Any Then
                Dim message = GetElementsInUseMessageList(elements)
                message &= vbNewLine & vbNewLine &
                    My.Resources.ProfileThreadingFeatureInUseAfterDelete
                Connect.HelpManager.ShowWarning(message, GetHelpTopicPath("ProfileFeature"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Before a group delete it finds ungrouped threading operations whose profile feature is
    ''' grouped and asks Yes/No/Cancel. Yes lets the delete go ahead with the features and clears
    ''' elementsInUse. No ungroups those features so they stay, and leaves elementsInUse set for
    ''' group_OnChanged to re-group them. Cancel sets bOverride and clears afterGroupDelete so the
    ''' next graphics delete is checked normally.
    ''' </summary>
    Private Sub group_BeforeDelete(ByRef bOverride As Boolean)
        afterGroupDelete = True ' before OR after, indicates this operation originated from Group Delete
        If AnnexLibraries.EspritAnnex.FeatureUtilities.GetGroupedFeatureChains.Any Then ' user has grouped feature(s)
            ' Called without arguments, so GetElementsInUse looks for grouped features referenced
            ' by operations that are not themselves grouped.
            elementsInUse = GetElementsInUse()
            If elementsInUse.Any Then
                Dim message = GetElementsInUseMessageList(elementsInUse)
                message &= vbNewLine & vbNewLine &
                    My.Resources.ProfileThreadingFeatureInUseBeforeDelete2 &
                    vbNewLine & vbNewLine &
                    My.Resources.ProfileThreadingFeatureInUseBeforeDelete3
                Dim result = Connect.HelpManager.ShowWarning(message, GetHelpTopicPath("ProfileFeature"),
                    Windows.Forms.MessageBoxButtons.YesNoCancel)
                If result <> Windows.Forms.DialogResult.Cancel Then
                    If result = Windows.Forms.DialogResult.No Then
                        ' Returns before the reset below so elementsInUse still holds these pairs
                        ' when group_OnChanged runs.
                        Dim elementList = elementsInUse.Values.ToList
                        elementList.ForEach(Sub(element) element.Grouped = False)
                        Return
                    End If
                Else
                    afterGroupDelete = False
                    bOverride = True
                End If
            End If
            ' Reached after Yes, after Cancel, or when nothing is in use; the next group change
            ' must not re-group anything.
            elementsInUse = Nothing ' can't guarantee good reference
        End If
    End Sub
    ''' <summary>
    ''' Second half of the No answer: features ungrouped in group_BeforeDelete are marked Grouped
    ''' again, and the field is cleared so this happens once.
    ''' </summary>
    Private Sub group_OnChanged()
        If elementsInUse IsNot Nothing Then ' user cancelled "Delete" - set to "Grouped"
            Dim elementList As List(Of Esprit.FeatureChain) = elementsInUse.Values.ToList
            elementList.ForEach(Sub(element) element.Grouped = True)
            elementsInUse = Nothing ' perform once only
        End If
    End Sub

    ''' <summary>
    ''' After knowledge-based parameters are added, the subtype is chosen from whether the
    ''' technology has the RoughPasses code: with it the operation is the rough-and-finish subtype,
    ''' without it the finish-only one. The rebuild that follows raises operations_AfterRebuild,
    ''' which regenerates the toolpath.
    ''' </summary>
    Private Sub kbmParameterManager_ProcessParametersAdded(operation As Esprit.PartOperation, withExpressions As Boolean)
        ' Reset the Technology Sub Type based on the presence of Rough Passes
        With CType(operation.Technology, EspritTechnology.Technology)
            .TechnologySubType = If(.HasClCode(ProfileThreadingCLCodes.CL_.RoughPasses),
                ProfileThreadingCLCodes.ProfileThreadingTechnologySubType,
                ProfileThreadingCLCodes.ProfileThreadingFinishTechnologySubType)
        End With

        operation.Rebuild()
    End Sub

    ''' <summary>
    ''' For profile threading operations only: with a licence it regenerates the toolpath, and
    ''' without one it writes the operation number, name and licence details to the output window
    ''' and leaves the toolpath as it is.
    ''' </summary>
    Private Sub operations_AfterRebuild(Operation As Object)
        Dim partOperation As Esprit.PartOperation = Operation
        If IsProfileThreading(partOperation) Then
            If IsLicensed() Then
                TryBuildToolPath(partOperation)
            Else
                AnnexLibraries.EspritAnnex.OutputWindowUtilities.WriteLine(
                    AnnexLibraries.UtilityAnnex.StringUtilities.SafeFormat(My.Resources.OperationNumberAndName,
                    "Operation {0}: {1}", partOperation.Key, partOperation.Name) & vbNewLine &
                    My.Resources.ProfileThreadingNotLicensedToRebuild & vbNewLine &
                    Accessories.GetLicenseFeatureIdAndName(AnnexLibraries.EspritAnnex.LicensedAccessory.ProfileThreading,
                    "Profile Threading Accessories Option"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reapplies SetInitialDefaults whenever a technology file is opened.
    ''' </summary>
    Private Sub technologyUtility_AfterOpenTechnologyFile(Technology As Object)
        ' Use the same set of default values for new operation created from tool library or from program file or from tool library with program
        SetInitialDefaults()
    End Sub

    ''' <summary>
    ''' Reshapes the technology page only for technologies of the same type and subtype as
    ''' editedTechnology. Rapid Approach/Exit, Lead-In/Out and Feature Extensions are detached and
    ''' later moved into a new Tool Path group placed after Thread. Collision Detection is inserted
    ''' after Cutting Strategy, the lathe-thread pass items are replaced by ProfileThreading,
    ''' rough-pass and finish-pass subgroups, and the standard-only items are added only when
    ''' editedTechIsStandardOp is True.
    ''' </summary>
    Private Sub technologyUtility_OnCustomizeGui(ByVal Technology As Object, ByVal TechPageGuiInfo As Object)

        If AnnexLibraries.EspritAnnex.TechnologyUtilities.SameTypeAndSubType(editedTechnology, Technology) Then
            Dim techPageGuiInfo_ As ESPRIT.TechPageGUI.TechInfo = TechPageGuiInfo
            Dim strategyGroup As ESPRIT.TechPageGUI.Group = techPageGuiInfo_.Groups("Strategy")
            Dim subGroupIndex As Integer
            Dim rapidApproachExit As ESPRIT.TechPageGUI.SubGroup = Nothing
            Dim leadInOut As ESPRIT.TechPageGUI.SubGroup = Nothing
            Dim machineFunctions As ESPRIT.TechPageGUI.SubGroup = Nothing

            With strategyGroup.SubGroups
                rapidApproachExit = .Item("Rapid Approach/Exit")
                .Remove(rapidApproachExit)
                leadInOut = .Item("Lead-In/Out")
                .Remove(leadInOut)
                machineFunctions = .Item("Machine Functions")
                ' The index is taken after the two removals so that the new subgroup lands
                ' directly after Cutting Strategy in the list as it now stands.
                subGroupIndex = .IndexOf("Cutting Strategy") + 1
            End With

            Dim collisionDetectionSubGroup = AnnexLibraries.EspritAnnex.TechPageUtilities.AddSubGroup(strategyGroup, "Collision Detection",
                My.Resources.ProfileThreadingCollisionDetection, subGroupIndex)
            AnnexLibraries.EspritAnnex.TechPageUtilities.AddEnum(collisionDetectionSubGroup, "UndercuttingMode",
                ProfileThreadingCLCodes.CL_.UndercuttingMode)
            AnnexLibraries.EspritAnnex.TechPageUtilities.AddEnum(collisionDetectionSubGroup, "CollisionDetection",
                ProfileThreadingCLCodes.CL_.CollisionDetection)
            AnnexLibraries.EspritAnnex.TechPageUtilities.AddReal(collisionDetectionSubGroup, "FrontClearanceAngle",
                ProfileThreadingCLCodes.CL_.FrontClearanceAngle)
            AnnexLibraries.EspritAnnex.TechPageUtilities.AddReal(collisionDetectionSubGroup, "BackClearanceAngle",
                ProfileThreadingCLCodes.CL_.BackClearanceAngle)
            AnnexLibraries.EspritAnnex.TechPageUtilities.AddEnum(collisionDetectionSubGroup, "ToolBlend",
                ProfileThreadingCLCodes.CL_.ToolBlend)

            AnnexLibraries.EspritAnnex.TechPageUtilities.RemoveGuiItems(
                machineFunctions.GuiItems, New String() {"CannedCycle"})
            If editedTechIsStandardOp Then
                AnnexLibraries.EspritAnnex.TechPageUtilities.AddInteger(machineFunctions,
                    "EdgeShiftRegister", ProfileThreadingCLCodes.CL_.EdgeShiftRegister)
            End If

            Dim threadGroup As ESPRIT.TechPageGUI.Group = techPageGuiInfo_.Groups("Thread")
            Dim featureExtensions As ESPRIT.TechPageGUI.SubGroup = Nothing
            Dim passesSubGroup As ESPRIT.TechPageGUI.SubGroup = Nothing

            With threadGroup.SubGroups
                AnnexLibraries.EspritAnnex.TechPageUtilities.RemoveGuiItems(.Item("Geometry").GuiItems,
                New String() {"ThreadDefinition", "LeadVariation", "ThreadAngle", "StartAngle", "ThreadsPerLead"})
                featureExtensions = .Item("Feature Extensions")
                .Remove(featureExtensions)
                passesSubGroup = .Item("Passes")
                .Remove(passesSubGroup)
            End With

            ' The existing NumberOfFinishPasses and StockForFinish items are looked up before
            ' RemoveGuiItems strips them from Passes, so they can be re-added to the new
            ' subgroups; if a lookup finds nothing, a new item is built for the same code.
            Dim numberOfFinishPassesItem As ESPRIT.TechPageGUI.GuiItem = Nothing
            AnnexLibraries.EspritAnnex.TechPageUtilities.TryGetGuiItem(
                passesSubGroup.GuiItems, AnnexLibraries.EspritAnnex.CLCodes.CL.NumberOfFinishPasses, numberOfFinishPassesItem)

            Dim stockForFinishItem As ESPRIT.TechPageGUI.GuiItem = Nothing
            If editedTechIsStandardOp Then
                AnnexLibraries.EspritAnnex.TechPageUtilities.TryGetGuiItem(
                    passesSubGroup.GuiItems, AnnexLibraries.EspritAnnex.CLCodes.CL.StockForFinish, stockForFinishItem)
            End If
            AnnexLibraries.EspritAnnex.TechPageUtilities.RemoveGuiItems(
                passesSubGroup.GuiItems, New String() {"DepthVariation", "NumberOfRoughPasses", "NumberOfFinishPasses",
                "ThreadCuttingMode", "PeckingDistance", "MultithreadCuttingMode", "StockForFinish"})

            Dim profileThreadingSubgroup = AnnexLibraries.EspritAnnex.TechPageUtilities.AddSubGroup(threadGroup,
                "ProfileThreading", My.Resources.ProfileThreadingToolTip)
            AnnexLibraries.EspritAnnex.TechPageUtilities.AddGraphicObjectSingleSelect(profileThreadingSubgroup,
                "ProfileFeatureSelection", ProfileThreadingCLCodes.CL_.ProfileFeatureSelection,
                New ESPRIT.TechPageGUI.TechInfo.DigitizeType() {ESPRIT.TechPageGUI.TechInfo.DigitizeType.Chain})
            AnnexLibraries.EspritAnnex.TechPageUtilities.AddReal(profileThreadingSubgroup,
                "TotalThreadLeads", ProfileThreadingCLCodes.CL_.TotalThreadLeads)
            AnnexLibraries.EspritAnnex.TechPageUtilities.AddReal(profileThreadingSubgroup,
                "TotalThreadLength", ProfileThreadingCLCodes.CL_.TotalThreadLength)

            If editedTechIsStandardOp Then
                Dim threadRoughPasses = AnnexLibraries.EspritAnnex.TechPageUtilities.AddSubGroup(threadGroup,
                    "ProfileThreadingRoughPasses", My.Resources.ProfileThreadingRoughPasses)
                AnnexLibraries.EspritAnnex.TechPageUtilities.AddEnum(threadRoughPasses, "RoughPasses",
                    ProfileThreadingCLCodes.CL_.RoughPasses)
                AnnexLibraries.EspritAnnex.TechPageUtilities.AddEnum(threadRoughPasses,
                    "RoughDepthVariation", ProfileThreadingCLCodes.CL_.RoughDepthVariation)
                ' Whatever stayed in Passes after the removal above is moved here, between
                ' RoughDepthVariation and RoughingDirection.
                For Each guiItem As ESPRIT.TechPageGUI.GuiItem In passesSubGroup.GuiItems
                    threadRoughPasses.GuiItems.Add(guiItem)
                Next
                AnnexLibraries.EspritAnnex.TechPageUtilities.AddEnum(threadRoughPasses,
                    "RoughingDirection", ProfileThreadingCLCodes.CL_.RoughingDirection)
                ' Pairs the absolute step-over with its percent-of-width form;
                ' MaximumStepOver_OnModify and UpdateMaximumStepOver keep the two in step through
                ' toolWidth.
                AnnexLibraries.EspritAnnex.TechPageUtilities.AddPercent(threadRoughPasses,
                    "MaximumStepOver", ProfileThreadingCLCodes.CL_.RoughMaximumStepOver,
                    "RoughMaximumStepPercentOfWidth",
                    ProfileThreadingCLCodes.CL_.RoughMaximumStepPercentOfWidth)

                AnnexLibraries.EspritAnnex.TechPageUtilities.AddReal(threadRoughPasses,
                    "FullEngagePeckIncrement", ProfileThreadingCLCodes.CL_.FullEngagePeckIncrement)
                If stockForFinishItem IsNot Nothing Then
                    threadRoughPasses.GuiItems.Add(stockForFinishItem)
                Else
                    AnnexLibraries.EspritAnnex.TechPageUtilities.AddReal(threadRoughPasses,
                        "StockForFinish", AnnexLibraries.EspritAnnex.CLCodes.CL.StockForFinish)
                End If
            End If

            Dim threadFinishPasses = AnnexLibraries.EspritAnnex.TechPageUtilities.AddSubGroup(threadGroup,
                "ProfileThreadingFinishPasses", My.Resources.ProfileThreadingFinishPasses)
            If numberOfFinishPassesItem IsNot Nothing Then
                threadFinishPasses.GuiItems.Add(numberOfFinishPassesItem)
            Else
                AnnexLibraries.EspritAnnex.TechPageUtilities.AddInteger(threadFinishPasses,
                "NumberOfFinishPasses", AnnexLibraries.EspritAnnex.CLCodes.CL.NumberOfFinishPasses)
            End If

            AnnexLibraries.EspritAnnex.TechPageUtilities.AddEnum(threadFinishPasses,
                "FinishDirection", ProfileThreadingCLCodes.CL_.FinishDirection)

            If editedTechIsStandardOp Then
                AnnexLibraries.EspritAnnex.TechPageUtilities.AddEnum(threadFinishPasses,
                "FinishMode", ProfileThreadingCLCodes.CL_.FinishMode)
                AnnexLibraries.EspritAnnex.TechPageUtilities.AddEnum(threadFinishPasses,
                    "ControlEdgeShift", ProfileThreadingCLCodes.CL_.ControlEdgeShift)
            Else
                ' reuse end offset parameters instead of chamfer length ones
                ' NOTE THAT THE OFFSET PARAMETERS DON'T EXIST IN THE GUI UNLESS THE TECHNOLOGY IS CREATED AS LEAD-OUT,
                ' VIA CODE OR EDITING AN EXISTING OP

                Dim offsetParameters = {AnnexLibraries.EspritAnnex.TechPageUtilities.GetEnum(
                    "StartOffsetPositioningType", ProfileThreadingCLCodes.CL_.StartOffsetPositioningType),
                    AnnexLibraries.EspritAnnex.TechPageUtilities.GetEnum("EndOffsetPositioningType",
                    ProfileThreadingCLCodes.CL_.EndOffsetPositioningType)}

                ' Insert at index 1 puts the start offset after the first Feature Extensions item,
                ' and Add puts the end offset last.
                featureExtensions.GuiItems.Insert(1, offsetParameters(0))
                featureExtensions.GuiItems.Add(offsetParameters(1))
            End If

            AnnexLibraries.EspritAnnex.TechPageUtilities.AddReal(threadFinishPasses, "FinishStepAlong",
                ProfileThreadingCLCodes.CL_.FinishStepAlong)

            ' Looked up after the Thread subgroups are rebuilt so that Tool Path is placed
            ' directly after Thread.
            subGroupIndex = techPageGuiInfo_.Groups.IndexOf("Thread") + 1
            With AnnexLibraries.EspritAnnex.TechPageUtilities.AddGroup(techPageGuiInfo_, "Tool Path", My.Resources.ProfileThreadingToolPathTabText, subGroupIndex).SubGroups
                .Add(featureExtensions) ' move feature extensions subgroup from thread group
                .Add(rapidApproachExit) ' move rapid approach/exit subgroup from strategy group
                .Add(leadInOut) ' move lead-in/out subgroup from strategy group
                ' Chamfer lengths are removed because LeadInOut_OnModify rejects chamfer lead
                ' types.
                AnnexLibraries.EspritAnnex.TechPageUtilities.RemoveGuiItems(
                    leadInOut.GuiItems, New String() {"ChamferLengthLeadIn", "ChamferLengthLeadOut"})
                AnnexLibraries.EspritAnnex.TechPageUtilities.AddEnum(leadInOut, "PassesEndMode",
                    ProfileThreadingCLCodes.CL_.PassesEndMode)
            End With

        End If

    End Sub

    ''' <summary>
    ''' Supplies the two captions for the PassesEndMode enum on the edited technology only; their
    ''' order gives the order of the choices, full length first and same as first pass second.
    ''' </summary>
    Private Sub TechnologyUtility_OnGetCustomEnumValues(Technology As Object, ClCode As Integer, ByVal Items As Object)
        If AnnexLibraries.EspritAnnex.TechnologyUtilities.SameTypeAndSubType(editedTechnology, Technology) Then
            Dim customEnum As ESPRIT.TechPageGUI.CustomEnum = Items
            Select Case ClCode
                Case ProfileThreadingCLCodes.CL_.PassesEndMode
                    AnnexLibraries.EspritAnnex.TechPageUtilities.AddEnumItems(customEnum,
                            My.Resources.ProfileThreadingPassesEndFullLength,
                            My.Resources.ProfileThreadingPassesEndSameAsFirstPass)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Only warns and leaves the value as it is. For example, a first depth of 0.1 with a peck
    ''' increment of 0.2 shows the warning, while equal values do not.
    ''' </summary>
    Private Sub CheckFullEngagePeckIncrement(firstDepthValue As Double)
        If firstDepthValue < CDbl(FullEngagePeckIncrement.Value) Then
            Connect.HelpManager.ShowWarning(My.Resources.ProfileThreadingInvalidFullEngagePeckIncrement,
                GetHelpTopicPath("FullEngagePeckIncrement"))
        End If
    End Sub

#Region "Parameter Modify Events"

    ''' <summary>
    ''' Clearance angles are shown only while collision detection is on; SetInitialDefaults calls
    ''' this to match visibility to the loaded value.
    ''' </summary>
    Private Sub CollisionDetection_OnModify()
        If CollisionDetection.Value Then
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(BackClearanceAngle)
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(FrontClearanceAngle)
        Else
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(BackClearanceAngle)
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(FrontClearanceAngle)
        End If
    End Sub


    ''' <summary>
    ''' A first depth of zero or less shows an error but is not reverted; a positive one is also
    ''' checked against the peck increment.
    ''' </summary>
    Private Sub FirstDepth_OnModify()
        Dim firstDepthValue As Double = FirstDepth.Value
        If firstDepthValue <= 0 Then
            Connect.HelpManager.ShowError(My.Resources.ProfileThreadingInvalidFirstDepth,
                GetHelpTopicPath("FirstDepthOfCut"))
        Else
            CheckFullEngagePeckIncrement(firstDepthValue)
        End If
    End Sub

    Private Sub FullEngagePeckIncrement_OnModify()
        CheckFullEngagePeckIncrement(FirstDepth.Value)
    End Sub

    ''' <summary>
    ''' Accepts a lead no smaller than the feature's minimum lead, or any non-negative lead when no
    ''' feature is selected. When the lead count is whole within tolerance, length follows as leads
    ''' times lead (10 leads at lead 1.5 give length 15). Otherwise the count follows as length over
    ''' lead (length 15.6 at lead 2 gives 7.8 leads). A rejected lead is reset to the feature
    ''' minimum, or to previousLeadValue if no feature is selected.
    ''' </summary>
    Private Sub LeadValue_OnModify()
        Dim leadValueValue As Double = LeadValue.Value
        If (profileFeatureData IsNot Nothing AndAlso leadValueValue >= profileFeatureData.MinimumLead) OrElse
                      (profileFeatureData Is Nothing AndAlso leadValueValue >= 0) Then
            previousLeadValue = leadValueValue
            ' CInt rounds to the nearest integer, so 9.9999 becomes 10 and the tolerance check
            ' then decides whether the count is treated as whole.
            Dim roundedLeads = CInt(TotalThreadLeads.Value)
            If AnnexLibraries.EspritAnnex.SystemToleranceProvider.EqualWithinTolerance(TotalThreadLeads.Value, roundedLeads) Then
                TotalThreadLength.Value = roundedLeads * leadValueValue
            Else
                TotalThreadLeads.Value = CDbl(TotalThreadLength.Value) / leadValueValue
            End If
        Else
            Connect.HelpManager.ShowError(My.Resources.ProfileThreadingInvalidLeadValue,
                GetHelpTopicPath("ThreadLead"))
            parameterEventManager.TrySetValue(LeadValue, If(profileFeatureData?.MinimumLead, previousLeadValue))
        End If
    End Sub

    Private Function GetDepthVariation() As EspritConstants.espDepthVariation
        Return RoughDepthVariation.Value
    End Function

    Private Function GetThreadLeadInOutType(leadInOutParameter As EspritTechnology.Parameter) As EspritConstants.espThreadLeadType1
        Return leadInOutParameter.Value
    End Function

    ''' <summary>
    ''' Chamfer leads are not supported. A non-chamfer choice is remembered in previousType, a
    ''' chamfer is reverted to the remembered type with an error, and with nothing remembered it is
    ''' silently replaced by radius, which is then remembered.
    ''' </summary>
    Private Sub LeadInOut_OnModify(leadInOutParameter As EspritTechnology.Parameter,
        Optional ByRef previousType As EspritConstants.espThreadLeadType1? = Nothing)
        ' The stored Value is read as a thread lead type enum.
        Dim leadInOutType = GetThreadLeadInOutType(leadInOutParameter)
        If leadInOutType <> EspritConstants.espThreadLeadType1.espThreadLeadChamfer Then
            previousType = leadInOutType
        Else
            If previousType.HasValue Then
                Connect.HelpManager.ShowError(My.Resources.ProfileThreadingLeadInOutChamferNotSupport,
                    GetHelpTopicPath("ProfileThreadingTechnology"))
                parameterEventManager.TrySetValue(leadInOutParameter, previousType.Value)
            Else
                ' At this moment, this code is never been executed because we are setting LeadIn and LeadOut parameters GUI disable if
                ' profile feature is selected so user can't select chamfer for lead-in/out.
                ' But if in the future we allow user to edit lead-in/out parameters when the feature is selected then we must have
                ' this part of the code to switch to another type as GUI doesn't support chamfer
                parameterEventManager.TrySetValue(leadInOutParameter, EspritConstants.espThreadLeadType1.espThreadLeadRadius)
                previousType = GetThreadLeadInOutType(leadInOutParameter)
            End If
        End If
    End Sub

    Private Sub LeadInType_OnModify()
        LeadInOut_OnModify(LeadInType, previousLeadInType)
    End Sub

    Private Sub LeadOutType_OnModify()
        LeadInOut_OnModify(LeadOutType, previousLeadOutType)
    End Sub

    ''' <summary>
    ''' Derives the percent from the absolute step-over, for example 0.5 on a width-2 tool gives 25;
    ''' nothing happens while the width is unknown or zero.
    ''' </summary>
    Private Sub MaximumStepOver_OnModify()
        If toolWidth.HasValue AndAlso toolWidth.Value > 0 Then
            Dim stepOver As Double = MaximumStepOver.Value
            parameterEventManager.TrySetValue(MaximumStepPercentOfWidth, stepOver / toolWidth.Value * 100)
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the absolute step-over from the percent only when a tool width is known, since
    ''' UpdateMaximumStepOver reads toolWidth.Value.
    ''' </summary>
    Private Sub MaximumStepPercentOfWidth_OnModify()
        If toolWidth.HasValue Then
            UpdateMaximumStepOver()
        End If
    End Sub

    ''' <summary>
    ''' For the rough-and-finish operation the finish options are shown only when there is at least
    ''' one finish pass. For finish-only, any count of 1 or less is forced to 1, so 0 or a negative
    ''' value becomes 1.
    ''' </summary>
    Private Sub NumberOfFinishPasses_OnModify()
        Dim numberOfFinishPassesValue As Integer = NumberOfFinishPasses.Value
        If editedTechIsStandardOp Then
            If numberOfFinishPassesValue > 0 Then
                AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(FinishDirection)
                AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(FinishMode)
                AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(ControlEdgeShift)
                AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(FinishStepAlong)
            Else
                AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(FinishDirection)
                AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(FinishMode)
                AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(ControlEdgeShift)
                AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(FinishStepAlong)
            End If
        Else
            If numberOfFinishPassesValue <= 1 Then
                parameterEventManager.TrySetValue(NumberOfFinishPasses, 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the feature with the rough or the finish validator, which both fill
    ''' profileFeatureData; the finish one also depends on the current TypeOfWork. With
    ''' updateParameters it copies the feature's minimum lead, maximum depth and type of work into
    ''' the technology, and for diameter work sets the major and minor diameters to twice the crest
    ''' and root, so a crest of 10 gives a major diameter of 20.
    ''' </summary>
    Private Function ProfileFeatureIsValid(profileFeature As Esprit.FeatureChain, updateParameters As Boolean,
        ByRef returnErrorMessage As String) As Boolean

        If editedTechIsStandardOp Then
            If Not ProfileThreadingFeatureRough.FeatureIsValid(profileFeature, spindleSideLeft,
                returnErrorMessage, profileFeatureData) Then
                Return False
            End If
        Else
            Dim typeOfWorkValue As EspritConstants.espGrooveWorkType = DirectCast(TypeOfWork.Value, EspritConstants.espGrooveWorkType)
            If Not ProfileThreadingFeatureFinish.FeatureIsValid(profileFeature, spindleSideLeft, typeOfWorkValue,
                returnErrorMessage, profileFeatureData) Then
                Return False
            End If
        End If

        If updateParameters Then
            With profileFeatureData
                LeadValue.Value = .MinimumLead
                parameterEventManager.TrySetValue(ThreadDepth, .MaximumThreadDepth)
                parameterEventManager.TrySetValue(TypeOfWork, .TypeOfWork)
                If .DiameterWork Then
                    parameterEventManager.TrySetValue(MajorDiameter, .ThreadCrest * 2)
                    parameterEventManager.TrySetValue(MinorDiameter, .ThreadRoot * 2)
                End If
            End With
        End If

        Return True

    End Function

    ''' <summary>
    ''' Event entry point: a new selection also overwrites lead, depth, type of work and diameters
    ''' from the feature.
    ''' </summary>
    Private Sub ProfileFeatureSelection_OnModify()
        ProfileFeatureSelection_OnModify(updateParameters:=True)
    End Sub

    ''' <summary>
    ''' A selection that cannot be decoded into a feature chain, or that fails validation, is
    ''' cleared; an error shows only if the validator gave a message.
    ''' </summary>
    Private Sub ProfileFeatureSelection_OnModify(updateParameters As Boolean)
        Dim errorMessage As String = Nothing
        Dim profileFeature As Esprit.FeatureChain = Nothing
        If Not TryGetProfileFeature(ProfileFeatureSelection, profileFeature) OrElse Not ProfileFeatureIsValid(
            profileFeature, updateParameters, errorMessage) Then
            ResetProfileFeatureSelection(errorMessage)
        End If
    End Sub

    ''' <summary>
    ''' Clears profileFeatureData first, which lifts the feature-based limits in the lead, depth and
    ''' type-of-work handlers, then empties the selection parameter; a blank or missing message
    ''' shows no dialog.
    ''' </summary>
    Private Sub ResetProfileFeatureSelection(Optional message As String = Nothing)
        profileFeatureData = Nothing
        If Not String.IsNullOrWhiteSpace(message) Then
            Connect.HelpManager.ShowError(message, GetHelpTopicPath("ProfileFeature"))
        End If
        parameterEventManager.TrySetValue(ProfileFeatureSelection, Nothing)
    End Sub

    ''' <summary>
    ''' MinimumDepthOfCut is shown for the two percent-based variations and hidden for none; other
    ''' values leave its visibility unchanged.
    ''' </summary>
    Private Sub RoughDepthVariation_OnModify()
        Select Case GetDepthVariation()
            Case EspritConstants.espDepthVariation.espDepthVariationNone
                AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(MinimumDepthOfCut)
            Case EspritConstants.espDepthVariation.espDepthVariationConstantStepPercent
                AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(MinimumDepthOfCut)
            Case EspritConstants.espDepthVariation.espDepthVariationVariableStepPercent
                AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(MinimumDepthOfCut)
        End Select
    End Sub

    ''' <summary>
    ''' Toggles every rough-pass option. When rough passes come on, RoughDepthVariation_OnModify
    ''' runs so MinimumDepthOfCut follows the current variation instead of always being shown.
    ''' </summary>
    Private Sub RoughPasses_OnModify()
        If RoughPasses.Value Then
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(RoughDepthVariation)
            RoughDepthVariation_OnModify()
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(FirstDepth)
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(RoughingDirection)
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(MaximumStepOver)
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(FullEngagePeckIncrement)
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.ShowParameter(StockForFinish)
        Else
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(RoughDepthVariation)
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(FirstDepth)
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(MinimumDepthOfCut)
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(RoughingDirection)
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(MaximumStepOver)
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(FullEngagePeckIncrement)
            AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HideParameter(StockForFinish)
        End If
    End Sub

    ''' <summary>
    ''' Revalidates an already selected feature for the new spindle side without overwriting any
    ''' parameters, and clears the selection if it no longer passes.
    ''' </summary>
    Private Sub SpindleId_OnModify()
        Dim spindleIdValue As Integer = SpindleId.Value
        spindleSideLeft = GetSpindleSideLeft(spindleIdValue)
        If profileFeatureData?.ProfileFeature IsNot Nothing Then
            Dim errorMessage As String = Nothing
            If Not ProfileFeatureIsValid(profileFeatureData.ProfileFeature, updateParameters:=False, returnErrorMessage:=errorMessage) Then
                ResetProfileFeatureSelection(errorMessage)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clamps the thread depth to the selected feature's maximum; without a feature any depth is
    ''' accepted.
    ''' </summary>
    Private Sub ThreadDepth_OnModify()
        If profileFeatureData IsNot Nothing AndAlso CDbl(ThreadDepth.Value) > profileFeatureData.MaximumThreadDepth Then
            Connect.HelpManager.ShowError(My.Resources.ProfileThreadingInvalidThreadDepth,
                GetHelpTopicPath("ThreadDepth"))
            parameterEventManager.TrySetValue(ThreadDepth, profileFeatureData.MaximumThreadDepth)
        End If
    End Sub

    ''' <summary>
    ''' Event entry point: changing the tool also pushes tool-derived values into the technology.
    ''' </summary>
    Private Sub ToolId_OnModify()
        ToolId_OnModify(updateParameters:=True)
    End Sub

    ''' <summary>
    ''' Takes the width from the ToolWidth code if the tool has one, otherwise from the K code; if
    ''' neither exists, toolWidth keeps its previous value. An unknown tool id sets toolWidth to
    ''' Nothing, which turns off the step-over conversions. Derived values are written only when
    ''' updateParameters is True.
    ''' </summary>
    Private Sub ToolId_OnModify(updateParameters As Boolean)

        If AnnexLibraries.EspritAnnex.ToolUtilities.ToolExists(CStr(ToolId.Value), toolTech) Then

            With toolTech
                If .HasClCode(AnnexLibraries.EspritAnnex.CLCodes.CL.ToolWidth) Then
                    toolWidth = CDbl(.Item("106").Value)
                    If updateParameters Then
                        UpdateMaximumStepOver()
                    End If
                ElseIf .HasClCode(AnnexLibraries.EspritAnnex.CLCodes.CL.K) Then
                    toolWidth = CDbl(.Item("840").Value)
                    If updateParameters Then
                        UpdateMaximumStepOver()
                    End If
                End If

                If updateParameters AndAlso .HasClCode(AnnexLibraries.EspritAnnex.CLCodes.CL.ControlEdgeShift) Then
                    ' Copy Control Edge Shift to Part Rotation Angle for projection thru gage length
                    With .Item("402")
                        editedTechnology.Item("2502").Value = .Value
                    End With
                End If
            End With

        Else
            toolWidth = Nothing
        End If
    End Sub


    ''' <summary>
    ''' A positive count sets the length to leads times previousLeadValue, for example 8 leads at
    ''' lead 1.25 give 10. A count of zero or less shows an error, and if a lead is known the count
    ''' is recomputed as length over lead.
    ''' </summary>
    Private Sub TotalThreadLeads_OnModify()
        Dim totalLeads As Double = TotalThreadLeads.Value
        If totalLeads > 0 Then
            parameterEventManager.TrySetValue(TotalThreadLength, totalLeads * previousLeadValue)
        Else
            Connect.HelpManager.ShowError(My.Resources.ProfileThreadingInvalidValues,
                GetHelpTopicPath("TotalThreadLeads"))
            If previousLeadValue > 0 Then
                ' restore change from divide by zero exception in call stack above
                parameterEventManager.TrySetValue(TotalThreadLeads, CDbl(TotalThreadLength.Value) / previousLeadValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while previousLeadValue is 0, which keeps the division below from using a zero
    ''' lead. A positive length sets the count to length over lead (12 at lead 1.5 gives 8), and a
    ''' length of zero or less is restored to count times lead.
    ''' </summary>
    Private Sub TotalThreadLength_OnModify()
        If previousLeadValue <> 0 Then
            Dim totalLength As Double = TotalThreadLength.Value
            If totalLength > 0 Then
                parameterEventManager.TrySetValue(TotalThreadLeads, totalLength / previousLeadValue)
            Else
                Connect.HelpManager.ShowError(My.Resources.ProfileThreadingInvalidValues,
                    GetHelpTopicPath("TotalThreadLength"))
                ' restore change from divide by zero exception in call stack above
                parameterEventManager.TrySetValue(TotalThreadLength, CDbl(TotalThreadLeads.Value) * previousLeadValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matters only while a feature is selected. For the rough-and-finish operation, a type of work
    ''' that differs from the feature's is kept only if the user answers OK; any other answer
    ''' reverts it and locks the parameter. For finish-only the feature is revalidated, because the
    ''' finish validator depends on the type of work.
    ''' </summary>
    Private Sub TypeOfWork_OnModify()
        If profileFeatureData IsNot Nothing Then
            Dim typeOfWorkValue As EspritConstants.espGrooveWorkType = TypeOfWork.Value
            If editedTechIsStandardOp Then
                ' If typeOfWork changes to something other than profileFeatureData.TypeOfWork, fail
                ' and revert to profileFeatureData.TypeOfWork
                If typeOfWorkValue <> profileFeatureData.TypeOfWork AndAlso Connect.HelpManager.ShowError(My.Resources.ProfileThreadingTypeOfWorkMismatch,
                    GetHelpTopicPath("TypeOfWork"),
                    Windows.Forms.MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK Then
                    parameterEventManager.TrySetValue(TypeOfWork, profileFeatureData.TypeOfWork)
                    AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.TryLockParameter(TypeOfWork)
                    Return
                End If
            Else
                Dim errorMessage As String = Nothing
                If Not ProfileFeatureIsValid(
                    profileFeatureData.ProfileFeature, updateParameters:=False, returnErrorMessage:=errorMessage) Then
                    ResetProfileFeatureSelection(errorMessage)
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The percent goes through CInt before dividing, so 37.6 percent becomes 38 and a width of 2
    ''' gives 0.76. It runs only for the rough-and-finish operation, and callers must have set
    ''' toolWidth, since reading Value of an empty Nullable throws.
    ''' </summary>
    Private Sub UpdateMaximumStepOver()
        If editedTechIsStandardOp Then
            Dim stepOverPercent As Double = CInt(MaximumStepPercentOfWidth.Value) / 100.0
            parameterEventManager.TrySetValue(MaximumStepOver, stepOverPercent * toolWidth.Value)
        End If
    End Sub

    ''' <summary>
    ''' With no technology passed, it creates one in the document's units, loads the last saved
    ''' settings or else sets only the name, and pre-fills the feature selection when exactly one
    ''' feature chain is grouped; zero or several leave it empty. After the editor closes with OK,
    ''' it needs profileFeatureData set during the edit to build the threading chain. A retry
    ''' request restarts with the same technology so the user's edits are kept.
    ''' </summary>
    Public Function CreateNewOperation(standardOp As Boolean,
        Optional ByRef technology As EspritTechnology.ITechnology = Nothing) As Boolean

        If technology Is Nothing Then
            technology = technologyUtility.CreateTechnology(profileThreadingTechType, document.SystemUnit)
            ' Without saved settings, only the operation name parameter is set here; every other
            ' value keeps its CreateTechnology default.
            If Not TryOpenLastUserSettings(standardOp, technology) Then
                technology("613").Value =
                    If(standardOp, My.Resources.ProfileThreadingNewOperationName,
                        My.Resources.ProfileThreadingFinishNewOperationName)
            End If
            Dim profileFeatureChain = AnnexLibraries.EspritAnnex.FeatureUtilities.GetGroupedFeatureChains
            Dim profileFeatureParameter = GetProfileFeatureParameter(technology)
            If profileFeatureChain.Count = 1 Then
                Dim features As Array = New Esprit.FeatureChain() {profileFeatureChain.Single}
                profileFeatureParameter.Value = document.EncodeTechnologyGeometry(features)
            End If
        End If

        editCancelled = False
        newOperation = True
        retryEdit = Nothing
        If standardOp Then
            If String.IsNullOrEmpty(technology.Name) Then technology.Name = My.Resources.ProfileThreadingNewOperationName
            technology.TechnologySubType = ProfileThreadingCLCodes.ProfileThreadingTechnologySubType
        Else
            If String.IsNullOrEmpty(technology.Name) Then technology.Name = My.Resources.ProfileThreadingFinishNewOperationName
            technology.TechnologySubType = ProfileThreadingCLCodes.ProfileThreadingFinishTechnologySubType
        End If
        ' Proceeds only on OK with no retry request; retryEdit.Equals(True) below is False when
        ' retryEdit is Nothing, so a cancel ends the method quietly.
        If EditTechnology(technology) AndAlso Not retryEdit.HasValue Then
            Dim threadChain As Esprit.FeatureChain = GetThreadingFeature(profileFeatureData.ProfileFeature, technology)
            ' Inside this block newOperation is a local PartOperation that hides the Boolean
            ' field; the reset at the end of the method is outside the block and sets the field.
            Dim newOperation As Esprit.PartOperation = Nothing

            Dim generatedFinishPasses As Integer
            Dim generatedRoughPasses As Integer
            ' The pass counts chosen by the user are saved here and restored after creation so
            ' that the full TryBuildToolPath call uses them, while creation itself runs with one
            ' finish pass and no rough passes.
            With CType(technology, EspritTechnology.TechLatheThread1)
                generatedFinishPasses = .NumberOfFinishPasses
                generatedRoughPasses = .NumberOfRoughPasses
                .NumberOfFinishPasses = 1
                .NumberOfRoughPasses = 0
            End With

            'build toolpath with a single finish pass just to generate the frames of reference
            Dim errMsg As Exception = Nothing

            If AnnexLibraries.EspritAnnex.OperationUtilities.TryCreateOperation(threadChain, technology, newOperation, errMsg) Then
                ' Closes the undo transaction that GetThreadingFeature opened when it added the
                ' new chain, passing True on success and False on failure.
                document.CloseUndoTransaction(True)
                With CType(technology, EspritTechnology.TechLatheThread1)
                    .NumberOfRoughPasses = generatedRoughPasses
                    .NumberOfFinishPasses = generatedFinishPasses
                End With
                ' The failed operation's graphics are removed so no empty threading operation is
                ' left in the document.
                If Not TryBuildToolPath(newOperation, numberOfRoughPasses:=generatedRoughPasses,
                                        numberOfFinishPasses:=generatedFinishPasses) Then
                    'this will delete the graphics if threading fails on last operation performed
                    document.GraphicsCollection.Remove(newOperation.GraphicsCollectionIndex)
                End If
            Else
                document.CloseUndoTransaction(False)
                If errMsg IsNot Nothing Then
                    Connect.HelpManager.ShowError(errMsg.Message,
                        GetHelpTopicPath("ProfileThreadingTechnology"))
                End If
            End If
        ElseIf retryEdit.Equals(True) Then
            ' Technology is now set, so the creation and pre-fill steps are skipped and the editor
            ' reopens with the values the user had entered.
            CreateNewOperation(standardOp, technology)
        End If
        ' Runs whatever the outcome, so the edit-active state and the newOperation field are
        ' cleared after every edit.
        AddInManager.ClearEditTechnologyActive()
        newOperation = False 'reset newOperation status after editing technology
    End Function

    ''' <summary>
    ''' True only when the error dialog returns Retry; with the default buttons, Cancel gives False.
    ''' </summary>
    Private Function RetryRequested(message As String, helpTopic As String,
        Optional buttons As Windows.Forms.MessageBoxButtons = Windows.Forms.MessageBoxButtons.RetryCancel) As Boolean
        Return (Connect.HelpManager.ShowError(message, helpTopic, buttons) =
            Windows.Forms.DialogResult.Retry)
    End Function

    ''' <summary>
    ''' True only when the editor returns OK. An exception is swallowed, and the function then ends
    ''' without a Return, so Visual Basic returns the default False and the edit is handled as
    ''' cancelled.
    ''' </summary>
    Private Function EditTechnology(profileThreadTech As EspritTechnology.ITechnology) As Boolean

        Try
            ' EditTechnology can throw an exception in some cases, but they have all been fixed so no need to catch and handle them all.
            ' However, if something causes EditTechnolgy to throw then catch it here so that we don't crash.
            Return (document.GUI.EditTechnology(profileThreadTech) = EspritConstants.espGuiReturnVal.espGUI_OK)

        Catch ex As Exception
            ' Empty Catch intentionally, do not log this error
        End Try

    End Function

    ''' <summary>
    ''' Pairs threading operations with the profile features they reference. Without
    ''' deletedOperations, it takes operations that are not grouped whose feature is grouped. With
    ''' deletedOperations, it takes operations not being deleted whose feature is among
    ''' deletedFeatures, so deletedFeatures must then be given. Each operation is visited once, so
    ''' the dictionary never receives a duplicate key.
    ''' </summary>
    Private Function GetElementsInUse(Optional deletedFeatures As IEnumerable(Of Esprit.FeatureChain) = Nothing,
        Optional deletedOperations As IEnumerable(Of Esprit.PartOperation) = Nothing) _
        As Dictionary(Of Esprit.PartOperation, Esprit.FeatureChain)

        Dim partOperations = operations.Cast(Of Esprit.PartOperation)()

        Dim elementsInUse As New Dictionary(Of Esprit.PartOperation, Esprit.FeatureChain)

        Dim profileThreadingOperations = partOperations.Where( _
            Function(item) IsProfileThreading(item))

        ' POP Mode, no deletedOperations
        ' check if feature is grouped and operations for feature are "Deactivated"

        If deletedOperations Is Nothing Then
            For Each operation In profileThreadingOperations
                If Not operation.Grouped Then
                    Dim profileFeature As Esprit.FeatureChain = Nothing
                    If TryGetProfileFeature(operation, profileFeature) AndAlso
                        profileFeature.Grouped Then
                        elementsInUse.Add(operation, profileFeature)
                    End If
                End If
            Next
        Else
            For Each operation In profileThreadingOperations
                If Not deletedOperations.Contains(operation) Then
                    Dim profileFeature As Esprit.FeatureChain = Nothing
                    ' Delete Features and Delete Operations mode
                    ' check if feature belongs to user selected delete list
                    If TryGetProfileFeature(operation, profileFeature) AndAlso
                        deletedFeatures.Contains(profileFeature) Then
                        elementsInUse.Add(operation, profileFeature)
                    End If
                End If
            Next
        End If

        Return elementsInUse

    End Function

    ''' <summary>
    ''' Starts with the resource header and adds one line per pair in the form feature name -&gt;
    ''' operation information, sorted by the numeric operation key, so keys 2 and 10 appear in that
    ''' order and not in text order.
    ''' </summary>
    Private Function GetElementsInUseMessageList(elementsInUse As Dictionary(Of Esprit.PartOperation, Esprit.FeatureChain)) _
        As String
        ' code returns list of features/operations affected by current delete request
        Dim message = My.Resources.ProfileThreadingFeatureInUseBeforeDelete1 & vbNewLine
        For Each element In elementsInUse.OrderBy(Function(item) CInt(item.Key.Key)) ' order by CL 1 number
            message &= vbNewLine &
                AnnexLibraries.EspritAnnex.GraphicSelectionUtilities.GetDisplayName(element.Value) & " -> " &
                AnnexLibraries.EspritAnnex.OperationUtilities.GetOperationInformation(element.Key)
        Next
        Return message
    End Function

    ''' <summary>
    ''' For example GetHelpTopicPath("ThreadDepth") gives Source\ProfileThreading.htm#ThreadDepth.
    ''' </summary>
    Friend Shared Function GetHelpTopicPath(helpTopic As String) As String
        Return "Source\ProfileThreading.htm#" & helpTopic
    End Function

    ''' <summary>
    ''' Returns the feature-selection string parameter of the given technology with its caption and
    ''' name; CreateNewOperation writes the encoded grouped feature chain into it.
    ''' </summary>
    Private Function GetProfileFeatureParameter(technology As EspritTechnology.ITechnology) As EspritTechnology.Parameter

        Return AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.GetString(
            technology, ProfileThreadingCLCodes.CL_.ProfileFeatureSelection,
            My.Resources.ProfileThreadingProfileFeature, Nothing, NameOf(ProfileFeatureSelection))

    End Function

    ''' <summary>
    ''' Returns Nothing unless the technology has the back clearance angle but not the full-engage
    ''' peck increment. In that case it returns the legacy value and sets the legacy slot to 0, so a
    ''' second call returns 0 rather than the first value.
    ''' </summary>
    Private Shared Function GetLegacyFullEngagePeckIncrementValue(
        technology As EspritTechnology.ITechnology) As Double?
        ' The version 4 Profile Threading technology introduced CL_FullEngagePeckIncrement, however, version 5
        ' added the Rough Passes and Finish passes, the Feature/Technology creation state had to be modified

        ' If the operation has no FullEngagePeckIncrement but has the BackClearanceAngle, read the legacy value
        ' and reset the original field to zero.

        Dim fullEngagePeckIncrementValue As Double?

        If Not technology.HasClCode(ProfileThreadingCLCodes.CL_.FullEngagePeckIncrement) AndAlso
            technology.HasClCode(ProfileThreadingCLCodes.CL_.BackClearanceAngle) Then
            With technology(ProfileThreadingCLCodes.CLStr_.LegacyFullEngagePeckIncrement)
                fullEngagePeckIncrementValue = CDbl(.Value)
                .Value = 0
            End With
        End If

        Return fullEngagePeckIncrementValue

    End Function

    ''' <summary>
    ''' Reads a real parameter of editedTechnology through the shared helper, passing the given
    ''' caption, default and name.
    ''' </summary>
    Private Function GetReal(clCode As ProfileThreadingCLCodes.CL_, caption As String,
                                parameterName As String, Optional defaultValue As Double = 0.0) _
                                As EspritTechnology.Parameter
        Return AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.
                            GetReal(editedTechnology, clCode, caption, defaultValue, parameterName)
    End Function

    ''' <summary>
    ''' The spindle id is ignored, so spindleSideLeft is True after every call.
    ''' </summary>
    Public Shared Function GetSpindleSideLeft(spindleId As Integer) As Boolean
        ' spindle side is no longer applicable as topmost profile thread is always the one created
        Return True

    End Function

    ''' <summary>
    ''' Gives a two-point straight chain that starts at the profile's start point and extends by the
    ''' total thread length. The rough-and-finish operation aims it from the profile's start toward
    ''' its end, and the finish operation takes the direction from the finish helper according to
    ''' type of work. An existing chain whose length already matches within tolerance is returned
    ''' unchanged; otherwise a new chain is added inside a newly opened undo transaction, which the
    ''' caller must close, or the existing chain's last end point is replaced.
    ''' </summary>
    Public Shared Function GetThreadingFeature(profileFeature As Esprit.FeatureChain,
            technology As EspritTechnology.ITechnology,
            Optional existingFeature As Esprit.FeatureChain = Nothing) As Esprit.FeatureChain

        Dim document = profileFeature.Document
        Dim threadingFeature = existingFeature
        Dim newThreadLength = GetTotalThreadLength(technology)

        If threadingFeature Is Nothing OrElse Not AnnexLibraries.EspritAnnex.SystemToleranceProvider.
            EqualWithinTolerance(threadingFeature.Length, newThreadLength) Then
            ' no longer reverse direction based on section view being flipped, just start with
            ' first vertex and move out by the length of the thread
            Dim profileFeatureExtremities() As Esprit.Point =
                {profileFeature.Extremity(EspritConstants.espExtremityType.espExtremityStart),
                profileFeature.Extremity(EspritConstants.espExtremityType.espExtremityEnd)}

            Dim finishDirectionVector As EspritGeometry.ComVector

            If Not IsProfileThreadingFinish(technology) Then
                finishDirectionVector = AnnexLibraries.EspritAnnex.ComGeometryUtilities.GetComVector(profileFeatureExtremities(0), profileFeatureExtremities(1), True)
            Else
                Dim workType = CType(technology("261").Value, EspritConstants.espGrooveWorkType)
                finishDirectionVector = ProfileThreadingFeatureFinish.GetFinishDirectionVector(profileFeatureExtremities, workType)
            End If

            Dim finishDirectionPoint = AnnexLibraries.EspritAnnex.ComConversionUtilities.ConvertToVirtualPoint(
                AnnexLibraries.EspritAnnex.ComGeometryUtilities.GetComPoint(AnnexLibraries.EspritAnnex.ComGeometryUtilities.
                CComPoint(profileFeatureExtremities(0)),
                finishDirectionVector, newThreadLength))
            If threadingFeature Is Nothing Then
                document.OpenUndoTransaction()
                threadingFeature = AnnexLibraries.EspritAnnex.AttributesUtilities.CheckAttributes(
                    document.FeatureChains.Add(profileFeatureExtremities(0)))
            Else
                threadingFeature.RemoveEnd(1) 'Last End
            End If
            threadingFeature.Add(finishDirectionPoint)
        End If

        Return threadingFeature

    End Function

    ''' <summary>
    ''' Reads the total thread length parameter as a Double.
    ''' </summary>
    Friend Shared Function GetTotalThreadLength(technology As EspritTechnology.ITechnology) As Double
        Return CDbl(technology(ProfileThreadingCLCodes.CLStr_.TotalThreadLength).Value)
    End Function

    ''' <summary>
    ''' Casts the operation's technology and applies the type, subtype and feature-code test below.
    ''' </summary>
    Private Function IsProfileThreading(operation As Esprit.PartOperation) As Boolean
        Return IsProfileThreading(CType(operation.Technology, EspritTechnology.Technology))
    End Function

    ''' <summary>
    ''' Needs one of the two profile threading subtypes, the profile threading technology type and a
    ''' feature-selection parameter; any other subtype returns False at once.
    ''' </summary>
    Private Function IsProfileThreading(technology As EspritTechnology.ITechnology) As Boolean
        With technology
            Select Case .TechnologySubType
                Case ProfileThreadingCLCodes.ProfileThreadingTechnologySubType,
                    ProfileThreadingCLCodes.ProfileThreadingFinishTechnologySubType
                    Return (.TechnologyType = profileThreadingTechType AndAlso
                        .HasClCode(ProfileThreadingCLCodes.CL_.ProfileFeatureSelection))
            End Select
        End With
        Return False
    End Function

    ''' <summary>
    ''' Looks only at the subtype, so it does not check the technology type.
    ''' </summary>
    Friend Shared Function IsProfileThreadingFinish(technology As EspritTechnology.ITechnology) As Boolean
        Return (technology.TechnologySubType = ProfileThreadingCLCodes.ProfileThreadingFinishTechnologySubType)
    End Function

    ''' <summary>
    ''' Registers one icon for each of the two subtypes.
    ''' </summary>
    Private Sub RegisterIcons()

        If Not iconsRegistered Then
            iconsRegistered = True

            AnnexLibraries.EspritAnnex.
                TechPageUtilities.RegisterIcon(profileThreadingTechType,
                    ProfileThreadingCLCodes.ProfileThreadingTechnologySubType,
                    My.Resources.ProfileThreading32)
            AnnexLibraries.EspritAnnex.
                TechPageUtilities.RegisterIcon(profileThreadingTechType,
                    ProfileThreadingCLCodes.ProfileThreadingFinishTechnologySubType,
                    My.Resources.ProfileThreadingFinish32)
        End If

    End Sub

    ''' <summary>
    ''' Sets the base lathe-thread parameters first, then matches collision visibility and
    ''' tool-derived values. It fills the step percent and lead count only when they are zero or
    ''' less, using the saved setting if it is positive and otherwise 50 percent and 10 leads. It
    ''' then cleans up the lead types and, for the rough-and-finish operation, runs the pass
    ''' handlers so visibility matches the loaded values.
    ''' </summary>
    Private Sub SetInitialDefaults()
        ' Hide NC_BaseParameters which are forced visible for new Lathe Thread tech
        SetParameterValue(AnnexLibraries.EspritAnnex.CLCodes.CL.CannedCycleOnOff0,
            EspritConstants.espThreadCannedCycleType1.espNoCannedCyle)
        SetParameterValue(AnnexLibraries.EspritAnnex.CLCodes.CL.FeedrateMaximumLimitation, 0)
        SetParameterValue(AnnexLibraries.EspritAnnex.CLCodes.CL.PrePostOption, 0)
        SetParameterValue(AnnexLibraries.EspritAnnex.CLCodes.CL.ThreadInfeedSide,
            EspritConstants.espThreadInfeedSide.espInfeedLeft)
        ' Set Technology Defaults
        SetParameterValue(AnnexLibraries.EspritAnnex.CLCodes.CL.ThreadDefinition,
            EspritConstants.espThreadDefinition.espThreadDefinitionNumberOfLeads)
        SetParameterValue(AnnexLibraries.EspritAnnex.CLCodes.CL.LatheTechnologyPageBehaviorMode, 1)
        CollisionDetection_OnModify()
        ToolId_OnModify(newOperation)

        ' Values from an opened file or the last settings are kept, because only values of zero or
        ' less are replaced.
        If editedTechIsStandardOp AndAlso CDbl(MaximumStepPercentOfWidth.Value) <= 0 Then
            Dim settingValue = My.Settings.ProfileThreadingRoughMaximumStepPercent
            MaximumStepPercentOfWidth.Value = If(settingValue > 0, settingValue, 50.0)
        End If
        If CDbl(TotalThreadLeads.Value) <= 0 Then
            Dim settingValue = My.Settings.ProfileThreadingTotalThreadLeads
            TotalThreadLeads.Value = If(settingValue > 0, settingValue, 10.0)
        End If

        ' Called without a stored type, so a chamfer becomes radius, and previousLeadInType and
        ' previousLeadOutType are not changed here.
        LeadInOut_OnModify(LeadInType) ' set lead in to chord
        LeadInOut_OnModify(LeadOutType) ' set lead out to chord


        If editedTechIsStandardOp Then
            ' Trigger the ValueChange events with default values
            NumberOfFinishPasses_OnModify()
            RoughDepthVariation_OnModify()
        End If
    End Sub

    ''' <summary>
    ''' Sets the value only when editedTechnology has a parameter for the code; otherwise it does
    ''' nothing and raises no error.
    ''' </summary>
    Private Sub SetParameterValue(clCode As CallaNia.AnnexLibraries.EspritAnnex.CLCodes.CL, value As Object)
        Dim parameter As EspritTechnology.Parameter = Nothing
        If AnnexLibraries.EspritAnnex.TechnologyParameterUtilities.HasParameter(editedTechnology, clCode,
                parameter) Then
            parameter.Value = value
        End If
    End Sub

    ''' <summary>
    ''' Delegates to ProfileThreadingToolpathBuilder, passing pass counts of Nothing when none are
    ''' given. On success it clears NeedsRebuild and refreshes the document. On failure it shows the
    ''' builder's message and ends without a Return, which gives False.
    ''' </summary>
    Private Function TryBuildToolPath(operation As Esprit.PartOperation, _
        Optional numberOfRoughPasses As Integer? = Nothing, Optional numberOfFinishPasses As Integer? = Nothing) _
        As Boolean

        Dim errorMessage As String = Nothing

        If ProfileThreadingToolpathBuilder.TryBuildToolPath(operation, errorMessage, numberOfRoughPasses, numberOfFinishPasses) Then
            If operation.NeedsRebuild Then
                operation.NeedsRebuild = False
            End If
            document.Refresh()
            Return True
        Else
            Connect.HelpManager.ShowError(errorMessage,
                GetHelpTopicPath("ProfileThreadingTechnology"))
        End If

    End Function

    ''' <summary>
    ''' A single selection must itself be a profile threading operation. With several selected,
    ''' exactly one unsuppressed grouped operation must be profile threading, and none or several
    ''' give False. An empty selection or a single item that is not such an operation also ends with
    ''' False, and editedOperation is left Nothing in those cases.
    ''' </summary>
    Private Function TryGetEditedProfileThreadingOperation() As Boolean

        Dim group = document.Group

        If group.Count >= 1 Then
            If group.Count = 1 Then 'single selection
                ' Group items are indexed from 1.
                editedOperation = TryCast(group(1), Esprit.PartOperation)
                If editedOperation IsNot Nothing Then 'the selection is a operation
                    If IsProfileThreading(editedOperation) Then
                        Return True
                    Else
                        editedOperation = Nothing
                    End If
                End If
            Else 'multi-selection
                Dim profileThreadingOperations =
                    AnnexLibraries.EspritAnnex.OperationUtilities.UnsuppressedAndGroupedOperations.
                        Where(Function(item) IsProfileThreading(item))

                'Select the profile threading operation only if it is the single one in the multi selection
                editedOperation = If(profileThreadingOperations.Count = 1,
                    profileThreadingOperations.First, Nothing)
                Return editedOperation IsNot Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Casts the operation's technology and defers to the technology overload.
    ''' </summary>
    Private Shared Function TryGetProfileFeature(operation As Esprit.PartOperation,
        ByRef returnProfileFeature As Esprit.FeatureChain) As Boolean

        Return TryGetProfileFeature(CType(operation.Technology, EspritTechnology.Technology),
            returnProfileFeature)

    End Function

    ''' <summary>
    ''' Returns False without decoding when the technology has no feature-selection code.
    ''' </summary>
    Public Shared Function TryGetProfileFeature(technology As EspritTechnology.ITechnology,
        ByRef returnProfileFeature As Esprit.FeatureChain) As Boolean
        If Not technology.HasClCode(ProfileThreadingCLCodes.CL_.ProfileFeatureSelection) Then Return False
        Return TryGetProfileFeature(technology(ProfileThreadingCLCodes.CLStr_.ProfileFeatureSelection),
            returnProfileFeature)
    End Function

    ''' <summary>
    ''' Returns False for a blank value or when decoding or casting throws. An enumerable result
    ''' gives its first chain, and an empty one throws from First, which is caught and also gives
    ''' False.
    ''' </summary>
    Private Shared Function TryGetProfileFeature(profileFeatureParameter As EspritTechnology.Parameter,
        ByRef returnProfileFeature As Esprit.FeatureChain) As Boolean

        returnProfileFeature = Nothing
        Dim profileFeatureGeometry As String = profileFeatureParameter.Value.ToString
        If Not String.IsNullOrWhiteSpace(profileFeatureGeometry) Then
            Try
                ' A single entity decodes to the object itself rather than an array.
                Dim decodedObject As Object = AnnexLibraries.EspritAddIn.Document.DecodeTechnologyGeometry(profileFeatureGeometry)
                returnProfileFeature = If(TryCast(decodedObject, Esprit.FeatureChain), CType(decodedObject, IEnumerable).Cast(Of Esprit.FeatureChain).First)
                Return True
            Catch ex As Exception
            End Try
        End If
        Return False

    End Function

    ''' <summary>
    ''' Uses separate files under the tools LastUserSettings folder for the rough-and-finish and
    ''' finish-only operations.
    ''' </summary>
    Private Function GetLastUserSettingsPath(standardOp As Boolean) As String
        Return IO.Path.Combine(AnnexLibraries.EspritAnnex.ApplicationUtilities.GetFileDirectory(
            EspritConstants.espFileType.espTools, "LastUserSettings", False),
            If(standardOp, "Accessories\ProfileThreading.uprc",
                    "Accessories\ProfileThreadingFinish.uprc"))
    End Function

    ''' <summary>
    ''' False when the folder cannot be reached, when Save throws, or when no file exists after
    ''' saving.
    ''' </summary>
    Private Function SaveLastUserSettings(standardOp As Boolean, technology As EspritTechnology.ITechnology) As Boolean

        Dim newLastUserSettingsPath As String = GetLastUserSettingsPath(standardOp)

        If Not AnnexLibraries.UtilityAnnex.DirectoryUtilities.TryGetDirectory(IO.Path.GetDirectoryName(newLastUserSettingsPath)) Then
            Return False
        End If

        Try
            technology.Save(newLastUserSettingsPath)
            Return IO.File.Exists(newLastUserSettingsPath)
        Catch ex As Exception
            ' This exception just means it couldn't save the last used file. We don't care.
        End Try

        Return False

    End Function

    ''' <summary>
    ''' False when the file is missing or Open throws. On True, CreateNewOperation keeps the loaded
    ''' name instead of the default one.
    ''' </summary>
    Private Function TryOpenLastUserSettings(standardOp As Boolean, technology As EspritTechnology.ITechnology) As Boolean

        Dim lastUserSettingsPath As String = GetLastUserSettingsPath(standardOp)

        If IO.File.Exists(lastUserSettingsPath) Then
            Try
                technology.Open(lastUserSettingsPath)
                Return True
            Catch ex As Exception
            End Try
        End If

        Return False

    End Function

End Class
