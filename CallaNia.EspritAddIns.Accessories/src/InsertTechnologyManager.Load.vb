Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Class InsertTechnologyManager

    ''' <summary>
    ''' Opened, the window follows the active document and offers the kinds of insertion; choosing
    ''' one lists the operations that have it.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        document = EspritManager.Document
        dataGridManager = New DataGridViewManager(dgvInsertions, "F6")
        formManager = New FormManager(Me, My.Settings, True)
        GetSettings()
        cboOperation.DisplayMember = "Value"
        cboOperation.ValueMember = "Key"
        cboInsertionType.DisplayMember = "Value"
        cboInsertionType.ValueMember = "Key"
        cboInsertionType.DataSource = InsertionTypeDescriptions.ToList()
    End Sub

End Class
