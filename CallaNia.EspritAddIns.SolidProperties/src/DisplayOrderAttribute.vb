Namespace CallaNia.EspritAddIns.SolidProperties

    ''' <summary>The place of a property among its siblings in a grid, lowest first.</summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public NotInheritable Class DisplayOrderAttribute
        Inherits Attribute

        Public Sub New(order As Integer)
            Me.Order = order
        End Sub

        Public ReadOnly Property Order As Integer

    End Class

End Namespace
