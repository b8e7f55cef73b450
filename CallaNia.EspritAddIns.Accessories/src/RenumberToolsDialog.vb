' Dialog form that answers its help requests through the shared help manager.
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class RenumberToolsDialog
    Private document As Esprit.Document
    Private dataGridManager As DataGridViewManager
    Private formManager As FormManager

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Connect.HelpManager.ShowHelp(Me)
        ' Marked handled before the base call so the request is not passed up to parent controls.
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

End Class
