' Pairs a property name with its order so that a list of pairs sorts by order, then by name.
Namespace TypeConverters

    Public Class PropertyOrderPair
        Implements IComparable

        Private ReadOnly order As Integer
        Private _Name As String

        Public ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property

        Public Sub New(ByVal name As String, ByVal order As Integer)
            Me.order = order
            _Name = name
        End Sub

        Public Function CompareTo(ByVal other As Object) As Integer Implements IComparable.CompareTo
            Dim otherPair As PropertyOrderPair = TryCast(other, PropertyOrderPair)
            ' Anything that isn't a PropertyOrderPair sorts before this one. Equal orders fall
            ' back to a culture-sensitive name comparison, so ("B",1) against ("A",1) returns a
            ' positive number.
            If otherPair Is Nothing OrElse otherPair.order < order Then
                Return 1
            ElseIf otherPair.order > order Then
                Return -1
            Else
                Return String.Compare(_Name, otherPair.Name)
            End If
        End Function

    End Class

End Namespace
