' Drives the plunge mill add-in against the open document. The constructor caches the document,
' the add-in and the document's graphics collection, group, part operations and technology utility
' from EspritManager. The technology-page handlers act only on technology whose type and subtype
' match editedTechnology: they add a PlungeMill tab, supply the cycle-type enum items and lock
' parameters once the page is loaded. AddPlungeMill runs the user through the technology dialogs
' and then generates the new operations inside one undo transaction, placing them right after the
' pattern operation. The helpers below it read the group selection, carry attributes over when one
' operation replaces another and rebuild a technology from a type number stored in custom
' properties.
Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritTechnology

Public Class PlungeMillManager
#Region "Add-in Fields"

    Private addin As EspritCommands.AddIn
    Private document As ESPRIT.Document
    Private editedTechnology As EspritTechnology.Technology
    Private graphicsCollection As ESPRIT.GraphicsCollection
    Private WithEvents group As ESPRIT.Group
    Private editedOperation As ESPRIT.PartOperation
    Private operations As ESPRIT.PartOperations
    Private technologyUtility As TechnologyUtility
#End Region

    ''' <summary>A manager of the open document: its operations, graphics, group and technology utility.</summary>
    Public Sub New()
        document = EspritManager.Document
        addin = EspritManager.Application.AddIn
        graphicsCollection = document.GraphicsCollection
        group = document.Group
        operations = document.PartOperations
        technologyUtility = CType(document.TechnologyUtility, TechnologyUtility)
    End Sub

#Region "Plunge Mill-Specific Event Handlers"
    ' ReSharper disable UnusedMember.Local
    Private Sub graphicsCollection_OnCreate(GraphicsArray As Object)
        Dim createdOperations = CType(GraphicsArray, ESPRIT.GraphicsArray).OfType(Of ESPRIT.PartOperation)()
    End Sub

    Private Sub graphicsCollection_OnDelete(graphicsArray As Object)
        Dim deletedOperations = CType(graphicsArray, ESPRIT.GraphicsArray).OfType(Of ESPRIT.PartOperation)()
    End Sub

    Private Sub graphicsCollection_OnModify(GraphicsArray As Object)
        Dim modifiedOperations = CType(GraphicsArray, ESPRIT.GraphicsArray).OfType(Of ESPRIT.PartOperation)()
    End Sub


    Private Sub group_BeforeDelete(ByRef bOverride As Boolean)
        Dim partOperations = operations.Cast(Of ESPRIT.PartOperation)()
        Dim alteredOperations = partOperations.Where(Function(item) item.Grouped)
        If partOperations.Where(Function(item) PlungeMillUtilities.IsPlungeMill(item)).Any Then
        End If
    End Sub

    Private Sub operations_AfterRebuild(operation As Object)
        Dim tech = CType(CType(operation, ESPRIT.PartOperation).Technology, Technology)
    End Sub

    Private Sub operations_Rebuild(operation As Object, ByRef bOverride As Boolean)
        Dim rebuiltOperation = CType(operation, ESPRIT.PartOperation)
        ' The ByRef override flag is set only for plunge drill and plunge mill operations; for
        ' every other operation it is left as the caller passed it.
        If PlungeMillUtilities.IsPlungeDrill(rebuiltOperation) OrElse PlungeMillUtilities.IsPlungeMill(rebuiltOperation) Then
            bOverride = True
        End If
    End Sub

    ' ReSharper restore UnusedMember.Local
#End Region

#Region "Technology Utility"
    Private Sub technologyUtility_OnCustomizeGui(Technology As Object, TechPageGuiInfo As Object)
        ' Technology of any other type or subtype passes through untouched, so other operation
        ' pages keep their default layout.
        If Not TechnologyUtilities.SameTypeAndSubType(editedTechnology, Technology) Then
            Exit Sub
        End If

        Dim techPageInfo As ESPRIT.TechPageGUI.TechInfo = TechPageGuiInfo
        ' The GUI info may be customized more than once for the same page, and this check keeps a
        ' second PlungeMill tab from being added.
        If techPageInfo.Groups.Contains("PlungeMill") Then
            Exit Sub
        End If

        Dim groups As ESPRIT.TechPageGUI.Groups = techPageInfo.Groups
        Dim general As ESPRIT.TechPageGUI.Group = groups("General")

        If PlungeMillUtilities.IsPlungeMill(editedTechnology) Then
            ' Add the pre-drill parameters
            Dim toolSelection As ESPRIT.TechPageGUI.SubGroup = general.SubGroups("Tool Selection")
            ' The pre-drill controls go into the existing Tool Selection subgroup of the General
            ' tab rather than the new tab, so they sit beside the main tool choice.
            TechPageUtilities.AddEnum(toolSelection, "PreDrillEntryHoles", 1246)
            TechPageUtilities.AddToolControl(toolSelection, "PreDrillToolId", 711)

            ' Hide the Manual tab
            TechPageUtilities.TryRemoveGroup(groups, "Manual")

            ' Create the PlungeMill tab
            Dim plungeMillGroup As ESPRIT.TechPageGUI.Group = TechPageUtilities.AddGroup(techPageInfo,
                                                                                  "PlungeMill",
                                                                                  My.Resources.PlungeMillTabText,
                                                                                  1)
            ' For each subgroup, the first string is the key used to find it, in the same way
            ' "PlungeMill" is tested at the top, and the resource string is the caption shown.
            Dim cycle As ESPRIT.TechPageGUI.SubGroup = TechPageUtilities.AddSubGroup(plungeMillGroup,
                                                                              "PlungeCycle",
                                                                              My.Resources.PlungeMillGroupPlungeCycle)
            Dim clearances As ESPRIT.TechPageGUI.SubGroup = TechPageUtilities.AddSubGroup(plungeMillGroup,
                                                                                   "Clearances",
                                                                                   My.Resources.PlungeMillGroupClearances)
            Dim machine As ESPRIT.TechPageGUI.SubGroup = TechPageUtilities.AddSubGroup(plungeMillGroup,
                                                                                "MachineFunctions",
                                                                                My.Resources.
                                                                                    PlungeMillGroupMachineFunctions)
            Dim cutting As ESPRIT.TechPageGUI.SubGroup = TechPageUtilities.AddSubGroup(plungeMillGroup,
                                                                                "CuttingStrategy",
                                                                                My.Resources.PlungeMillGroupCuttingStrategy)
            Dim retract As ESPRIT.TechPageGUI.SubGroup = TechPageUtilities.AddSubGroup(plungeMillGroup,
                                                                                "PlungeRetract",
                                                                                My.Resources.PlungeMillGroupPlungeRetract)

            ' PlungeMillParameters.cycleType_OnModify locks or unlocks the peck, full-retract and
            ' offset fields added here according to the chosen cycle type.
            TechPageUtilities.AddEnum(cycle, "CycleType", 211)
            TechPageUtilities.AddReal(cycle, "FirstPeckIncrement", 183)
            TechPageUtilities.AddReal(cycle, "PeckIncrement", 180)
            TechPageUtilities.AddReal(cycle, "FullRetractIdepth", 397)
            TechPageUtilities.AddReal(cycle, "Offset", 233)

            TechPageUtilities.AddRealDigitizePointZ(clearances, "FullClearance", 443)
            TechPageUtilities.AddReal(clearances, "Clearance", 172)
            TechPageUtilities.AddEnum(clearances, "PlungeMillReturnPlane", 4065)
            TechPageUtilities.AddEnum(clearances, "LastPointReturnPlane", 507)
            TechPageUtilities.AddEnum(machine, "CannedCycleNCOutput", 267)
            TechPageUtilities.AddReal(machine, "DwellTime", 212)

            ' The pattern operation is picked as a single digitized part operation.
            ' PlungeMillParameters.PatternOperation_OnModify decodes it to seed the tool ID,
            ' step-over and top Z limit.
            TechPageUtilities.AddGraphicObjectSingleSelect(cutting,
                                                           "PatternOperation",
                                                           4508,
                                                           ESPRIT.TechPageGUI.TechInfo.DigitizeType.eDigitizePartOperation)
            TechPageUtilities.AddEnum(cutting, "CutUpHillOnly", 3367)
            TechPageUtilities.AddEnum(cutting, "PlungeEntryHoles", 4064)
            ' Step-over and its percent of tool diameter are a linked pair, and
            ' PlungeMillParameters keeps each in step with the other through the tool diameter.
            TechPageUtilities.AddPercent(cutting, "StepOver", 217, "StepPercentOfDiameter", 444)
            TechPageUtilities.AddReal(cutting, "StockAllowanceFloors", 272)
            TechPageUtilities.AddRealDigitizePointZ(cutting, "TopZLimit", 1293)

            ' Once these are loaded, a non-zero retract distance or radius locks canned-cycle
            ' output and forces CutUpHillOnly on, in
            ' PlungeMillParameters.retractDistanceOrRadius_OnModify.
            TechPageUtilities.AddReal(retract, "RetractAngle", 352)
            TechPageUtilities.AddReal(retract, "RetractDistance", 353)
            TechPageUtilities.AddReal(retract, "RetractRadius", 1268)

        ElseIf PlungeMillUtilities.IsPlungeDrill(editedTechnology) Then

        End If
    End Sub
#End Region

    Private Sub technologyUtility_OnGetCustomEnumValues(Technology As Object, ClCode As Integer, Items As Object)
        ' Items are filled only for the CycleType enum of matching technology. Every other enum
        ' request leaves Items as it came in.
        If Not TechnologyUtilities.SameTypeAndSubType(editedTechnology, Technology) OrElse
           ClCode <> CLCodes.CL.CycleType Then
            Exit Sub
        End If

        ' Keys are the numeric cycle values held by the parameter, each mapped to a localized
        ' caption. Values 5 and 11 have no entry, so they are not offered. In
        ' PlungeMillParameters, 3 and 4 enable the peck fields, 4 also enables full retract, and 6
        ' or anything from 7 up enables the bore offset.
        Dim cycleTypes As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String) From
            {
                {1, My.Resources.PlungeMillCycleTypeDrill},
                {3, My.Resources.PlungeMillCycleTypePeck},
                {6, My.Resources.PlungeMillCycleTypeBore},
                {2, My.Resources.PlungeMillCycleTypeDrill2},
                {4, My.Resources.PlungeMillCycleTypePeck2},
                {7, My.Resources.PlungeMillCycleTypeBore2},
                {8, My.Resources.PlungeMillCycleTypeBore3},
                {9, My.Resources.PlungeMillCycleTypeBore4},
                {10, My.Resources.PlungeMillCycleTypeBore5},
                {12, My.Resources.PlungeMillCycleTypeBore6},
                {13, My.Resources.PlungeMillCycleTypeBore7}
            }

        TechPageUtilities.AddEnumItems(CType(Items, ESPRIT.TechPageGUI.CustomEnum), cycleTypes)
    End Sub

    Private Sub technologyUtility_OnTechPageUiLoaded(Technology As Object)
        If Not TechnologyUtilities.SameTypeAndSubType(editedTechnology, Technology) Then
            Exit Sub
        End If

        ' For a plunge mill, the dependent fields are synced from the loaded values before the
        ' "498" parameter is locked. A plunge drill gets "498" and "176" locked and its unused
        ' parameters hidden.
        If PlungeMillUtilities.IsPlungeMill(editedTechnology) Then
            pmParameters.OnTechPageUiLoaded()
            CType(editedTechnology("498"), Parameter).Locked = True
        ElseIf PlungeMillUtilities.IsPlungeDrill(editedTechnology) Then
            CType(editedTechnology("498"), Parameter).Locked = True
            CType(editedTechnology("176"), Parameter).Locked = True
            PlungeMillUtilities.HideParametersNotUsedByPreDrill(editedTechnology)
        End If
    End Sub

    Private pmParameters As PlungeMillParameters
#Region "Public API"
    Private plungeMillTechnology As PlungeMillTechnology

    ''' <summary>
    ''' Creates plunge mill operations from a pattern operation. The steps are the technology
    ''' dialog, a pre-drill sanity check, saving the settings, an optional pre-drill dialog, and
    ''' generation under undo.
    ''' </summary>
    Public Sub AddPlungeMill(patternOperation As ESPRIT.PartOperation)
        plungeMillTechnology = New PlungeMillTechnology(patternOperation)

        ' Any non-zero result from the dialog ends the call before settings are saved or the
        ' document is touched.
        If plungeMillTechnology.EditTechnology() <> 0 Then
            Exit Sub
        End If
        ' Pre-drilling was requested but no pre-drill tool is set. OK switches PreDrillEntryHoles
        ' off and carries on, while Cancel abandons the whole command.
        If plungeMillTechnology.PreDrillEntryHoles AndAlso
           Not plungeMillTechnology.HasPreDrillTool Then
            Dim result As DialogResult =
                    MessageBox.Show(EspritAddIn.ApplicationWindow,
                                    My.Resources.PlungeMillPreDrillInvalidSettingsMessage,
                                    My.Resources.AddInFriendlyName,
                                    MessageBoxButtons.OKCancel)
            If result = DialogResult.Cancel Then
                Exit Sub
            Else
                CType(plungeMillTechnology.Technology(PlungeMillCLCodes.CLStr_.PreDrillEntryHoles), Parameter).Value = False
            End If
        End If

        ' Save the user's choices
        plungeMillTechnology.SaveLastUserSettings()

        ' The pre-drill technology gets its own dialog, and the settings are saved a second time
        ' so that both sets persist. A non-zero result aborts the call.
        If plungeMillTechnology.HasPreDrillTool Then
            If plungeMillTechnology.EditPreDillTechnology() <> 0 Then Exit Sub
            plungeMillTechnology.SaveLastUserSettings()
        End If

        ' Every early exit above happens before processing starts and the undo transaction opens,
        ' so none of them leaves a transaction open.
        ApplicationUtilities.StartProcessing()
        document.OpenUndoTransaction()
        Dim newOps As List(Of ESPRIT.PartOperation) = Nothing
        ' A Nothing result means generation failed. The transaction is then rolled back and an
        ' error is shown instead of committing.
        newOps = PlungeMillUtilities.PlungeMill(patternOperation,
                                                plungeMillTechnology,
                                                Nothing,
                                                Nothing)

        If newOps IsNot Nothing Then
            Dim operationCustomProps = CType(patternOperation.CustomProperties, EspritProperties.CustomProperties)
            Dim operations = Me.operations
            ' The zero-based position of the pattern operation is found by Key. If the pattern
            ' operation is the third in the list, IndexOf gives 2 and the new operations are
            ' reordered to position 3.
            Dim patternIndex As Integer =
                    operations.Cast(Of ESPRIT.PartOperation)().Select(Function(item) item.Key).ToList().IndexOf(
                        patternOperation.Key)

            operations.Reorder(newOps.ToArray(), patternIndex + 1, True)
            ' Committing the transaction makes the generated and reordered operations a single
            ' undo step.
            document.CloseUndoTransaction(True)
            document.Refresh()
        Else
            document.CloseUndoTransaction(False)
            MessageBox.Show(EspritAddIn.ApplicationWindow, My.Resources.PlungeMillError, My.Resources.AddInFriendlyName)
        End If
        ' The field lives only for the length of one AddPlungeMill call, so it is cleared before
        ' the next one.
        plungeMillTechnology = Nothing
        ApplicationUtilities.StopProcessing()
    End Sub

    Private manualTech As ITechnology
    Private drillFeature As ESPRIT.FeaturePtop
    ''' <summary>
    ''' Reads the technology type number stored under OriginalTechnologyTypePropertyName. If it is
    ''' present, a new technology of that type is created in the document's units and the original's
    ''' values are copied into it with CopyTo(…, False). If it is absent, the function returns False
    ''' and leaves returnManualTechnology unchanged.
    ''' </summary>
    Private Function GetManualTechnology(originalTech As ITechnology, ByRef returnManualTechnology As ITechnology) as Boolean
        Dim originalType As Integer? =
            CType(originalTech.CustomProperties, EspritProperties.CustomProperties).GetCustomInt32Value(OriginalTechnologyTypePropertyName)
        If Not originalType.HasValue Then
            drillFeature = Nothing
            Return False
        End If
        Dim technologyType = CType(originalType.Value, EspritConstants.espTechnologyType)
        returnManualTechnology = technologyUtility.CreateTechnology(technologyType,
                                                                    document.SystemUnit)
        originalTech.CopyTo(returnManualTechnology, False)
        Return True
    End Function


    Private Sub ProcessOperations(operations As IEnumerable(Of ESPRIT.PartOperation), _
                                  Optional onCreate As Boolean = False)

    End Sub


    ''' <summary>
    ''' Gives the new operation the old one's attributes, position and grouped state, then removes
    ''' the old operation from the graphics collection. The reorder happens only when there are more
    ''' than two operations. FindIndex is zero-based, so an old operation at index 0 gives idx 1,
    ''' and one that is not found gives idx 0.
    ''' </summary>
    Private Sub ReplaceOperation(oldOperation As ESPRIT.PartOperation, newOperation As ESPRIT.PartOperation)
        AttributesUtilitiesBase.CopyAttributes(oldOperation, newOperation)
        If operations.Count > 2 Then
            Dim idx As Integer = 1 + operations.Cast(Of ESPRIT.PartOperation)().ToList().FindIndex(
                Function(item As ESPRIT.PartOperation)
                    Return item.Key = oldOperation.Key
                End Function)
            operations.Reorder({newOperation}, idx, True)
        End If
        If oldOperation.Grouped = True Then
            newOperation.Grouped = True
        End If
        graphicsCollection.Remove(oldOperation.GraphicsCollectionIndex)
    End Sub

