Partial Class LayerOrganizer

    ''' <summary>Gives the layers their new order and visibility, and closes.</summary>
    Private Sub Apply_Click(sender As Object, e As EventArgs)
        UpdateLayers()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
