''' <summary>
''' Dialog for editing geometry elements: a grid of element items, element and type pickers, and a
''' property grid for details.
''' </summary>
Public Class DataGridDisplay

    Private dataGridManager As AnnexLibraries.UtilityAnnex.DataGridViewManager
    Private formManager As AnnexLibraries.UtilityAnnex.FormManager

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)

    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        'NOTE: This form is likely to be modeless. If it can ever be 
        ' encountered as modeless, then this is the right way to display help.
        ' If it will only be modal, it would be better to store the help object.
        Connect.HelpManager.ShowHelp(Me)

        ' Set this property to prevent the main program from providing its own help topic.
        hevent.Handled = True

        MyBase.OnHelpRequested(hevent)
    End Sub

    ''' <summary>
    ''' Both managers are created here, after the base load, so they stay Nothing until the form has
    ''' loaded.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        formManager = New AnnexLibraries.UtilityAnnex.FormManager(Me, My.Settings, True)

        dataGridManager = New AnnexLibraries.UtilityAnnex.DataGridViewManager(dgvElementItems, "F6")
    End Sub


#Region "Buttons"
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

    End Sub

    Private Sub btnInsert_Click(sender As Object, e As EventArgs) Handles btnInsert.Click

    End Sub

    ''' <summary>
    ''' The designer sets DialogResult to OK and makes this the AcceptButton, so Enter or a click
    ''' closes a modal dialog with OK.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

    End Sub
#End Region


#Region "Combos"

    Private Sub cboElement_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboElement.SelectionChangeCommitted

    End Sub

    Private Sub cboElementType_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboElementType.SelectionChangeCommitted

    End Sub

#End Region


#Region "DataGridView"

    Private Sub dgvElementItems_DoubleClick(sender As Object, e As EventArgs) Handles dgvElementItems.DoubleClick

    End Sub

    Private Sub dgvElementItems_SelectionChanged(sender As Object, e As EventArgs) Handles dgvElementItems.SelectionChanged

    End Sub

#End Region


End Class
