Namespace CallaNia.EspritAddIns.SolidProperties
Partial Public Class AddInManager

   Friend Sub New(espritApplication As Esprit.Application)
      Me.espritApplication = espritApplication
      ' Settings are upgraded before the options are read from them.
      UpgradeSettings()
      OptionsDialog.LoadSolidPropertyOptions()
   End Sub

   ''' <summary>
   ''' Unhooks the document and pane events. When the add-in is unloaded while the host goes on,
   ''' the pane is emptied as on a document close; on host shutdown the pane goes with the host.
   ''' </summary>
   Friend Sub Disconnect(applicationShutdown As Boolean)
      RemoveHandlers()
      RemoveHandlerOnPaneNotifyChange()
      If Not applicationShutdown AndAlso Me.solidsControl IsNot Nothing Then
         Me.solidsControl.HideSolidsTab(True)
         CallaNia.AnnexLibraries.EspritAnnex.PaneUtilities.ResetControl(Me.solidsPane)
      End If
      Me.solidsControl = Nothing
      _Document = Nothing
      _GraphicsCollection = Nothing
      Me.group = Nothing
   End Sub

   Private Sub AddHandlers()
      AddHandler Me.espritApplication.BeforeDocumentClose, AddressOf _Document_BeforeDocumentClose
      AddHandler _GraphicsCollection.OnCreate, AddressOf _GraphicsCollection_OnCreate
      AddHandler _GraphicsCollection.OnDelete, AddressOf _GraphicsCollection_OnDelete
      AddHandler _GraphicsCollection.OnModify, AddressOf _GraphicsCollection_OnModify
      AddHandler Me.group.BeforeDelete, AddressOf group_BeforeDelete
      AddHandler Me.group.AfterDelete, AddressOf group_AfterDelete
      AddHandlerOnPaneNotifyChange()
   End Sub

   ''' <summary>Safe to call when the handlers are not attached.</summary>
   Private Sub RemoveHandlers()
      RemoveHandler Me.espritApplication.BeforeDocumentClose, AddressOf _Document_BeforeDocumentClose
      If _GraphicsCollection IsNot Nothing Then
         RemoveHandler _GraphicsCollection.OnCreate, AddressOf _GraphicsCollection_OnCreate
         RemoveHandler _GraphicsCollection.OnDelete, AddressOf _GraphicsCollection_OnDelete
         RemoveHandler _GraphicsCollection.OnModify, AddressOf _GraphicsCollection_OnModify
      End If
      If Me.group IsNot Nothing Then
         RemoveHandler Me.group.BeforeDelete, AddressOf group_BeforeDelete
         RemoveHandler Me.group.AfterDelete, AddressOf group_AfterDelete
      End If
   End Sub

   Private Sub AddHandlerOnPaneNotifyChange()
      If Not OnPaneNotifyChangeHandlerAdded Then
         AddHandler Me.espritApplication.OnPaneNotifyChange, AddressOf espritApplication_OnPaneNotifyChange
         OnPaneNotifyChangeHandlerAdded = True
      End If
   End Sub

   Private Sub RemoveHandlerOnPaneNotifyChange()
      If OnPaneNotifyChangeHandlerAdded Then
         RemoveHandler Me.espritApplication.OnPaneNotifyChange, AddressOf espritApplication_OnPaneNotifyChange
         OnPaneNotifyChangeHandlerAdded = False
      End If
   End Sub

End Class
End Namespace
