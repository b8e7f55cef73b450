Imports EspritConstants

''' <summary>The technology types of the host, as lists.</summary>
Public Class TechnologyTypeUtilities

    ''' <summary>Every technology type of the host.</summary>
    Public Shared ReadOnly Property TechnologyTypes As List(Of espTechnologyType)
        Get
            Return [Enum].GetValues(GetType(espTechnologyType)).Cast(Of espTechnologyType).ToList
        End Get
    End Property

    ''' <summary>
    ''' The technology types that a user can create operations from: all but the host's own
    ''' inner technologies (named espTech...).
    ''' </summary>
    Public Shared ReadOnly Property TechnologyTypesCreatable As List(Of espTechnologyType)
        Get
            Return TechnologyTypes.Where(Function(item) IsCreatable(item)).ToList
        End Get
    End Property

    Public Shared Function IsCreatable(technologyType As espTechnologyType) As Boolean
        Return Not technologyType.ToString.StartsWith("espTech", StringComparison.Ordinal)
    End Function

    ''' <summary>The custom cycle and custom operation technologies.</summary>
    Public Shared Function IsCustomCycle(technologyType As espTechnologyType) As Boolean
        Return technologyType = espTechnologyType.espCustomCycleOperationTechnology OrElse technologyType = espTechnologyType.espCustomOperationTechnology
    End Function

    ''' <summary>True when the list holds types and all of them are custom cycles.</summary>
    Public Shared Function ContainsOnlyCustomCycles(technologyTypes As IEnumerable(Of espTechnologyType)) As Boolean
        Return technologyTypes.Any AndAlso technologyTypes.All(Function(item) IsCustomCycle(item))
    End Function

End Class
