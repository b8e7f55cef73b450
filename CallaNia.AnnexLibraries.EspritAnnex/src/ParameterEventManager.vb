
''' <summary>
''' Events could not be added to and removed from Parameter Collections because the Parameters are recreated when requesting the collection from ESPRIT (Parameters is not a static collection).
''' Therefore, this ParameterEventManager keeps references to added Parameters, so that their events can be removed.
''' </summary>
Public Class ParameterEventManager

    ''' <summary>
    ''' Managers are keyed by ClCode rather than by object, so a Parameter fetched again from ESPRIT
    ''' with the same ClCode finds the manager that holds the original instance and delegate.
    ''' </summary>
    Private ReadOnly OnModifyManagers As New Dictionary(Of Integer, ParameterOnModifyManager)

    Public Sub AddOnModifyHandler(ByVal parameter As EspritTechnology.Parameter _
                            , ByVal OnModifyEventHandler As EspritTechnology._IParameterEvents_OnModifyEventHandler)
        If parameter IsNot Nothing Then
            Dim OnModifyManager As ParameterOnModifyManager = Nothing
            ' For a ClCode that is already registered, the handler passed in here is not stored;
            ' the delegate kept from the first registration is attached again.
            If OnModifyManagers.TryGetValue(parameter.ClCode, OnModifyManager) = False Then
                OnModifyManager = New ParameterOnModifyManager(parameter, OnModifyEventHandler)
                OnModifyManagers.Add(parameter.ClCode, OnModifyManager)
            Else
                OnModifyManager.AddOnModifyHandler()
            End If
        End If
    End Sub

    Public Function OnModifyEventHandlerAdded(ByVal parameter As EspritTechnology.Parameter) As Boolean
        Dim OnModifyManager As ParameterOnModifyManager = Nothing
        ' Returns False both when the ClCode was never registered and when its handler is
        ' currently detached.
        Return OnModifyManagers.TryGetValue(parameter.ClCode, OnModifyManager) = True AndAlso OnModifyManager.OnModifyHandlerAdded
    End Function

    Public Sub RemoveAll()
        ' Handlers are detached but managers stay in the dictionary, so a later AddOnModifyHandler
        ' for the same ClCode re-attaches the stored delegate.
        Dim Managers = OnModifyManagers.Values.ToList
        Managers.ForEach(Sub(item)
                             item.RemoveOnModifyHandler()
                         End Sub)
    End Sub

    Public Sub RemoveOnModifyHandler(ByVal parameter As EspritTechnology.Parameter)
        If parameter IsNot Nothing Then
            Dim OnModifyManager As ParameterOnModifyManager = Nothing
            If OnModifyManagers.TryGetValue(parameter.ClCode, OnModifyManager) = True Then
                OnModifyManager.RemoveOnModifyHandler()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tries to set a Value without triggering events. Must be followed by SetValue of correct Type.
    ''' </summary>
    ''' <returns>True if SetValue succeeds, otherwise false.</returns>
    Public Function TrySetValue(ByVal parameter As EspritTechnology.Parameter, ByVal newValue As Object) As Boolean
        If parameter Is Nothing Then
            Return False
        End If
        Dim OnModifyManager As ParameterOnModifyManager = Nothing
        Dim WasAdded As Boolean = False
        ' The handler is detached first so that assigning Value does not raise OnModify into this
        ' manager's handler.
        If OnModifyManagers.TryGetValue(parameter.ClCode, OnModifyManager) Then
            ' The prior state is recorded so that the handler is re-attached only if it was
            ' attached before the call.
            WasAdded = OnModifyManager.OnModifyHandlerAdded
            OnModifyManager.RemoveOnModifyHandler()
        End If
        Dim Result As Boolean = False
        Try
            parameter.Value = newValue
            Result = True
        Catch ex As Exception
        End Try
        If OnModifyManager IsNot Nothing AndAlso WasAdded Then
            OnModifyManager.AddOnModifyHandler()
        End If
        Return Result
    End Function

    ''' <returns>True if SetValue succeeds and returnConfirmedValue equals newValue, otherwise false.</returns>
    Public Function TrySetValue(ByVal parameter As EspritTechnology.Parameter, ByVal newValue As Double, ByRef returnConfirmedValue As Double) As Boolean
        If TrySetValue(parameter, newValue) Then
            ' The value is read back because the parameter may keep something other than what was
            ' assigned. For example, assigning 2.5 and reading back 2.0 leaves 2.0 in
            ' returnConfirmedValue and returns False. The comparison is exact Double equality.
            returnConfirmedValue = CDbl(parameter.Value)
            Return returnConfirmedValue = newValue
        End If
    End Function

    ''' <returns>True if SetValue succeeds and returnConfirmedValue equals newValue, otherwise false.</returns>
    Public Function TrySetValue(ByVal parameter As EspritTechnology.Parameter, ByVal newValue As Integer, ByRef returnConfirmedValue As Integer) As Boolean
        ' newValue is boxed as Integer and passed to the Object overload, so the same detach, set
        ' and re-attach sequence applies.
        If TrySetValue(parameter, newValue) Then
            returnConfirmedValue = CInt(parameter.Value)
            Return returnConfirmedValue = newValue
        End If
    End Function

    ''' <summary>
    ''' Holds one Parameter instance and one delegate together, because RemoveHandler needs that
    ''' same pair to detach what AddHandler attached.
    ''' </summary>
    Private Class ParameterOnModifyManager
        Public Sub New(ByVal parameter As EspritTechnology.Parameter _
                            , ByVal OnModifyEventHandler As EspritTechnology._IParameterEvents_OnModifyEventHandler)
            _Parameter = parameter
            _OnModifyEventHandler = OnModifyEventHandler
            ' Construction attaches the handler at once, so a new manager always starts with
            ' OnModifyHandlerAdded True.
            AddOnModifyHandler()
        End Sub
        Public Sub AddOnModifyHandler()
            ' The flag keeps AddHandler from running twice, which would attach the delegate twice
            ' and make it fire twice per modification.
            If Not _OnModifyHandlerAdded Then
                AddHandler Parameter.OnModify, _OnModifyEventHandler
                _OnModifyHandlerAdded = True
            End If
        End Sub
        Public Sub RemoveOnModifyHandler()
            ' The flag makes repeated removals harmless, such as RemoveAll followed by
            ' RemoveOnModifyHandler.
            If _OnModifyHandlerAdded Then
                RemoveHandler Parameter.OnModify, _OnModifyEventHandler
                _OnModifyHandlerAdded = False
            End If
        End Sub
        Private _Parameter As EspritTechnology.Parameter
        Public ReadOnly Property Parameter As EspritTechnology.Parameter
            Get
                Return _Parameter
            End Get
        End Property
        Private _OnModifyEventHandler As EspritTechnology._IParameterEvents_OnModifyEventHandler
        Public ReadOnly Property OnModifyEventHandler As EspritTechnology._IParameterEvents_OnModifyEventHandler
            Get
                Return _OnModifyEventHandler
            End Get
        End Property
        ''' <summary>
        ''' This flag tracks only attachments made through this manager, and TrySetValue and
        ''' OnModifyEventHandlerAdded rely on it.
        ''' </summary>
        Private _OnModifyHandlerAdded As Boolean
        Public ReadOnly Property OnModifyHandlerAdded As Boolean
            Get
                Return _OnModifyHandlerAdded
            End Get
        End Property
    End Class

End Class
