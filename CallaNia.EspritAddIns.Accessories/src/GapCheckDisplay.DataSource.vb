Partial Class GapCheckDisplay

    ''' <summary>Shows the gaps found in the grid.</summary>
    Private Sub SetDataSource()
        dgvGaps.DataSource = gaps
    End Sub

End Class
