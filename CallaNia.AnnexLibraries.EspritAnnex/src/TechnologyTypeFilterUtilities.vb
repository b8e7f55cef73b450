Imports EspritConstants

''' <summary>
''' Picks technology types from a list, by the kinds of a TechnologyTypeFilter or by text. The kind
''' of a type is read from its name: espEDM... (the part setup is the master, the others its
''' subordinates), espLatheMillMold..., espLatheMill..., espLathe..., espMillMold..., espMill...;
''' tools are the types whose name is also a tool type's.
''' </summary>
Public Class TechnologyTypeFilterUtilities

    ''' <summary>The types of the list whose name holds the text, in any case.</summary>
    Public Shared Function GetTechnologyTypes(filter As String, technologyTypes As List(Of espTechnologyType)) As List(Of espTechnologyType)
        If String.IsNullOrEmpty(filter) Then Return technologyTypes.ToList
        Return technologyTypes.Where(Function(item) item.ToString.IndexOf(filter, StringComparison.OrdinalIgnoreCase) >= 0).ToList
    End Function

    ''' <summary>
    ''' All gives the whole list, Createable the types a user can create; any other filter gives
    ''' the types whose kind is one of its bits.
    ''' </summary>
    Public Shared Function GetTechnologyTypes(filter As TechnologyTypeFilter, technologyTypes As List(Of espTechnologyType)) As List(Of espTechnologyType)
        Select Case filter
            Case TechnologyTypeFilter.All
                Return technologyTypes.ToList
            Case TechnologyTypeFilter.Createable
                Return technologyTypes.Where(Function(item) TechnologyTypeUtilities.IsCreatable(item)).ToList
            Case Else
                Return technologyTypes.Where(Function(item) (GetFilter(item) And filter) <> 0).ToList
        End Select
    End Function

    ''' <summary>The kinds of one technology type, as filter bits.</summary>
    Public Shared Function GetFilter(technologyType As espTechnologyType) As TechnologyTypeFilter
        Dim name As String = technologyType.ToString
        Dim kind As TechnologyTypeFilter
        If TechnologyTypeUtilities.IsCustomCycle(technologyType) Then
            kind = TechnologyTypeFilter.CustomCycles
        ElseIf [Enum].IsDefined(GetType(espToolType), name) Then
            If name.Contains("Custom") Then
                kind = TechnologyTypeFilter.CustomTools
            ElseIf name.StartsWith("espLathe") Then
                kind = TechnologyTypeFilter.LatheTools
            Else
                kind = TechnologyTypeFilter.MillTools
            End If
        ElseIf name.StartsWith("espEDM") Then
            kind = If(name.EndsWith("PartSetup"), TechnologyTypeFilter.EdmMaster, TechnologyTypeFilter.EdmSubordinate)
        ElseIf name.StartsWith("espLatheMillMold") Then
            kind = TechnologyTypeFilter.LatheMoldOperations
        ElseIf name.StartsWith("espLatheMill") Then
            kind = TechnologyTypeFilter.LatheMillOperations
        ElseIf name.StartsWith("espLathe") Then
            kind = TechnologyTypeFilter.LatheTurningOperations
        ElseIf name.StartsWith("espMillMold") Then
            kind = TechnologyTypeFilter.MillMoldOperations
        ElseIf name.StartsWith("espMill") Then
            kind = TechnologyTypeFilter.MillOperations
        End If
        If Not TechnologyTypeUtilities.IsCreatable(technologyType) Then kind = kind Or TechnologyTypeFilter.NotCreateable
        Return kind
    End Function

End Class
