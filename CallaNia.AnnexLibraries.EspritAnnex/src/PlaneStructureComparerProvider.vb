Imports Esprit

''' <summary>
''' Compares plane structures (origin and U, V, W axes) value by value within the system
''' tolerance.
''' </summary>
<HideModuleName()>
Public Module PlaneStructureComparerProvider

    Public ReadOnly Property PlaneStructureComparer As IEqualityComparer(Of ESPPLANE) = New PlaneStructureComparerClass

    Private Class PlaneStructureComparerClass
        Implements IEqualityComparer(Of ESPPLANE)

        Private Shared Function Values(plane As ESPPLANE) As Double()
            With plane
                Return {.X, .Y, .Z, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz, .Wx, .Wy, .Wz}
            End With
        End Function

        Public Overloads Function Equals(x As ESPPLANE, y As ESPPLANE) As Boolean Implements IEqualityComparer(Of ESPPLANE).Equals
            Return Values(x).Zip(Values(y), Function(a, b) SystemToleranceProvider.EqualWithinTolerance(a, b)).All(Function(equal) equal)
        End Function

        ''' <summary>Equal planes within the tolerance may differ in their values, so all share one code.</summary>
        Public Overloads Function GetHashCode(plane As ESPPLANE) As Integer Implements IEqualityComparer(Of ESPPLANE).GetHashCode
            Return 0
        End Function
    End Class

End Module
