Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports EspritMenus
Imports ESPRIT.NetApi
Imports ESPRIT.NetApi.Ribbon
Imports ESPRIT.RibbonNetApi
Imports ESPRIT.TechPageGUI

Imports EC = EspritConstants

''' <summary>
'''   Utility methods for manipulating the <see cref="IRibbon"/> Gui.
''' </summary>
Public Class RibbonUtilities

  ''' <summary>
  ''' These keys are how existing tabs are found, so changing one creates a new tab instead of
  ''' reusing the old one.
  ''' </summary>
  Public Shared ReadOnly AccessoriesTabKey As String = "AnnexLibraries.Accessories"
  Public Shared ReadOnly AddInsTabKey As String = "AnnexLibraries.AddIns"
  Public Shared ReadOnly AutomationTabKey As String = "Hexagon.Automation"


  ''' <summary>
  ''' Returns True when activated and False when the tab exists but is hidden. It returns Nothing
  ''' when lookup or activation throws, which includes a missing key.
  ''' </summary>
  Private Shared Function ActivateTab(tabKey As String) As Boolean?
    'try to activate the tab if it exists
    Try
      If EspritManager.Ribbon.Tabs.Item(tabKey).Visible Then
        EspritManager.Ribbon.Tabs.Activate(tabKey)
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      'failed to activate tab probably because it doesn't exist
    End Try
  End Function
  ''' <summary>
  ''' Activates a ribbon tab.
  ''' </summary>
  ''' <param name="tab">Enumerated value of the tab to activate.</param>
  ''' <returns>True on success; false on failure.</returns>
  ''' <remarks>
  ''' True, if successful; otherwise, False.
  ''' Warning: Because of the enumeration, the tabs to be included MUST be hard-coded into the enumeration expression.
  ''' </remarks>
  Public Shared Function ActivateTab(tab As MainRibbonTab) As Boolean?
    Select Case tab
      Case MainRibbonTab.Manipulation
        ' Nothing counts as not true in these checks, so a hidden or missing tab falls through to
        ' the generic key. Manipulation tries "Tab.Manipilation", then "Tab.Manipulation".
        If ActivateTab("Tab.Manipilation") Then Return True
      Case MainRibbonTab.Analysis
        If ActivateTab("Tab.Evaluate") Then Return True
    End Select
    ' The key is built from the enum member name, so renaming a member changes the key looked up.
    Return ActivateTab($"Tab.{tab}")
  End Function

  ''' <summary>
  ''' Adds a group to the Accessories tab's groups.
  ''' </summary>
  ''' <param name="preferredKey">The key to be given to the group.</param>
  ''' <param name="caption">(Optional) The caption of the group.</param>
  ''' <returns>The generated IRibbonGroup</returns>
  Public Shared Function AddAccessoriesGroup(preferredKey As String, Optional caption As String = Nothing) As IRibbonGroup
    Return AddRibbonGroup(GetAccessoriesTab, preferredKey, caption)
  End Function
  ''' <summary>
  ''' Adds a group to the Add-Ins tab's groups.
  ''' </summary>
  ''' <param name="preferredKey">The key to be given to the group.</param>
  ''' <param name="caption">(Optional) The caption of the group.</param>
  ''' <returns>The generated IRibbonGroup</returns>
  Public Shared Function AddAddInsGroup(preferredKey As String, Optional caption As String = Nothing) As IRibbonGroup
    Return AddRibbonGroup(GetAddInsTab, preferredKey, caption)
  End Function
  ''' <summary>
  ''' Adds a group to the Hexagon Automation tab's groups.
  ''' </summary>
  ''' <param name="preferredKey">The key to be given to the group.</param>
  ''' <param name="caption">(Optional) The caption of the group.</param>
  ''' <returns>The generated IRibbonGroup</returns>
  Public Shared Function AddAutomationGroup(preferredKey As String, Optional caption As String = Nothing) As IRibbonGroup
    Return AddRibbonGroup(GetAutomationTab, preferredKey, caption)
  End Function
  Private Shared Function AddRibbonGroup(ribbonTab As IRibbonTab, preferredKey As String, caption As String) As IRibbonGroup

    If String.IsNullOrWhiteSpace(caption) Then caption = preferredKey

    Dim ribbonGroup As IRibbonGroup
    Dim i As Integer = Nothing
    Dim key As String = preferredKey
    With ribbonTab.Groups
      ' A counter is appended until the key is unused: "Tools", then "Tools1", "Tools2". A blank
      ' caption falls back to the preferred key, not the numbered one, so such groups share a
      ' caption.
      Do While .Contains(key)
        i += 1
        key = $"{preferredKey}{i}"
      Loop
      ' The tab is shown only after this add, since GetRibbonTab hides newly created tabs until
      ' they hold a group.
      ribbonGroup = .Add(key, caption)
      ' make the group visible when an item is added to it
      ribbonTab.Visible = .Any
    End With

    Return ribbonGroup
  End Function

  Public Shared Function AddButton(ribbonItems As IRibbonItems, key As String, caption As String, iconBitmap As Bitmap, Optional largeButton As Boolean = False) As IRibbonButton
    ' A missing bitmap gives a button without an icon.
    Dim icon As Icon = If(iconBitmap Is Nothing, Nothing, IconFromBitmap(iconBitmap))
    Return ribbonItems.AddButton(key, caption, largeButton, icon)

  End Function

  Public Shared Function AddButton(ribbonItems As IRibbonItems, key As String, caption As String, icon As Icon, Optional largeButton As Boolean = False) As IRibbonButton
    Return ribbonItems.AddButton(key, caption, largeButton, icon)
  End Function

  Public Shared Function AddSplitButton(ribbonItems As IRibbonItems, key As String, buttonInfo As List(Of IRibbonButtonInfo), Optional largeButton As Boolean = False) As IRibbonSplitButton
    Return ribbonItems.AddSplitButton(key, largeButton, buttonInfo)
  End Function

  Public Shared Function CreateButtonInfo(key As String, iconBitmap As Bitmap, Optional caption As String = Nothing) As RibbonButtonInfo
    Dim icon As Icon = IconFromBitmap(iconBitmap)
    Return CreateButtonInfo(key, icon, caption)
  End Function

  <DllImport("user32.dll")>
  Private Shared Function DestroyIcon(hIcon As IntPtr) As Boolean
  End Function

  Private Shared Function IconFromBitmap(iconBitmap As Bitmap) As Icon
    Dim hIcon As IntPtr = iconBitmap.GetHicon
    Try
      Using temp As Icon = Icon.FromHandle(hIcon)
        Return CType(temp.Clone, Icon)
      End Using
    Finally
      If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
    End Try
  End Function

  Public Shared Function CreateButtonInfo(key As String, icon As Icon, Optional caption As String = Nothing) As RibbonButtonInfo
    If String.IsNullOrWhiteSpace(caption) Then caption = key
    Return New RibbonButtonInfo With
    {
      .Caption = caption,
      .Icon = icon,
      .Key = key
    }
  End Function

  ''' <summary>
  ''' Adds the Accessories tab if it doesn't exist and returns it.
  ''' </summary>
  ''' <returns>The generated IRibbonTab</returns>
  ''' <remarks>
  ''' Use this tab for utilities that should have the same functionality as something
  ''' in Esprit, but in a corrected or improved way.
  ''' </remarks>
  Public Shared Function GetAccessoriesTab() As IRibbonTab
    Return GetRibbonTab(AccessoriesTabKey, My.Resources.AccessoriesTabCaption)
  End Function
  ''' <summary>
  ''' Adds the Add-Ins tab if it doesn't exist and returns it.
  ''' </summary>
  ''' <returns>The generated IRibbonTab.</returns>
  ''' <remarks>
  ''' Use this tab for utilities that DO NOT have the same functionality as Esprit or
  ''' Hexagon Automation, and are not style/styleBuilder related.
  ''' </remarks>
  Public Shared Function GetAddInsTab() As IRibbonTab
    Return GetRibbonTab(AddInsTabKey, My.Resources.AddInsTabCaption)
  End Function
  ''' <summary>
  ''' Adds the Hexagon Automation tab if it doesn't exist and returns it.
  ''' </summary>
  ''' <returns>The generated IRibbonTab</returns>
  ''' <remarks>
  ''' Use this for tabs related to the Hexagon Automation pilot product.
  ''' For example, style/styleBuilder features.
  ''' </remarks>
  Public Shared Function GetAutomationTab() As IRibbonTab
    Return GetRibbonTab(AutomationTabKey, My.Resources.AutomationTabCaption)
  End Function

  Private Shared Function GetRibbonTab(tabKey As String, tabCaption As String) As IRibbonTab
    ' A tab found by key is reused, so every caller passing the same key shares one tab.
    Dim tab As IRibbonTab = EspritManager.Ribbon.FindRibbonTab(tabKey)
    If tab Is Nothing Then
      tab = EspritManager.Ribbon.Tabs.Add(tabKey, tabCaption)
      tab.Visible = False 'tabs are added, they are hidden by default.. when they have an object added to them they should be visible.
    End If
    Return tab
  End Function

  ''' <summary>
  ''' Removes the specified group and if desired, hides the parent if this was the last group
  ''' </summary>
  ''' <param name="ribbonGroup">The group that will be removed if it exists.</param>
  ''' <param name="hideParentIfEmpty">(Optional) A value indicating whether to hide the parent if there are no groups.</param>
  Public Shared Sub RemoveGroup(ribbonGroup As IRibbonGroup, Optional hideParentIfEmpty As Boolean = True)
    If ribbonGroup Is Nothing Then Exit Sub
    Dim parent As IRibbonTab = ribbonGroup.Parent
    With parent.Groups
      If .Contains(ribbonGroup.Key) Then .Remove(ribbonGroup.Key)
      ' Hiding mirrors AddRibbonGroup, which shows the tab once it has a group.
      If hideParentIfEmpty AndAlso Not .Any Then
        parent.Visible = False
      End If
    End With
  End Sub

End Class
