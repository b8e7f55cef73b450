Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Dialog for choosing a post processor and NC output type; settings load through FormManager.
''' </summary>
Public Class NCCodeEasy
    ' The FormManager object used to manage the state and behavior of the form
    Private formManager As FormManager
    ''' <summary>
    '''     This method is called when the form is loaded.
    '''     It sets up the form and initializes the necessary components.
    ''' </summary>
    ''' <param name="e">An EventArgs object that contains the event data.</param>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' initialize the form manager and load the settings
        formManager = New FormManager(Me, My.Settings, False)
    End Sub
    ''' <summary>
    ''' Handles the HelpRequested event to open the help file for this form.
    ''' </summary>
    ''' <param name="hevent">The help event that triggered this handler.</param>
    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        ' Open the help file for this form
        Connect.HelpManager.ShowHelp(Me)
        ' Marked handled before the base call so the request is not passed on to a parent control.
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

End Class
