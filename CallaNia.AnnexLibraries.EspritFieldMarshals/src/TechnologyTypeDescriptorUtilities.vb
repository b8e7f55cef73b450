Imports EspritConstants
Imports System.ComponentModel

''' <summary>
''' Shared catalogue of every technology type the add-in offers. Each type carries a menu
''' category and display text, and wire-EDM types also carry a machine brand. All state is
''' Shared and built lazily on first use and never rebuilt, so after the first read the
''' catalogue stays fixed for the process.
''' </summary>
Public Class TechnologyTypeDescriptorUtilities

    ''' <summary>
    ''' LegacyObsolete is pinned to -1, so the other members number from 0 in declaration order.
    ''' CommonMachiningSolidMill is 0, MillingTools 3, SolidMillTraditional 6, SolidWireGold 16
    ''' and Additive 19. Inserting a member in the middle renumbers every member after it. An
    ''' uninitialised MenuCategory reads as CommonMachiningSolidMill.
    ''' </summary>
    Public Enum MenuCategory
        ''' <summary>
        ''' Tags the six entries at the very end of the catalogue. Every test of a category in this
        ''' class is an equality or Contains check, never an order or range comparison, so a
        ''' negative value gets no special treatment anywhere here. Its display name is the last one
        ''' added to MenuCategoryNames.
        ''' </summary>
        LegacyObsolete = -1
        ''' <summary>
        ''' Value 0. Its 4 entries open the catalogue at indexes 0 to 3. They therefore come first
        ''' in All and AllOperations, and a first-match lookup by type compares them before anything
        ''' else.
        ''' </summary>
        CommonMachiningSolidMill
        ''' <summary>
        ''' Value 1. Its 5 entries sit at indexes 4 to 8, right after the common mill ones. Only its
        ''' own single-category filter, All and AllOperations return them.
        ''' </summary>
        CommonMachiningSolidTurn
        ''' <summary>
        ''' Value 2. Carried by the first two entries of every wire-EDM brand block, so its 26
        ''' entries are spread across the blocks rather than grouped. A brand filter returns that
        ''' brand's two of them; the SolidWire filter returns none.
        ''' </summary>
        CommonMachiningSolidWire
        ''' <summary>
        ''' Value 3. One of the two categories that AllOperations removes and AllTools keeps;
        ''' TurningTools is the other.
        ''' </summary>
        MillingTools
        ''' <summary>
        ''' Value 4. Its 8 entries come after all 19 milling tools, so AllTools lists every milling
        ''' tool before any turning tool.
        ''' </summary>
        TurningTools
        ''' <summary>
        ''' Value 5. Has one catalogue entry and no filter case of its own. Its display name is read
        ''' from the AdditiveToolsCategory resource.
        ''' </summary>
        AdditiveTools
        ''' <summary>
        ''' Value 6. With the next four members it makes up the SolidMill filter, and all five are
        ''' also part of SolidMillAndSolidMillTurn.
        ''' </summary>
        SolidMillTraditional
        ''' <summary>
        ''' Value 7. Holds 8 entries, the last of which is built from a cast number.
        ''' </summary>
        SolidMillProduction
        ''' <summary>
        ''' Value 8. Its 6 entries match, in count and order of operation kinds, the 6 in
        ''' SolidMillTurnFreeForm.
        ''' </summary>
        SolidMillFreeForm
        ''' <summary>
        ''' Value 9. 13 entries; one of the four categories that the SolidMold filter joins.
        ''' </summary>
        SolidMillMold
        ''' <summary>
        ''' Value 10. 11 entries, two more than the mill-turn 5-axis category holds.
        ''' </summary>
        SolidMillMold5Axis
        ''' <summary>
        ''' Value 11. The only solid category outside both the SolidMill and SolidMillTurn groups;
        ''' among the group filters it appears only in SolidTurnAndSolidMillTurn.
        ''' </summary>
        SolidTurn
        ''' <summary>
        ''' Value 12. The SolidMillTurn filter value spans four categories, so the one-category
        ''' filter for this member is SolidMillTurnTraditionalAndProduction.
        ''' </summary>
        SolidMillTurn
        ''' <summary>
        ''' Value 13. Its 6 entries are returned by its own filter and by the three mill-turn group
        ''' filters, but not by SolidMold.
        ''' </summary>
        SolidMillTurnFreeForm
        ''' <summary>
        ''' Value 14. 13 entries, returned by SolidMold as well as by the mill-turn group filters.
        ''' </summary>
        SolidMillTurnMold
        ''' <summary>
        ''' Value 15. 9 entries, the last solid category before the wire-EDM ones in both the enum
        ''' and the catalogue.
        ''' </summary>
        SolidMillTurnMold5Axis
        ''' <summary>
        ''' Value 16. Four entries per brand, 52 in all; SolidWireGold and SolidWire select them.
        ''' </summary>
        SolidWireGold
        ''' <summary>
        ''' Value 17. Five entries per brand, 65 in all; SolidWirePlatinum and SolidWire select
        ''' them.
        ''' </summary>
        SolidWirePlatinum
        ''' <summary>
        ''' Value 18. One entry per brand, 13 in all.
        ''' </summary>
        SolidWirePartSetup
        ''' <summary>
        ''' Value 19. Its single entry follows every brand block. Its display name is read from
        ''' FeatureTypeAdditive, not from a resource named after the category.
        ''' </summary>
        Additive
    End Enum

    ''' <summary>
    ''' Members number from 0 in declaration order, Agie 0 through Sodick 12, so an
    ''' uninitialised value reads as Agie. Descriptors that are not wire-EDM hold no brand at
    ''' all rather than this default, as the nullable check in the brand filter shows.
    ''' </summary>
    Public Enum EdmMachineType
        ''' <summary>
        ''' Value 0. Its block is the first of thirteen in the catalogue, so Agie entries come
        ''' before every other brand's in All, SolidWire and the wire category filters.
        ''' </summary>
        Agie
        ''' <summary>
        ''' Value 1. Its block directly follows Agie's; SolidWireAgieVision is its filter case.
        ''' </summary>
        AgieVision
        ''' <summary>
        ''' Value 2. Reached through the SolidWireCharmilles filter case.
        ''' </summary>
        Charmilles
        ''' <summary>
        ''' Value 3. A brand of its own, separate from both Charmilles and Fanuc; the brand filter
        ''' tells them apart by this value alone.
        ''' </summary>
        CharmillesFanuc
        ''' <summary>
        ''' Value 4. Reached through SolidWireCharmillesMillennium.
        ''' </summary>
        CharmillesMillennium
        ''' <summary>
        ''' Value 5. Reached through SolidWireCharmillesOrange.
        ''' </summary>
        CharmillesOrange
        ''' <summary>
        ''' Value 6. The SolidWireFanuc filter returns only entries tagged with this value, so
        ''' CharmillesFanuc entries are not part of it.
        ''' </summary>
        Fanuc
        ''' <summary>
        ''' Value 7. Handled like every other brand: the same 12-entry block and no special case
        ''' anywhere in this class.
        ''' </summary>
        Generic
        ''' <summary>
        ''' Value 8. Reached through SolidWireMakino.
        ''' </summary>
        Makino
        ''' <summary>
        ''' Value 9. Reached through SolidWireMitsubishi.
        ''' </summary>
        Mitsubishi
        ''' <summary>
        ''' Value 10. Its catalogue entries use the espEDMOnaArion technology types and
        ''' TechEDM_OnaArion resources, so a search for the full member name does not find them. Its
        ''' filter case is SolidWireOnaArionAricut.
        ''' </summary>
        OnaArionAricut
        ''' <summary>
        ''' Value 11. A separate brand from OnaArionAricut, so the two never share a brand filter
        ''' result.
        ''' </summary>
        OnaPrima
        ''' <summary>
        ''' Value 12, the highest. Its block is the last before the additive and legacy entries.
        ''' </summary>
        Sodick
    End Enum

    ''' <summary>
    ''' Display name for each wire-EDM machine brand. Every EdmMachineType member has an entry,
    ''' so indexing by any member finds one. A brand added to the enum needs an entry here, or
    ''' indexing by it throws KeyNotFoundException.
    ''' </summary>
    Public Shared ReadOnly Property EdmMachineTypeNames As Dictionary(Of EdmMachineType, String)
        Get
            ' Filled once, on first access, and never refreshed. The resource strings are read
            ' at that moment in the UI culture then current, so a later culture change does
            ' not alter the names.
            If _EdmMachineTypeNames Is Nothing Then
                ' Dictionary.Add throws on a duplicate key, so each brand may be listed only
                ' once.
                _EdmMachineTypeNames = New Dictionary(Of EdmMachineType, String)
                ' The Adds run in enum order. Code that lists this dictionary for display should
                ' not rely on enumeration order, because Dictionary does not promise one.
                With _EdmMachineTypeNames
                    ' Each My.Resources property reads through the project's ResourceManager,
                    ' which falls back to the neutral resources when the current UI culture has no
                    ' localised value.
                    .Add(EdmMachineType.Agie, My.Resources.Resources.EdmAgie)
                    .Add(EdmMachineType.AgieVision, My.Resources.Resources.EdmAgieVision)
                    .Add(EdmMachineType.Charmilles, My.Resources.Resources.EdmCharmilles)
                    .Add(EdmMachineType.CharmillesFanuc, My.Resources.Resources.EdmCharmillesFanuc)
                    .Add(EdmMachineType.CharmillesMillennium, My.Resources.Resources.EdmCharmillesMillennium)
                    .Add(EdmMachineType.CharmillesOrange, My.Resources.Resources.EdmCharmillesOrange)
                    .Add(EdmMachineType.Fanuc, My.Resources.Resources.EdmFanuc)
                    .Add(EdmMachineType.Generic, My.Resources.Resources.EdmGeneric)
                    .Add(EdmMachineType.Makino, My.Resources.Resources.EdmMakino)
                    .Add(EdmMachineType.Mitsubishi, My.Resources.Resources.EdmMitsubishi)
                    .Add(EdmMachineType.OnaArionAricut, My.Resources.Resources.EdmOnaArionAricut)
                    .Add(EdmMachineType.OnaPrima, My.Resources.Resources.EdmOnaPrima)
                    .Add(EdmMachineType.Sodick, My.Resources.Resources.EdmSodick)
                End With
            End If

            ' Every caller receives the same Dictionary instance. An Add or Remove made
            ' through it lasts for the rest of the process.
            Return _EdmMachineTypeNames
        End Get
    End Property

    ''' <summary>
    ''' Nothing until EdmMachineTypeNames is first read. Being Private, it is assigned only in that
    ''' getter, which is why the getter's Is Nothing test marks the first use.
    ''' </summary>
    Private Shared _EdmMachineTypeNames As Dictionary(Of EdmMachineType, String)

    ''' <summary>
    ''' Display name per menu category, LegacyObsolete included. Indexing with a category that
    ''' has no entry throws KeyNotFoundException; TryGetValue avoids that.
    ''' </summary>
    Public Shared ReadOnly Property MenuCategoryNames As Dictionary(Of MenuCategory, String)
        Get
            ' Same lazy pattern as the brand names: the strings are read once, in the UI
            ' culture current at first access.
            If _MenuCategoryNames Is Nothing Then
                ' Add throws on a duplicate key, so each category may appear only once.
                _MenuCategoryNames = New Dictionary(Of MenuCategory, String)
                ' The Adds here follow neither enum order nor catalogue layout: Additive is
                ' registered next to AdditiveTools and LegacyObsolete comes last. Order has no
                ' effect on lookups by key.
                With _MenuCategoryNames
                    .Add(MenuCategory.CommonMachiningSolidMill, My.Resources.Resources.MenuCommonMachiningSolidMill)
                    .Add(MenuCategory.CommonMachiningSolidTurn, My.Resources.Resources.MenuCommonMachiningSolidTurn)
                    .Add(MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.MenuCommonMachiningSolidWire)
                    .Add(MenuCategory.MillingTools, My.Resources.Resources.MenuMillingTools)
                    .Add(MenuCategory.TurningTools, My.Resources.Resources.MenuTurningTools)
                    ' The two additive categories read differently named resources,
                    ' AdditiveToolsCategory here and FeatureTypeAdditive on the next line, unlike
                    ' the Menu-prefixed keys used for most categories.
                    .Add(MenuCategory.AdditiveTools, My.Resources.Resources.AdditiveToolsCategory)
                    .Add(MenuCategory.Additive, My.Resources.Resources.FeatureTypeAdditive)
                    .Add(MenuCategory.SolidMillTraditional, My.Resources.Resources.MenuSolidMillTraditional)
                    .Add(MenuCategory.SolidMillProduction, My.Resources.Resources.MenuSolidMillProduction)
                    .Add(MenuCategory.SolidMillFreeForm, My.Resources.Resources.MenuSolidMillFreeForm)
                    .Add(MenuCategory.SolidMillMold, My.Resources.Resources.MenuSolidMillMold)
                    .Add(MenuCategory.SolidMillMold5Axis, My.Resources.Resources.MenuSolidMillMold5Axis)
                    .Add(MenuCategory.SolidTurn, My.Resources.Resources.MenuSolidTurn)
                    .Add(MenuCategory.SolidMillTurn, My.Resources.Resources.MenuSolidMillTurn)
                    .Add(MenuCategory.SolidMillTurnFreeForm, My.Resources.Resources.MenuSolidMillTurnFreeForm)
                    .Add(MenuCategory.SolidMillTurnMold, My.Resources.Resources.MenuSolidMillTurnMold)
                    .Add(MenuCategory.SolidMillTurnMold5Axis, My.Resources.Resources.MenuSolidMillTurnMold5Axis)
                    .Add(MenuCategory.SolidWireGold, My.Resources.Resources.MenuSolidWireGold)
                    .Add(MenuCategory.SolidWirePlatinum, My.Resources.Resources.MenuSolidWirePlatinum)
                    .Add(MenuCategory.SolidWirePartSetup, My.Resources.Resources.MenuSolidWirePartSetup)
                    ' With this line all 21 MenuCategory members have an entry. The indexer now
                    ' throws only for a value outside the enum, such as a cast number, or for a
                    ' member added later without a matching Add here.
                    .Add(MenuCategory.LegacyObsolete, My.Resources.Resources.CategoryLegacyObsolete)
                End With
            End If

            ' The same shared instance is returned every time, so a change made through it is seen
            ' by every later caller for the rest of the process.
            Return _MenuCategoryNames
        End Get
    End Property

    ''' <summary>
    ''' Nothing until MenuCategoryNames is first read; only that getter assigns it.
    ''' </summary>
    Private Shared _MenuCategoryNames As Dictionary(Of MenuCategory, String)

    ''' <summary>
    ''' Stays Nothing until GetTypeDescriptorMasterDictionary first runs; read it through that
    ''' method so it has been filled.
    ''' </summary>
    Public Shared _TypeDescriptorMasterDictionary As Dictionary(Of espTechnologyType, TechnologyTypeDescriptor)

    ''' <summary>
    ''' Keyed by filter value. ReadOnly fixes only the dictionary reference; entries are added
    ''' lazily and are never removed.
    ''' </summary>
    Private Shared ReadOnly technologyTypeDescriptorDictionary As New Dictionary(Of TechnologyTypeDescriptorFilter, List(Of TechnologyTypeDescriptor))

    ''' <summary>
    ''' Calling without an argument gives the full catalogue (All). Each result is the List held
    ''' in the cache, not a copy.
    ''' </summary>
    Public Shared ReadOnly Property TechnologyTypeDescriptors(Optional ByVal filter As TechnologyTypeDescriptorFilter = TechnologyTypeDescriptorFilter.All) As List(Of TechnologyTypeDescriptor)
        Get
            ' Out target for TryGetValue. It stays Nothing on a miss and is then assigned by one
            ' of the two branches below.
            Dim technologyTypeDescriptorlist As List(Of TechnologyTypeDescriptor) = Nothing

            ' One list is built per filter value on first request and kept for the life of the
            ' process. Nothing here clears or rebuilds an entry. If building throws, nothing
            ' is stored for that filter and the next access starts over.
            If technologyTypeDescriptorDictionary.TryGetValue(filter, technologyTypeDescriptorlist) Then

                ' A hit returns the cached List with no rebuild and no resource reads. Every list,
                ' filtered or not, holds descriptors created when All was built, so its text stays
                ' in the UI culture that was current at that moment.
                Return technologyTypeDescriptorlist
            Else
                ' The All list is the single source. Every other filter is computed from it,
                ' and the order of these Add calls is the order of every list and menu built
                ' from it. It is also the order in which the first-match lookup searches.
                If filter = TechnologyTypeDescriptorFilter.All Then
                    ' 308 entries in all, group by group as below: 4 + 5 + 1 + 19 + 8 + 49 + 14 +
                    ' 45 + 156 + 1 + 6. The index ranges given in the filter cases further down
                    ' refer to positions in this list.
                    technologyTypeDescriptorlist = New List(Of TechnologyTypeDescriptor)
                    ' Each descriptor object is created once, here. Filtered lists, BindingLists
                    ' returned by the lookup methods and the master dictionary all hold references
                    ' to these same objects.
                    With technologyTypeDescriptorlist
                        ' True is passed only on the collision-check entries: this one, the
                        ' first entry of the turn group, and the first entry of each wire-EDM
                        ' brand block. All other entries omit the flag or pass False. The
                        ' CommonMachiningSolidMill category has 4 entries and is picked only
                        ' by the CommonMachiningSolidMill filter, apart from All and
                        ' AllOperations.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espCollisionCheckTechnologyScan, MenuCategory.CommonMachiningSolidMill, My.Resources.Resources.TechMillCustom, True))
                        ' Three-argument form with no brand and no flag, so the brand filter never
                        ' returns it. GetTypeDescriptor for espDrillInsertTechnology stops at this
                        ' entry after two comparisons.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espDrillInsertTechnology, MenuCategory.CommonMachiningSolidMill, My.Resources.Resources.TechMillDrillInsert))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espInsertTechnologyScan, MenuCategory.CommonMachiningSolidMill, My.Resources.Resources.TechMillInsert))
                        ' The mill park and the lathe park at the end of the next group use
                        ' different technology types, so each has its own key in the master
                        ' dictionary.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espParkTechnology, MenuCategory.CommonMachiningSolidMill, My.Resources.Resources.TechMillPark))

                        ' CommonMachiningSolidTurn has 5 entries, counting the lathe park
                        ' entry below; the CommonMachiningSolidTurn filter selects them.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espCollisionCheckTechnologyTurn, MenuCategory.CommonMachiningSolidTurn, My.Resources.Resources.TechLatheCustom, True))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillDrillInsert, MenuCategory.CommonMachiningSolidTurn, My.Resources.Resources.TechLatheMillDrillInsert))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillInsert, MenuCategory.CommonMachiningSolidTurn, My.Resources.Resources.TechLatheMillInsert))

                        ' Here espDepositionTechnology is paired with the TechLatheInsert text, so
                        ' a lookup by espDepositionTechnology yields this CommonMachiningSolidTurn
                        ' entry and that text.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espDepositionTechnology, MenuCategory.CommonMachiningSolidTurn, My.Resources.Resources.TechLatheInsert))
                        ' Last of the 5 CommonMachiningSolidTurn entries; the single AdditiveTools
                        ' entry follows.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheParkTechnology, MenuCategory.CommonMachiningSolidTurn, My.Resources.Resources.TechLathePark))

                        ' AdditiveTools is neither selected by AllTools nor excluded by
                        ' AllOperations, so this entry appears in AllOperations and not in
                        ' AllTools.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espAdditiveToolCustom, MenuCategory.AdditiveTools, My.Resources.Resources.ToolAdditiveCustom))

                        ' MillingTools has 19 entries in all, through the probe. The
                        ' MillingTools and AllTools filters return them and AllOperations
                        ' drops them. Together with the 8 TurningTools entries, AllTools
                        ' yields 27.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillFaceMill, MenuCategory.MillingTools, My.Resources.Resources.ToolMillFaceMill))
                        ' The milling tools run without a break through the probe, so the
                        ' MillingTools filter returns them in exactly this order, indexes 10 to
                        ' 28.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillEndMill, MenuCategory.MillingTools, My.Resources.Resources.ToolMillEndMill))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillBullNoseMill, MenuCategory.MillingTools, My.Resources.Resources.ToolMillBullNose))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillBallMill, MenuCategory.MillingTools, My.Resources.Resources.ToolMillBallMill))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espUndercutMill, MenuCategory.MillingTools, My.Resources.Resources.ToolMillUndercutMill))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillCenterDrill, MenuCategory.MillingTools, My.Resources.Resources.ToolMillCenterDrill))

                        ' Written as a cast number rather than a named member, like several
                        ' other entries in this list. Each such value must still differ from
                        ' every other entry's type, or building the master dictionary throws.
                        .Add(New TechnologyTypeDescriptor(CType(156, espTechnologyType), MenuCategory.MillingTools, My.Resources.Resources.ToolMillDrill))
                        ' The cast above is a constant expression resolved at compile time, so at
                        ' run time its value is indistinguishable from a named member with the
                        ' same number.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTap, MenuCategory.MillingTools, My.Resources.Resources.ToolMillTap))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTaperMill, MenuCategory.MillingTools, My.Resources.Resources.ToolMillTaperRadiusEndMill))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillChamferMill, MenuCategory.MillingTools, My.Resources.Resources.ToolMillChamferMill))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillCornerRoundMill, MenuCategory.MillingTools, My.Resources.Resources.ToolMillCornerRoundMill))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillDoveTailMill, MenuCategory.MillingTools, My.Resources.Resources.ToolMillDoveTail))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillBoringBar, MenuCategory.MillingTools, My.Resources.Resources.ToolMillBoringBar))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillThreadMill, MenuCategory.MillingTools, My.Resources.Resources.ToolMillThreadMill))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillReamer, MenuCategory.MillingTools, My.Resources.Resources.ToolMillReamer))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillSlotMill, MenuCategory.MillingTools, My.Resources.Resources.ToolMillSlotMill))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillCustom, MenuCategory.MillingTools, My.Resources.Resources.ToolMillCustom))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillCircleSegment, MenuCategory.MillingTools, My.Resources.Resources.ToolMillCircleSegment))
                        ' Second cast entry among the milling tools and the last of them. VB lets
                        ' CType turn any Integer into an enum value even when no named member has
                        ' it, so the compiler cannot catch a mistyped number here.
                        .Add(New TechnologyTypeDescriptor(CType(290, espTechnologyType), MenuCategory.MillingTools, My.Resources.Resources.ToolMillProbe))

                        ' TurningTools has 8 entries. The TurningTools and AllTools filters
                        ' select them and AllOperations drops them.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheTurning, MenuCategory.TurningTools, My.Resources.Resources.ToolLatheTurning))

                        ' Cast entry among the turning tools. A lookup by CType(157,
                        ' espTechnologyType) finds it, and its text comes from ToolLatheGroove.
                        .Add(New TechnologyTypeDescriptor(CType(157, espTechnologyType), MenuCategory.TurningTools, My.Resources.Resources.ToolLatheGroove))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheTopNotch, MenuCategory.TurningTools, My.Resources.Resources.ToolLatheTopNotch))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheLayDown, MenuCategory.TurningTools, My.Resources.Resources.ToolLatheLayDown))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMiniTurning, MenuCategory.TurningTools, My.Resources.Resources.ToolLatheMiniTurning))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMiniGrooving, MenuCategory.TurningTools, My.Resources.Resources.ToolLatheMiniGrooving))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMiniBoring, MenuCategory.TurningTools, My.Resources.Resources.ToolLatheMiniBoring))

                        ' Eighth and last turning tool; it ends the 27 entries that AllTools
                        ' returns.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheCustom, MenuCategory.TurningTools, My.Resources.Resources.ToolLatheCustom))

                        ' SolidMillTraditional has 11 entries. The SolidMillTraditional,
                        ' SolidMill and SolidMillAndSolidMillTurn filters pick them.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillFace, MenuCategory.SolidMillTraditional, My.Resources.Resources.TechMillFace))
                        ' From the first mill operation up to the wire-EDM blocks, every entry
                        ' belongs to one of the ten solid mill, turn or mill-turn categories.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillPocket, MenuCategory.SolidMillTraditional, My.Resources.Resources.TechMillPocket2))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillContour, MenuCategory.SolidMillTraditional, My.Resources.Resources.TechMillContour1))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillDeBurr, MenuCategory.SolidMillTraditional, My.Resources.Resources.TechMillDeburring))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillRestMaterial, MenuCategory.SolidMillTraditional, My.Resources.Resources.TechMillRestMaterial))
                        ' This cast uses a different number from the milling-tool drill cast, so
                        ' the two drill entries are separate keys in the master dictionary.
                        .Add(New TechnologyTypeDescriptor(CType(173, espTechnologyType), MenuCategory.SolidMillTraditional, My.Resources.Resources.TechMillDrill))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillSpiral, MenuCategory.SolidMillTraditional, My.Resources.Resources.TechMillSpiral))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillThread, MenuCategory.SolidMillTraditional, My.Resources.Resources.TechMillThread))
                        ' The text search matches MenuCommand, here the TechMillManual text, not
                        ' the type name espMillPathTracing.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillPathTracing, MenuCategory.SolidMillTraditional, My.Resources.Resources.TechMillManual))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillWireFrame, MenuCategory.SolidMillTraditional, My.Resources.Resources.TechMillWireFrame))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillEngraving, MenuCategory.SolidMillTraditional, My.Resources.Resources.TechMillEngraving))

                        ' SolidMillProduction has 8 entries, including the cast probing entry.
                        ' The SolidMillProduction, SolidMill and SolidMillAndSolidMillTurn
                        ' filters pick them.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillFBUmpcBlank, MenuCategory.SolidMillProduction, My.Resources.Resources.TechMillWrapPocket))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillFBUmpcCurve, MenuCategory.SolidMillProduction, My.Resources.Resources.TechMillWrapContour))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillFBUmpcDrill, MenuCategory.SolidMillProduction, My.Resources.Resources.TechMillDrill4x))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillFBUmpcFaceBlank, MenuCategory.SolidMillProduction, My.Resources.Resources.TechMillWrapFacePocket))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillFBUmpcFaceCurve, MenuCategory.SolidMillProduction, My.Resources.Resources.TechMillWrapFaceContour))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillCompleteCavity, MenuCategory.SolidMillProduction, My.Resources.Resources.TechMillPocket4x))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillSingleCurve, MenuCategory.SolidMillProduction, My.Resources.Resources.TechMillContour4x))

                        ' Cast entry closing SolidMillProduction. Like every cast here, its number
                        ' must not equal that of any other entry's type, named or cast.
                        .Add(New TechnologyTypeDescriptor(CType(733, espTechnologyType), MenuCategory.SolidMillProduction, My.Resources.Resources.TechMillProbing))

                        ' SolidMillFreeForm has 6 entries. The SolidMillFreeForm, SolidMill
                        ' and SolidMillAndSolidMillTurn filters pick them.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillRoughPath, MenuCategory.SolidMillFreeForm, My.Resources.Resources.TechMill3DRough))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillVariableZRoughPath, MenuCategory.SolidMillFreeForm, My.Resources.Resources.TechMill3DVarZRough))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillBlendPath, MenuCategory.SolidMillFreeForm, My.Resources.Resources.TechMill3DFinish))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillZLevelPath, MenuCategory.SolidMillFreeForm, My.Resources.Resources.TechMill3DZLevelFinish))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillPathProjection, MenuCategory.SolidMillFreeForm, My.Resources.Resources.TechMill3DProject))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillFeaturePath, MenuCategory.SolidMillFreeForm, My.Resources.Resources.TechMill3DRemachining))

                        ' SolidMillMold has 13 entries. Besides SolidMillMold, SolidMill and
                        ' SolidMillAndSolidMillTurn, they are in SolidMold, which spans both
                        ' the mill and the mill-turn mold categories.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillMoldRough, MenuCategory.SolidMillMold, My.Resources.Resources.TechMoldRoughing))
                        ' The mill mold entries are listed in the same order as the mill-turn mold
                        ' block further down, type for type with espLatheMill in place of espMill,
                        ' so SolidMold shows the two blocks in parallel.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillMoldPath, MenuCategory.SolidMillMold, My.Resources.Resources.TechMoldParallelPlanes))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillMoldZLevel, MenuCategory.SolidMillMold, My.Resources.Resources.TechMoldZLevel))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillMoldRadial, MenuCategory.SolidMillMold, My.Resources.Resources.TechMoldRadial))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillMoldCoveringPath, MenuCategory.SolidMillMold, My.Resources.Resources.TechMoldSpiral))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillMoldConstantZSlice, MenuCategory.SolidMillMold, My.Resources.Resources.TechMoldFloorFinishing))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillMoldPencilTrace, MenuCategory.SolidMillMold, My.Resources.Resources.TechMoldPencilTracing))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillMoldCornerRemachining, MenuCategory.SolidMillMold, My.Resources.Resources.TechMoldCornerRemachining))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillMoldThreeDContour, MenuCategory.SolidMillMold, My.Resources.Resources.TechMold3dContour))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillMoldCircularSpiralFinishing, MenuCategory.SolidMillMold, My.Resources.Resources.TechMoldConcentricFinishing))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillMoldBetweenCurvesFinishing, MenuCategory.SolidMillMold, My.Resources.Resources.TechMoldBetweenCurves))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillGlobalFinishing, MenuCategory.SolidMillMold, My.Resources.Resources.TechMoldGlobalFinish))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillParametricToolpath, MenuCategory.SolidMillMold, My.Resources.Resources.TechMoldParametric))

                        ' SolidMillMold5Axis has 11 entries, and SolidMold also selects them.
                        ' Across the five mill categories, SolidMill totals 11 + 8 + 6 + 13 +
                        ' 11 = 49 entries.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMill5xSwarfMerged, MenuCategory.SolidMillMold5Axis, My.Resources.Resources.TechMill5xSwarfMerged))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMill5xContourMilling, MenuCategory.SolidMillMold5Axis, My.Resources.Resources.TechMill5xContourMilling))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMill5xCompositeStrategy, MenuCategory.SolidMillMold5Axis, My.Resources.Resources.TechMill5xComposite))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMill5xImpellerRemachining, MenuCategory.SolidMillMold5Axis, My.Resources.Resources.TechMill5xImpeller))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMill5xTrochoidalChannelRoughing, MenuCategory.SolidMillMold5Axis, My.Resources.Resources.TechMill5xTrochoidalChannelRoughing))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMill5xBladeRoughing, MenuCategory.SolidMillMold5Axis, My.Resources.Resources.TechMill5xBladeRoughing))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMill5xBladeMilling, MenuCategory.SolidMillMold5Axis, My.Resources.Resources.TechMill5xBlade))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMill5xPortRoughing, MenuCategory.SolidMillMold5Axis, My.Resources.Resources.TechMill5xPortRoughing))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMill5xPortMilling, MenuCategory.SolidMillMold5Axis, My.Resources.Resources.TechMill5xPortFinishing))

                        ' This entry and the deburr entry below have no counterpart in the
                        ' mill-turn 5-axis block, which is why that block holds 9 entries against
                        ' 11 here.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMill5xTangentPlanePath, MenuCategory.SolidMillMold5Axis, My.Resources.Resources.TechMill5xTangentPlaneFinishing))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMill5xDeburr, MenuCategory.SolidMillMold5Axis, My.Resources.Resources.TechMill5xDeburring))

                        ' SolidTurn has 14 entries. Only the SolidTurn and
                        ' SolidTurnAndSolidMillTurn filters include them;
                        ' SolidMillAndSolidMillTurn does not.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheRough, MenuCategory.SolidTurn, My.Resources.Resources.TechLatheRough1))
                        ' No lathe operation entry carries a brand or the collision flag.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheBalanceRough, MenuCategory.SolidTurn, My.Resources.Resources.TechLatheBalanceRough1))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheContour, MenuCategory.SolidTurn, My.Resources.Resources.TechLatheContour1))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheBAxisContour, MenuCategory.SolidTurn, My.Resources.Resources.TechLatheBAxisContour))
                        ' Cast entry in SolidTurn, shown with the TechLatheGroove1 text.
                        .Add(New TechnologyTypeDescriptor(CType(388, espTechnologyType), MenuCategory.SolidTurn, My.Resources.Resources.TechLatheGroove1))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheDrill, MenuCategory.SolidTurn, My.Resources.Resources.TechLatheDrill))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheThread, MenuCategory.SolidTurn, My.Resources.Resources.TechLatheThread1))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheCutoff, MenuCategory.SolidTurn, My.Resources.Resources.TechLatheCutoff1))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheBarfeed, MenuCategory.SolidTurn, My.Resources.Resources.TechLatheBarfeed))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLathePickup, MenuCategory.SolidTurn, My.Resources.Resources.TechLathePickup))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheRelease, MenuCategory.SolidTurn, My.Resources.Resources.TechLatheRelease))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheSteadyRest, MenuCategory.SolidTurn, My.Resources.Resources.TechLatheSteadyRest))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheTailstock, MenuCategory.SolidTurn, My.Resources.Resources.TechLatheTailstock))
                        ' Last SolidTurn entry. The mill-turn block starts right after it, which
                        ' is the order in which SolidTurnAndSolidMillTurn returns them.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheManual, MenuCategory.SolidTurn, My.Resources.Resources.TechLatheManual))

                        ' SolidMillTurn has 17 entries, through the 4-axis contour. This one
                        ' category holds both the traditional and the production mill-turn
                        ' operations, so the SolidMillTurnTraditionalAndProduction filter
                        ' selects exactly this category.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillFace, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillFace))
                        ' The first ten mill-turn entries follow the SolidMillTraditional list
                        ' without its deburr entry, and the last seven follow SolidMillProduction
                        ' without its probing entry, giving 10 + 7 = 17.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillPocket, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillPocket2))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillContour, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillContour1))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillRestMaterial, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillRestMaterial))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillDrill, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillDrill2))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillSpiral, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillSpiral))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillThread, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillThread))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillPathTracing, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillManual))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillWireFrame, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillWireFrame))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillEngraving, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillEngraving))

                        ' Start of the production-style operations within SolidMillTurn. They
                        ' share one category with the entries above, so no filter returns them on
                        ' their own.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillFBUmpcBlank, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillWrapPocket))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillFBUmpcCurve, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillWrapContour))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillFBUmpcDrill, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillDrill4x))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillFBUmpcFaceBlank, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillWrapFacePocket))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillFBUmpcFaceCurve, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillWrapFaceContour))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillCompleteCavity, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillPocket4x))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillSingleCurve, MenuCategory.SolidMillTurn, My.Resources.Resources.TechLatheMillContour4x))

                        ' SolidMillTurnFreeForm has 6 entries.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillRoughPath, MenuCategory.SolidMillTurnFreeForm, My.Resources.Resources.TechLatheMill3DRough))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillVariableZRoughPath, MenuCategory.SolidMillTurnFreeForm, My.Resources.Resources.TechLatheMill3DVarZRough))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillBlendPath, MenuCategory.SolidMillTurnFreeForm, My.Resources.Resources.TechLatheMill3DFinish))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillZLevelPath, MenuCategory.SolidMillTurnFreeForm, My.Resources.Resources.TechLatheMill3DZLevelFinish))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillPathProjection, MenuCategory.SolidMillTurnFreeForm, My.Resources.Resources.TechLatheMill3DProject))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillFeaturePath, MenuCategory.SolidMillTurnFreeForm, My.Resources.Resources.TechLatheMill3DRemachining))

                        ' SolidMillTurnMold has 13 entries, and SolidMold also selects them.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillMoldRough, MenuCategory.SolidMillTurnMold, My.Resources.Resources.TechLatheMoldRoughing))
                        ' Same order as the mill mold block, type for type.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillMoldPath, MenuCategory.SolidMillTurnMold, My.Resources.Resources.TechLatheMoldParallelPlanes))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillMoldZLevel, MenuCategory.SolidMillTurnMold, My.Resources.Resources.TechLatheMoldZLevel))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillMoldRadial, MenuCategory.SolidMillTurnMold, My.Resources.Resources.TechLatheMoldRadial))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillMoldCoveringPath, MenuCategory.SolidMillTurnMold, My.Resources.Resources.TechLatheMoldSpiral))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillMoldConstantZSlice, MenuCategory.SolidMillTurnMold, My.Resources.Resources.TechLatheMoldFloorFinishing))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillMoldPencilTrace, MenuCategory.SolidMillTurnMold, My.Resources.Resources.TechLatheMoldPencilTracing))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillMoldCornerRemachining, MenuCategory.SolidMillTurnMold, My.Resources.Resources.TechLatheMoldCornerRemachining))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillMoldThreeDContour, MenuCategory.SolidMillTurnMold, My.Resources.Resources.TechLatheMold3dContour))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillMoldCircularSpiralFinishing, MenuCategory.SolidMillTurnMold, My.Resources.Resources.TechLatheMoldConcentricFinishing))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillMoldBetweenCurvesFinishing, MenuCategory.SolidMillTurnMold, My.Resources.Resources.TechLatheMoldBetweenCurves))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillGlobalFinishing, MenuCategory.SolidMillTurnMold, My.Resources.Resources.TechLatheMoldGlobalFinish))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillParametricToolpath, MenuCategory.SolidMillTurnMold, My.Resources.Resources.TechLatheMoldParametric))

                        ' SolidMillTurnMold5Axis has 9 entries. The four mill-turn categories
                        ' give the SolidMillTurn filter 17 + 6 + 13 + 9 = 45 entries.
                        ' SolidMillAndSolidMillTurn then gets 49 + 45 = 94,
                        ' SolidTurnAndSolidMillTurn gets 14 + 45 = 59, and SolidMold gets 13 +
                        ' 11 + 13 + 9 = 46.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMill5xSwarfMerged, MenuCategory.SolidMillTurnMold5Axis, My.Resources.Resources.TechLatheMill5xSwarfMerged))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMill5xContourMilling, MenuCategory.SolidMillTurnMold5Axis, My.Resources.Resources.TechLatheMill5xContourMilling))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMill5xCompositeStrategy, MenuCategory.SolidMillTurnMold5Axis, My.Resources.Resources.TechLatheMill5xComposite))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMill5xImpellerRemachining, MenuCategory.SolidMillTurnMold5Axis, My.Resources.Resources.TechLatheMill5xImpeller))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMill5xTrochoidalChannelRoughing, MenuCategory.SolidMillTurnMold5Axis, My.Resources.Resources.TechLatheMill5xTrochoidalChannelRoughing))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMill5xBladeRoughing, MenuCategory.SolidMillTurnMold5Axis, My.Resources.Resources.TechLatheMill5xBladeRoughing))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMill5xBladeMilling, MenuCategory.SolidMillTurnMold5Axis, My.Resources.Resources.TechLatheMill5xBlade))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMill5xPortRoughing, MenuCategory.SolidMillTurnMold5Axis, My.Resources.Resources.TechLatheMill5xPortRoughing))

                        ' Ends the solid categories; every later entry is wire-EDM, additive or
                        ' legacy.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMill5xPortMilling, MenuCategory.SolidMillTurnMold5Axis, My.Resources.Resources.TechLatheMill5xPortFinishing))

                        ' Each wire-EDM brand contributes the same 12-entry block, all tagged
                        ' with the brand: 2 CommonMachiningSolidWire, 1 SolidWirePartSetup, 4
                        ' SolidWireGold and 5 SolidWirePlatinum. The 13 brands make 156
                        ' entries. The SolidWire filter returns 13 × 10 = 130 of them and
                        ' CommonMachiningSolidWire returns 26. A new brand needs a block here,
                        ' an EdmMachineType member, a name entry and a filter case.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgie123CollisionCheck, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_Agie123Custom, EdmMachineType.Agie, True))
                        ' Second of the two CommonMachiningSolidWire entries of the block. In
                        ' every brand the first is the collision-check entry built with True.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgie123TechnologyScan, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_Agie123Insert, EdmMachineType.Agie, False))
                        ' Part-setup entries are in the SolidWire and SolidWirePartSetup
                        ' filters, but in neither Gold nor Platinum.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgie123PartSetup, MenuCategory.SolidWirePartSetup, My.Resources.Resources.TechEDM_Agie123PartSetup, EdmMachineType.Agie, False))

                        ' Gold entries are selected by SolidWireGold and SolidWire.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgie123Drill, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_Agie123Drill, EdmMachineType.Agie, False))
                        ' Gold and Platinum entries keep the same order in all 13 brands: Drill,
                        ' Contour2x, Pocket2x and Manual, then Contour4x, Pocket4x, TurnWhileBurn,
                        ' TurnFace and TurnContour.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgie123Contour2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_Agie123Contour2x, EdmMachineType.Agie, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgie123Pocket2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_Agie123Pocket2x, EdmMachineType.Agie, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgie123Manual, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_Agie123Manual, EdmMachineType.Agie, False))

                        ' Platinum entries are selected by SolidWirePlatinum and SolidWire.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgie123Contour4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_Agie123Contour4x, EdmMachineType.Agie, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgie123Pocket4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_Agie123Pocket4x, EdmMachineType.Agie, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgie123TurnWhileBurn, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_Agie123TurnWhileBurn, EdmMachineType.Agie, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgie123TurnFace, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_Agie123TurnFace, EdmMachineType.Agie, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgie123TurnContour, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_Agie123TurnContour, EdmMachineType.Agie, False))

                        ' The blocks follow EdmMachineType order, Agie through Sodick, so brand
                        ' order in SolidWire and in the wire category filters matches the enum.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgieVisionCollisionCheck, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_AgieVisionCustom, EdmMachineType.AgieVision, True))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgieVisionTechnologyScan, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_AgieVisionInsert, EdmMachineType.AgieVision, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgieVisionPartSetup, MenuCategory.SolidWirePartSetup, My.Resources.Resources.TechEDM_AgieVisionPartSetup, EdmMachineType.AgieVision, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgieVisionDrill, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_AgieVisionDrill, EdmMachineType.AgieVision, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgieVisionContour2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_AgieVisionContour2x, EdmMachineType.AgieVision, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgieVisionPocket2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_AgieVisionPocket2x, EdmMachineType.AgieVision, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgieVisionManual, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_AgieVisionManual, EdmMachineType.AgieVision, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgieVisionContour4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_AgieVisionContour4x, EdmMachineType.AgieVision, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgieVisionPocket4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_AgieVisionPocket4x, EdmMachineType.AgieVision, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgieVisionTurnWhileBurn, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_AgieVisionTurnWhileBurn, EdmMachineType.AgieVision, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgieVisionTurnFace, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_AgieVisionTurnFace, EdmMachineType.AgieVision, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMAgieVisionTurnContour, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_AgieVisionTurnContour, EdmMachineType.AgieVision, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesCollisionCheck, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_CharmillesCustom, EdmMachineType.Charmilles, True))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesTechnologyScan, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_CharmillesInsert, EdmMachineType.Charmilles, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesPartSetup, MenuCategory.SolidWirePartSetup, My.Resources.Resources.TechEDM_CharmillesPartSetup, EdmMachineType.Charmilles, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesDrill, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesDrill, EdmMachineType.Charmilles, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesContour2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesContour2x, EdmMachineType.Charmilles, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesPocket2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesPocket2x, EdmMachineType.Charmilles, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesManual, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesManual, EdmMachineType.Charmilles, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesContour4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesContour4x, EdmMachineType.Charmilles, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesPocket4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesPocket4x, EdmMachineType.Charmilles, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesTurnWhileBurn, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesTurnWhileBurn, EdmMachineType.Charmilles, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesTurnFace, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesTurnFace, EdmMachineType.Charmilles, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesTurnContour, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesTurnContour, EdmMachineType.Charmilles, False))

                        ' The CharmillesFanuc and Fanuc blocks use separate types and separate
                        ' brand tags; the brand filters tell them apart by the tag alone.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesFanucCollisionCheck, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_CharmillesFanucCustom, EdmMachineType.CharmillesFanuc, True))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesFanucTechnologyScan, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_CharmillesFanucInsert, EdmMachineType.CharmillesFanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesFanucPartSetup, MenuCategory.SolidWirePartSetup, My.Resources.Resources.TechEDM_CharmillesFanucPartSetup, EdmMachineType.CharmillesFanuc, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesFanucDrill, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesFanucDrill, EdmMachineType.CharmillesFanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesFanucContour2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesFanucContour2x, EdmMachineType.CharmillesFanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesFanucPocket2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesFanucPocket2x, EdmMachineType.CharmillesFanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesFanucManual, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesFanucManual, EdmMachineType.CharmillesFanuc, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesFanucContour4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesFanucContour4x, EdmMachineType.CharmillesFanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesFanucPocket4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesFanucPocket4x, EdmMachineType.CharmillesFanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesFanucTurnWhileBurn, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesFanucTurnWhileBurn, EdmMachineType.CharmillesFanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesFanucTurnFace, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesFanucTurnFace, EdmMachineType.CharmillesFanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesFanucTurnContour, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesFanucTurnContour, EdmMachineType.CharmillesFanuc, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesMillenniumCollisionCheck, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_CharmillesMillenniumCustom, EdmMachineType.CharmillesMillennium, True))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesMillenniumTechnologyScan, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_CharmillesMillenniumInsert, EdmMachineType.CharmillesMillennium, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesMillenniumPartSetup, MenuCategory.SolidWirePartSetup, My.Resources.Resources.TechEDM_CharmillesMillenniumPartSetup, EdmMachineType.CharmillesMillennium, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesMillenniumDrill, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesMillenniumDrill, EdmMachineType.CharmillesMillennium, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesMillenniumContour2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesMillenniumContour2x, EdmMachineType.CharmillesMillennium, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesMillenniumPocket2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesMillenniumPocket2x, EdmMachineType.CharmillesMillennium, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesMillenniumManual, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesMillenniumManual, EdmMachineType.CharmillesMillennium, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesMillenniumContour4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesMillenniumContour4x, EdmMachineType.CharmillesMillennium, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesMillenniumPocket4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesMillenniumPocket4x, EdmMachineType.CharmillesMillennium, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesMillenniumTurnWhileBurn, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesMillenniumTurnWhileBurn, EdmMachineType.CharmillesMillennium, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesMillenniumTurnFace, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesMillenniumTurnFace, EdmMachineType.CharmillesMillennium, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesMillenniumTurnContour, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesMillenniumTurnContour, EdmMachineType.CharmillesMillennium, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesOrangeCollisionCheck, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_CharmillesOrangeCustom, EdmMachineType.CharmillesOrange, True))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesOrangeTechnologyScan, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_CharmillesOrangeInsert, EdmMachineType.CharmillesOrange, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesOrangePartSetup, MenuCategory.SolidWirePartSetup, My.Resources.Resources.TechEDM_CharmillesOrangePartSetup, EdmMachineType.CharmillesOrange, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesOrangeDrill, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesOrangeDrill, EdmMachineType.CharmillesOrange, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesOrangeContour2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesOrangeContour2x, EdmMachineType.CharmillesOrange, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesOrangePocket2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesOrangePocket2x, EdmMachineType.CharmillesOrange, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesOrangeManual, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_CharmillesOrangeManual, EdmMachineType.CharmillesOrange, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesOrangeContour4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesOrangeContour4x, EdmMachineType.CharmillesOrange, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesOrangePocket4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesOrangePocket4x, EdmMachineType.CharmillesOrange, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesOrangeTurnWhileBurn, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesOrangeTurnWhileBurn, EdmMachineType.CharmillesOrange, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesOrangeTurnFace, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesOrangeTurnFace, EdmMachineType.CharmillesOrange, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMCharmillesOrangeTurnContour, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_CharmillesOrangeTurnContour, EdmMachineType.CharmillesOrange, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMFanucCollisionCheck, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_FanucCustom, EdmMachineType.Fanuc, True))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMFanucTechnologyScan, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_FanucInsert, EdmMachineType.Fanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMFanucPartSetup, MenuCategory.SolidWirePartSetup, My.Resources.Resources.TechEDM_FanucPartSetup, EdmMachineType.Fanuc, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMFanucDrill, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_FanucDrill, EdmMachineType.Fanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMFanucContour2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_FanucContour2x, EdmMachineType.Fanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMFanucPocket2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_FanucPocket2x, EdmMachineType.Fanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMFanucManual, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_FanucManual, EdmMachineType.Fanuc, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMFanucContour4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_FanucContour4x, EdmMachineType.Fanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMFanucPocket4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_FanucPocket4x, EdmMachineType.Fanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMFanucTurnWhileBurn, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_FanucTurnWhileBurn, EdmMachineType.Fanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMFanucTurnFace, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_FanucTurnFace, EdmMachineType.Fanuc, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMFanucTurnContour, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_FanucTurnContour, EdmMachineType.Fanuc, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMGenericCollisionCheck, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_GenericCustom, EdmMachineType.Generic, True))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMGenericTechnologyScan, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_GenericInsert, EdmMachineType.Generic, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMGenericPartSetup, MenuCategory.SolidWirePartSetup, My.Resources.Resources.TechEDM_GenericPartSetup, EdmMachineType.Generic, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMGenericDrill, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_GenericDrill, EdmMachineType.Generic, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMGenericContour2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_GenericContour2x, EdmMachineType.Generic, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMGenericPocket2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_GenericPocket2x, EdmMachineType.Generic, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMGenericManual, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_GenericManual, EdmMachineType.Generic, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMGenericContour4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_GenericContour4x, EdmMachineType.Generic, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMGenericPocket4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_GenericPocket4x, EdmMachineType.Generic, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMGenericTurnWhileBurn, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_GenericTurnWhileBurn, EdmMachineType.Generic, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMGenericTurnFace, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_GenericTurnFace, EdmMachineType.Generic, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMGenericTurnContour, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_GenericTurnContour, EdmMachineType.Generic, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMakinoCollisionCheck, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_MakinoCustom, EdmMachineType.Makino, True))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMakinoTechnologyScan, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_MakinoInsert, EdmMachineType.Makino, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMakinoPartSetup, MenuCategory.SolidWirePartSetup, My.Resources.Resources.TechEDM_MakinoPartSetup, EdmMachineType.Makino, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMakinoDrill, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_MakinoDrill, EdmMachineType.Makino, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMakinoContour2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_MakinoContour2x, EdmMachineType.Makino, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMakinoPocket2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_MakinoPocket2x, EdmMachineType.Makino, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMakinoManual, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_MakinoManual, EdmMachineType.Makino, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMakinoContour4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_MakinoContour4x, EdmMachineType.Makino, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMakinoPocket4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_MakinoPocket4x, EdmMachineType.Makino, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMakinoTurnWhileBurn, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_MakinoTurnWhileBurn, EdmMachineType.Makino, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMakinoTurnFace, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_MakinoTurnFace, EdmMachineType.Makino, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMakinoTurnContour, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_MakinoTurnContour, EdmMachineType.Makino, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMitsubishiCollisionCheck, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_MitsubishiCustom, EdmMachineType.Mitsubishi, True))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMitsubishiTechnologyScan, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_MitsubishiInsert, EdmMachineType.Mitsubishi, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMitsubishiPartSetup, MenuCategory.SolidWirePartSetup, My.Resources.Resources.TechEDM_MitsubishiPartSetup, EdmMachineType.Mitsubishi, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMitsubishiDrill, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_MitsubishiDrill, EdmMachineType.Mitsubishi, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMitsubishiContour2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_MitsubishiContour2x, EdmMachineType.Mitsubishi, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMitsubishiPocket2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_MitsubishiPocket2x, EdmMachineType.Mitsubishi, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMitsubishiManual, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_MitsubishiManual, EdmMachineType.Mitsubishi, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMitsubishiContour4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_MitsubishiContour4x, EdmMachineType.Mitsubishi, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMitsubishiPocket4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_MitsubishiPocket4x, EdmMachineType.Mitsubishi, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMitsubishiTurnWhileBurn, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_MitsubishiTurnWhileBurn, EdmMachineType.Mitsubishi, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMitsubishiTurnFace, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_MitsubishiTurnFace, EdmMachineType.Mitsubishi, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMMitsubishiTurnContour, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_MitsubishiTurnContour, EdmMachineType.Mitsubishi, False))

                        ' These entries are tagged OnaArionAricut while their types and resources
                        ' say OnaArion. The tag, not the name, decides which filter returns them.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaArionCollisionCheck, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_OnaArionCustom, EdmMachineType.OnaArionAricut, True))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaArionTechnologyScan, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_OnaArionInsert, EdmMachineType.OnaArionAricut, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaArionPartSetup, MenuCategory.SolidWirePartSetup, My.Resources.Resources.TechEDM_OnaArionPartSetup, EdmMachineType.OnaArionAricut, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaArionDrill, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_OnaArionDrill, EdmMachineType.OnaArionAricut, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaArionContour2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_OnaArionContour2x, EdmMachineType.OnaArionAricut, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaArionPocket2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_OnaArionPocket2x, EdmMachineType.OnaArionAricut, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaArionManual, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_OnaArionManual, EdmMachineType.OnaArionAricut, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaArionContour4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_OnaArionContour4x, EdmMachineType.OnaArionAricut, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaArionPocket4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_OnaArionPocket4x, EdmMachineType.OnaArionAricut, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaArionTurnWhileBurn, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_OnaArionTurnWhileBurn, EdmMachineType.OnaArionAricut, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaArionTurnFace, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_OnaArionTurnFace, EdmMachineType.OnaArionAricut, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaArionTurnContour, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_OnaArionTurnContour, EdmMachineType.OnaArionAricut, False))

                        ' OnaPrima is its own brand, so its entries never appear in the
                        ' OnaArionAricut filter result.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaPrimaCollisionCheck, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_OnaPrimaCustom, EdmMachineType.OnaPrima, True))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaPrimaTechnologyScan, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_OnaPrimaInsert, EdmMachineType.OnaPrima, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaPrimaPartSetup, MenuCategory.SolidWirePartSetup, My.Resources.Resources.TechEDM_OnaPrimaPartSetup, EdmMachineType.OnaPrima, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaPrimaDrill, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_OnaPrimaDrill, EdmMachineType.OnaPrima, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaPrimaContour2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_OnaPrimaContour2x, EdmMachineType.OnaPrima, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaPrimaPocket2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_OnaPrimaPocket2x, EdmMachineType.OnaPrima, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaPrimaManual, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_OnaPrimaManual, EdmMachineType.OnaPrima, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaPrimaContour4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_OnaPrimaContour4x, EdmMachineType.OnaPrima, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaPrimaPocket4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_OnaPrimaPocket4x, EdmMachineType.OnaPrima, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaPrimaTurnWhileBurn, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_OnaPrimaTurnWhileBurn, EdmMachineType.OnaPrima, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaPrimaTurnFace, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_OnaPrimaTurnFace, EdmMachineType.OnaPrima, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMOnaPrimaTurnContour, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_OnaPrimaTurnContour, EdmMachineType.OnaPrima, False))

                        ' Last brand block. A type lookup for its final entry,
                        ' espEDMSodickTurnContour at index 300, compares 301 entries before it
                        ' matches.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMSodickCollisionCheck, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_SodickCustom, EdmMachineType.Sodick, True))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMSodickTechnologyScan, MenuCategory.CommonMachiningSolidWire, My.Resources.Resources.TechEDM_SodickInsert, EdmMachineType.Sodick, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMSodickPartSetup, MenuCategory.SolidWirePartSetup, My.Resources.Resources.TechEDM_SodickPartSetup, EdmMachineType.Sodick, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMSodickDrill, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_SodickDrill, EdmMachineType.Sodick, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMSodickContour2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_SodickContour2x, EdmMachineType.Sodick, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMSodickPocket2x, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_SodickPocket2x, EdmMachineType.Sodick, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMSodickManual, MenuCategory.SolidWireGold, My.Resources.Resources.TechEDM_SodickManual, EdmMachineType.Sodick, False))

                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMSodickContour4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_SodickContour4x, EdmMachineType.Sodick, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMSodickPocket4x, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_SodickPocket4x, EdmMachineType.Sodick, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMSodickTurnWhileBurn, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_SodickTurnWhileBurn, EdmMachineType.Sodick, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMSodickTurnFace, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_SodickTurnFace, EdmMachineType.Sodick, False))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espEDMSodickTurnContour, MenuCategory.SolidWirePlatinum, My.Resources.Resources.TechEDM_SodickTurnContour, EdmMachineType.Sodick, False))

                        ' No filter case selects the Additive category, so this entry is
                        ' reached through All, AllOperations or a lookup by type.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espAdditiveManufacturingVentura, MenuCategory.Additive, My.Resources.Resources.TechVenturaAM))

                        ' Being catalogued, these types still resolve through
                        ' GetTypeDescriptor, GetTypeDescriptorText and the master dictionary.
                        ' No category filter selects them, but All and AllOperations include
                        ' them.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMill5xSwarf, MenuCategory.LegacyObsolete, My.Resources.Resources.TechLatheMill5xSwarf))
                        ' The six legacy entries take indexes 302 to 307, the end of the All list,
                        ' so a linear type lookup for any of them scans nearly the whole
                        ' catalogue.
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMill5xSurfaceSwarf, MenuCategory.LegacyObsolete, My.Resources.Resources.TechLatheMill5xSurfaceSwarf))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMill5xSwarf, MenuCategory.LegacyObsolete, My.Resources.Resources.TechMill5xSwarf))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMill5xSurfaceSwarf, MenuCategory.LegacyObsolete, My.Resources.Resources.TechMill5xSurfaceSwarf))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillPocketTrochoid, MenuCategory.LegacyObsolete, My.Resources.Resources.TechMillPocketTrochoid))
                        .Add(New TechnologyTypeDescriptor(espTechnologyType.espLatheMillPocketTrochoid, MenuCategory.LegacyObsolete, My.Resources.Resources.TechLatheMillPocketTrochoid))
                    End With
                Else
                    ' Every filter except All is built from the All list through this
                    ' recursive call, so asking for any other filter first builds and caches
                    ' All before this entry is added. Each filter key is therefore added once
                    ' and never collides. ToList turns the lazy query into a fixed List, so
                    ' the cached result keeps catalogue order and does not re-run the filter
                    ' each time it is enumerated.
                    technologyTypeDescriptorlist = GetTypeDescriptors(TechnologyTypeDescriptors(TechnologyTypeDescriptorFilter.All), filter).ToList
                End If

                ' Add it to dictionary
                technologyTypeDescriptorDictionary.Add(filter, technologyTypeDescriptorlist)

                ' The same List instance goes to this caller and, through the cache, to every
                ' later caller of this filter. Adding, removing or reordering items in it
                ' changes what everyone sees from then on. For All, it also changes any filter
                ' computed afterwards, because those are derived from this list.
                Return technologyTypeDescriptorlist
            End If

        End Get
    End Property

    ''' <summary>
    ''' Projects descriptors to their types in the same order, keeping duplicates. A Nothing
    ''' list throws NullReferenceException at the For Each.
    ''' </summary>
    Public Shared Function GetTechnologyTypes(ByVal descriptorList As List(Of TechnologyTypeDescriptor)) As List(Of espTechnologyType)
        ' Example: TechnologyTypeDescriptors(SolidMillFreeForm) gives six types, starting with
        ' espMillRoughPath. Passing that result to the unfiltered GetTypeDescriptors returns the
        ' same six descriptors in a new BindingList.
        Dim technologyTypeList As New List(Of espTechnologyType)

        With technologyTypeList
            ' TechDescriptor is inferred as TechnologyTypeDescriptor. A Nothing element in the
            ' list throws NullReferenceException when its TechnologyType is read.
            For Each TechDescriptor In descriptorList
                .Add(TechDescriptor.TechnologyType)
            Next
        End With

        ' A new List on every call, so the caller may change it without touching any cached list.
        Return technologyTypeList
    End Function

    ''' <summary>
    ''' Type-to-descriptor map over the full catalogue, built once and then shared.
    ''' </summary>
    Public Shared Function GetTypeDescriptorMasterDictionary() As Dictionary(Of espTechnologyType, TechnologyTypeDescriptor)

        ' Built on the first call and reused afterwards. The backing field is Public, so code
        ' elsewhere can assign it, and any non-Nothing value it holds is returned as it is
        ' without being checked against the list.
        If _TypeDescriptorMasterDictionary Is Nothing Then

            ' Uses the All list, so every catalogued type gets a key, LegacyObsolete entries
            ' included. ToDictionary throws ArgumentException if two descriptors share a
            ' TechnologyType. A type may therefore appear only once in the All list, whether
            ' it is written as a named member or as a cast number.
            Dim list = TechnologyTypeDescriptors

            ' Create a dictionary of the collection elements
            Dim dictionary As Dictionary(Of espTechnologyType, TechnologyTypeDescriptor) = list.ToDictionary(Function(item) item.TechnologyType, Function(item) item)

            ' Assigned only after ToDictionary has succeeded. If the build throws, the field
            ' stays Nothing and the next call tries again.
            _TypeDescriptorMasterDictionary = dictionary

        End If

        ' Changes made through the returned dictionary are seen by every later caller, but not by
        ' GetTypeDescriptor, which searches the list instead.
        Return _TypeDescriptorMasterDictionary

    End Function

    ''' <summary>
    ''' A linear search of the All list, not the master dictionary. It returns the first match
    ''' in catalogue order, or Nothing when the type is not catalogued.
    ''' </summary>
    Public Shared Function GetTypeDescriptor(ByVal technologyType As espTechnologyType) As TechnologyTypeDescriptor
        ' FirstOrDefault compares entries in catalogue order, so the cost grows with position:
        ' index 0 needs one comparison and index 300 needs 301. Once the master dictionary has
        ' been built without error every type is known to be unique, so the first match is the
        ' only one.
        Return TechnologyTypeDescriptors.FirstOrDefault(Function(item) item.TechnologyType = technologyType)
    End Function

    ''' <summary>
    ''' Display text of a catalogued type, taken from the MenuCommand of the descriptor
    ''' GetTypeDescriptor finds. It follows the same linear search and keeps the culture of the
    ''' first build.
    ''' </summary>
    Public Shared Function GetTypeDescriptorText(ByVal technologyType As espTechnologyType) As String

        ' The null-conditional call makes an uncatalogued type yield Nothing instead of
        ' throwing.
        Return GetTypeDescriptor(technologyType)?.MenuCommand

    End Function

    ''' <summary>
    ''' The result follows catalogue order, not the order of technologyTypeList. Each type
    ''' appears at most once, however often it is listed, and types that are not catalogued are
    ''' silently dropped. FindAll makes a new List, so adding to or removing from the
    ''' BindingList leaves the cached list intact, although the descriptor objects themselves
    ''' are shared. technologyTypeList is searched once per catalogue entry, so a lazy query
    ''' passed in is re-run that many times.
    ''' </summary>
    Public Shared Function GetTypeDescriptors(ByVal technologyTypeList As IEnumerable(Of espTechnologyType)) As BindingList(Of TechnologyTypeDescriptor)

        ' Enumerable.Contains uses the source's own Contains when the source is a collection, so a
        ' HashSet makes each check a hash lookup while a List scans. Example: {espMillFace,
        ' espMillFace, an uncatalogued value} gives a one-item list holding the espMillFace
        ' descriptor.
        Return New BindingList(Of TechnologyTypeDescriptor)(TechnologyTypeDescriptors.FindAll(Function(listItem) technologyTypeList.Contains(listItem.TechnologyType)))

    End Function

    ''' <summary>
    ''' Same rules as the unfiltered overload, but limited to the cached list for filter. A type
    ''' that is listed but falls outside that filter is dropped.
    ''' </summary>
    Public Shared Function GetTypeDescriptors(ByVal technologyTypeList As IEnumerable(Of espTechnologyType), ByVal filter As TechnologyTypeDescriptorFilter) As BindingList(Of TechnologyTypeDescriptor)

        ' The first call with a given filter also builds and caches that filter's list. The first
        ' argument is a sequence of espTechnologyType, which separates this overload from the
        ' Select Case one that takes descriptors and the same filter type. Example: {espMillFace,
        ' espLatheRough} with SolidMill keeps only espMillFace, because espLatheRough belongs to
        ' SolidTurn.
        Return New BindingList(Of TechnologyTypeDescriptor)(TechnologyTypeDescriptors(filter).FindAll(Function(listItem) technologyTypeList.Contains(listItem.TechnologyType)))

    End Function

    ''' <summary>
    ''' Three stages in a fixed order: the cached list for filter1, then the text search filter2
    ''' on display text, then membership in technologyTypeList. ToList runs the query here, so a
    ''' Nothing filter2 throws inside this call rather than later. The result keeps catalogue
    ''' order.
    ''' </summary>
    Public Shared Function GetTypeDescriptors(ByVal technologyTypeList As IEnumerable(Of espTechnologyType), ByVal filter1 As TechnologyTypeDescriptorFilter, ByVal filter2 As String) As BindingList(Of TechnologyTypeDescriptor)

        ' The list for filter1 is a List of descriptors, so the String argument selects the
        ' text-search overload. That query is deferred and matches nothing until ToList on the
        ' next line.
        Dim descriptorList = GetTypeDescriptors(TechnologyTypeDescriptors(filter1), filter2)

        ' Each item is tested against the text first, and Contains runs only for items whose text
        ' matched. Example: filter1 SolidMillMold, an empty filter2 and a list holding
        ' espMillMoldRough and espLatheRough return only the mold roughing entry.
        Return New BindingList(Of TechnologyTypeDescriptor)(descriptorList.Where(Function(listItem) technologyTypeList.Contains(listItem.TechnologyType)).ToList)

    End Function

    ''' <summary>
    ''' Single-category overload, chosen over the ParamArray form when exactly one MenuCategory
    ''' is passed. The query is deferred, so it is evaluated each time it is enumerated and
    ''' reflects any later change to descriptorList.
    ''' </summary>
    Public Shared Function GetTypeDescriptors(ByVal descriptorList As IEnumerable(Of TechnologyTypeDescriptor), ByVal matchingMenuCategory As MenuCategory) As IEnumerable(Of TechnologyTypeDescriptor)

        ' One equality test per item. A descriptorList of Nothing throws ArgumentNullException
        ' here, when Where is called, rather than later.
        Return descriptorList.Where(Function(listItem) listItem.MenuCategory = matchingMenuCategory)

    End Function

    ''' <summary>
    ''' Matches any of the given categories. With no categories passed, the query yields
    ''' nothing.
    ''' </summary>
    Public Shared Function GetTypeDescriptors(ByVal descriptorList As IEnumerable(Of TechnologyTypeDescriptor), ByVal ParamArray matchingMenuCategory() As MenuCategory) As IEnumerable(Of TechnologyTypeDescriptor)

        ' The lambda captures the array. ParamArray builds a fresh array when categories are
        ' listed one by one, but if a caller passes its own array, later changes to it alter what
        ' the query yields the next time it is enumerated.
        Return descriptorList.Where(Function(listItem) matchingMenuCategory.Contains(listItem.MenuCategory))

    End Function

    ''' <summary>
    ''' Entries with no brand never match, which covers every mill, turn, tool and additive
    ''' descriptor. Each brand has the same block, so every brand returns 12 descriptors. For
    ''' example, Agie gives 2 CommonMachiningSolidWire, 1 SolidWirePartSetup, 4 SolidWireGold
    ''' and 5 SolidWirePlatinum entries.
    ''' </summary>
    Public Shared Function GetTypeDescriptors(ByVal descriptorList As IEnumerable(Of TechnologyTypeDescriptor), ByVal matchingEdmMachineType As EdmMachineType) As IEnumerable(Of TechnologyTypeDescriptor)

        ' The multi-line lambda runs once per item each time the query is enumerated, not when
        ' this method returns.
        Return descriptorList.Where(Function(listItem)

                                        ' EDMMachineType is nullable here. Reading Value on a
                                        ' descriptor without a brand throws
                                        ' InvalidOperationException, so the Nothing check has
                                        ' to come first.
                                        If listItem.EDMMachineType Is Nothing Then
                                            ' Filtering the All list, 152 of the 308 entries leave
                                            ' through this branch, and only the 156 wire-EDM
                                            ' entries reach the comparison.
                                            Return False
                                        Else
                                            ' Example: matching Charmilles, value 2, against an
                                            ' Agie entry compares 0 with 2 and gives False;
                                            ' against a Charmilles entry it gives True.
                                            Return listItem.EDMMachineType.Value = matchingEdmMachineType
                                        End If

                                    End Function
        )

    End Function

    ''' <summary>
    ''' Case-insensitive ordinal substring match on the display text: "pock" matches any
    ''' MenuCommand containing "Pocket". An empty filter matches every entry, because IndexOf
    ''' returns 0 for an empty string. A Nothing filter throws ArgumentNullException once the
    ''' query is enumerated.
    ''' </summary>
    Public Shared Function GetTypeDescriptors(ByVal descriptorList As IEnumerable(Of TechnologyTypeDescriptor), ByVal filter As String) As IEnumerable(Of TechnologyTypeDescriptor)

        ' IndexOf is called on each descriptor's MenuCommand, so an entry whose text is Nothing
        ' throws NullReferenceException during enumeration. The comparison is ordinal: characters
        ' are compared by code after case folding, with no culture-specific rules.
        Return descriptorList.Where(Function(listItem) listItem.MenuCommand.IndexOf(filter, StringComparison.OrdinalIgnoreCase) >= 0)

    End Function

    ''' <summary>
    ''' Maps each TechnologyTypeDescriptorFilter value to a category or brand selection. Every
    ''' result is a deferred Where query over descriptorList, or descriptorList itself. A caller
    ''' that keeps the result, as the TechnologyTypeDescriptors property does, has to
    ''' materialise it first.
    ''' </summary>
    Public Shared Function GetTypeDescriptors(ByVal descriptorList As IEnumerable(Of TechnologyTypeDescriptor), ByVal filter As TechnologyTypeDescriptorFilter) As IEnumerable(Of TechnologyTypeDescriptor)

        ' Each case returns a deferred query or the list itself; none builds a List. The first
        ' matching case wins, and VB cases do not fall through to the next.
        Select Case filter

            ' From the All list this yields 308 − 27 = 281 entries. The two-category array in the
            ' lambda is created anew for every descriptor the query tests.
            Case TechnologyTypeDescriptorFilter.AllOperations

                ' Only MillingTools and TurningTools are excluded. AdditiveTools, Additive and
                ' LegacyObsolete entries stay in, so AllOperations and AllTools together make
                ' up the whole list.
                Return descriptorList.Where(Function(listItem) Not ({TechnologyTypeDescriptorUtilities.MenuCategory.MillingTools, TechnologyTypeDescriptorUtilities.MenuCategory.TurningTools}.Contains(listItem.MenuCategory)))
            ' 27 entries from the All list: the 19 milling tools, then the 8 turning tools, in
            ' catalogue order.
            Case TechnologyTypeDescriptorFilter.AllTools

                ' Two categories after the list select the ParamArray overload.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.MillingTools, TechnologyTypeDescriptorUtilities.MenuCategory.TurningTools)
            ' 49 entries from the All list, in catalogue order: traditional, production,
            ' free-form, mold, then mold 5-axis.
            Case TechnologyTypeDescriptorFilter.SolidMill

                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTraditional, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillProduction, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillFreeForm, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillMold, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillMold5Axis)
            ' This filter value is not the SolidMillTurn category alone; it spans all four
            ' mill-turn categories.
            Case TechnologyTypeDescriptorFilter.SolidMillTurn

                ' 45 entries: 17 + 6 + 13 + 9.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurn, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnFreeForm, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnMold, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnMold5Axis)
            Case TechnologyTypeDescriptorFilter.SolidMillAndSolidMillTurn

                ' Results follow catalogue order, all 49 mill entries before the 45 mill-turn
                ' ones, whatever order the categories are listed in here.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTraditional, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillProduction, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillFreeForm, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillMold, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillMold5Axis,
                                                       TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurn, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnFreeForm, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnMold, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnMold5Axis)
            Case TechnologyTypeDescriptorFilter.SolidTurnAndSolidMillTurn

                ' The 14 SolidTurn entries come first, then the 45 mill-turn entries.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidTurn,
                                                       TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurn, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnFreeForm, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnMold, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnMold5Axis)
            Case TechnologyTypeDescriptorFilter.SolidMold

                ' SolidMold crosses machine families: it joins the mill and mill-turn mold
                ' categories, both 3-axis and 5-axis.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillMold, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillMold5Axis, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnMold, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnMold5Axis)
            ' Results follow the brand blocks: each brand's part-setup, Gold and Platinum entries
            ' come before the next brand's.
            Case TechnologyTypeDescriptorFilter.SolidWire

                ' SolidWire leaves out the CommonMachiningSolidWire entries; the per-brand
                ' filters below include them.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidWireGold, TechnologyTypeDescriptorUtilities.MenuCategory.SolidWirePlatinum, TechnologyTypeDescriptorUtilities.MenuCategory.SolidWirePartSetup)

            Case TechnologyTypeDescriptorFilter.CommonMachiningSolidMill

                ' 4 entries, All indexes 0 to 3.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.CommonMachiningSolidMill)
            Case TechnologyTypeDescriptorFilter.CommonMachiningSolidTurn

                ' 5 entries, All indexes 4 to 8.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.CommonMachiningSolidTurn)
            Case TechnologyTypeDescriptorFilter.CommonMachiningSolidWire

                ' 26 entries, the first two of each brand block.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.CommonMachiningSolidWire)

            Case TechnologyTypeDescriptorFilter.MillingTools

                ' 19 entries, All indexes 10 to 28.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.MillingTools)
            Case TechnologyTypeDescriptorFilter.TurningTools

                ' 8 entries, All indexes 29 to 36.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.TurningTools)

            Case TechnologyTypeDescriptorFilter.SolidMillTraditional

                ' 11 entries, All indexes 37 to 47.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTraditional)
            Case TechnologyTypeDescriptorFilter.SolidMillProduction

                ' 8 entries, All indexes 48 to 55, with the cast probing entry last.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillProduction)
            Case TechnologyTypeDescriptorFilter.SolidMillFreeForm

                ' 6 entries, All indexes 56 to 61.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillFreeForm)
            Case TechnologyTypeDescriptorFilter.SolidMillMold

                ' 13 entries, All indexes 62 to 74; SolidMold returns these along with three other
                ' categories.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillMold)

            Case TechnologyTypeDescriptorFilter.SolidMillMold5Axis

                ' 11 entries, All indexes 75 to 85.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillMold5Axis)

            Case TechnologyTypeDescriptorFilter.SolidTurn

                ' 14 entries, All indexes 86 to 99.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidTurn)
            ' Maps to the single SolidMillTurn category, which holds both the traditional and
            ' the production mill-turn entries.
            Case TechnologyTypeDescriptorFilter.SolidMillTurnTraditionalAndProduction

                ' 17 entries, All indexes 100 to 116.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurn)
            Case TechnologyTypeDescriptorFilter.SolidMillTurnFreeForm

                ' 6 entries, All indexes 117 to 122.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnFreeForm)
            Case TechnologyTypeDescriptorFilter.SolidMillTurnMold

                ' 13 entries, All indexes 123 to 135.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnMold)
            Case TechnologyTypeDescriptorFilter.SolidMillTurnMold5Axis

                ' 9 entries, All indexes 136 to 144.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidMillTurnMold5Axis)

            Case TechnologyTypeDescriptorFilter.SolidWireGold

                ' 52 entries, the fourth to seventh entry of each brand block.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidWireGold)
            Case TechnologyTypeDescriptorFilter.SolidWirePlatinum

                ' 65 entries, the last five of each brand block.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidWirePlatinum)

            Case TechnologyTypeDescriptorFilter.SolidWirePartSetup

                ' 13 entries, the third of each brand block.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.MenuCategory.SolidWirePartSetup)

            ' The brand filters select by EdmMachineType, not by menu category. Each returns
            ' that brand's whole block of 12, including its two CommonMachiningSolidWire
            ' entries, which the SolidWire filter leaves out.
            Case TechnologyTypeDescriptorFilter.SolidWireAgie

                ' The argument is an EdmMachineType, so the brand overload is chosen. Passing
                ' a TechnologyTypeDescriptorFilter value here would call this same Select Case
                ' method again instead.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.EdmMachineType.Agie)

            ' The Agie case above returns All indexes 145 to 156, and each following brand takes
            ' the next twelve.
            Case TechnologyTypeDescriptorFilter.SolidWireAgieVision

                ' All indexes 157 to 168.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.EdmMachineType.AgieVision)

            Case TechnologyTypeDescriptorFilter.SolidWireCharmilles

                ' All indexes 169 to 180.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.EdmMachineType.Charmilles)

            Case TechnologyTypeDescriptorFilter.SolidWireCharmillesFanuc

                ' All indexes 181 to 192.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.EdmMachineType.CharmillesFanuc)

            Case TechnologyTypeDescriptorFilter.SolidWireCharmillesMillennium

                ' All indexes 193 to 204.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.EdmMachineType.CharmillesMillennium)

            Case TechnologyTypeDescriptorFilter.SolidWireCharmillesOrange

                ' All indexes 205 to 216.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.EdmMachineType.CharmillesOrange)

            Case TechnologyTypeDescriptorFilter.SolidWireFanuc

                ' All indexes 217 to 228.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.EdmMachineType.Fanuc)

            Case TechnologyTypeDescriptorFilter.SolidWireGeneric

                ' All indexes 229 to 240.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.EdmMachineType.Generic)

            Case TechnologyTypeDescriptorFilter.SolidWireMakino

                ' All indexes 241 to 252.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.EdmMachineType.Makino)

            Case TechnologyTypeDescriptorFilter.SolidWireMitsubishi

                ' All indexes 253 to 264.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.EdmMachineType.Mitsubishi)

            Case TechnologyTypeDescriptorFilter.SolidWireOnaArionAricut

                ' All indexes 265 to 276.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.EdmMachineType.OnaArionAricut)

            Case TechnologyTypeDescriptorFilter.SolidWireOnaPrima

                ' All indexes 277 to 288.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.EdmMachineType.OnaPrima)

            Case TechnologyTypeDescriptorFilter.SolidWireSodick

                ' All indexes 289 to 300, the last brand block before the additive and legacy
                ' entries.
                Return GetTypeDescriptors(descriptorList, TechnologyTypeDescriptorUtilities.EdmMachineType.Sodick)

            ' All, and any filter value without a case of its own, returns descriptorList
            ' itself: the same reference, not a copy or a query. Because of ToList in the
            ' caching property, a filter value added to the enum without a case here gets its
            ' own copy of the full list.
            Case Else
                ' The caching property builds All directly and never passes it to this method, so
                ' from there this branch is reached only by filter values without a case. A direct
                ' call with All hands back the very list that was passed in.
                Return descriptorList
        End Select

    End Function

End Class