#End Region

    Private Function TryGetDrillFeature() As Boolean
        ' Uses editedOperation, so TryGetEditedOperation must have succeeded first. drillFeature
        ' becomes Nothing when the feature is not a FeaturePtop.
        drillFeature = TryCast(editedOperation.Feature, ESPRIT.FeaturePtop)
        Return drillFeature IsNot Nothing
    End Function

    Private Function TryGetEditedOperation() As Boolean
        With document.Group
            ' Succeeds only when exactly one item is selected and that item is a part operation.
            ' editedOperation is assigned whenever the count is 1, even when the cast fails.
            If .Count <> 1 Then
                Return False
            Else
                editedOperation = TryCast(.Item(1), ESPRIT.PartOperation)
                ' ReSharper disable once RedundantAssignment
                Dim thisOperation As ESPRIT.Group = Nothing ' Ensure reference is relinquished
                Return editedOperation IsNot Nothing
            End If
        End With
    End Function

    ''' <summary>
    ''' The custom property key whose integer value GetManualTechnology reads back as the technology
    ''' type to recreate.
    ''' </summary>
    Private Shared ReadOnly OriginalTechnologyTypePropertyName As String = "PlungeMillManager.OriginalTechnologyType"
    Private Sub UpdateOperation(operation As ESPRIT.PartOperation,
                                opTech As ITechnology,
                                Optional replacementOperation As ESPRIT.PartOperation = Nothing)

    End Sub

End Class
