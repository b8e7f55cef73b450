Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Dialog for offsetting a feature's elements; view commands act only on the selected feature.
''' </summary>
Public Class OffsetFeatureElements
    ' The DataGridViewManager object for managing the DataGridView and its associated controls
    Private dataGridManager As DataGridViewManager
    ' The FormManager object used to manage the state and behavior of the form
    Private formManager As FormManager
    ' Tracks the feature currently selected by the user
    Private selectedFeature As Esprit.IFeature
    ''' <summary>
    '''     This method is called when the form is loaded.
    '''     It sets up the form and initializes the necessary components.
    ''' </summary>
    ''' <param name="e">An EventArgs object that contains the event data.</param>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' Base load runs first, so any Load handler sees both managers still unassigned.
        MyBase.OnLoad(e)
        dataGridManager = New DataGridViewManager(dgvFeatureElements, "F6")
        ' initialize the form manager and load the settings
        formManager = New FormManager(Me, My.Settings, False)
        ' Sets the current feature to nothing
        selectedFeature = Nothing
    End Sub
    ''' <summary>
    ''' Handles the HelpRequested event to open the help file for this form.
    ''' </summary>
    ''' <param name="hevent">The help event that triggered this handler.</param>
    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        ' Open the help file for this form
        Connect.HelpManager.ShowHelp(Me)
        ' Marking the event handled before the base call stops it bubbling to a parent, so help
        ' opens once.
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub


    Private Sub mnuCenterSelection_Click(sender As Object, e As EventArgs) Handles mnuCenterSelection.Click
        ' With no feature selected, the menu item does nothing.
        If (selectedFeature IsNot Nothing) Then
            WindowUtilities.CenterView(selectedFeature)
        End If
    End Sub

    Private Sub mnuFitSelection_Click(sender As Object, e As EventArgs) Handles mnuFitSelection.Click
        FitView()
    End Sub

    Private Sub mnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.Click
        Connect.HelpManager.ShowHelp(Me)
    End Sub

    Private Sub FitView()
        ' Shared by the menu item; skips the view change when no feature is selected.
        If (selectedFeature IsNot Nothing) Then
            ' Fit view to the selected feature
            WindowUtilities.FitView(selectedFeature, 0.95)
        End If
    End Sub
End Class
