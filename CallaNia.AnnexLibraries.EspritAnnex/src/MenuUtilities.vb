Imports EspritConstants
Imports EspritCommands
Imports EspritGeometryBase
Imports EspritGeometryRoutines
Imports EspritMenus
Imports EspritProperties
Imports EspritSolids
Imports EspritSort
Imports EspritTechnology
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.CompilerServices
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class MenuUtilities

  Public Overloads Shared Function AddMenuItem(ByVal menu As EspritMenus.IMenu, ByVal name As String, ByVal command As Integer) As EspritMenus.IMenuItem
    Return menu.Add(EspritConstants.espMenuItemType.espNormalMenuItem, name, command)
  End Function

  Public Overloads Shared Function AddMenuItem(ByVal menu As EspritMenus.IMenu, ByVal name As String, ByVal command As Integer, ByVal index As Integer) As EspritMenus.IMenuItem
    Return menu.Add(EspritConstants.espMenuItemType.espNormalMenuItem, name, command, index)
  End Function

  ''' <summary>
  ''' Accepts the nullable index from TryGetViewToolbarsMenu directly; with no value the index
  ''' argument is left out of the Add call.
  ''' </summary>
  Public Overloads Shared Function AddMenuItem(menu As EspritMenus.IMenu, name As String, command As Integer, index As Integer?) As EspritMenus.IMenuItem
    If index.HasValue Then
      Return menu.Add(espMenuItemType.espNormalMenuItem, name, command, index.Value)
    Else
      Return menu.Add(espMenuItemType.espNormalMenuItem, name, command)
    End If
  End Function

  Public Overloads Shared Function AddPopUpMenu(ByVal menu As EspritMenus.IMenu, ByVal name As String) As EspritMenus.IMenuItem
    Return menu.Add(EspritConstants.espMenuItemType.espPopupMenu, name)
  End Function

  Public Overloads Shared Function AddPopUpMenu(ByVal menu As EspritMenus.IMenu, ByVal name As String, ByVal index As Integer) As EspritMenus.IMenuItem
    Return menu.Add(EspritConstants.espMenuItemType.espPopupMenu, name, , index)
  End Function

  Public Overloads Shared Function AddPopUpMenu(menu As IMenu, name As String, index As Integer?) As IMenuItem
    If index.HasValue Then
      ' The empty argument leaves the command parameter at its default for a popup.
      Return menu.Add(espMenuItemType.espPopupMenu, name, , index.Value)
    Else
      Return menu.Add(espMenuItemType.espPopupMenu, name)
    End If
  End Function

  Public Shared Sub AddSeparatorOnEnd(ByVal menu As EspritMenus.IMenu)

    With (menu)

      'only add a separator if it's not already the last item
      If Not .Item(.Count).Type = EspritConstants.espMenuItemType.espSeparator Then
        .Add(EspritConstants.espMenuItemType.espSeparator)
      End If

    End With

  End Sub

  Public Shared Function GetMenu(ByVal menuName As String, ByVal menuIndex As Integer) As EspritMenus.IMenu
    '******************************************************************
    ' Description: This function verifies the existence of a Menu.  The
    '              first argument is the Name to check for.  The second
    '              argument is the Index of Menu that should be returned
    '              if the first argument is not found.
    '******************************************************************
    Dim mnuReturnMenu As EspritMenus.IMenu = Nothing

    ' If no menu has that name, the menu at the given position is returned instead, without
    ' checking its name.
    If Not MenuUtilities.MenuExists(menuName, mnuReturnMenu) Then
      mnuReturnMenu = EspritManager.Menus.Item(menuIndex)
    End If

    Return mnuReturnMenu

  End Function

  Public Shared Function GetMenus() As EspritMenus.Menus
    Return EspritManager.Menus
  End Function

  Public Shared Function MenuExists(ByVal menuName As String, Optional ByRef returnMenu As EspritMenus.IMenu = Nothing) As Boolean
    '******************************************************************
    ' Description: This function verifies the existence of a Menu.  The
    '              first argument is the Name to check for.  The second
    '              optional argument is the Menu object, if it exists.
    '******************************************************************

    returnMenu = Nothing

    Try
      ' An unknown name throws; the exception is ignored and the result comes only from whether an
      ' object was assigned.
      returnMenu = EspritManager.Menus.Item(menuName)
    Catch ex As Exception
      'Throws exception if it doesn't exist
    End Try

    Return Not returnMenu Is Nothing

  End Function

  Public Shared Function MenuCommandExists(ByVal menu As EspritMenus.IMenu, ByVal commandNumber As Integer, Optional ByRef returnMenuItem As EspritMenus.IMenuItem = Nothing) As Boolean
    '******************************************************************
    ' Description: This function verifies the existence of a Menu Item
    '              with a given command.  The first argument is the Menu
    '              object to check in, the second argument is the Command
    '              identifier to check for, the third optional argument
    '              is the Menu Item object, if it exists.
    '******************************************************************
    With menu

      For iMenuItem As Integer = 1 To .Count
        ' The out value is set on every pass so it holds the match when True is returned. It is
        ' reset to Nothing afterwards so a failed search never leaves the last item scanned in it.
        returnMenuItem = .Item(iMenuItem)
        If returnMenuItem.Command = commandNumber Then
          Return True
        End If
      Next iMenuItem

    End With

    ' Command not found.
    returnMenuItem = Nothing

    Return False

  End Function

  Public Shared Function MenuItemExists(ByVal menu As EspritMenus.IMenu, ByVal menuItemName As String, Optional ByRef returnMenuItem As EspritMenus.IMenuItem = Nothing) As Boolean
    '******************************************************************
    ' Description: This function verifies the existence of a Menu Item.
    '              The first argument is the Menu object to check in,
    '              the second argument is the (path)\Name of the Menu
    '              Item to check for, the third optional argument is the
    '              Menu Item object, if it exists.
    '******************************************************************
    returnMenuItem = Nothing

    Try
      ' Same pattern as MenuExists: a missing name throws, is ignored, and leaves the out value
      ' Nothing.
      returnMenuItem = menu.Item(menuItemName)
    Catch ex As Exception
      'Throws exception if it doesn't exist
    End Try

    Return Not returnMenuItem Is Nothing

  End Function

  Public Shared Function PopUpMenuItemExists(ByVal menu As EspritMenus.IMenu, ByVal popUpMenuItemName As String, Optional ByRef returnSubMenu As EspritMenus.IMenu = Nothing) As Boolean
    '******************************************************************
    ' Description: This function verifies the existence of a PopUp Menu
    '              Item.  The first argument is the Menu object to
    '              check in, the second argument is the (path)\Name of
    '              the PopUp Menu Item to check for, the third optional
    '              argument is the Sub Menu object, if it exists.
    '******************************************************************

    ' Find PopUp in top-level.
    Dim popUpMenuItem As EspritMenus.IMenuItem = Nothing
    returnSubMenu = Nothing

    ' Make sure it's a PopUp menu item.
    If Not MenuItemExists(menu, popUpMenuItemName, popUpMenuItem) Then
      Return False
    Else
      ' A normal item of that name has no sub-menu to return, so anything but a popup counts as
      ' not found and the out value stays Nothing.
      If popUpMenuItem.Type <> EspritConstants.espMenuItemType.espPopupMenu Then
        Return False
      End If
    End If

    ' Was the sub-menu found?
    returnSubMenu = popUpMenuItem.SubMenu
    Return Not returnSubMenu Is Nothing

  End Function

  Public Shared Function PopUpMenuItemExists(ByVal menu As EspritMenus.IMenu, ByVal containingCommand As Integer, Optional ByRef returnSubMenu As EspritMenus.IMenu = Nothing) As Boolean
    '******************************************************************
    ' Description: This function verifies the existence of a PopUp Menu
    '              item.  The first argument is the Menu object to check
    '              in.  The second argument is the Command identifier
    '              that you want to check for in the sub-menu items of
    '              any PopUpMenuItem.  The third, optional argument is
    '              the returned SubMenu, if it exists.
    '******************************************************************

    Dim menuItem As EspritMenus.IMenuItem
    Dim parentMenu, subMenu As EspritMenus.IMenu

    parentMenu = menu
    returnSubMenu = Nothing

    With parentMenu

      ' Only direct popups of this menu are searched, one level deep. The first popup whose
      ' sub-menu holds the command wins.
      For iMenuItem As Integer = 1 To .Count
        menuItem = parentMenu.Item(iMenuItem)

        If menuItem.Type = EspritConstants.espMenuItemType.espPopupMenu Then

          ' Find command in sub-menu.
          subMenu = menuItem.SubMenu

          If MenuUtilities.MenuCommandExists(subMenu, containingCommand) Then
            returnSubMenu = menuItem.SubMenu
            Return True
          End If

        End If
      Next iMenuItem

    End With

    Return False

  End Function

  Public Shared Sub RemoveMenuItem(ByVal menu As EspritMenus.IMenu, ByVal commandNumber As Integer)
    '******************************************************************
    ' Description: This function removes a Menu Item with a given
    '              command.  The first argument is the Menu object to
    '              check in and remove from the second argument is the
    '              Command identifier to check for.  All instances found
    '              are removed from the menu.
    '******************************************************************

    With menu

      ' Walks from the end so removing an item never shifts the index of an item still to be
      ' checked. Every matching item is removed, not only the first.
      For iMenuItem As Integer = .Count To 1 Step -1
        If .Item(iMenuItem).Command = commandNumber Then
          ' Remove command from menu.
          .Remove(iMenuItem)
        End If
      Next iMenuItem

    End With

  End Sub

  Public Shared Sub RemoveMenuItem(ByVal menu As EspritMenus.IMenu, ByVal menuItemName As String)
    '******************************************************************
    ' Description: This function removes a Menu Item with a given Name.
    '              The first argument is the Menu object to check in and
    '              remove from, the second argument is the Name to check
    '              for.  All instances found are removed from the menu.
    '******************************************************************

    With menu

      For iMenuItem As Integer = .Count To 1 Step -1
        If .Item(iMenuItem).Name = menuItemName Then

          ' Remove command from menu.
          .Remove(iMenuItem)

        End If
      Next iMenuItem

    End With

  End Sub

  Public Shared Sub RemoveMenuItem(ByVal menu As IMenu, ByVal menuItem As EspritMenus.MenuItem)
    ' A command above zero identifies the item; otherwise the name is used. Either way every item
    ' sharing that command or name is removed, not only the given instance.
    If menuItem.Command > 0 Then
      RemoveMenuItem(menu, menuItem.Command)
    Else
      RemoveMenuItem(menu, menuItem.Name)
    End If
  End Sub

  Public Shared Sub RemoveMenuItemSeparatorsConsecutive(ByVal menu As EspritMenus.IMenu)
    '******************************************************************
    ' Description: This function removes duplicate Menu Item Separators
    '              in succession in a menu.
    '******************************************************************

    With menu

      ' Next reduce consecutives to only one...
      For iMenuItem As Integer = .Count To 2 Step -1
        ' Each separator is compared with the item above it and the lower one is removed. A run of
        ' separators at 4, 5 and 6 loses 6, then 5, leaving 4.
        If .Item(iMenuItem).Type = EspritConstants.espMenuItemType.espSeparator Then
          If .Item(iMenuItem - 1).Type = EspritConstants.espMenuItemType.espSeparator Then
            ' Remove command from menu.
            .Remove(iMenuItem)
          End If
        End If
      Next iMenuItem

    End With

  End Sub

  Public Shared Sub RemoveMenuItemSeparatorsOnEnd(ByVal menu As EspritMenus.IMenu)

    With menu

      'Remove separators at end of menu
      While .Item(.Count).Type = EspritConstants.espMenuItemType.espSeparator
        .Remove(.Count)
        ' Stopping at zero keeps the loop condition from asking for item 0 once every item has
        ' been removed.
        If .Count = 0 Then
          Exit While
        End If
      End While

    End With

  End Sub

  ''' <summary>
  ''' Gets the insert index of a new menu item in the View-&Toolbars menu.
  ''' </summary>
  ''' <param name="viewToolbarsMenu">The View-&Toolbars sub-menu.</param>
  ''' <returns>The menu item index if the search is successful; otherwise, Nothing.</returns>
  ''' <remarks>
  ''' The menu items in View-&Toolbars menu perform the command 6512.  The following code
  ''' adds a new menu item after the last separator preceding a menu item that performs
  ''' command 6512.
  ''' </remarks>
  Private Shared Function GetViewToolbarsMenuItemInsertIndex(ByVal viewToolbarsMenu As IMenu) As Integer?

    Dim menuItems(1) As IMenuItem
    With viewToolbarsMenu

      For currentMenuIndex As Integer = .Count To 2 Step -1

        ' We found a normally command menu commandand the item above it,
        ' check if the lower item is a separator and the upper item performs
        ' the command 6512.  If so, we should add the new item after this
        ' separator.
        menuItems(0) = .Item(currentMenuIndex)
        ' Scanning from the bottom tries the lowest normal item with command 6512 first, and the
        ' separator used is the nearest one above it. If no separator lies above that item, the
        ' search moves to the next item up.
        If menuItems(0).Type = espMenuItemType.espNormalMenuItem _
        AndAlso menuItems(0).Command = 6512 Then

          ' Search for the first separator
          For separatorIndex As Integer = currentMenuIndex - 1 To 1 Step -1
            menuItems(1) = .Item(separatorIndex)
            ' The returned index is one below the separator's, so a separator at index 5 yields 4.
            If menuItems(1).Type = espMenuItemType.espSeparator Then

              ' Return the menu index before the found separator item, which
              ' will be the insertion index.
              Return separatorIndex - 1
            End If
          Next separatorIndex
        End If
      Next currentMenuIndex
    End With

    ' At this point, no proper insert index is available.
    Return Nothing

  End Function

  ''' <summary>
  ''' Tries to get the View-&Toolbars menu and its insert index.
  ''' </summary>
  ''' <param name="returnViewToolbarsMenu">The View-&Toolbars menu, if successful; otherwise, the View-&
  ''' menu.</param>
  ''' <param name="returnInsertIndex">The View-&Toolbars sub-menu item index to insert new menu item, 
  ''' if successful; otherwise, Nothing.</param>
  ''' <returns>True if successful; otherwise, False.</returns>
  Public Shared Function TryGetViewToolbarsMenu(
        ByRef returnViewToolbarsMenu As IMenu,
        Optional ByRef returnInsertIndex As Integer? = Nothing) _
    As Boolean

    Dim viewMenu As IMenu = GetMenu("&View", 3)
    ' The Toolbars sub-menu is identified by containing command 100, not by its caption.
    If Not PopUpMenuItemExists(viewMenu, 100, returnViewToolbarsMenu) Then
      returnInsertIndex = Nothing
      ' On failure the caller still gets the View menu, or the position-3 fallback, to add items
      ' to, with no insert index.
      returnViewToolbarsMenu = viewMenu
      Return False
    End If

    ' True can still come with no insert index when no separator sits above a 6512 item.
    returnInsertIndex = GetViewToolbarsMenuItemInsertIndex(returnViewToolbarsMenu)

    Return True

  End Function

End Class
