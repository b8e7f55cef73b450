Imports EspritConstants

Partial Public Class TechnologyParameterData

    ''' <summary>A parameter of the technology of an operation, with where it comes from.</summary>
    Public Sub New(parameter As EspritTechnology.Parameter, technologyName As String, technologyDescription As String,
                   technologyType As Object, operationIndex As Integer, operation As Esprit.PartOperation)
        Me.New(parameter)
        _TechnologyClassName = technologyName
        _TechnologyDescription = technologyDescription
        _TechnologyType = CType(technologyType, espTechnologyType)
        _OperationIndex = operationIndex
        If operation IsNot Nothing Then
            _OperationKey = operation.Key
            _OperationName = operation.Name
        End If
    End Sub

    ''' <summary>Writes an edited expression into the parameter; True when it was written.</summary>
    Public Function UpdateExpression() As Boolean
        If Not _NeedsUpdate Then Return False
        parameter.Expression = _Expression
        _NeedsUpdate = False
        Return True
    End Function

End Class
