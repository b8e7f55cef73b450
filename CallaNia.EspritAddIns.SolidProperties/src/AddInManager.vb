' Keeps a docked Esprit pane of solid properties in step with the current document. Setting
' Document detaches event handlers, builds a new SolidPropertiesControl in the pane found or added
' under solidPropertiesPaneKey, and attaches handlers again. Graphics collection create, delete
' and modify events either rebuild the pane or update the control's SolidEntitiesData in place.
' Group deletes record keys and body tags beforehand so they can be purged afterwards. The pane
' activation order and the control's options are stored in My.Settings and restored when the pane
' is built.
Imports EspritAnnex = CallaNia.AnnexLibraries.EspritAnnex
Imports EFM = CallaNia.AnnexLibraries.EspritFieldMarshals

Namespace CallaNia.EspritAddIns.SolidProperties
Partial Public Class AddInManager
   Private Const solidPropertiesPaneKey As String = "CallaNia.EspritAddIns.SolidProperties"
   Private activePlaneName As String
   Private systemUnit As EspritConstants.espUnitType
   Private espritApplication As Esprit.Application
   Private group As Esprit.Group
   Private solidsControl As SolidPropertiesControl
   Private solidsPane As Esprit.Pane
   ''' <summary>
   ''' Three states: True after OnActivateTab, False after OnDeactivateTab, Nothing once the pane is
   ''' hidden; Equals(True) counts Nothing as not active.
   ''' </summary>
   Private solidsPaneActive As Boolean?
   Private OnPaneNotifyChangeHandlerAdded As Boolean
   ''' <summary>
   ''' While True, IgnoreGraphicsCollectionEvents makes the create, modify and delete handlers do
   ''' nothing.
   ''' </summary>
   Private solidModelerCommandActive As Boolean
   Private _Document As Esprit.Document
   Private _GraphicsCollection As Esprit.GraphicsCollection
   ''' <summary>
   ''' Pane keys ordered from oldest to newest activation, with no duplicates; saved to settings as
   ''' a pipe-separated string.
   ''' </summary>
   Private lastActivatedPaneKeys As List(Of String)
   ''' <summary>
   ''' Filled by group_BeforeDelete and read by group_AfterDelete, in the same order as
   ''' solidBodyTagsDeleted.
   ''' </summary>
   Private solidsKeysDeleted As List(Of String)
   Private solidBodyTagsDeleted As List(Of Integer)

   Friend Property Document As Esprit.Document
      Get
         Return _Document
      End Get
      Set(value As Esprit.Document)
         ' Handlers come off before the swap so events from the old document cannot reach the new
         ' state; assigning Nothing leaves everything detached.
         RemoveHandlers()
         _Document = value
         _GraphicsCollection = _Document?.GraphicsCollection
         group = _Document?.Group
         If _Document IsNot Nothing Then
            AddSolidsPane()
            AddHandlers()
         End If
      End Set
   End Property

   Private Sub AddSolidsPane(Optional ByVal addExistingSolids As Boolean = False)
      With _Document
         Me.activePlaneName = CType(.ActivePlane, Esprit.IPlane).Name
         Me.systemUnit = .SystemUnit
         ' Keeps the shared default display options in the same unit system as the document.
         CType(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions, EFM.DisplayOptionsBase).ActiveSystemUnit = .SystemUnit
      End With
      ' The control replaced lets go of the group, so one control handles each selection.
      Me.solidsControl?.HideSolidsTab(True)
      Me.solidsControl = New SolidPropertiesControl(_Document)
      Dim panes As Esprit.Panes = Me.espritApplication.Panes
      ' Reuses a pane already registered under the key, so rebuilding the control never adds a
      ' second pane.
      Me.solidsPane = If(panes.Contains(solidPropertiesPaneKey), panes(solidPropertiesPaneKey), panes.Add(solidPropertiesPaneKey))
      Me.solidsPane.Caption = My.Resources.SolidsTabCaption
      Me.solidsPane.SetControl(Me.solidsControl)
      Me.solidsPane.SetIcon(My.Resources.SolidProperties.Handle.ToInt32)
      Me.solidsPane.Visible = My.Settings.SolidsTabVisible
      ' Settings are read only on the first build; later builds use the list kept in memory.
      If Me.lastActivatedPaneKeys Is Nothing Then
         Dim lastActivatedPaneKeysValue As String = My.Settings.LastActivatedPaneKeys
         If Not String.IsNullOrWhiteSpace(lastActivatedPaneKeysValue) Then
            ' For example "A|B|" yields A and B; RemoveEmptyEntries drops the empty item left by
            ' the trailing separator that EncodeStringArray writes.
            Me.lastActivatedPaneKeys = lastActivatedPaneKeysValue.Split(New String() {"|"}, StringSplitOptions.RemoveEmptyEntries).ToList
         End If
      End If
      If Me.lastActivatedPaneKeys IsNot Nothing Then
         ' The handler is detached while replaying, because each Activate would otherwise raise a
         ' notification that removes and re-adds keys in the list being enumerated.
         RemoveHandlerOnPaneNotifyChange()
         ' Replaying from oldest to newest leaves the most recently used visible pane active.
         For Each lastActivatedPaneKey As String In Me.lastActivatedPaneKeys
            With Me.espritApplication.Panes
               If .Contains(lastActivatedPaneKey) Then
                  With .Item(lastActivatedPaneKey)
                     If .Visible Then
                        .Activate()
                     End If
                  End With
               End If
            End With
         Next
         AddHandlerOnPaneNotifyChange()
      End If
   End Sub

   Public ReadOnly Property GraphicsCollection As Esprit.GraphicsCollection
      Get
         Return _GraphicsCollection
      End Get
   End Property
   ''' <summary>
   ''' Saves the control's check boxes, tab choices and pane order before the control is hidden and
   ''' the pane's control is reset.
   ''' </summary>
   Private Sub _Document_BeforeDocumentClose()
      RemoveHandlers()
      If Me.solidsControl IsNot Nothing Then
         With My.Settings
            .DisplayGrid = Me.solidsControl.DisplayGridCheckBox.Checked
            .DisplayNormals = Me.solidsControl.DisplayNormalsCheckBox.Checked
            .FaceTypeSelectedIndex = Me.solidsControl.FaceTypeSelector.SelectedIndex
            If Me.lastActivatedPaneKeys IsNot Nothing Then
               .LastActivatedPaneKeys = EncodeStringArray(Me.lastActivatedPaneKeys)
            End If
            .OptionAllVisibleBodiesChecked = Me.solidsControl.OptionAllVisibleBodies.Checked
            .SelectedTabIndex = Me.solidsControl.MainTabControl.SelectedIndex
            .SmashCurves = Me.solidsControl.SmashCurvesCheckBox.Checked
            .Save()
         End With
         Try
            Me.solidsControl.HideSolidsTab(True)
         Catch ex As Exception
            ' do nothing, we are closing the document anyway.
         End Try
      End If
      EspritAnnex.PaneUtilities.ResetControl(Me.solidsPane)
   End Sub
   ''' <summary>
   ''' For example A and B become "A|B|", while an empty list returns Nothing, which clears the
   ''' stored setting.
   ''' </summary>
   Private Function EncodeStringArray(ByVal values As List(Of String)) As String
      If Not values.Any Then
         Return Nothing
      Else
         Dim settingValue As String = Nothing
         values.ForEach(Sub(item)
                           settingValue &= item & "|"
                        End Sub)
         Return settingValue
      End If
   End Function
   ''' <summary>
   ''' Activation moves the key to the end of the list, then switches the solids control between
   ''' active and inactive only when its state actually changes.
   ''' </summary>
   Private Sub espritApplication_OnPaneNotifyChange(ByVal paneKey As String, ByVal action As EspritConstants.espPaneNotifyChangeType)
      If action = EspritConstants.espPaneNotifyChangeType.espPaneNotifyActivate _
         OrElse action = EspritConstants.espPaneNotifyChangeType.espPaneNotifySetControlAndVisibleFalse Then
         If lastActivatedPaneKeys Is Nothing Then
            lastActivatedPaneKeys = New List(Of String)
         Else
            lastActivatedPaneKeys.Remove(paneKey)
         End If
         lastActivatedPaneKeys.Add(paneKey)
         If Me.solidsControl Is Nothing Then
            Return
         ElseIf paneKey = solidPropertiesPaneKey Then
            ' A Nothing state also counts as inactive here, so showing the pane again after a hide
            ' calls OnActivateTab.
            If Not Me.solidsPaneActive.Equals(True) Then
               Me.solidsControl.OnActivateTab()
               Me.solidsPaneActive = True
            End If
         Else
            If Me.solidsPaneActive.Equals(True) Then
               Me.solidsControl.OnDeactivateTab()
               Me.solidsPaneActive = False
            End If
            Return
         End If
      ElseIf paneKey = solidPropertiesPaneKey Then
         ' Hiding the solids pane deactivates the control and resets the state to Nothing.
         If action = EspritConstants.espPaneNotifyChangeType.espPaneNotifyHide Then
            Me.solidsPane.Visible = False
            If Me.solidsControl IsNot Nothing Then
               Me.solidsControl.OnDeactivateTab()
            End If
            Me.solidsPaneActive = Nothing
         End If
      Else
         ' Notifications about other panes that are not activations return without touching
         ' settings.
         Return
      End If
      ' Settings are written only when the pane's visibility differs from the stored value.
      With My.Settings
         If Me.solidsPane.Visible <> .SolidsTabVisible Then
            .SolidsTabVisible = Me.solidsPane.Visible
            .Save()
         End If
      End With
   End Sub
   Private Sub _GraphicsCollection_OnCreate(ByVal graphicsArray As Object)
      If Not IgnoreGraphicsCollectionEvents() Then
         Dim solids As IEnumerable(Of Esprit.Solid) = EspritAnnex.GraphicsArrayUtilities.GetSolids(graphicsArray)
         If solids.Any Then
            ' When the new solids are at least as many as the document holds, for example the
            ' first solid in an empty document (1 >= 1), the whole pane is rebuilt instead of
            ' appended to.
            If solids.Count >= Me._Document.Solids.Count Then
               AddSolidsPane()
            ElseIf Me.solidsControl Is Nothing OrElse Me.solidsControl.SolidEntitiesData Is Nothing Then
               AddSolidsPane(True)
            Else
               Me.solidsControl.SolidEntitiesData.Add(solids)
            End If
         End If
      End If
   End Sub
   Private Sub _GraphicsCollection_OnDelete(ByVal graphicsArray As Object)
      If Not IgnoreGraphicsCollectionEvents() AndAlso Me._Document IsNot Nothing Then
         Dim solids As IEnumerable(Of Esprit.Solid) = EspritAnnex.GraphicsArrayUtilities.GetSolids(graphicsArray)
         If solids.Any AndAlso Me._Document IsNot Nothing Then
            ' When the deleted solids are at least as many as the document reports, the tab is
            ' hidden and the pane's control is reset instead of updated.
            If solids.Count >= Me._Document.Solids.Count Then
               Me.solidsControl?.HideSolidsTab(False)
               EspritAnnex.PaneUtilities.ResetControl(Me.solidsPane)
            Else
               ' Without a control, one is built first so the removal and refresh below have data
               ' to act on.
               If Me.solidsControl Is Nothing Then AddSolidsPane(True)
               If Me.solidsControl IsNot Nothing AndAlso Me.solidsControl.SolidEntitiesData IsNot Nothing Then
                  Me.solidsControl.SolidEntitiesData.Remove(solids)
                  Me.solidsControl.Refresh(solids, True)
               End If
            End If
         End If
      End If
   End Sub
   Private Sub _GraphicsCollection_OnModify(ByVal graphicsArray As Object)
      If Not IgnoreGraphicsCollectionEvents() Then
         Dim solids As IEnumerable(Of Esprit.Solid) = EspritAnnex.GraphicsArrayUtilities.GetSolids(graphicsArray)
         If solids.Any Then
            ' Modify refreshes the changed solids in place; the False argument differs from the
            ' delete path, which passes True.
            Me.solidsControl?.Refresh(solids, False)
         End If
      End If
   End Sub
   Private Sub group_BeforeDelete(ByRef Override As Boolean)
      ' Grouped solids are the ones the pending group delete will remove; their keys and tags must
      ' be taken now, because afterwards the solids can no longer be read.
      Dim solidsToBeDeleted As IEnumerable(Of Esprit.Solid) = Me.Document.Solids.Cast(Of Esprit.Solid).Where(Function(solid As Esprit.Solid) solid.Grouped)
      If solidsToBeDeleted.Any Then
         Me.solidsKeysDeleted = solidsToBeDeleted.Select(Function(solid As Esprit.Solid) solid.Key).ToList
         Me.solidBodyTagsDeleted = solidsToBeDeleted.Select(Function(solid As Esprit.Solid) CType(solid.SolidBody, EspritSolids.SolidBody).Tag).ToList
      Else
         ' Clearing both lists stops group_AfterDelete from acting on data from an earlier delete.
         Me.solidsKeysDeleted = Nothing
         Me.solidBodyTagsDeleted = Nothing
      End If
   End Sub
   Private Sub group_AfterDelete()
      If Me.solidsKeysDeleted?.Any AndAlso Me.solidsControl IsNot Nothing AndAlso Me.solidsControl.SolidEntitiesData IsNot Nothing Then
         ' Bodies are dropped by tag from the control's data, then the view is refreshed by the
         ' recorded keys.
         Me.solidBodyTagsDeleted.ForEach(Sub(tag As Integer)
                                            Me.solidsControl.SolidEntitiesData.SolidBodiesData.Remove(tag)
                                         End Sub)
         Me.solidsControl.Refresh(Me.solidsKeysDeleted)
      End If
   End Sub
   ''' <summary>
   ''' Events are ignored while the control asks for it or while a solid modeler command runs.
   ''' </summary>
   Private Function IgnoreGraphicsCollectionEvents() As Boolean
      Return (Me.solidsControl IsNot Nothing AndAlso Me.solidsControl.IgnoreGraphicsCollectionEvents) _
         OrElse Me.solidModelerCommandActive
   End Function
   ''' <summary>
   ''' Upgrade copies values from an earlier settings store once, after which NeedUpgrade is cleared
   ''' and saved so the copy is not repeated.
   ''' </summary>
   Private Sub UpgradeSettings()
      With My.Settings
         If .NeedUpgrade Then
            .Upgrade()
            .NeedUpgrade = False
            .PreviousLanguage = Nothing
            .Save()
         End If
      End With
   End Sub
End Class
End Namespace
