' Adds turning pullout handling to the host CAM application by reacting to operation and
' technology-page events. Operations reach UpdateOperation on three paths: when a graphics event
' creates or moves them (ProcessOperations), after a rebuild (Operations_AfterRebuild), or, when
' parameters are added, through a rebuild that this class requests. Each path is gated by
' IsValidTechnology, by the InsertPullout value, and by a boolean custom property named
' NeedsRebuildPropertyName that UpdateOperation resets to False. The tech-page handlers share
' editedTechnology and pulloutParameters, so pulloutParameters must be built in
' TechnologyUtility_AfterOpenTechnologyFile before the GUI and enum handlers read IsThreading or
' IsContour.
Imports DP = CallaNia.AnnexLibraries.EspritAnnex
Imports MyRes = CallaNia.EspritAddIns.Accessories.My.Resources.Resources

'''-----------------------------------------------------------------------
''' <summary>
''' Core Class Handling Turning Pullout
''' </summary>
''' <remarks></remarks>
Partial Public Class TurningPulloutManager
    ' Constants
    Private Shared ReadOnly NeedsRebuildPropertyName As String = "Accessories.TurningPullout.NeedsRebuild"

    ' Members
    Private activeDocument As Esprit.Document
    ''' <summary>
    ''' Reference technology that every tech-page handler compares against with SameTypeAndSubType,
    ''' so the custom pullout page is only built and filled for that type and subtype.
    ''' </summary>
    Private editedTechnology As EspritTechnology.Technology
    Private graphicsCollection As Esprit.GraphicsCollection
    Private kbmParameterManager As DP.KBMParameterManager
    Private operations As Esprit.PartOperations
    ''' <summary>
    ''' Rebuilt from the opened technology in TechnologyUtility_AfterOpenTechnologyFile; the GUI and
    ''' enum handlers read IsThreading and IsContour from it and write back forced strategy and
    ''' criterion values.
    ''' </summary>
    Private pulloutParameters As TurningPulloutParameters
    ''' <summary>
    ''' Fixed array of two elements, indices 0 and 1.
    ''' </summary>
    Private ReadOnly pulloutTechnology(1) As TurningPulloutTechnology
    Private technologyUtility As EspritTechnology.TechnologyUtility
    Private threadingCannedCycle As EspritTechnology.Parameter
    Private graphicsCollectionOnModifyHandlerAdded As Boolean



    ''' <summary>
    ''' Fires when new operation(s) are inserted
    ''' </summary>
    ''' <param name="GraphicsArray"></param>
    ''' <remarks></remarks>
    Private Sub GraphicsCollection_OnCreate(GraphicsArray As Object)
        ' OfType keeps only part operations, so other graphics in the array are ignored; an array
        ' without operations gives an empty sequence, and ProcessOperations still detaches and
        ' reattaches the OnModify handler.
        Dim ops = DirectCast(GraphicsArray, Esprit.GraphicsArray).OfType(Of Esprit.PartOperation)()
        ProcessOperations(ops, onCreate:=True)
    End Sub


    ''' <summary>
    ''' Fires when an operation is moved, whether it changes the Inc Point or not
    ''' </summary>
    ''' <param name="GraphicsArray"></param>
    ''' <remarks></remarks>
    Private Sub GraphicsCollection_OnModify(GraphicsArray As Object)
        ' Calls ProcessOperations with onCreate left False, so a moved operation is only touched
        ' when its NeedsRebuild custom property is True.
        Dim ops = DirectCast(GraphicsArray, Esprit.GraphicsArray).OfType(Of Esprit.PartOperation)()
        ProcessOperations(ops)
    End Sub


    ''' <summary>
    ''' Called whenever parameters are added to an operation (when inserting a new operation).
    ''' </summary>
    ''' <param name="operation">The recently created operation.</param>
    ''' <param name="withExpressions">Denotes if parameters are being added WITH expressions or WITHOUT expressions.
    ''' If this is true then parameters are being added WITH expressions. (i.e. when importing, in this case technology
    ''' parameter expressions already exist and can be copied to operation parameters).</param>
    Private Sub kbmParameterManager_ProcessParametersAdded(
    ByVal operation As Esprit.PartOperation, ByVal withExpressions As Boolean)

        ' Performs the same check as InsertPulloutEnabled: CBool makes any nonzero InsertPullout
        ' value count as enabled, so Park (1), ChipBreak (6) and Dwell (7) all trigger the
        ' rebuild.
        Dim technology = DirectCast(DirectCast(operation, Esprit.IPartOperation).Technology, EspritTechnology.Technology)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.InsertPullout) AndAlso CBool(technology(TurningPulloutCLCodes.CLStr_.InsertPullout).Value) Then

            'Activate events for the inserted operation
            operation.Rebuild()

        End If

    End Sub


    ''' <summary>
    ''' was causing Stack Overflow
    ''' </summary>
    ''' <param name="Operation"></param>
    ''' <remarks></remarks>
    Private Sub Operations_AfterRebuild(Operation As Object)

        ' Gets NeedsRebuild before the type check; Equals(True) on the nullable is False when the
        ' property has no value, so a missing property counts as not needing a rebuild.
        Dim op As Esprit.PartOperation = Operation
        Dim tech As EspritTechnology.Technology = op.Technology
        Dim needsRebuild As Boolean? = PulloutMovesNeedRebuild(tech)
        If IsValidTechnology(tech) Then
            ' An operation whose pullout is now off is still updated when its flag is set, so
            ' moves built earlier can be handled.
            If InsertPulloutEnabled(tech) OrElse needsRebuild.Equals(True) Then

                UpdateOperation(op, tech)

            End If
        End If

    End Sub


    ''' <summary>
    ''' Handled to fire when new operations are inserted manually (from 'Insert Technology' Dialog or cimco intothis technology/sub type
    ''' </summary>
    ''' <param name="Technology"></param>
    ''' <remarks></remarks>
    Private Sub TechnologyUtility_AfterOpenTechnologyFile(Technology As Object)

        ' Every opened technology of the edited type gets a new parameters object, and the same
        ' UI-loaded step that TechnologyUtility_OnTechPageUiLoaded runs later is applied to it at
        ' once.
        If DP.TechnologyUtilities.SameTypeAndSubType(editedTechnology, Technology) = True Then
            pulloutParameters = New TurningPulloutParameters(CType(Technology, EspritTechnology.Technology))
            pulloutParameters.OnTechPageUiLoaded()
        End If

    End Sub


    ''' <summary>
    ''' Add the custom parameters to the Technology Edit Page
    ''' </summary>
    Private Sub TechnologyUtility_OnCustomizeGui(Technology As Object, TechPageGuiInfo As Object)

        If DP.TechnologyUtilities.SameTypeAndSubType(editedTechnology, Technology) = True Then
            Dim tech_Page_Gui_Info As ESPRIT.TechPageGUI.TechInfo = TechPageGuiInfo

            ' Builds the group only once per page info; later calls find
            ' "Accessories.TurningPullout" and add nothing.
            If tech_Page_Gui_Info.Groups.Contains("Accessories.TurningPullout") = False Then

                'get the index of the 'Custom' part tab
                Dim index_of_custom_tab As Integer = tech_Page_Gui_Info.Groups.IndexOf("Custom")
                'Add the 'group' to the the 'Part Tabs' tab.
                Dim PartGroup As ESPRIT.TechPageGUI.Group = DP.TechPageUtilities.AddGroup(tech_Page_Gui_Info, MyRes.TurningPulloutTabText, MyRes.TurningPulloutTabText, index_of_custom_tab)

                'Add Sub Groups
                Dim subGroups(3) As ESPRIT.TechPageGUI.SubGroup
                ' Fills four subgroups: Strategy, InitialIncrementalRetract, LinkMovement and
                ' ParkPosition. For threading technologies subGroups(1) stays Nothing, and
                ' DwellTime and DeburrOverlap are left out as well.
                subGroups(0) = DP.TechPageUtilities.AddSubGroup(PartGroup, "Strategy", MyRes.TurningPulloutStrategy)

                DP.TechPageUtilities.AddEnum(subGroups(0), NameOf(TurningPulloutCLCodes.CL_.InsertPullout), TurningPulloutCLCodes.CL_.InsertPullout)
                ' PulloutStrategy appears only when the edited technology defines that CL code;
                ' the other fields are added without such a check.
                If editedTechnology.HasClCode(TurningPulloutCLCodes.CL_.PulloutStrategy) Then
                    DP.TechPageUtilities.AddEnum(subGroups(0), NameOf(TurningPulloutCLCodes.CL_.PulloutStrategy), TurningPulloutCLCodes.CL_.PulloutStrategy)
                End If
                DP.TechPageUtilities.AddEnum(subGroups(0), NameOf(TurningPulloutCLCodes.CL_.PulloutCriterion), TurningPulloutCLCodes.CL_.PulloutCriterion)
                DP.TechPageUtilities.AddReal(subGroups(0), NameOf(TurningPulloutCLCodes.CL_.MaximumCutLength), TurningPulloutCLCodes.CL_.MaximumCutLength)
                DP.TechPageUtilities.AddReal(subGroups(0), NameOf(TurningPulloutCLCodes.CL_.MaximumCutTime), TurningPulloutCLCodes.CL_.MaximumCutTime)
                DP.TechPageUtilities.AddInteger(subGroups(0), NameOf(TurningPulloutCLCodes.CL_.NumberOfPasses), TurningPulloutCLCodes.CL_.NumberOfPasses)

                If pulloutParameters.IsThreading = False Then
                    DP.TechPageUtilities.AddReal(subGroups(0), NameOf(TurningPulloutCLCodes.CL_.DwellTime), TurningPulloutCLCodes.CL_.DwellTime)

                    subGroups(1) = DP.TechPageUtilities.AddSubGroup(PartGroup, "InitialIncrementalRetract", MyRes.TurningPulloutInitialIncrementalRetract)
                    DP.TechPageUtilities.AddReal(subGroups(1), NameOf(TurningPulloutCLCodes.CL_.InitialRetractAngle), TurningPulloutCLCodes.CL_.InitialRetractAngle)
                    DP.TechPageUtilities.AddReal(subGroups(1), NameOf(TurningPulloutCLCodes.CL_.InitialRetractDistance), TurningPulloutCLCodes.CL_.InitialRetractDistance)
                    DP.TechPageUtilities.AddEnum(subGroups(1), NameOf(TurningPulloutCLCodes.CL_.InitialRetractMovement), TurningPulloutCLCodes.CL_.InitialRetractMovement)
                End If

                subGroups(2) = DP.TechPageUtilities.AddSubGroup(PartGroup, "LinkMovement", MyRes.TurningPulloutLinkMovement)
                DP.TechPageUtilities.AddEnum(subGroups(2), NameOf(TurningPulloutCLCodes.CL_.RetractType), TurningPulloutCLCodes.CL_.RetractType)
                DP.TechPageUtilities.AddEnum(subGroups(2), NameOf(TurningPulloutCLCodes.CL_.ApproachType), TurningPulloutCLCodes.CL_.ApproachType)
                If pulloutParameters.IsThreading = False Then
                    DP.TechPageUtilities.AddReal(subGroups(2), NameOf(TurningPulloutCLCodes.CL_.DeburrOverlap), TurningPulloutCLCodes.CL_.DeburrOverlap)
                End If

                subGroups(3) = DP.TechPageUtilities.AddSubGroup(PartGroup, "ParkPosition", MyRes.TurningPulloutParkPosition)
                DP.TechPageUtilities.AddEnumRealDigitizePointX(subGroups(3),
                    NameOf(TurningPulloutCLCodes.CL_.ParkAxisModeZ), TurningPulloutCLCodes.CL_.ParkAxisModeZ,
                    NameOf(TurningPulloutCLCodes.CL_.ParkPositionZ), TurningPulloutCLCodes.CL_.ParkPositionZ)
                DP.TechPageUtilities.AddEnumRealDigitizePoint(subGroups(3),
                    NameOf(TurningPulloutCLCodes.CL_.ParkAxisModeX), TurningPulloutCLCodes.CL_.ParkAxisModeX,
                    NameOf(TurningPulloutCLCodes.CL_.ParkPositionX), TurningPulloutCLCodes.CL_.ParkPositionX,
                    12)
                DP.TechPageUtilities.AddEnum(subGroups(3), NameOf(TurningPulloutCLCodes.CL_.ParkReturnMode), TurningPulloutCLCodes.CL_.ParkReturnMode)
                DP.TechPageUtilities.AddEnum(subGroups(3), NameOf(TurningPulloutCLCodes.CL_.StopCode), TurningPulloutCLCodes.CL_.StopCode)
                DP.TechPageUtilities.AddText(subGroups(3), NameOf(TurningPulloutCLCodes.CL_.StopComment), TurningPulloutCLCodes.CL_.StopComment)

            End If
        End If
    End Sub


    ''' <summary>
    ''' Fills the items of the custom enumerations on the Tech Page.
    ''' </summary>
    Private Sub TechnologyUtility_OnGetCustomEnumValues(Technology As Object, ClCode As Integer,
    Items As Object)

        If DP.TechnologyUtilities.SameTypeAndSubType(editedTechnology, Technology) = True Then
            Dim customEnum As ESPRIT.TechPageGUI.CustomEnum = CType(Items, ESPRIT.TechPageGUI.CustomEnum)
            Select Case ClCode
                ' These codes are matched but add no items, so this Select gives them no enum
                ' entries.
                Case TurningPulloutCLCodes.CL_.MaximumCutLength, TurningPulloutCLCodes.CL_.NumberOfPasses,
                     TurningPulloutCLCodes.CL_.InitialRetractAngle, TurningPulloutCLCodes.CL_.InitialRetractDistance

                Case TurningPulloutCLCodes.CL_.InsertPullout
                    ' The dictionary keys are the values stored in InsertPullout; following the
                    ' CL_ remarks, 0 is Off, 1 is Park, 6 is ChipBreak and 7 is Dwell. Threading
                    ' technologies are offered only 0 and 1.
                    Dim enumerations As New Dictionary(Of Integer, String) From {
                        {0, MyRes.TurningPulloutInsertPulloutsNo},
                        {1, MyRes.TurningPulloutInsertPulloutsPark}}

                    'Add these options for Turning and Grooving. They are cycle related
                    If pulloutParameters.IsThreading = False Then
                        enumerations.Add(6, MyRes.TurningPulloutInsertPulloutsChipBreak)
                        enumerations.Add(7, MyRes.TurningPulloutInsertDwell)
                    End If

                    DP.TechPageUtilities.AddEnumItems(
                        customEnum, enumerations.ToList())

                Case TurningPulloutCLCodes.CL_.RetractType, TurningPulloutCLCodes.CL_.ApproachType
                    DP.TechPageUtilities.AddEnumItems(customEnum, {MyRes.TurningPulloutXFirst, MyRes.TurningPulloutZFirst, MyRes.TurningPulloutXAndZ})

                Case TurningPulloutCLCodes.CL_.InitialRetractMovement
                    DP.TechPageUtilities.AddEnumItems(customEnum, {MyRes.TurningPulloutRapid, MyRes.TurningPulloutFeed})

                Case TurningPulloutCLCodes.CL_.ParkAxisModeX, TurningPulloutCLCodes.CL_.ParkAxisModeZ
                    DP.TechPageUtilities.AddEnumItems(customEnum, {MyRes.TurningPulloutParkAxisModeNone, MyRes.TurningPulloutParkAxisModeHome, MyRes.TurningPulloutParkAxisModePosition, MyRes.TurningPulloutParkAxisModeMachine})

                Case TurningPulloutCLCodes.CL_.ParkReturnMode
                    ' The keys skip 2, so the stored return modes are 0 (none), 1 (X first) and 3
                    ' (Z first).
                    Dim returnModes As New Dictionary(Of Integer, String) From {
                        {0, MyRes.TurningPulloutParkReturnNone},
                        {1, MyRes.TurningPulloutXFirst},
                        {3, MyRes.TurningPulloutZFirst}}

                    DP.TechPageUtilities.AddEnumItems(customEnum, returnModes)

                Case TurningPulloutCLCodes.CL_.PulloutCriterion
                    'cannot use a combobox since values are interdependent!
                    If pulloutParameters.IsContour Then
                        ' Only MaximumCutLength criterion available for rookies
                        DP.TechPageUtilities.AddEnumItems(customEnum, {MyRes.TurningPulloutMaximumCutLength})
                        ' For contour technologies the single offered choice is also written into
                        ' the parameters, so the stored criterion matches the only visible item.
                        pulloutParameters.SetPulloutCriterion(TurningPulloutTechnology.PulloutCriterion.PulloutByMaximumCutLength)

                    ElseIf pulloutParameters.IsThreading Then
                        'Turning threading does not require that user select critera.
                        DP.TechPageUtilities.AddEnumItems(customEnum, 1, {MyRes.TurningPulloutNumberOfPasses})
                        ' For threading the single "number of passes" item carries 1, which
                        ' matches criterion value 1 (BY NUMBER OF PASSES) in the CL_ remarks, and
                        ' the criterion is forced to that value.
                        pulloutParameters.SetPulloutCriterion(TurningPulloutTechnology.PulloutCriterion.PulloutByNumberOfPasses)

                    Else
                        DP.TechPageUtilities.AddEnumItems(customEnum, {MyRes.TurningPulloutMaximumCutLength, MyRes.TurningPulloutNumberOfPasses})
                    End If

                Case TurningPulloutCLCodes.CL_.PulloutStrategy
                    ' Non-contour technologies get three strategy items and no item for value 3
                    ' (INDEXABLE). Contour technologies get only "rough passes only", and that
                    ' strategy is forced.
                    If pulloutParameters.IsContour = False Then
                        DP.TechPageUtilities.AddEnumItems(customEnum,
                                                          {MyRes.TurningPulloutOnRoughPassesOnly,
                                                           MyRes.TurningPulloutOnFinishPassesOnly,
                                                           MyRes.TurningPulloutBothRoughAndFinish})
                    Else
                        'add special case for rookies - Turning Primary
                        DP.TechPageUtilities.AddEnumItems(customEnum,
                                                          {MyRes.TurningPulloutOnRoughPassesOnly})
                        pulloutParameters.SetPulloutStrategy(TurningPulloutTechnology.PulloutStrategy.PulloutOnRoughPassesOnly)
                    End If

                Case TurningPulloutCLCodes.CL_.StopCode
                    ' Keys 0, 3 and 4 match the StopCode values given in the CL_ remarks; no other
                    ' values are offered.
                    Dim stopCodes As New Dictionary(Of Integer, String) From {
                        {0, MyRes.TurningPulloutStopCodeNone},
                        {3, MyRes.TurningPulloutStopCodeOptionalStop},
                        {4, MyRes.TurningPulloutStopCodeStop}}
                    DP.TechPageUtilities.AddEnumItems(customEnum, stopCodes)
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Hide custom parameters whenever cycletype changes.
    ''' </summary>
    Private Sub TechnologyUtility_OnTechPageUiLoaded(Technology As Object)

        If DP.TechnologyUtilities.SameTypeAndSubType(editedTechnology, Technology) = True Then
            pulloutParameters.OnTechPageUiLoaded()

        End If
    End Sub


    ' Clean up event handlers here
    Friend Sub Disconnect()
        ' Cleanup reuses the routine that runs before the document closes, so both paths release
        ' the same handlers.
        ActiveDocument_BeforeDocumentClose()

    End Sub


    ''' <summary>
    ''' A technology without the InsertPullout CL code counts as disabled. Otherwise any value that
    ''' CBool turns into True, that is any nonzero value, counts as enabled.
    ''' </summary>
    Private Shared Function InsertPulloutEnabled(technology As EspritTechnology.ITechnology) As Boolean
        If technology.HasClCode(TurningPulloutCLCodes.CL_.InsertPullout) = False Then Return False
        Return CBool(technology(TurningPulloutCLCodes.CLStr_.InsertPullout).Value)
    End Function


    ''' <summary>
    ''' Only the four listed technology types are accepted. For any other type the function reaches
    ''' its end without a Return and gives the Boolean default, False.
    ''' </summary>
    Private Function IsValidTechnology(technology As EspritTechnology.ITechnology) As Boolean
        Select Case CInt(technology.TechnologyType)
            Case 180, 388, 394, 396
                Return True
        End Select
    End Function


    ''' <summary>
    ''' Nullable result: Nothing when the property is absent. The ByRef argument hands back the same
    ''' CustomProperties object, so UpdateOperation can reset the flag on the object it just read.
    ''' </summary>
    Private Function PulloutMovesNeedRebuild(technology As EspritTechnology.Technology,
    Optional ByRef returnCustomProperties As EspritProperties.CustomProperties = Nothing _
    ) As Boolean?
        returnCustomProperties = technology.CustomProperties
        Return returnCustomProperties.GetCustomBooleanValue(NeedsRebuildPropertyName)
    End Function

    ''' <summary>
    ''' Return add-in: Is Turning Pullout insert type 'Park'
    ''' </summary>
    ''' <returns>True if enabled</returns>
    Public Shared Function PulloutTypePark(ByVal technology As EspritTechnology.ITechnology) As Boolean
        ' Stricter than InsertPulloutEnabled: only the value 1 (Park) returns True, so ChipBreak
        ' (6) or Dwell (7) return False here.
        If Not technology.HasClCode(TurningPulloutCLCodes.CL_.InsertPullout) Then Return False
        Return CInt(technology.Item(TurningPulloutCLCodes.CLStr_.InsertPullout).Value) = 1
    End Function


    ''' <summary>
    ''' With onCreate True, an operation needs pullout enabled and is updated directly. With
    ''' onCreate False, enablement is not checked, and the operation is rebuilt only when its
    ''' NeedsRebuild property is True.
    ''' </summary>
    Private Sub ProcessOperations(ops As IEnumerable(Of Esprit.PartOperation), Optional onCreate As Boolean = False)
        Dim dirtyModify = False

        ' The OnModify handler is detached for the whole loop and reattached at the end, so
        ' changes made here do not call this method again from inside itself.
        RemoveGraphicsCollectionOnModifyHandler()

        For Each op In ops
            Dim technology = DirectCast(op.Technology, EspritTechnology.Technology)

            If IsValidTechnology(technology) Then
                If onCreate = False OrElse InsertPulloutEnabled(technology) Then

                    Dim needsRebuild As Boolean? = PulloutMovesNeedRebuild(technology)
                    If onCreate OrElse needsRebuild.Equals(True) Then

                        If dirtyModify = False Then
                            If onCreate Then
                                UpdateOperation(op, technology)
                            ElseIf (op.SuppressRebuildOnModify = False) AndAlso (op.NeedsRebuild = False) Then
                                op.Rebuild()
                            End If
                        Else
                            op.MakeDirty()
                        End If

                    End If

                End If
            End If

        Next

        AddGraphicsCollectionOnModifyHandler()

    End Sub


    Private Sub UpdateOperation(operation As Esprit.PartOperation, opTech As EspritTechnology.Technology)

        ' StartProcessing and StopProcessing bracket the whole update, with the flag reset and the
        ' pullout construction between them.
        DP.ApplicationUtilities.StartProcessing()

        Dim customProperties As EspritProperties.CustomProperties = Nothing
        ' The flag is cleared before the update, so a later modify event skips this operation at
        ' the needsRebuild check in ProcessOperations unless the property is set to True again.
        If PulloutMovesNeedRebuild(opTech, customProperties).Equals(True) Then
            DP.CustomPropertyUtilities.TrySetCustomBooleanValue(customProperties, NeedsRebuildPropertyName, False)
        End If

        ' Constructing a TurningPulloutOperation around the operation is the update step itself;
        ' this method makes no other call on the new instance.
        Dim pulloutOperation = New TurningPulloutOperation(operation)

        DP.ApplicationUtilities.StopProcessing()
    End Sub

End Class

''' <summary>
''' Declares a public class with no members.
''' </summary>
Public Class WorkCoordinateManager
End Class
