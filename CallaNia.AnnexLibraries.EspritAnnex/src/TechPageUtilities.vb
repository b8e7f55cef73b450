' Builds and edits ESPRIT technology-page layouts, which are TechInfo groups holding subgroups,
' with GuiItems under either level. Every GuiItem is created through the generic AddGuiItem or
' GetGuiItem. Each gives the item a first Parameter that carries the item's own name and CL code.
' Items that hold several values then append more parameters in call order. The Add helpers place
' the new item straight into a subgroup's or group's GuiItems, while the Get helpers return a
' detached item that the caller inserts later, for example with InsertGuiItem. Other helpers
' register technology icons, search the tree for a CL code, and remove items, subgroups or groups
' by name.
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports EspritConstants
Imports ESPRIT.TechPageGUI
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class TechPageUtilities

#Region "Add"

#Region "Group"

	''' <summary>
	''' The name also becomes the ResourceID, so one string serves as both the key and the display
	''' resource. The new group always goes to the end of the collection.
	''' </summary>
	Public Shared Function AddGroup(techPage As TechInfo, name As String) As Group
		Dim group As New Group With { .Name = name, .ResourceID = name }
		techPage.Groups.Add(group)
		Return group
	End Function

	''' <summary>
	''' A negative insertIndex counts back from the end. With 4 groups, -1 becomes 3, so the new
	''' group is placed before the last one. An index equal to or past Count appends instead of
	''' inserting.
	''' </summary>
	Public Shared Function AddGroup(techPage As TechInfo, name As String, insertIndex As Integer) As Group
		Dim group As New Group With { .Name = name, .ResourceID = name }
		With techPage.groups
			' The adjustment is applied once, using Count from before the new group is added.
			If insertIndex < 0 Then insertIndex += .Count
			If insertIndex < .Count Then
				.Insert(insertIndex, group)
			Else
				.Add(group)
			End If
		End With
		Return group
	End Function

	''' <summary>
	''' Name and ResourceID are set separately here, so the displayed text can differ from the name
	''' used to find the group.
	''' </summary>
	Public Shared Function AddGroup(techPage As TechInfo, name As String, text As String) As Group
		Dim group As New Group With { .Name = name, .ResourceID = text }
		techPage.Groups.Add(group)
		Return group
	End Function

	''' <summary>
	''' Uses the same position rule as the name-only overload, with a separate ResourceID. For
	''' example, with 3 groups and insertIndex 3, the group is appended at position 3.
	''' </summary>
	Public Shared Function AddGroup(techPage As TechInfo, name As String, text As String, insertIndex As Integer) As Group
		Dim group As New Group With { .Name = name, .ResourceID = text }
		With techPage.groups
			If insertIndex < 0 Then insertIndex += .Count
			If insertIndex < .Count Then
				.Insert(insertIndex, group)
			Else
				.Add(group)
			End If
		End With
		Return group
	End Function


#End Region

#Region "SubGroup"

	''' <summary>
	''' Mirrors AddGroup one level down: the subgroup is appended to the group's SubGroups, and its
	''' name doubles as its ResourceID.
	''' </summary>
	Public Shared Function AddSubGroup(group As Group, name As String) As SubGroup
		Dim subGroup As New SubGroup With {.Name = name, .ResourceID = name}
		group.SubGroups.Add(subGroup)
		Return subGroup
	End Function

	''' <summary>
	''' Uses the same index rule as AddGroup. With 2 subgroups, insertIndex -1 becomes 1 and the new
	''' subgroup goes before the last one. insertIndex 5 is at or past Count, so it appends.
	''' </summary>
	Public Shared Function AddSubGroup(group As Group, name As String, insertIndex As Integer) As SubGroup
		Dim subGroup As New SubGroup With {.Name = name, .ResourceID = name}
		With group.subGroups
			If insertIndex < 0 Then insertIndex += .Count
			If insertIndex < .Count Then
				.Insert(insertIndex, subGroup)
			Else
				.Add(subGroup)
			End If
		End With
		Return subGroup
	End Function

	''' <summary>
	''' The display text goes to ResourceID, and Name stays the lookup key used by GetSubGroup and
	''' TryRemoveSubGroup.
	''' </summary>
	Public Shared Function AddSubGroup(group As Group, name As String, text As String) As SubGroup
		Dim subGroup As New SubGroup With {.Name = name, .ResourceID = text}
		group.SubGroups.Add(subGroup)
		Return subGroup
	End Function

	''' <summary>
	''' Combines a separate display text with the same negative-or-overflow index handling as the
	''' overload above.
	''' </summary>
	Public Shared Function AddSubGroup(group As Group, name As String, text As String, insertIndex As Integer) As SubGroup
		Dim subGroup As New SubGroup With {.Name = name, .ResourceID = text}
		With group.subGroups
			If insertIndex < 0 Then insertIndex += .Count
			If insertIndex < .Count Then
				.Insert(insertIndex, subGroup)
			Else
				.Add(subGroup)
			End If
		End With
		Return subGroup
	End Function

#End Region

#Region "GuiItem"

#Region "Add GuiItem"

	''' <summary>
	''' Appends without checking for an existing parameter with the same CL code. Every creation
	''' helper calls this, so a GuiItem's parameter order matches the order of these calls, and the
	''' primary parameter comes first.
	''' </summary>
	Public Shared Function AddParameter(guiItem As GuiItem, clCode As Integer, name As String) As Parameter
		Dim parameter As New Parameter With { .CLCode = clCode, .Name = name }
		guiItem.Parameters.Add(parameter)
		Return parameter
	End Function

	''' <summary>
	''' A call that passes no items binds to this exact-signature overload rather than the
	''' ParamArray one. The error-level Obsolete attribute then turns that call into a compile error
	''' instead of an empty enum.
	''' </summary>
	<Obsolete("At least one item (As String) must be specified.", True)>
	Public Shared Sub AddEnumItems(customEnum As CustomEnum)
	End Sub

	''' <summary>
	''' Clears the enum first, so the call replaces all existing entries. Values are numbered from 0
	''' in argument order: "Fast", "Slow" gives 0 and 1. Repeated texts still get separate values.
	''' </summary>
	Public Shared Sub AddEnumItems(customEnum As CustomEnum, ParamArray items() As String)
		customEnum.Clear()
		Dim value As Integer = 0
		For Each item In items
			customEnum.Add(New CustomEnumItem(item, value, Nothing))
			value += 1
		Next
	End Sub

	''' <summary>
	''' Same compile-time guard as above, for calls that give a start value but no items.
	''' </summary>
	<Obsolete("At least one item (As String) must be specified.", True)>
	Public Shared Sub AddEnumItems(customEnum As CustomEnum, startValue As Integer)
	End Sub

	''' <summary>
	''' Numbering starts at startValue and goes up by one per item. For example, startValue 5 with
	''' "A", "B", "C" gives 5, 6 and 7. Existing entries are cleared first.
	''' </summary>
	Public Shared Sub AddEnumItems(customEnum As CustomEnum, startValue As Integer, ParamArray items() As String)
		customEnum.Clear()
		Dim value As Integer = startValue
		For Each item In items
			customEnum.Add(New CustomEnumItem(item, value, Nothing))
			value += 1
		Next
	End Sub

	''' <summary>
	''' ToList makes the call bind to the IEnumerable overload. Passing the dictionary itself would
	''' pick this overload again and recurse without end.
	''' </summary>
	Public Shared Sub AddEnumItems(customEnum As CustomEnum, items As IDictionary(Of Integer, String))
		AddEnumItems(customEnum, items.ToList())
	End Sub

	''' <summary>
	''' Each pair's key becomes the item value and its Value becomes the text, with no renumbering.
	''' Entries keep the sequence's order, and a plain sequence may repeat keys.
	''' </summary>
	Public Shared Sub AddEnumItems(customEnum As CustomEnum, items As IEnumerable(Of KeyValuePair(Of Integer, String)))
		customEnum.Clear()
		For Each item In items
			customEnum.Add(New CustomEnumItem(item.Value, item.Key, Nothing))
		Next
	End Sub

	#Region "AddGuiItem"

	''' <summary>
	''' Creates the item through the New constraint, names it, and adds it to the target collection
	''' before attaching its primary parameter. The parameter's name equals the item name. The item
	''' is returned as its concrete type, so callers can set type-specific properties.
	''' </summary>
	Private Shared Function AddGuiItem(Of T As {New, GuiItem})(guiItems As GuiItems, name As String, CLCode As Integer) As T
		Dim guiItem = New T With {.Name = name}
		guiItems.Add(guiItem)
		AddParameter(guiItem, CLCode, name)
		Return guiItem
	End Function

	' Used when Items does not contain the called item. An item with Paramaters is needed when a GuiItem is
	' removed from technology then re-added in order to link the technology and techpage parameters.
	Private Shared Function GetGuiItem(Of T As {New, GuiItem})(name As String, CLCode As Integer) As T
		' Unlike AddGuiItem, the item goes into no collection. The caller decides where it is
		' placed, for example with InsertGuiItem to put it ahead of a named item.
		Dim guiItem = New T With {.Name = name}
		AddParameter(guiItem, CLCode, name)
		Return guiItem
	End Function

	#End Region

	''' <summary>
	''' This wrapper and the other single-parameter Add wrappers below differ only in the concrete
	''' GuiItem type they create in the subgroup.
	''' </summary>
	Public Shared Function AddArray(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterArray
		Return AddGuiItem(Of TechParameterArray)(subGroup.GuiItems, name, clCode)
	End Function

	Public Shared Function AddColorPicker(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterColorPicker
		Return AddGuiItem(Of TechParameterColorPicker)(subGroup.GuiItems, name, clCode)
	End Function

	Public Shared Function AddDBControl(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterDBControl
		Return AddGuiItem(Of TechParameterDBControl)(subGroup.GuiItems, name, clCode)
	End Function

	Public Shared Function AddEDMCutSettingsGrid(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterEDMCutSettingsGrid
		Return AddGuiItem(Of TechParameterEDMCutSettingsGrid)(subGroup.GuiItems, name, clCode)
	End Function

	''' <summary>
	''' Only the primary parameter is attached here.
	''' </summary>
	Public Shared Function AddEnum(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterEnum
		Return AddGuiItem(Of TechParameterEnum)(subGroup.GuiItems, name, clCode)
	End Function

	''' <summary>
	''' Works on a raw GuiItems collection, so public overloads for other containers can share it.
	''' The second parameter is appended after the primary one, so the item carries clCode and then
	''' clCode2, in that order.
	''' </summary>
	Private Shared Function AddEnumReal(guiItems As GuiItems, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumReal
		Dim enumReal = AddGuiItem(Of TechParameterEnumReal)(guiItems, name, clCode)
		AddParameter(enumReal, clCode2, name2)
		Return enumReal
	End Function

	''' <summary>
	''' Public entry point that adds to the subgroup's GuiItems. Overload resolution picks this one
	''' by the SubGroup argument, not the private GuiItems version.
	''' </summary>
	Public Shared Function AddEnumReal(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumReal
		Return AddEnumReal(subGroup.GuiItems, name, clCode, name2, clCode2)
	End Function


	''' <summary>
	''' Same two-parameter pattern as AddEnumReal, creating the digitize variant.
	''' </summary>
	Private Shared Function AddEnumRealDigitize(guiItems As GuiItems, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize
		Dim enumReal = AddGuiItem(Of TechParameterEnumRealDigitize)(guiItems, name, clCode)
		AddParameter(enumReal, clCode2, name2)
		Return enumReal
	End Function

	Public Shared Function AddEnumRealDigitize(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize
		Return AddEnumRealDigitize(subGroup.GuiItems, name, clCode, name2, clCode2)
	End Function

	''' <summary>
	''' Used with the Z-From-Plane tech-page gui-item
	''' </summary>
	Public Shared Function AddEnumRealDigitizePoint(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer, calculationStyle As TechParameterRealDigitize.CalculationType) As TechParameterEnumRealDigitize
		' The calculation style is set after the item and both parameters exist. The caller picks
		' any CalculationType.
		Dim enumRealDigitize = AddEnumRealDigitize(subGroup.GuiItems, name, clCode, name2, clCode2)
		SetDigitizePoint(enumRealDigitize, calculationStyle)
		Return enumRealDigitize
	End Function

	''' <summary>
	''' Used with the Z-From-Plane tech-page gui-item
	''' </summary>
	Public Shared Function AddEnumRealDigitizePointX(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize
		' Same as AddEnumRealDigitizePoint with the style fixed to X. The Y and Z helpers below
		' differ only in the axis they set.
		Dim enumRealDigitize = AddEnumRealDigitize(subGroup.GuiItems, name, clCode, name2, clCode2)
		SetDigitizePointX(enumRealDigitize)
		Return enumRealDigitize
	End Function

	''' <summary>
	''' Used with the Z-From-Plane tech-page gui-item
	''' </summary>
	Public Shared Function AddEnumRealDigitizePointY(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize
		Dim enumRealDigitize = AddEnumRealDigitize(subGroup.GuiItems, name, clCode, name2, clCode2)
		SetDigitizePointY(enumRealDigitize)
		Return enumRealDigitize
	End Function

	''' <summary>
	''' Used with the Z-From-Plane tech-page gui-item
	''' </summary>
	Public Shared Function AddEnumRealDigitizePointZ(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize
		Dim enumRealDigitize = AddEnumRealDigitize(subGroup.GuiItems, name, clCode, name2, clCode2)
		SetDigitizePointZ(enumRealDigitize)
		Return enumRealDigitize
	End Function

	''' <summary>
	''' The plain overload leaves BrowseType and HideCaption at the type's defaults.
	''' </summary>
	Public Shared Function AddFileBrowse(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterFileBrowse
		Return AddGuiItem(Of TechParameterFileBrowse)(subGroup.GuiItems, name, clCode)
	End Function

	''' <summary>
	''' Private core for the typed browse helpers: it sets BrowseType and HideCaption after the item
	''' is created and added.
	''' </summary>
	Private Shared Function AddFileBrowse(subGroup As SubGroup, name As String, clCode As Integer, hideCaption As Boolean, browseType As TechParameterFileBrowse.FileBrowseType) As TechParameterFileBrowse
		Dim techParameterFileBrowse = AddGuiItem(Of TechParameterFileBrowse)(subGroup.GuiItems, name, clCode)
		techParameterFileBrowse.BrowseType = browseType
		techParameterFileBrowse.HideCaption = hideCaption
		Return techParameterFileBrowse
	End Function

	''' <summary>
	''' The caption is hidden unless the caller passes False. The Holder variant below differs only
	''' in BrowseType.
	''' </summary>
	Public Shared Function AddFileBrowseGeometry(subGroup As SubGroup, name As String, clCode As Integer, Optional hideCaption As Boolean = True) As TechParameterFileBrowse
		Return AddFileBrowse(subGroup, name, clCode, hideCaption, TechParameterFileBrowse.FileBrowseType.Geometry)
	End Function

	Public Shared Function AddFileBrowseHolder(subGroup As SubGroup, name As String, clCode As Integer, Optional hideCaption As Boolean = True) As TechParameterFileBrowse
		Return AddFileBrowse(subGroup, name, clCode, hideCaption, TechParameterFileBrowse.FileBrowseType.Holder)
	End Function

	''' <summary>
	''' The Group overload puts the item in the group's own GuiItems, beside its subgroups.
	''' HasCLCode(group) scans that collection after the subgroups.
	''' </summary>
	Public Shared Function AddFileList(group As [Group], name As String, clCode As Integer) As TechParameterFileList
		Return AddGuiItem(Of TechParameterFileList)(group.GuiItems, name, clCode)
	End Function

	Public Shared Function AddFileList(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterFileList
		Return AddGuiItem(Of TechParameterFileList)(subGroup.GuiItems, name, clCode)
	End Function

	Public Shared Function AddFontPicker(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterFontPicker
		Return AddGuiItem(Of TechParameterFontPicker)(subGroup.GuiItems, name, clCode)
	End Function


	''' <summary>
	''' With no types passed, the ParamArray is an empty array and nothing is added. The Nothing
	''' check covers a caller that passes Nothing explicitly.
	''' </summary>
	Public Shared Function AddGraphicObjectMultiSelect(group As [Group], name As String, clCode As Integer, ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectMultiSelect
		Dim graphicObjectMultiSelect = AddGuiItem(Of TechParameterGraphicObjectMultiSelect)(group.GuiItems, name, clCode)
		If digitizeTypes IsNot Nothing Then
			graphicObjectMultiSelect.DigitizeTypes.AddRange(digitizeTypes)
		End If
		Return graphicObjectMultiSelect
	End Function

	''' <summary>
	''' Same as the overload above, and also sets HideCaption. The Boolean sits before the
	''' ParamArray, so it is always read as hideCaption, not as a digitize type.
	''' </summary>
	Public Shared Function AddGraphicObjectMultiSelect(group As [Group], name As String, clCode As Integer, hideCaption As Boolean, ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectMultiSelect
		Dim graphicObjectMultiSelect = AddGuiItem(Of TechParameterGraphicObjectMultiSelect)(group.GuiItems, name, clCode)
		If digitizeTypes IsNot Nothing Then
			graphicObjectMultiSelect.DigitizeTypes.AddRange(digitizeTypes)
		End If
		graphicObjectMultiSelect.HideCaption = hideCaption
		Return graphicObjectMultiSelect
	End Function

	''' <summary>
	''' Subgroup counterpart of the group overload: the digitize types are appended to whatever the
	''' new item already lists.
	''' </summary>
	Public Shared Function AddGraphicObjectMultiSelect(subGroup As SubGroup, name As String, clCode As Integer, ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectMultiSelect
		Dim graphicObjectMultiSelect = AddGuiItem(Of TechParameterGraphicObjectMultiSelect)(subGroup.GuiItems, name, clCode)
		If digitizeTypes IsNot Nothing Then
			graphicObjectMultiSelect.DigitizeTypes.AddRange(digitizeTypes)
		End If
		Return graphicObjectMultiSelect
	End Function

	Public Shared Function AddGraphicObjectMultiSelect(subGroup As SubGroup, name As String, clCode As Integer, hideCaption As Boolean, ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectMultiSelect
		Dim graphicObjectMultiSelect = AddGuiItem(Of TechParameterGraphicObjectMultiSelect)(subGroup.GuiItems, name, clCode)
		If digitizeTypes IsNot Nothing Then
			graphicObjectMultiSelect.DigitizeTypes.AddRange(digitizeTypes)
		End If
		graphicObjectMultiSelect.HideCaption = hideCaption
		Return graphicObjectMultiSelect
	End Function

	''' <summary>
	''' Single-select counterpart. Only subgroup overloads exist for this item type.
	''' </summary>
	Public Shared Function AddGraphicObjectSingleSelect(subGroup As SubGroup, name As String, clCode As Integer, ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectSingleSelect
		Dim graphicObjectSingleSelect = AddGuiItem(Of TechParameterGraphicObjectSingleSelect)(subGroup.GuiItems, name, clCode)
		If digitizeTypes IsNot Nothing Then
			graphicObjectSingleSelect.DigitizeTypes.AddRange(digitizeTypes)
		End If
		Return graphicObjectSingleSelect
	End Function

	''' <summary>
	''' Same as above, plus an explicit HideCaption.
	''' </summary>
	Public Shared Function AddGraphicObjectSingleSelect(subGroup As SubGroup, name As String, clCode As Integer, hideCaption As Boolean, ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectSingleSelect
		Dim graphicObjectSingleSelect = AddGuiItem(Of TechParameterGraphicObjectSingleSelect)(subGroup.GuiItems, name, clCode)
		If digitizeTypes IsNot Nothing Then
			graphicObjectSingleSelect.DigitizeTypes.AddRange(digitizeTypes)
		End If
		graphicObjectSingleSelect.HideCaption = hideCaption
		Return graphicObjectSingleSelect
	End Function

	Public Shared Function AddInteger(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterInteger
		Return AddGuiItem(Of TechParameterInteger)(subGroup.GuiItems, name, clCode)
	End Function

	''' <summary>
	''' Sets only HideCaption, and leaves height, line limit and scroll bar at the type's defaults.
	''' A call with a Boolean fourth argument binds here, not to the optional-parameter overload
	''' below.
	''' </summary>
	Public Shared Function AddMultiLineText(group As [Group], name As String, clCode As Integer, hideCaption As Boolean) As TechParameterMultiLineText
		Dim multiLineText = AddGuiItem(Of TechParameterMultiLineText)(group.GuiItems, name, clCode)
		multiLineText.HideCaption = hideCaption
		Return multiLineText
	End Function

	''' <summary>
	''' Values that are not positive fall back to the defaults. For example, height 0 or -5 becomes
	''' 63, and maxLines 0 becomes 100. Positive values pass through unchanged.
	''' </summary>
	Public Shared Function AddMultiLineText(group As [Group], name As String, clCode As Integer, Optional height As Integer = 63, Optional maxLines As Integer = 100, Optional verticalScrollBar As Boolean = True, Optional hideCaption As Boolean = True) As TechParameterMultiLineText
		Dim multiLineText = AddGuiItem(Of TechParameterMultiLineText)(group.GuiItems, name, clCode)

		multiLineText.HideCaption = hideCaption
		multiLineText.Height = If(height > 0, height, 63)
		multiLineText.MaxLines = If(maxLines > 0, maxLines, 100)
		multiLineText.vScrollBar = verticalScrollBar
		Return multiLineText
	End Function

	''' <summary>
	''' Subgroup version of the hideCaption-only overload.
	''' </summary>
	Public Shared Function AddMultiLineText(subGroup As SubGroup, name As String, clCode As Integer, hideCaption As Boolean) As TechParameterMultiLineText
		Dim multiLineText = AddGuiItem(Of TechParameterMultiLineText)(subGroup.GuiItems, name, clCode)
		multiLineText.HideCaption = hideCaption
		Return multiLineText
	End Function


	''' <summary>
	''' Subgroup version with the same fallbacks: height 120 and maxLines -1 become 120 and 100.
	''' </summary>
	Public Shared Function AddMultiLineText(subGroup As SubGroup, name As String, clCode As Integer, Optional height As Integer = 63, Optional maxLines As Integer = 100, Optional verticalScrollBar As Boolean = True, Optional hideCaption As Boolean = True) As TechParameterMultiLineText
		Dim multiLineText = AddGuiItem(Of TechParameterMultiLineText)(subGroup.GuiItems, name, clCode)

		multiLineText.HideCaption = hideCaption
		multiLineText.Height = If(height > 0, height, 63)
		multiLineText.MaxLines = If(maxLines > 0, maxLines, 100)
		multiLineText.vScrollBar = verticalScrollBar
		Return multiLineText
	End Function

	''' <summary>
	''' The item carries two parameters, primary first, in the order clCode then clCode2.
	''' </summary>
	Private Shared Function AddPercent(guiItems As GuiItems, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterPercent
		Dim percent = AddGuiItem(Of TechParameterPercent)(guiItems, name, clCode)
		AddParameter(percent, clCode2, name2)
		Return percent
	End Function

	Public Shared Function AddPercent(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterPercent
		Return AddPercent(subGroup.GuiItems, name, clCode, name2, clCode2)
	End Function

	''' <summary>
	''' Single-parameter real value.
	''' </summary>
	Public Shared Function AddReal(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterReal
		Return AddGuiItem(Of TechParameterReal)(subGroup.GuiItems, name, clCode)
	End Function

	''' <summary>
	''' Two parameters in order. SetCaptionReal2 relies on this pairing, putting the caption on the
	''' first CL code and clearing the second.
	''' </summary>
	Private Shared Function AddReal2(guiItems As GuiItems, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterReal2
		Dim real2 = AddGuiItem(Of TechParameterReal2)(guiItems, name, clCode)
		AddParameter(real2, clCode2, name2)
		Return real2
	End Function

	Public Shared Function AddReal2(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterReal2
		Return AddReal2(subGroup.GuiItems, name, clCode, name2, clCode2)
	End Function

	''' <summary>
	''' Three parameters, attached in the order clCode, clCode2, clCode3.
	''' </summary>
	Private Shared Function AddReal3(guiItems As GuiItems, name As String, clCode As Integer, name2 As String, clCode2 As Integer, name3 As String, clCode3 As Integer) As TechParameterReal3
		Dim real3 = AddGuiItem(Of TechParameterReal3)(guiItems, name, clCode)
		AddParameter(real3, clCode2, name2)
		AddParameter(real3, clCode3, name3)
		Return real3
	End Function

	Public Shared Function AddReal3(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer, name3 As String, clCode3 As Integer) As TechParameterReal3
		Return AddReal3(subGroup.GuiItems, name, clCode, name2, clCode2, name3, clCode3)
	End Function

	''' <summary>
	''' Leaves CalculationStyle at the type's default. The Point helpers below set it.
	''' </summary>
	Public Shared Function AddRealDigitize(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterRealDigitize
		Return AddGuiItem(Of TechParameterRealDigitize)(subGroup.GuiItems, name, clCode)
	End Function

	''' <summary>
	''' Creates the item, then assigns the given CalculationType through SetDigitizePoint.
	''' </summary>
	Public Shared Function AddRealDigitizePoint(subGroup As SubGroup, name As String, clCode As Integer, calculationStyle As TechParameterRealDigitize.CalculationType) As TechParameterRealDigitize
		Dim realDigitize = AddGuiItem(Of TechParameterRealDigitize)(subGroup.GuiItems, name, clCode)
		SetDigitizePoint(realDigitize, calculationStyle)
		Return realDigitize
	End Function

	''' <summary>
	''' The style is fixed to X. The Y and Z versions differ only in the axis.
	''' </summary>
	Public Shared Function AddRealDigitizePointX(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterRealDigitize
		Dim realDigitize = AddGuiItem(Of TechParameterRealDigitize)(subGroup.GuiItems, name, clCode)
		SetDigitizePointX(realDigitize)
		Return realDigitize
	End Function

	Public Shared Function AddRealDigitizePointY(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterRealDigitize
		Dim realDigitize = AddGuiItem(Of TechParameterRealDigitize)(subGroup.GuiItems, name, clCode)
		SetDigitizePointY(realDigitize)
		Return realDigitize
	End Function

	Public Shared Function AddRealDigitizePointZ(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterRealDigitize
		Dim realDigitize = AddGuiItem(Of TechParameterRealDigitize)(subGroup.GuiItems, name, clCode)
		SetDigitizePointZ(realDigitize)
		Return realDigitize
	End Function

	Public Shared Function AddText(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterText
		Return AddGuiItem(Of TechParameterText)(subGroup.GuiItems, name, clCode)
	End Function

	Public Shared Function AddToolControl(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterToolControl
		Return AddGuiItem(Of TechParameterToolControl)(subGroup.GuiItems, name, clCode)
	End Function

	''' <summary>
	''' Each picture helper creates the same TechParameterToolPicture type and differs only in the
	''' ToolPictureType it assigns. The caption is hidden by default.
	''' </summary>
	Public Shared Function AddPictureMillCustom(subGroup As SubGroup, name As String, clCode As Integer, Optional hideCaption As Boolean = True) As TechParameterToolPicture
		Dim toolPicture = AddGuiItem(Of TechParameterToolPicture)(subGroup.GuiItems, name, clCode)
		toolPicture.HideCaption = hideCaption
		toolPicture.ToolPictureType = TechParameterToolPicture.eToolPictureType.MillCustom
		Return toolPicture
	End Function

	''' <summary>
	''' Shank picture type.
	''' </summary>
	Public Shared Function AddPictureMillShank(subGroup As SubGroup, name As String, clCode As Integer, Optional hideCaption As Boolean = True) As TechParameterToolPicture
		Dim toolPicture = AddGuiItem(Of TechParameterToolPicture)(subGroup.GuiItems, name, clCode)
		toolPicture.HideCaption = hideCaption
		toolPicture.ToolPictureType = TechParameterToolPicture.eToolPictureType.Shank
		Return toolPicture
	End Function

	''' <summary>
	''' Tool picture type.
	''' </summary>
	Public Shared Function AddPictureMillTool(subGroup As SubGroup, name As String, clCode As Integer, Optional hideCaption As Boolean = True) As TechParameterToolPicture
		Dim toolPicture = AddGuiItem(Of TechParameterToolPicture)(subGroup.GuiItems, name, clCode)
		toolPicture.HideCaption = hideCaption
		toolPicture.ToolPictureType = TechParameterToolPicture.eToolPictureType.Tool
		Return toolPicture
	End Function

	''' <summary>
	''' Custom turning picture type.
	''' </summary>
	Public Shared Function AddPictureTurningCustom(subGroup As SubGroup, name As String, clCode As Integer, Optional hideCaption As Boolean = True) As TechParameterToolPicture
		Dim toolPicture = AddGuiItem(Of TechParameterToolPicture)(subGroup.GuiItems, name, clCode)
		toolPicture.HideCaption = hideCaption
		toolPicture.ToolPictureType = TechParameterToolPicture.eToolPictureType.TurnCustom
		Return toolPicture
	End Function

	''' <summary>
	''' Holder picture type.
	''' </summary>
	Public Shared Function AddPictureTurningHolder(subGroup As SubGroup, name As String, clCode As Integer, Optional hideCaption As Boolean = True) As TechParameterToolPicture
		Dim toolPicture = AddGuiItem(Of TechParameterToolPicture)(subGroup.GuiItems, name, clCode)
		toolPicture.HideCaption = hideCaption
		toolPicture.ToolPictureType = TechParameterToolPicture.eToolPictureType.Holder
		Return toolPicture
	End Function

	''' <summary>
	''' Insert picture type.
	''' </summary>
	Public Shared Function AddPictureTurningInsert(subGroup As SubGroup, name As String, clCode As Integer, Optional hideCaption As Boolean = True) As TechParameterToolPicture
		Dim toolPicture = AddGuiItem(Of TechParameterToolPicture)(subGroup.GuiItems, name, clCode)
		toolPicture.HideCaption = hideCaption
		toolPicture.ToolPictureType = TechParameterToolPicture.eToolPictureType.Insert
		Return toolPicture
	End Function

	''' <summary>
	''' Single-parameter work-plane item.
	''' </summary>
	Public Shared Function AddWorkPlanes(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterWorkPlanes
		Return AddGuiItem(Of TechParameterWorkPlanes)(subGroup.GuiItems, name, clCode)
	End Function
	''' <summary>
	''' The X name and code become the item's own name and primary parameter, and Y is always
	''' second.
	''' </summary>
	Private Shared Function AddXYZSelect(guiItems As GuiItems,
									   nameX As String,
									   clCodeX As Integer,
									   nameY As String,
									   clCodeY As Integer,
									   Optional calculationStyle As TechParameterXYZSelect.ValueCalculationStyle = TechParameterXYZSelect.ValueCalculationStyle.Common,
									   Optional nameZ As String = Nothing,
									   Optional clCodeZ As Integer = 0) As TechParameterXYZSelect
		Dim xyzSelect = AddGuiItem(Of TechParameterXYZSelect)(guiItems, nameX, clCodeX)
		AddParameter(xyzSelect, clCodeY, nameY)
		' The style is assigned whether or not Z is present.
		xyzSelect.CalculationStyle = calculationStyle
		'else disable Z
		If Not String.IsNullOrWhiteSpace(nameZ) AndAlso clCodeZ > 0 Then
			' A Z parameter is added as the third only when nameZ is not blank and clCodeZ is
			' positive. With the default clCodeZ of 0, or a nameZ of spaces, the item keeps two
			' parameters and EnableZ is set to False.
			AddParameter(xyzSelect, clCodeZ, nameZ)
		Else
			xyzSelect.EnableZ = False
		End If
		Return xyzSelect
	End Function

	''' <summary>
	''' Passes no Z arguments, so items made here always have EnableZ set to False.
	''' </summary>
	Public Shared Function AddXYZSelect(subGroup As SubGroup,
									  nameX As String,
									  clCodeX As Integer,
									  nameY As String,
									  clCodeY As Integer,
									  Optional calculationStyle As TechParameterXYZSelect.ValueCalculationStyle = TechParameterXYZSelect.ValueCalculationStyle.Common) As TechParameterXYZSelect
		Return AddXYZSelect(subGroup.GuiItems, nameX, clCodeX, nameY, clCodeY, calculationStyle)
	End Function

	''' <summary>
	''' Z is still disabled if nameZ is blank or clCodeZ is not positive.
	''' </summary>
	Public Shared Function AddXYZSelect(subGroup As SubGroup,
									  nameX As String,
									  clCodeX As Integer,
									  nameY As String,
									  clCodeY As Integer,
									  nameZ As String,
									  clCodeZ As Integer,
									  Optional calculationStyle As TechParameterXYZSelect.ValueCalculationStyle = TechParameterXYZSelect.ValueCalculationStyle.Common) As TechParameterXYZSelect
		Return AddXYZSelect(subGroup.GuiItems, nameX, clCodeX, nameY, clCodeY, calculationStyle, nameZ, clCodeZ)
	End Function


	''' <summary>
	''' Single-parameter Z-from-plane item.
	''' </summary>
	Public Shared Function AddZFromPlane(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterZFromPlane
		Return AddGuiItem(Of TechParameterZFromPlane)(subGroup.GuiItems, name, clCode)
	End Function

#End Region

#Region "Get GuiItem"

	''' <summary>
	''' The Get helpers match their Add counterparts in type, parameters and settings, but the
	''' returned item belongs to no collection yet.
	''' </summary>
	Public Shared Function GetArray(name As String, clCode As Integer) As TechParameterArray
		Return GetGuiItem(Of TechParameterArray)(name, clCode)
	End Function

	Public Shared Function GetColorPicker(name As String, clCode As Integer) As TechParameterColorPicker
		Return GetGuiItem(Of TechParameterColorPicker)(name, clCode)
	End Function

	Public Shared Function GetDBControl(name As String, clCode As Integer) As TechParameterDBControl
		Return GetGuiItem(Of TechParameterDBControl)(name, clCode)
	End Function

	Public Shared Function GetEDMCutSettingsGrid(name As String, clCode As Integer) As TechParameterEDMCutSettingsGrid
		Return GetGuiItem(Of TechParameterEDMCutSettingsGrid)(name, clCode)
	End Function

	Public Shared Function GetEnum(name As String, clCode As Integer) As TechParameterEnum
		Return GetGuiItem(Of TechParameterEnum)(name, clCode)
	End Function

	''' <summary>
	''' Detached item with two parameters in the order clCode, clCode2.
	''' </summary>
	Public Shared Function GetEnumReal(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumReal
		Dim enumReal = GetGuiItem(Of TechParameterEnumReal)(name, clCode)
		AddParameter(enumReal, clCode2, name2)
		Return enumReal
	End Function

	''' <summary>
	''' Detached digitize variant with two parameters. The Point helpers below build on it.
	''' </summary>
	Public Shared Function GetEnumRealDigitize(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize
		Dim enumRealDigitize = GetGuiItem(Of TechParameterEnumRealDigitize)(name, clCode)
		AddParameter(enumRealDigitize, clCode2, name2)
		Return enumRealDigitize
	End Function

	''' <summary>
	''' Builds the two-parameter item first, then sets the calculation style.
	''' </summary>
	Public Shared Function GetEnumRealDigitizePoint(name As String, clCode As Integer, name2 As String, clCode2 As Integer, calculationStyle As TechParameterRealDigitize.CalculationType) As TechParameterEnumRealDigitize
		Dim enumRealDigitize = GetEnumRealDigitize(name, clCode, name2, clCode2)
		SetDigitizePoint(enumRealDigitize, calculationStyle)
		Return enumRealDigitize
	End Function

	''' <summary>
	''' X axis. The Y and Z versions below differ only in the axis.
	''' </summary>
	Public Shared Function GetEnumRealDigitizePointX(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize
		Dim enumRealDigitize = GetEnumRealDigitize(name, clCode, name2, clCode2)
		SetDigitizePointX(enumRealDigitize)
		Return enumRealDigitize
	End Function

	Public Shared Function GetEnumRealDigitizePointY(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize
		Dim enumRealDigitize = GetEnumRealDigitize(name, clCode, name2, clCode2)
		SetDigitizePointY(enumRealDigitize)
		Return enumRealDigitize
	End Function

	Public Shared Function GetEnumRealDigitizePointZ(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize
		Dim enumRealDigitize = GetEnumRealDigitize(name, clCode, name2, clCode2)
		SetDigitizePointZ(enumRealDigitize)
		Return enumRealDigitize
	End Function

	Public Shared Function GetFileBrowse(name As String, clCode As Integer) As TechParameterFileBrowse
		Return GetGuiItem(Of TechParameterFileBrowse)(name, clCode)
	End Function

	Public Shared Function GetFileList(name As String, clCode As Integer) As TechParameterFileList
		Return GetGuiItem(Of TechParameterFileList)(name, clCode)
	End Function

	Public Shared Function GetFontPicker(name As String, clCode As Integer) As TechParameterFontPicker
		Return GetGuiItem(Of TechParameterFontPicker)(name, clCode)
	End Function

	''' <summary>
	''' Same digitize-type handling as the Add versions: an empty or Nothing array adds no types.
	''' </summary>
	Public Shared Function GetGraphicObjectMultiSelect(name As String, clCode As Integer, ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectMultiSelect
		Dim graphicObjectMultiSelect = GetGuiItem(Of TechParameterGraphicObjectMultiSelect)(name, clCode)
		If digitizeTypes IsNot Nothing Then
			graphicObjectMultiSelect.DigitizeTypes.AddRange(digitizeTypes)
		End If
		Return graphicObjectMultiSelect
	End Function

	''' <summary>
	''' Also sets HideCaption on the detached item.
	''' </summary>
	Public Shared Function GetGraphicObjectMultiSelect(name As String, clCode As Integer, hideCaption As Boolean, ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectMultiSelect
		Dim graphicObjectMultiSelect = GetGuiItem(Of TechParameterGraphicObjectMultiSelect)(name, clCode)
		If digitizeTypes IsNot Nothing Then
			graphicObjectMultiSelect.DigitizeTypes.AddRange(digitizeTypes)
		End If
		graphicObjectMultiSelect.HideCaption = hideCaption
		Return graphicObjectMultiSelect
	End Function

	''' <summary>
	''' Detached single-select with optional digitize types.
	''' </summary>
	Public Shared Function GetGraphicObjectSingleSelect(name As String, clCode As Integer, ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectSingleSelect
		Dim graphicObjectSingleSelect = GetGuiItem(Of TechParameterGraphicObjectSingleSelect)(name, clCode)
		If digitizeTypes IsNot Nothing Then
			graphicObjectSingleSelect.DigitizeTypes.AddRange(digitizeTypes)
		End If
		Return graphicObjectSingleSelect
	End Function

	Public Shared Function GetGraphicObjectSingleSelect(name As String, clCode As Integer, hideCaption As Boolean, ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectSingleSelect
		Dim graphicObjectSingleSelect = GetGuiItem(Of TechParameterGraphicObjectSingleSelect)(name, clCode)
		If digitizeTypes IsNot Nothing Then
			graphicObjectSingleSelect.DigitizeTypes.AddRange(digitizeTypes)
		End If
		graphicObjectSingleSelect.HideCaption = hideCaption
		Return graphicObjectSingleSelect
	End Function

	Public Shared Function GetInteger(name As String, clCode As Integer) As TechParameterInteger
		Return GetGuiItem(Of TechParameterInteger)(name, clCode)
	End Function

	''' <summary>
	''' Sets HideCaption and leaves other multi-line settings at their defaults.
	''' </summary>
	Public Shared Function GetMultiLineText(name As String, clCode As Integer, hideCaption As Boolean) As TechParameterMultiLineText
		Dim multiLineText = GetGuiItem(Of TechParameterMultiLineText)(name, clCode)
		multiLineText.HideCaption = hideCaption
		Return multiLineText
	End Function

	''' <summary>
	''' Same fallbacks as the Add overloads: non-positive height becomes 63, and non-positive
	''' maxLines becomes 100.
	''' </summary>
	Public Shared Function GetMultiLineText(name As String, clCode As Integer, Optional height As Integer = 63, Optional maxLines As Integer = 100, Optional verticalScrollBar As Boolean = True, Optional hideCaption As Boolean = True) As TechParameterMultiLineText
		Dim multiLineText = GetGuiItem(Of TechParameterMultiLineText)(name, clCode)

		multiLineText.HideCaption = hideCaption
		multiLineText.Height = If(height > 0, height, 63)
		multiLineText.MaxLines = If(maxLines > 0, maxLines, 100)
		multiLineText.vScrollBar = verticalScrollBar
		Return multiLineText
	End Function

	''' <summary>
	''' Two parameters, matching AddPercent.
	''' </summary>
	Public Shared Function GetPercent(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterPercent
		Dim percent = GetGuiItem(Of TechParameterPercent)(name, clCode)
		AddParameter(percent, clCode2, name2)
		Return percent
	End Function

	Public Shared Function GetReal(name As String, clCode As Integer) As TechParameterReal
		Return GetGuiItem(Of TechParameterReal)(name, clCode)
	End Function

	''' <summary>
	''' Two parameters, matching AddReal2.
	''' </summary>
	Public Shared Function GetReal2(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterReal2
		Dim real2 = GetGuiItem(Of TechParameterReal2)(name, clCode)
		AddParameter(real2, clCode2, name2)
		Return real2
	End Function

	''' <summary>
	''' Three parameters in order, matching AddReal3.
	''' </summary>
	Public Shared Function GetReal3(name As String, clCode As Integer, name2 As String, clCode2 As Integer, name3 As String, clCode3 As Integer) As TechParameterReal3
		Dim real3 = GetGuiItem(Of TechParameterReal3)(name, clCode)
		AddParameter(real3, clCode2, name2)
		AddParameter(real3, clCode3, name3)
		Return real3
	End Function

	Public Shared Function GetRealDigitize(name As String, clCode As Integer) As TechParameterRealDigitize
		Return GetGuiItem(Of TechParameterRealDigitize)(name, clCode)
	End Function

	''' <summary>
	''' Detached digitize item with the given CalculationType.
	''' </summary>
	Public Shared Function GetRealDigitizePoint(name As String, clCode As Integer, calculationStyle As TechParameterRealDigitize.CalculationType) As TechParameterRealDigitize
		Dim x = GetGuiItem(Of TechParameterRealDigitize)(name, clCode)
		SetDigitizePoint(x, calculationStyle)
		Return x
	End Function

	''' <summary>
	''' X axis. The Y and Z versions differ only in the axis.
	''' </summary>
	Public Shared Function GetRealDigitizePointX(name As String, clCode As Integer) As TechParameterRealDigitize
		Dim x = GetGuiItem(Of TechParameterRealDigitize)(name, clCode)
		SetDigitizePointX(x)
		Return x
	End Function

	Public Shared Function GetRealDigitizePointY(name As String, clCode As Integer) As TechParameterRealDigitize
		Dim x = GetGuiItem(Of TechParameterRealDigitize)(name, clCode)
		SetDigitizePointY(x)
		Return x
	End Function

	Public Shared Function GetRealDigitizePointZ(name As String, clCode As Integer) As TechParameterRealDigitize
		Dim x = GetGuiItem(Of TechParameterRealDigitize)(name, clCode)
		SetDigitizePointZ(x)
		Return x
	End Function

	Public Shared Function GetText(name As String, clCode As Integer) As TechParameterText
		Return GetGuiItem(Of TechParameterText)(name, clCode)
	End Function

	Public Shared Function GetToolControl(name As String, clCode As Integer) As TechParameterToolControl
		Return GetGuiItem(Of TechParameterToolControl)(name, clCode)
	End Function

	''' <summary>
	''' Leaves ToolPictureType at its default. The AddPicture helpers set it, so the caller must set
	''' it here if it matters.
	''' </summary>
	Public Shared Function GetToolPicture(name As String, clCode As Integer) As TechParameterToolPicture
		Return GetGuiItem(Of TechParameterToolPicture)(name, clCode)
	End Function

	Public Shared Function GetWorkPlanes(name As String, clCode As Integer) As TechParameterWorkPlanes
		Return GetGuiItem(Of TechParameterWorkPlanes)(name, clCode)
	End Function

	''' <summary>
	''' Attaches only the X parameter and leaves EnableZ and CalculationStyle at their defaults.
	''' AddXYZSelect, by contrast, always adds Y and decides Z.
	''' </summary>
	Public Shared Function GetXYZSelect(name As String, clCode As Integer) As TechParameterXYZSelect
		Return GetGuiItem(Of TechParameterXYZSelect)(name, clCode)
	End Function

	Public Shared Function GetZFromPlane(name As String, clCode As Integer) As TechParameterZFromPlane
		Return GetGuiItem(Of TechParameterZFromPlane)(name, clCode)
	End Function

#End Region

#End Region

#End Region

#Region "RegisterIcon"

	''' <summary>
	''' Native call that frees an icon handle. SetLastError lets Marshal.GetLastWin32Error read the
	''' failure code, though the return value is not checked here.
	''' </summary>
	<DllImport("user32.dll", SetLastError:=True)>
	Private Shared Function DestroyIcon(hIcon As IntPtr) As Boolean
	End Function

	''' <summary>
	''' Registers the bitmap as the icon for a technology type and subtype at a fixed size of 16.
	''' Any exception from registration is caught and discarded, so this overload reports no
	''' failure.
	''' </summary>
	Public Shared Sub RegisterIcon(technologyType As espTechnologyType, technologySubType As Integer, bitmap As System.Drawing.Bitmap)
		' GetHicon creates an unmanaged icon handle. Icon.FromHandle does not take ownership of
		' it, so the handle has to be released with DestroyIcon once the picture has been made.
		Dim hIcon = bitmap.GetHicon()
		Dim picture = StdOleUtilities.ToIPictureDisp(System.Drawing.Icon.FromHandle(hIcon))
		Try
			EspritManager.TechnologyUtility.RegisterIcon(technologyType, technologySubType, 16, picture)
		Catch ex As Exception
		Finally
			' The handle is freed in Finally, so it is released whether registration succeeds or
			' throws. The release runs only on the Win32NT platform.
			If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
		End Try
	End Sub

	''' <summary>
	''' The caller keeps ownership of the icon. Nothing is disposed here, and exceptions from
	''' registration propagate.
	''' </summary>
	Public Shared Sub RegisterIcon(technologyType As espTechnologyType, technologySubType As Integer, icon As System.Drawing.Icon)
		Dim picture = StdOleUtilities.ToIPictureDisp(icon)
		EspritManager.TechnologyUtility.RegisterIcon(technologyType, technologySubType, 16, picture)
	End Sub

	''' <summary>
	''' Same as the first bitmap overload with a caller-chosen size, but registration errors
	''' propagate to the caller.
	''' </summary>
	Public Shared Sub RegisterIcon(technologyType As espTechnologyType, technologySubType As Integer, bitmap As System.Drawing.Bitmap, size As Integer)
		Dim hIcon = bitmap.GetHicon()
		' The conversion sits inside Try, so the handle is also freed if the conversion itself
		' throws.
		Try
			Dim picture = StdOleUtilities.ToIPictureDisp(System.Drawing.Icon.FromHandle(hIcon))
			EspritManager.TechnologyUtility.RegisterIcon(technologyType, technologySubType, size, picture)
		Finally
			If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
		End Try
	End Sub

	''' <summary>
	''' Icon overload with an explicit size. The caller keeps ownership of the icon.
	''' </summary>
	Public Shared Sub RegisterIcon(technologyType As espTechnologyType, technologySubType As Integer, icon As System.Drawing.Icon, size As Integer)
		Dim picture = StdOleUtilities.ToIPictureDisp(icon)
		EspritManager.TechnologyUtility.RegisterIcon(technologyType, technologySubType, size, picture)
	End Sub

#End Region

#Region "Set"

#Region "DigitizePoint"

	''' <summary>
	''' Only the CalculationType differs between these six wrappers. Each sets X, Y or Z on the
	''' given item.
	''' </summary>
	''' <summary>
	''' Sets how the digitized point gives the value (its X, Y or Z, or another calculation).
	''' </summary>
	Public Shared Sub SetDigitizePoint(realDigitize As TechParameterEnumRealDigitize, calculationStyle As TechParameterRealDigitize.CalculationType)
		realDigitize.CalculationStyle = calculationStyle
	End Sub

	''' <summary>
	''' Overload for the plain real-digitize type. The X, Y and Z wrappers below route to whichever
	''' overload matches their argument type.
	''' </summary>
	Public Shared Sub SetDigitizePoint(realDigitize As TechParameterRealDigitize, calculationStyle As TechParameterRealDigitize.CalculationType)
		realDigitize.CalculationStyle = calculationStyle
	End Sub

	''' <summary>
	''' Fixed-axis wrappers for the enum variant.
	''' </summary>
	Public Shared Sub SetDigitizePointX(realDigitize As TechParameterEnumRealDigitize)
		SetDigitizePoint(realDigitize, TechParameterRealDigitize.CalculationType.X)
	End Sub

	Public Shared Sub SetDigitizePointY(realDigitize As TechParameterEnumRealDigitize)
		SetDigitizePoint(realDigitize, TechParameterRealDigitize.CalculationType.Y)
	End Sub

	Public Shared Sub SetDigitizePointZ(realDigitize As TechParameterEnumRealDigitize)
		SetDigitizePoint(realDigitize, TechParameterRealDigitize.CalculationType.Z)
	End Sub

	''' <summary>
	''' Fixed-axis wrappers for the plain real-digitize variant.
	''' </summary>
	Public Shared Sub SetDigitizePointX(realDigitize As TechParameterRealDigitize)
		SetDigitizePoint(realDigitize, TechParameterRealDigitize.CalculationType.X)
	End Sub

	Public Shared Sub SetDigitizePointY(realDigitize As TechParameterRealDigitize)
		SetDigitizePoint(realDigitize, TechParameterRealDigitize.CalculationType.Y)
	End Sub

	Public Shared Sub SetDigitizePointZ(realDigitize As TechParameterRealDigitize)
		SetDigitizePoint(realDigitize, TechParameterRealDigitize.CalculationType.Z)
	End Sub

#End Region

#End Region

#Region "Custom"

	''' <summary>
	''' Adds standard "Custom" Group and inserts into Techpage.Groups collection
	''' </summary>
	''' <param name="techInfo">Techpage</param>
	''' <returns>New "Custom" group</returns>
	Public Shared Function AddCustomSettings(techInfo As TechInfo) As Group
		' The group is appended at the end, and both display names come from resources, so name
		' and ResourceID are the same string.
		Dim customGroup = AddGroup(techInfo, My.Resources.TechPageCustomTabText)
		Dim customSettings = AddSubGroup(customGroup, My.Resources.TechPageCustomTabSettingsText)
		' Ten real items in consecutive CL codes 631 through 640, with names CustomSetting1 to
		' CustomSetting10 following the same order.
		AddReal(customSettings, "CustomSetting1", 631)
		AddReal(customSettings, "CustomSetting2", 632)
		AddReal(customSettings, "CustomSetting3", 633)
		AddReal(customSettings, "CustomSetting4", 634)
		AddReal(customSettings, "CustomSetting5", 635)
		AddReal(customSettings, "CustomSetting6", 636)
		AddReal(customSettings, "CustomSetting7", 637)
		AddReal(customSettings, "CustomSetting8", 638)
		AddReal(customSettings, "CustomSetting9", 639)
		AddReal(customSettings, "CustomSetting10", 640)
		Return customGroup
	End Function

	''' <summary>
	''' Searches groups in order and returns the first subgroup with that name. It returns Nothing
	''' when no group has one.
	''' </summary>
	Public Shared Function GetSubGroup(groups As Groups, subGroupName As String) As SubGroup
		For Each group As Group In groups
			If group.SubGroups.Contains(subGroupName) Then Return group.SubGroups(subGroupName)
		Next
		Return Nothing
	End Function

	Public Shared Function GetSubGroup(groups As Groups, subGroupName As String, subGroupDisplayText As String) As SubGroup
		Dim subGroup = GetSubGroup(groups, subGroupName)
		' Creates the subgroup in groups.Item(1) only when the search fails and display text is
		' given. With blank text, a missing subgroup still gives Nothing.
		If subGroup Is Nothing AndAlso Not String.IsNullOrWhiteSpace(subGroupDisplayText) Then subGroup = AddSubGroup(groups.Item(1), subGroupName, subGroupDisplayText)
		Return subGroup
	End Function

	''' <summary>
	''' The ByRef outputs double as loop variables, so on a True result returnGroup, returnSubGroup
	''' and returnGuiItem hold the match. With no match, the function returns its default, False.
	''' </summary>
	Public Shared Function HasCLCode(groups As Groups, CLCode As Integer, Optional ByRef returnGuiItem As GuiItem = Nothing, Optional ByRef returnSubGroup As SubGroup = Nothing, Optional ByRef returnGroup As Group = Nothing) As Boolean
		For Each returnGroup In groups
			If HasCLCode(returnGroup, CLCode, returnGuiItem, returnSubGroup) Then Return True
		Next
		returnGuiItem = Nothing
	End Function

	''' <summary>
	''' Subgroups are searched before the group's own GuiItems, so a CL code found in both places is
	''' reported from the subgroup.
	''' </summary>
	Public Shared Function HasCLCode(group As [Group], CLCode As Integer, Optional ByRef returnGuiItem As GuiItem = Nothing, Optional ByRef returnSubGroup As SubGroup = Nothing) As Boolean
		For Each returnSubGroup In group.SubGroups
			If HasCLCode(returnSubGroup, CLCode, returnGuiItem) Then Return True
		Next
		' Cleared before the group-level scan, so a match there reports no subgroup.
		returnSubGroup = Nothing
		For Each returnGuiItem In group.GuiItems
			If returnGuiItem.Parameters.Contains(CLCode) Then Return True
		Next
		returnGuiItem = Nothing
	End Function

	''' <summary>
	''' Returns True at the first GuiItem with a parameter for the CL code, in collection order.
	''' </summary>
	Public Shared Function HasCLCode(subGroup As SubGroup, CLCode As Integer, Optional ByRef returnGuiItem As GuiItem = Nothing) As Boolean
		For Each returnGuiItem In subGroup.GuiItems
			If returnGuiItem.Parameters.Contains(CLCode) Then Return True
		Next
		returnGuiItem = Nothing
	End Function

#End Region

#Region "GuiItems"

	''' <summary>
	''' ToList takes a snapshot first, so removing from guiItems does not disturb the enumeration.
	''' Names are kept case-insensitively: keeping "Depth" also keeps "DEPTH".
	''' </summary>
	Public Shared Sub RemoveAllGuiItemsExcept(guiItems As GuiItems, keepItemNames As IEnumerable(Of String))
		guiItems.Cast(Of GuiItem)().ToList().ForEach(
			Sub(item As GuiItem)
				If Not keepItemNames.Contains(item.Name, StringComparer.OrdinalIgnoreCase) Then guiItems.Remove(item)
			End Sub)
	End Sub

	''' <summary>
	''' Gives the zero-based position of the first item named itemName, or -1 when none matches. It
	''' compares with the = operator, not the ignore-case comparer used by the removal helpers.
	''' </summary>
	Public Shared Function GetIndexOf(guiItems As GuiItems, itemName As String) As Integer
		Return guiItems.Cast(Of GuiItem).ToList().FindIndex(Function(item) item.Name = itemName)
	End Function

	''' <summary>
	''' Inserts before the named item. If that name is not found, the item is appended at the end.
	''' </summary>
	Public Shared Sub InsertGuiItem(guiItems As GuiItems, guiItem As GuiItem, insertAheadOfItemNamed As String)
		Dim index = GetIndexOf(guiItems, insertAheadOfItemNamed)
		If index >= 0 Then
			guiItems.Insert(index, guiItem)
		Else
			guiItems.Add(guiItem)
		End If
	End Sub

	''' <summary>
	''' ParamArray form of the keep-list removal. With no names passed, every item is removed.
	''' </summary>
	Public Shared Sub RemoveAllGuiItemsExcept(guiItems As GuiItems, ParamArray keepItemNames() As String)
		guiItems.Cast(Of GuiItem)().ToList().ForEach(
			Sub(item As GuiItem)
				If Not keepItemNames.Contains(item.Name, StringComparer.OrdinalIgnoreCase) Then guiItems.Remove(item)
			End Sub)
	End Sub

	''' <summary>
	''' Removes every item whose name matches a listed name, ignoring case. Names that match no item
	''' are skipped.
	''' </summary>
	Public Shared Sub RemoveGuiItems(guiItems As GuiItems, removeItemNames As IEnumerable(Of String))
		guiItems.Cast(Of GuiItem)().ToList().ForEach(
			Sub(item As GuiItem)
				If removeItemNames.Contains(item.Name, StringComparer.OrdinalIgnoreCase) Then guiItems.Remove(item)
			End Sub)
	End Sub

	''' <summary>
	''' ParamArray form. With no names passed, nothing is removed.
	''' </summary>
	Public Shared Sub RemoveGuiItems(guiItems As GuiItems, ParamArray removeItemNames() As String)
		guiItems.Cast(Of GuiItem)().ToList().ForEach(
			Sub(item As GuiItem)
				If removeItemNames.Contains(item.Name, StringComparer.OrdinalIgnoreCase) Then guiItems.Remove(item)
			End Sub)
	End Sub

#End Region

#Region "Parameters"

	''' <summary>
	''' Technology items are looked up by CL code as a string. The caption goes on the first code,
	''' and the second is set to Nothing, so a two-value item shows a single label.
	''' </summary>
	Public Shared Sub SetCaptionReal2(technology As EspritTechnology.ITechnology, clCode1 As Integer, clCode2 As Integer, caption As String)
		technology.Item(CStr(clCode1)).Caption = caption
		technology.Item(CStr(clCode2)).Caption = Nothing
	End Sub

	''' <summary>
	''' Scans by position from 0, stopping at the first item with a parameter for the CL code. Read
	''' returnIndex and returnGuiItem only when the result is True.
	''' </summary>
	Public Shared Function TryGetGuiItemIndex(guiItems As GuiItems, CLCode As Integer, ByRef returnIndex As Integer, Optional ByRef returnGuiItem As GuiItem = Nothing) As Boolean
		With guiItems
			For returnIndex = 0 To .Count - 1
				returnGuiItem = .Item(returnIndex)
				If returnGuiItem.Parameters.Contains(CLCode) Then Return True
			Next
		End With
	End Function

	''' <summary>
	''' On a match, returnGuiItem holds the found item. Otherwise it is set to Nothing and False is
	''' returned.
	''' </summary>
	Public Shared Function TryGetGuiItem(guiItems As GuiItems, CLCode As Integer, ByRef returnGuiItem As GuiItem) As Boolean
		For Each returnGuiItem In guiItems
			If returnGuiItem.Parameters.Contains(CLCode) Then Return True
		Next
		returnGuiItem = Nothing
	End Function

	''' <summary>
	''' Returns True when the lookup and removal run without throwing, even if Item returned Nothing
	''' and nothing was removed. Any exception gives False.
	''' </summary>
	Public Shared Function TryRemoveGroup(groups As Groups, name As String) As Boolean
		Try
			With groups
				Dim group = .Item(name)
				If group IsNot Nothing Then .Remove(group)
			End With
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	''' <summary>
	''' Delegates to the SubGroups overload below.
	''' </summary>
	Public Shared Function TryRemoveSubGroup(group As [Group], name As String) As Boolean
		Return TryRemoveSubGroup(group.SubGroups, name)
	End Function

	''' <summary>
	''' Same rule as TryRemoveGroup: True when no exception occurs, whether or not a subgroup was
	''' removed.
	''' </summary>
	Public Shared Function TryRemoveSubGroup(subGroups As SubGroups, name As String) As Boolean
		Try
			With subGroups
				Dim subGroup = .Item(name)
				If subGroup IsNot Nothing Then .Remove(subGroup)
			End With
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

#End Region

End Class
