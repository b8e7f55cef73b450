Partial Class SubFeatureDialog

    ''' <summary>
    ''' Both helpers skip a Nothing group, and adding twice without a removal attaches group_OnAdd
    ''' twice.
    ''' </summary>
    Private Sub AddHandler_Group_OnChanged()
        If group IsNot Nothing Then AddHandler group.OnAdd, AddressOf group_OnAdd
    End Sub

    Private Sub RemoveHandler_Group_OnChanged()
        If group IsNot Nothing Then RemoveHandler group.OnAdd, AddressOf group_OnAdd
    End Sub

    ''' <summary>
    ''' The added objects and digitized info are ignored.
    ''' </summary>
    Private Sub group_OnAdd(ByRef objects As Array, digitizedInfo As Object)
        group_OnChanged()
    End Sub

End Class
