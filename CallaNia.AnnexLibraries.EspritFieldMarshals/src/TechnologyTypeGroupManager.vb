' Tracks which technology types belong to which named group, keeping every type in at most one
' group and offering the rest as an available list for binding. Groups are keyed by name, and
' assigning the dictionary rebuilds both the type-to-group map and the available list from the
' pool. Add and remove calls then keep the group lists, the map and the available list in step.
' For data-contract serialization only the group list is written, and the dictionary is rebuilt
' from it after reading.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class TechnologyTypeGroupManager(Of T As ITechnologyTypeGroup)

    ''' <summary>
    ''' Holds the groups read during deserialization until OnDeserialized turns them into the
    ''' dictionary; it is not kept in step afterwards.
    ''' </summary>
    Private _GroupList As List(Of T)
    Private _Groups As Dictionary(Of String, T)

    ''' <summary>
    ''' Maps each assigned technology type to the group that owns it.
    ''' </summary>
    Private _AssignedTechnologyTypes As Dictionary(Of EspritConstants.espTechnologyType, ITechnologyTypeGroup)
    Private _AvailableTechnologyTypesPool As List(Of EspritConstants.espTechnologyType)
    ''' <summary>
    ''' The pool minus the assigned types. BindingList wraps the list it is given rather than
    ''' copying it, so removals here change that pool list too.
    ''' </summary>
    Private _AvailableTechnologyTypes As BindingList(Of EspritConstants.espTechnologyType)

    ''' <summary>
    ''' Setting the pool also builds the available list before any group is assigned.
    ''' </summary>
    Public Sub New(Optional availablePool As List(Of espTechnologyType) = Nothing)
        If availablePool Is Nothing Then
            AvailableTechnologyTypesPool = TechnologyTypeUtilities.TechnologyTypesCreatable
        Else
            AvailableTechnologyTypesPool = availablePool
        End If
    End Sub

    ''' <summary>
    ''' Written in place of the dictionary. On reading, only _GroupList is set, because the map and
    ''' the available list can't be rebuilt until every group is present; OnDeserialized does that
    ''' step.
    ''' </summary>
    <DataMember(Name:="TechnologyGroups")>
    Private Property GroupList As List(Of T)
        Get
            Return Groups.Values.ToList
        End Get
        Set(value As List(Of T))
            _GroupList = value
        End Set
    End Property

    Public Property Groups() As Dictionary(Of String, T)
        Get
            If _Groups Is Nothing Then _Groups = New Dictionary(Of String, T)
            Return _Groups
        End Get
        Set(value As Dictionary(Of String, T))
            _Groups = value
            ' Deserialization skips the constructor, so the pool can be unset here; the creatable
            ' types are used instead.
            If _AvailableTechnologyTypesPool Is Nothing Then AvailableTechnologyTypesPool = TechnologyTypeUtilities.TechnologyTypesCreatable
            _AssignedTechnologyTypes = New Dictionary(Of EspritConstants.espTechnologyType, ITechnologyTypeGroup)
            ' Starts from the full pool, then strips each type found in a group. For example, pool
            ' {A,B,C} with groups X{A} and Y{C} gives the map {A:X, C:Y} and the available list
            ' {B}. A type listed in two groups makes the dictionary Add throw ArgumentException.
            _AvailableTechnologyTypes = New BindingList(Of EspritConstants.espTechnologyType)(_AvailableTechnologyTypesPool)
            For Each group In _Groups.Values
                For Each technologyType In group.TechnologyTypes
                    _AssignedTechnologyTypes.Add(technologyType, group)
                    _AvailableTechnologyTypes.Remove(technologyType)
                Next
            Next
        End Set
    End Property

    ''' <summary>
    ''' Returns the group already stored under the name; otherwise it returns a new
    ''' TechnologyTypeGroup with that name without storing it in Groups.
    ''' </summary>
    Public Overridable Function AddGroup(ByVal name As String) As ITechnologyTypeGroup
        Dim groupsByName = Me.Groups()
        If groupsByName.ContainsKey(name) Then Return groupsByName.Item(name)
        Return New TechnologyTypeGroup With {.Name = name}
    End Function

    ''' <summary>
    ''' Moves a type into a group, and does nothing if the group already has it. If another group
    ''' owned the type, that group loses it and the map points to the new owner; the available list
    ''' is left alone because the type was already taken. Otherwise the type leaves the available
    ''' list.
    ''' </summary>
    Private Sub AddTechnologyType(ByVal group As ITechnologyTypeGroup, ByVal technologyType As EspritConstants.espTechnologyType)
        Dim technologyTypes = group.TechnologyTypes
        If (technologyTypes.Contains(technologyType)) Then
            Return
        End If

        technologyTypes.Add(technologyType)

        With AssignedTechnologyTypes
            Dim currentOwner As ITechnologyTypeGroup = Nothing
            If .TryGetValue(technologyType, currentOwner) Then
                currentOwner.TechnologyTypes.Remove(technologyType)
                .Item(technologyType) = group
            Else
                .Add(technologyType, group)
                _AvailableTechnologyTypes.Remove(technologyType)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Applies AddTechnologyType in list order, so a type repeated in the list is added only once.
    ''' </summary>
    Public Sub AddTechnologyTypes(ByVal group As ITechnologyTypeGroup, ByVal technologyTypes As List(Of EspritConstants.espTechnologyType))
        For Each technologyType In technologyTypes
            AddTechnologyType(group, technologyType)
        Next technologyType
    End Sub

    Public ReadOnly Property AssignedTechnologyTypes() As Dictionary(Of EspritConstants.espTechnologyType, ITechnologyTypeGroup)
        Get
            If _AssignedTechnologyTypes Is Nothing Then _AssignedTechnologyTypes = New Dictionary(Of EspritConstants.espTechnologyType, ITechnologyTypeGroup)
            Return _AssignedTechnologyTypes
        End Get
    End Property

    Public WriteOnly Property AvailableTechnologyTypesPool() As List(Of EspritConstants.espTechnologyType)
        Set(value As List(Of EspritConstants.espTechnologyType))
            If value Is Nothing Then Return
            _AvailableTechnologyTypesPool = value
            _AvailableTechnologyTypes = New BindingList(Of EspritConstants.espTechnologyType)(_AvailableTechnologyTypesPool)
        End Set
    End Property

    Public ReadOnly Property AvailableTechnologyTypes() As BindingList(Of EspritConstants.espTechnologyType)
        Get
            Return _AvailableTechnologyTypes
        End Get
    End Property

    ''' <summary>
    ''' The filtered views are new lists built from a snapshot, so editing them doesn't change the
    ''' manager's available list.
    ''' </summary>
    Public ReadOnly Property AvailableTechnologyTypes(ByVal filter As String) As BindingList(Of EspritConstants.espTechnologyType)
        Get
            Return New BindingList(Of EspritConstants.espTechnologyType)(TechnologyTypeFilterUtilities.GetTechnologyTypes(filter, _AvailableTechnologyTypes.ToList))
        End Get
    End Property

    Public ReadOnly Property AvailableTechnologyTypes(ByVal filter As TechnologyTypeFilter) As BindingList(Of EspritConstants.espTechnologyType)
        Get
            Return New BindingList(Of EspritConstants.espTechnologyType)(TechnologyTypeFilterUtilities.GetTechnologyTypes(filter, _AvailableTechnologyTypes.ToList))
        End Get
    End Property

    ''' <summary>
    ''' Narrows by the filter object first, then applies the string filter to that result.
    ''' </summary>
    Public ReadOnly Property AvailableTechnologyTypes(ByVal filter1 As TechnologyTypeFilter, ByVal filter2 As String) As BindingList(Of EspritConstants.espTechnologyType)
        Get
            Dim filter1Output = TechnologyTypeFilterUtilities.GetTechnologyTypes(filter1, _AvailableTechnologyTypes.ToList)
            Return New BindingList(Of EspritConstants.espTechnologyType)(TechnologyTypeFilterUtilities.GetTechnologyTypes(filter2, filter1Output))
        End Get
    End Property

    Public Sub RemoveGroup(ByVal group As ITechnologyTypeGroup)
        ' Passes a copy because RemoveTechnologyType shrinks group.TechnologyTypes while the loop
        ' runs. The group is then dropped by name.
        RemoveTechnologyTypes(group, group.TechnologyTypes.ToList)
        Groups.Remove(group.Name)
    End Sub

    ''' <summary>
    ''' Releases a type: drops its owner entry, takes it out of the group and appends it to the
    ''' available list.
    ''' </summary>
    Private Sub RemoveTechnologyType(ByVal group As ITechnologyTypeGroup, ByVal technologyType As EspritConstants.espTechnologyType)
        AssignedTechnologyTypes.Remove(technologyType)
        group.TechnologyTypes.Remove(technologyType)
        _AvailableTechnologyTypes.Add(technologyType)
    End Sub

    Public Sub RemoveTechnologyTypes(ByVal group As ITechnologyTypeGroup, ByVal technologyTypes As List(Of EspritConstants.espTechnologyType))
        For Each technologyType In technologyTypes
            RemoveTechnologyType(group, technologyType)
        Next technologyType
    End Sub

    <OnDeserialized()>
    Protected Sub OnDeserialized(ByVal streamingContext As StreamingContext)
        ' Keys the groups by name, so two groups with the same name make ToDictionary throw. Going
        ' through the Groups setter rebuilds the assignment map and the available list.
        Groups = _GroupList.ToDictionary(Function(entry) entry.Name)
    End Sub

End Class
