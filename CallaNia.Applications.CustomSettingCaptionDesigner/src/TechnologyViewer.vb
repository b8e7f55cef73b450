' A window that hosts one tech page control in Panel1 and restores and saves its size, location
' and window state through My.Settings. Main passes each new preview page to
' SetTechnologyPageControl. That method detaches the exit handler, disposes the previous page if
' it differs, and docks the new page with the handler attached. Both a user close and the page's
' exit event hide the window rather than destroy it, so Main's single instance is reused.
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports ESPRIT.TechEditor.TechControls
Imports ESPRIT.TechEditor

Public Class TechnologyViewer
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        GetSettings()
    End Sub

    Private Sub GetSettings()
        With My.Settings
            Me.Size = .TechnologyViewerSize
            FormUtilities.ValidateScreenLocation(Me, .TechnologyViewerLocation, .TechnologyViewerWindowState)
        End With
    End Sub

    Friend Sub SaveSettings()
        With My.Settings
            .TechnologyViewerSize = New Drawing.Size(Me.Width, Me.Height)
            .TechnologyViewerLocation = New Drawing.Point(Me.Left, Me.Top)
            .TechnologyViewerWindowState = Me.WindowState
            .Save()
        End With
    End Sub

    Private Sub TechnologyViewer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
        TryRemoveHandler()
        ' Only a user close is cancelled and turned into a hide; other close reasons let the form
        ' close. Settings are saved and the handler removed in every case.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub TechnologyViewer_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        ' Help opens in the current UI culture; setting Handled stops the default help processing.
        HelpUtilities.LaunchHelp(StartupForm.HelpProvider1, Threading.Thread.CurrentThread.CurrentUICulture)
        hlpevent.Handled = True
    End Sub

    Friend Sub SetTechnologyPageControl(technologyPageControl As TechPage)
        TryRemoveHandler()
        ' The same instance is not disposed because it is about to be added back to the panel.
        If Me.technologyPageControl IsNot Nothing AndAlso Me.technologyPageControl IsNot technologyPageControl Then
            Me.technologyPageControl.Dispose()
        End If
        With Panel1
            With .Controls
                ' Clearing the panel first means it only ever holds the current page.
                .Clear()
                .Add(technologyPageControl)
            End With
            Me.technologyPageControl = technologyPageControl
            technologyPageControl.Dock = DockStyle.Fill
            ' The handler is attached only after the field is set, because TryAddHandler works on
            ' the field.
            TryAddHandler()
            .Refresh()
            Me.Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Leaving the tech page hides the viewer, the same way a user close does.
    ''' </summary>
    Private Sub technologyPageControl_OnTechPageExit(ByVal Sender As Object, e As TechPageExitEventArgs)
        Me.Hide()
    End Sub

    Private Sub TryAddHandler()
        Try
            AddHandler technologyPageControl.OnTechPageExit, AddressOf technologyPageControl_OnTechPageExit
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' On the first call the field is still Nothing, so RemoveHandler raises an exception; the
    ''' empty Catch ignores it.
    ''' </summary>
    Private Sub TryRemoveHandler()
        Try
            RemoveHandler technologyPageControl.OnTechPageExit, AddressOf technologyPageControl_OnTechPageExit
        Catch ex As Exception
        End Try
    End Sub

    Private technologyPageControl As TechPage
End Class
