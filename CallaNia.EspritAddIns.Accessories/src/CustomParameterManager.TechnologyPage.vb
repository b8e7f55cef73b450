' Customizes the ESPRIT technology page for the technology being edited. When the page-building
' callback fires, it can add three things: a tool-barcode tab with five text fields, a feed-unit
' enum inside the feeds-and-speeds area, and a multi-line custom-text group. The flags hasBarcode,
' hasFeedUnitAdded and textAdded decide which of these are added. AddCustomText records textAdded,
' so it must run before the page is built for the text group to appear. The helpers find the
' General or Manual group, search subgroups by name, read a tool's coolant and clear the captions
' of user-added parameters.
Imports EspritTechnology
Imports Esprit
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports ESPRIT.TechPageGUI
Imports CallaNia.AnnexLibraries

Partial Public Class CustomParameterManager

   ''' <summary>
   ''' Backing field for BarcodeCLCodes; it stays Nothing until the property is first read.
   ''' </summary>
   Private _BarcodeCLCodes As List(Of BarcodeCLCode)

   ''' <summary>
   ''' The list order maps positions 0 to 4 onto BarcodeString1 to BarcodeString5, and the GUI loop
   ''' relies on that order. For example, loop index 3 reads BarcodeCLCodes(2), which is
   ''' BarcodeString3.
   ''' </summary>
   Private ReadOnly Property BarcodeCLCodes As List(Of BarcodeCLCode)
      Get
         ' The list is built on first access and then reused for the life of the object.
         If _BarcodeCLCodes Is Nothing Then
            _BarcodeCLCodes = New List(Of BarcodeCLCode) From {BarcodeCLCode.BarcodeString1,
                                                               BarcodeCLCode.BarcodeString2,
                                                               BarcodeCLCode.BarcodeString3,
                                                               BarcodeCLCode.BarcodeString4,
                                                               BarcodeCLCode.BarcodeString5}
         End If
         Return _BarcodeCLCodes
      End Get
   End Property
   Private document As Esprit.Document
   Private editedTechnology As Technology
   Private technologyUtility As TechnologyUtility

   Private editedOperation As Esprit.PartOperation
   Private coolant As EspritTechnology.Parameter
   Private coolantOverride As EspritTechnology.Parameter
   Private originalCoolantOverride As Boolean
   Private customText As EspritTechnology.Parameter
   Private hasBarcode As Boolean
   Private hasCoolantAdded As Boolean
   Private hasFeedUnitAdded As Boolean
   Private lengthCompRegisterAdded As Boolean
   Private kbmParameterManager As KBMParameterManager
   Private originalCoolantValue As Integer
   ''' <summary>
   ''' Nothing means no custom text was requested; otherwise it holds the CL code that the
   ''' multi-line text field is bound to.
   ''' </summary>
   Private textAdded As CustomTextCLCode?
   Private toolBarcodes As List(Of EspritTechnology.Parameter)

   Friend Sub Disconnect()
      document_BeforeDocumentClose()
   End Sub  'Disconnect

   Private Sub technologyUtility_OnCustomizeGui(Technology As Object, TechPageGuiInfo As Object)
      ' The callback arrives for any technology page, so work is done only when its type and
      ' subtype match the edited technology.
      If Not TechnologyUtilities.SameTypeAndSubType(editedTechnology, Technology) Then
         Return
      End If

      Dim techInfo As TechInfo = TechPageGuiInfo
      Dim groups = techInfo.Groups
      ' This can be Nothing when neither group applies, which is why the next lookup uses the
      ' null-conditional operator.
      Dim generalOrManualGroup = GetGeneralOrManualGroup(groups)

      If hasBarcode Then
         Dim toolCodeTab = TechPageUtilities.AddGroup(techInfo, My.Resources.Resources.ToolBarcodesTabText)
         Dim toolCodeGroup = TechPageUtilities.AddSubGroup(toolCodeTab, My.Resources.Resources.ToolBarcodeStringsGroupText)
         ' Each field is named "BarcodeString" plus the loop index and is bound to the CL code at
         ' the same position, so field 1 gets BarcodeString1.
         For index = 1 To 5
            TechPageUtilities.AddText(toolCodeGroup, "BarcodeString" & index, CInt(BarcodeCLCodes(index - 1)))
         Next index
      End If

      ' The feeds-and-speeds subgroup is searched in order: by name inside General or Manual, then
      ' by name in any group, then as the subgroup holding code 416 in General or Manual, and
      ' finally as the subgroup holding code 416 in any group.
      If hasFeedUnitAdded Then
         Dim feedAndSpeedGroup = generalOrManualGroup?.SubGroups("Feeds and Speeds")
         If feedAndSpeedGroup Is Nothing Then
            feedAndSpeedGroup = TryGetSubGroup(groups, "Feeds and Speeds")
         End If
         If feedAndSpeedGroup Is Nothing Then
            ' HasCLCode reports the subgroup it found through its output argument, and that fills
            ' feedAndSpeedGroup.
            If generalOrManualGroup Is Nothing OrElse Not TechPageUtilities.HasCLCode(generalOrManualGroup, 416, Nothing, feedAndSpeedGroup) Then
               TechPageUtilities.HasCLCode(groups, 416, Nothing, feedAndSpeedGroup, Nothing)
            End If
         End If
         If feedAndSpeedGroup IsNot Nothing Then
            ' Receives the position of the matched item so that FeedUnit can be placed right after
            ' it.
            Dim effect As Integer = 0
            Dim items = feedAndSpeedGroup.GuiItems
            ' OrElse short-circuits, so MainFpt is searched only when MainFeedVr is absent. For
            ' example, if MainFeedVr is at index 2, FeedUnit goes in at index 3.
            If TechPageUtilities.TryGetGuiItemIndex(items, CLCodes.CL.MainFeedVr, effect, Nothing) OrElse TechPageUtilities.TryGetGuiItemIndex(items, CLCodes.CL.MainFpt, effect, Nothing) Then
               Dim feedUnit = TechPageUtilities.GetEnum("FeedUnit", CLCodes.CL.FeedUnit)
               items.Insert(effect + 1, feedUnit)
            Else
               ' When neither feed item is present, FeedUnit is appended to the subgroup instead
               ' of placed beside a feed item.
               TechPageUtilities.AddEnum(feedAndSpeedGroup, "FeedUnit", CLCodes.CL.FeedUnit)
            End If
         End If
      End If

      If textAdded.HasValue Then
         ' If the page already has the custom-text group, no second copy is added. The caption of
         ' a user-added text parameter is cleared, and the Return ends the handler because this is
         ' its last block.
         If groups.Contains(My.Resources.Resources.TechnologyCustomTextCaption) Then
            ' When customText is Nothing, the condition evaluates to Nothing, and If treats that
            ' as False.
            If customText?.UserAdded Then
               customText.Caption = Nothing
            End If
            Return
         End If
         ' The group, the subgroup and the text field all share one caption, and the field is
         ' bound to the CL code stored in textAdded.
         TechPageUtilities.AddMultiLineText(TechPageUtilities.AddSubGroup(TechPageUtilities.AddGroup(techInfo, My.Resources.Resources.TechnologyCustomTextCaption), My.Resources.Resources.TechnologyCustomTextCaption), My.Resources.Resources.TechnologyCustomTextCaption, CInt(textAdded.Value), 450, 100, True, True)
      End If

   End Sub   'technologyUtility_OnCustomizeGui

   Private Sub AddCustomText(CLCode As CustomTextCLCode)
      ' The parameter is kept so that its caption can be cleared later when the page already shows
      ' the text group.
      customText = TechnologyParameterUtilities.GetString(editedTechnology, CLCode, My.Resources.Resources.TechnologyCustomTextCaption, Nothing, "Text")
      textAdded = CLCode
   End Sub   'AddCustomText

   ''' <summary>
   ''' General takes precedence. Manual is consulted only when General is missing and the technology
   ''' is manual; otherwise the result is Nothing.
   ''' </summary>
   Private Function GetGeneralOrManualGroup(groups As Groups) As ESPRIT.TechPageGUI.Group
      Dim generalOrManualGroup = groups("General")
      If generalOrManualGroup Is Nothing Then
         If TechnologyUtilities.IsManual(editedTechnology) Then
            generalOrManualGroup = groups("Manual")
         End If
      End If
      Return generalOrManualGroup
   End Function   'GetGeneralOrManualGroup

   ''' <summary>
   ''' Returns the named subgroup from the first group, in enumeration order, that contains it, or
   ''' Nothing when no group does.
   ''' </summary>
   Private Function TryGetSubGroup(groups As Groups, subGroupName As String) As SubGroup
      For Each group As ESPRIT.TechPageGUI.Group In groups
         If group.SubGroups.Contains(subGroupName) Then
            Return group.SubGroups(subGroupName)
         End If
      Next group
      Return Nothing
   End Function   'TryGetSubGroup

   ''' <summary>
   ''' Looks up the tool named by the ToolID parameter and returns its coolant value. When there is
   ''' no ToolID or no matching tool, the function ends without a Return and VB yields 0. The error
   ''' flag filled by GetCoolantValue is not read.
   ''' </summary>
   Private Function GetToolCoolant(technology As ITechnology) As Integer
      If technology.HasClCode(CLCodes.CL.ToolID) Then
         Dim toolIDValue = CStr(technology.Parameters.ItemByCLCode(CLCodes.CL.ToolID).Value)
         Dim tool As Tool = Nothing
         If ToolUtilities.ToolExists(toolIDValue, tool) Then
            Dim errorMessage As Boolean = False
            Return ToolUtilities.GetCoolantValue(tool, errorMessage)
         End If
      End If
   End Function   'GetToolCoolant

   Public Shared Function IsEngraving(technology As ITechnology) As Boolean
      ' The test uses the runtime type name, so any technology type whose name ends in
      ' "Engraving", in any letter case, counts.
      Return TypeName(technology).EndsWith("Engraving", StringComparison.OrdinalIgnoreCase)
   End Function  'IsEngraving

   Public Shared Function IsProbeTool(technology As ITechnology) As Boolean
      ' The result depends only on whether code 4916 is present among the technology's parameters.
      Return technology.HasClCode(4916)
   End Function   'IsProbeTool

   ''' <summary>
   ''' Presence is checked by the numeric code but the parameter is fetched by the string name, so
   ''' clCode and clCodeStr must refer to the same parameter. Only user-added parameters that have a
   ''' non-blank caption are changed.
   ''' </summary>
   Private Sub ResetCaption(technology As ITechnology, clCode As CLCodes.CL, clCodeStr As String)
      With technology
         If .HasClCode(clCode) Then
            With technology(clCodeStr)
               If .UserAdded AndAlso Not String.IsNullOrWhiteSpace(.Caption) Then
                  .Caption = Nothing
               End If
            End With
         End If
      End With
   End Sub   'ResetCaption

   ''' <summary>
   ''' The parameter is passed ByRef so the caller's field is also set to Nothing; a Nothing
   ''' argument returns at once.
   ''' </summary>
   Private Sub ResetCaptionAndNullify(ByRef parameter As EspritTechnology.Parameter)
      If parameter Is Nothing Then
         Return
      End If
      If parameter.UserAdded Then
         parameter.Caption = Nothing
      End If
      parameter = Nothing
   End Sub   'ResetCaptionAndNullify

   Private Function ShowFeedUnit() As Boolean
      With editedTechnology
         ' And binds tighter than OrElse. The result is True only when the setting is on and
         ' either both codes 191 and 416 are present or the technology is drilling.
         Return My.Settings.ShowFeedUnit AndAlso ((.HasClCode(CType(191, CLCodes.CL)) AndAlso .HasClCode(CType(416, CLCodes.CL))) OrElse TechnologyUtilities.IsDrilling(editedTechnology))
      End With
   End Function   'ShowFeedUnit


End Class  'CustomParameterManager
