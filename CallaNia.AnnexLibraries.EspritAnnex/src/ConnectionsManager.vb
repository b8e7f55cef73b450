Option Explicit On
Option Infer On
Option Strict On

Imports CallaNia.AnnexLibraries.EspritAnnex.EspritManager

''' <summary>Esprit Add-Ins call ConnectionsManager's Add and Remove
''' methods to keep track of each Add-In's connection status.</summary>
''' <remarks>
''' <para>Add is called by Esprit Add-Ins when they connect, and Remove
''' is called by Esprit Add-Ins when they disconnect.</para>
''' </remarks>
''' <seealso href="GLOBALS_TOPIC_ESPRIT_IEDM_LINK">Related COM article from 
''' the Esprit v2026 API Guide</seealso>
Public NotInheritable Class ConnectionsManager
   Implements IDisposable

#Region " Fields "

   ''' <summary>Holds a reference to each connected Add-In, so that their
   ''' respective OnDisconnection method may be called during Esprit shutdown.
   ''' </summary>
   Private Shared ReadOnly connectedAddIns As New _
                  Dictionary(Of String, IConnectionManager)

   ''' <summary>
   ''' Keeps every connection that was replaced by a reconnect or removed by Remove, so
   ''' FinalReleaseComObjects can still dispose it after it leaves connectedAddIns.
   ''' </summary>
   Private Shared ReadOnly disconnectedAddIns As New List(Of IConnectionManager)

   ''' <summary>
   ''' Overwritten by every Remove call that finds a name: True only when the latest disconnectMode
   ''' was 0.
   ''' </summary>
   Private Shared espritIsShuttingDown As Boolean
   Private Shared _ConnectionCount As Integer

   Private disposedValue As Boolean

#End Region ' "Fields "

   ''' <summary>
   ''' Returns True only when no add-in with the same Name was connected. A reconnect under an
   ''' existing Name swaps in the new connection without changing the count and returns False.
   ''' </summary>
   Friend Shared Function Add(ByVal connection As IConnectionManager,
                              ByVal espritApplication As Esprit.Application) As Boolean
      Dim isFirstConnection As Boolean = False
      Dim espritAddIn As IEspritAddIn = connection.EspritAddIn
      Dim key As String = espritAddIn.Name
      Dim outputWindowTraceLevel As TraceLevel = espritAddIn.OutputWindowTraceLevel
      Dim disconnectedAddIn As IConnectionManager = Nothing

      With connectedAddIns
         ' Add-ins are keyed by Name, so two add-ins sharing a Name count as one connection.
         If Not .TryGetValue(key, disconnectedAddIn) Then
            _ConnectionCount += 1

            ' Runs each time the count rises from 0 to 1, so it can run again if all add-ins
            ' disconnect and one reconnects.
            If _ConnectionCount = 1 Then
               EspritAnnexManager.GetEspritAnnexManager(espritApplication)

               OutputWindowUtilities.WriteTrace(TraceLevel.Info,
                                                "AnnexLibraries ConnectionsManager initialized; TraceLevel = " &
                                                My.Settings.OutputWindowTraceLevel.ToString, Nothing)
            End If

            isFirstConnection = True

         Else
            ' The old connection is kept for disposal at shutdown and is not disposed here.
            disconnectedAddIns.Add(disconnectedAddIn)
            .Remove(key)

         End If
         .Add(key, connection)
      End With

      ' Written when either the add-in's own level or the shared level is Info or Verbose.
      If outputWindowTraceLevel >= TraceLevel.Info OrElse
         OutputWindowUtilities.TraceLevel >= TraceLevel.Info Then
         ' The prefix is the count after this Add, e.g. "(2) " when a second distinct add-in
         ' connects.
         OutputWindowUtilities.WriteLine(
            "(" & ConnectionCount & ") " & key & " has connected; FriendlyName = " &
            espritAddIn.FriendlyName & "; TraceLevel = " & outputWindowTraceLevel.ToString)
      End If

      espritAddIn = Nothing

      Return isFirstConnection
   End Function

   ''' <remarks>This is somewhat convoluted; it's an effort to handle both the
   ''' situation in which Esprit is shutting down, and each individual Add-In
   ''' has been disconnected by Esprit.</remarks>
   Friend Shared Sub Remove(ByVal connection As IConnectionManager,
                            ByVal disconnectMode As Integer)
      ' A null connection, add-in or Name returns at once, leaving the count and the shutdown flag
      ' unchanged.
      Dim addInName As String = connection?.EspritAddIn?.Name

      If addInName IsNot Nothing Then
         Dim disconnectedAddIn As IConnectionManager = Nothing

         With connectedAddIns
            ' An unknown Name leaves the count unchanged, but the shutdown flag below is still
            ' updated.
            If .TryGetValue(addInName, disconnectedAddIn) Then
               _ConnectionCount -= 1
               disconnectedAddIns.Add(disconnectedAddIn)
               .Remove(addInName)

               ' No message is written for mode 0, the mode that marks Esprit as shutting down.
               If disconnectMode <> 0 Then
                  With connection.EspritAddIn
                     If .OutputWindowTraceLevel >= TraceLevel.Info OrElse
                        OutputWindowUtilities.TraceLevel >= TraceLevel.Info Then
                        OutputWindowUtilities.WriteLine(
                           addInName & " has disconnected; FriendlyName = " &
                           .FriendlyName & "; remaining ConnectionCount = " & _ConnectionCount)
                     End If
                  End With
               End If
            End If

            espritIsShuttingDown = (disconnectMode = 0)

         End With
      End If
   End Sub

   ''' <summary>
   ''' ConnectionCount initializes when the first Esprit Add-In calls the Add method, and
   ''' terminates when the last connected Add-In calls the Remove method to disconnect.
   ''' </summary>
   Public Shared ReadOnly Property ConnectionCount As Integer
      Get
         Return _ConnectionCount
      End Get
   End Property

   ''' <summary>
   ''' Esprit shutdown entails two successive phases: a series of BeforeDocumentClose
   ''' events for each open document, immediately after the BeforeQuit Event, and an
   ''' AfterDocumentClose Event, for each open document, as soon as the document has
   ''' successfully closed and Esprit shutdown (disconnection) is complete. Therefore, the
   ''' second time that ConnectionCount is zero is the last step in classic COM shutdown.
   ''' </summary>
   Public ReadOnly Property ShutdownFinished As Boolean
      Get
         ' True only after a mode-0 Remove has brought the count to zero. A later Remove with a
         ' nonzero mode makes it False again.
         Return espritIsShuttingDown AndAlso _ConnectionCount = 0
      End Get
   End Property

#Region " IDisposable implementation "

   ''' <summary>
   ''' If ShutdownFinished is still False, this only marks the instance disposed, and any later
   ''' Dispose call releases nothing.
   ''' </summary>
   Protected Sub Dispose(ByVal disposing As Boolean)
      If Not disposedValue AndAlso ShutdownFinished Then
         FinalReleaseComObjects()
      End If

      disposedValue = True
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      Dispose(True)

      GC.SuppressFinalize(Me)
   End Sub

#End Region ' IDisposable implementation 

   ''' <summary>
   ''' Order: shared geometry and feature objects first, then connected and replaced add-ins, then
   ''' the EspritAnnexManager objects. An exception is swallowed and skips every step after it.
   ''' </summary>
   Private Shared Sub FinalReleaseComObjects()
      Try
         ComGeometryUtilities.FinalReleaseComObjects()
         FeatureUtilities.FinalReleaseComObjects()

         For Each connectedAddIn In connectedAddIns.Values
            connectedAddIn.Dispose()
         Next

         For Each disconnectedAddIn In disconnectedAddIns
            disconnectedAddIn.Dispose()
         Next

         EspritAnnexManager.FinalReleaseComObjects()

      Catch disposeOrReleaseComObjectFailure As Exception
      End Try
   End Sub

End Class
