' Replaces the stock drill-cycle-type item on the technology page with a custom enum bound to
' customCycleTypeCLCode, and supplies that enum's captions. OnCustomizeGui looks in the Drill
' group's Drill Cycle subgroup and swaps the stock item for the custom one at the same position.
' OnGetCustomEnumValues fills the enum's entries when the page asks for that code. Both handlers
' ignore technologies whose type or subtype differs from editedTechnology.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritTechnology
Imports ESPRIT.TechPageGUI

Public Class DrillCycleTypeCustomizer

   Private ReadOnly customCycleTypeCLCode As Integer
   Private cycleType As EspritTechnology.Parameter
   Private customCycleType As EspritTechnology.Parameter
   Private document As Esprit.Document
   Private editedTechnology As Technology
   Private technologyUtility As TechnologyUtility

   Private Sub technologyUtility_OnCustomizeGui(Technology As Object, TechPageGuiInfo As Object)
      If Not TechnologyUtilities.SameTypeAndSubType(editedTechnology, Technology) Then
         Return
      End If
      Dim groups = CType(TechPageGuiInfo, TechInfo).Groups
      Dim group = groups("Drill")
      ' If any level of Drill, then Drill Cycle, then its items is missing, the page is left
      ' unchanged.
      If group Is Nothing Then
         Return
      End If
      Dim subgroup = group.SubGroups("Drill Cycle")
      If subgroup Is Nothing Then
         Return
      End If
      Dim items = subgroup.GuiItems
      If items Is Nothing Then
         Return
      End If
      Dim index As Integer = 0
      ' Without the stock cycle-type item there is nothing to replace, so no custom enum is added.
      If Not TechPageUtilities.TryGetGuiItemIndex(items, CLCodes.CL.DrillCycleType, index, Nothing) Then
         Return
      End If
      ' The custom item takes the removed item's position; for example, a stock item at index 4 is
      ' replaced by the custom item at index 4.
      items.RemoveAt(index)

      Dim effect = TechPageUtilities.AddEnum(subgroup, "CustomCycleType", customCycleTypeCLCode)
      items.Insert(index, effect)

   End Sub  'technologyUtility_OnCustomizeGui

   Private Sub technologyUtility_OnGetCustomEnumValues(Technology As Object, ClCode As Integer, Items As Object)
      If Not TechnologyUtilities.SameTypeAndSubType(editedTechnology, Technology) Then
         Return
      End If
      ' Requests for other enum codes are left unanswered by this handler.
      If ClCode <> customCycleTypeCLCode Then
         Return
      End If
      Dim customEnum = CType(Items, CustomEnum)
      ' Keys are the integer canned-cycle values and values are the captions shown; the dictionary
      ' is rebuilt on every request.
      Dim captions = New Dictionary(Of Integer, String) From
      {{CInt(EspritConstants.espCannedCycleType.espDrillCycleCannedDrill), My.Resources.PlungeMillCycleTypeDrill},
       {CInt(EspritConstants.espCannedCycleType.espDrillCycleCannedPeckDrill), My.Resources.PlungeMillCycleTypePeck},
       {CInt(EspritConstants.espCannedCycleType.espDrillCycleCannedTap), "Tap Me"},
       {CInt(EspritConstants.espCannedCycleType.espDrillCycleCannedBore), My.Resources.PlungeMillCycleTypeBore},
       {CInt(EspritConstants.espCannedCycleType.espDrillCycleCannedDrill2), My.Resources.PlungeMillCycleTypeDrill2},
       {CInt(EspritConstants.espCannedCycleType.espDrillCycleCannedPeckDrill2), My.Resources.PlungeMillCycleTypePeck2},
       {CInt(EspritConstants.espCannedCycleType.espDrillCycleCannedTap2), "Tap Me Again"},
       {CInt(EspritConstants.espCannedCycleType.espDrillCycleCannedBore2), My.Resources.PlungeMillCycleTypeBore2},
       {CInt(EspritConstants.espCannedCycleType.espDrillCycleCannedBore3), My.Resources.PlungeMillCycleTypeBore3},
       {CInt(EspritConstants.espCannedCycleType.espDrillCycleCannedBore4), My.Resources.PlungeMillCycleTypeBore4},
       {CInt(EspritConstants.espCannedCycleType.espDrillCycleCannedBore5), My.Resources.PlungeMillCycleTypeBore5},
       {CInt(EspritConstants.espCannedCycleType.espDrillCycleCannedBore6), My.Resources.PlungeMillCycleTypeBore6},
       {CInt(EspritConstants.espCannedCycleType.espDrillCycleCannedBore7), My.Resources.PlungeMillCycleTypeBore7}}
      TechPageUtilities.AddEnumItems(customEnum, captions)
   End Sub  'technologyUtility_OnGetCustomEnumValues

End Class  'DrillCycleTypeCustomizer
