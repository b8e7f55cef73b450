' Lets the user edit DefaultMeasureOptions in a property grid and decides on close whether to keep
' the edits. Closing with DialogResult.Abort, which Escape sets, reloads the options through
' AddInManager.LoadMeasureOptions. Any other close copies every option, plus the dialog's size and
' location, into My.Settings and saves them. GetSettings restores the size and location when the
' dialog is built, and the reset menu sets hard-coded defaults before refreshing the grid. Two
' lazily built dictionaries pair localized snap labels with SnapType and SnapTypeWithCenter
' values.
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class OptionsDialog

#Region "Declarations"

    Private _DefaultSnapLocations As Dictionary(Of String, SnapType)
    ''' <summary>
    ''' Built on the first read and cached. The keys are resource strings, so two resources with
    ''' identical text would make the collection initializer throw ArgumentException for a duplicate
    ''' key.
    ''' </summary>
    Public ReadOnly Property DefaultSnapLocations As Dictionary(Of String, SnapType)
        Get
            If Me._DefaultSnapLocations Is Nothing Then
                Me._DefaultSnapLocations = New Dictionary(Of String, SnapType) From {{My.Resources.SnapLocationNearestExtremity, SnapType.NearestExtremity},
                                                                    {My.Resources.SnapLocationStartPoint, SnapType.StartPoint},
                                                                    {My.Resources.SnapLocationMidPoint, SnapType.MidPoint},
                                                                    {My.Resources.SnapLocationEndPoint, SnapType.EndPoint},
                                                                    {My.Resources.SnapLocationDigitized, SnapType.Digitized}}
            End If
            Return Me._DefaultSnapLocations
        End Get
    End Property

    Private _DefaultSnapLocationsArcCircle As Dictionary(Of String, SnapTypeWithCenter)
    ''' <summary>
    ''' Follows the same lazy pattern for arcs and circles, with CenterPoint first and the other
    ''' labels reused from the plain list. The same duplicate-key rule applies.
    ''' </summary>
    Public ReadOnly Property DefaultSnapLocationsArcCircle As Dictionary(Of String, SnapTypeWithCenter)
        Get
            If Me._DefaultSnapLocationsArcCircle Is Nothing Then
                Me._DefaultSnapLocationsArcCircle = New Dictionary(Of String, SnapTypeWithCenter) From {{My.Resources.SnapLocationCenterPoint, SnapTypeWithCenter.CenterPoint},
                                                                                            {My.Resources.SnapLocationNearestExtremity, SnapTypeWithCenter.NearestExtremity},
                                                                                            {My.Resources.SnapLocationStartPoint, SnapTypeWithCenter.StartPoint},
                                                                                            {My.Resources.SnapLocationMidPoint, SnapTypeWithCenter.MidPoint},
                                                                                            {My.Resources.SnapLocationEndPoint, SnapTypeWithCenter.EndPoint},
                                                                                            {My.Resources.SnapLocationDigitized, SnapTypeWithCenter.Digitized}}
            End If
            Return Me._DefaultSnapLocationsArcCircle
        End Get
    End Property

    ''' <summary>
    ''' Serves as AcceptButton, so pressing Enter raises its Click and closes the dialog without
    ''' setting Abort, which means the options are saved.
    ''' </summary>
    Private WithEvents enterButton As New Button

#End Region

#Region "Methods"

    ''' <summary>
    ''' InitializeComponent must run first so that OptionsGrid exists before it is bound.
    ''' GetSettings then restores the stored size and location.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.AcceptButton = Me.enterButton
        Me.GetSettings()
        Me.Icon = My.Resources.MeasurePlus
        OptionsGrid.SelectedObject = DefaultMeasureOptions
    End Sub

    ''' <summary>
    ''' Abort, which Escape sets, discards edits by reloading the options, while every other result
    ''' saves them; for example, closing with Enter leaves the result as None and saves. The save or
    ''' reload happens before the base call raises FormClosing.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)

        If Me.DialogResult = System.Windows.Forms.DialogResult.Abort Then
            AddInManager.LoadMeasureOptions()
        Else
            Me.SaveSettings()
        End If
        MyBase.OnFormClosing(e)
    End Sub

    ''' <summary>
    ''' Resets the result each time the dialog is shown, so an Abort left from an earlier showing of
    ''' the same instance does not make the next close discard edits.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        If Me.Visible Then
            Me.DialogResult = DialogResult.None
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub GetSettings()
        With My.Settings
            ' An empty size (the setting's default) keeps the designed size.
            If Not .OptionsDialogSize.IsEmpty Then Me.Size = .OptionsDialogSize
            FormUtilities.ValidateScreenLocation(Me, .OptionsDialogLocation)
        End With
    End Sub

    ''' <summary>
    ''' Copies each option into My.Settings one by one, so a new option needs a line here, a line in
    ''' ResetOptionsMenuItem_Click and a matching setting.
    ''' </summary>
    Private Sub SaveSettings()
        With My.Settings
            .ColorLabels = DefaultMeasureOptions.ColorLabels
            .DatumElementColor = DefaultMeasureOptions.DatumElementColor
            .DatumElementWeight = DefaultMeasureOptions.DatumElementWeight
            .DatumLocationColor = DefaultMeasureOptions.DatumLocationColor
            .DatumLocationWeight = DefaultMeasureOptions.DatumLocationWeight
            ' The snap enums are stored as Int32 settings.
            .DefaultSnap = CType(DefaultMeasureOptions.DefaultSnapLocation, System.Int32)
            .DefaultSnapArcCircle = CType(DefaultMeasureOptions.DefaultSnapLocationArcCircle, Int32)
            ' Stored as a Boolean, so any VisualizationDelta2 value other than Box is saved as
            ' False.
            .Delta2VisualizationBox = (DefaultMeasureOptions.Delta2Visualization = VisualizationDelta2.Box)
            .EnableDatumModes = DefaultMeasureOptions.EnableDatumModes
            .MeasuredDistanceColor = DefaultMeasureOptions.MeasuredDistanceColor
            .MeasuredDistanceLineType = DefaultMeasureOptions.MeasuredDistanceLineType
            .MeasuredDistanceWeight = DefaultMeasureOptions.MeasuredDistanceWeight
            .MostRecentElementColor = DefaultMeasureOptions.MostRecentElementColor
            .MostRecentElementWeight = DefaultMeasureOptions.MostRecentElementWeight
            .MostRecentLocationColor = DefaultMeasureOptions.MostRecentLocationColor
            .MostRecentLocationWeight = DefaultMeasureOptions.MostRecentLocationWeight
            .NumberOfDecimalPlacesForAngle = DefaultMeasureOptions.NumberOfDecimalPlacesForAngle
            .NumberOfDecimalPlacesForPercent = DefaultMeasureOptions.NumberOfDecimalPlacesForPercent
            .NumberOfDecimalPlacesInch = DefaultMeasureOptions.NumberOfDecimalPlacesInch
            .NumberOfDecimalPlacesMetric = DefaultMeasureOptions.NumberOfDecimalPlacesMetric
            .NumberOfDecimalPlacesParametricUV = DefaultMeasureOptions.NumberOfDecimalPlacesParametricUV
            .ShowDelta2Tab = DefaultMeasureOptions.ShowDelta2Tab
            .UIncrementPercent = DefaultMeasureOptions.UIncrementPercent
            .VIncrementPercent = DefaultMeasureOptions.VIncrementPercent
            ' Read back by GetSettings the next time the dialog is created.
            .OptionsDialogSize = Me.Size
            .OptionsDialogLocation = Me.Location
            .Save()
        End With
    End Sub

    ''' <summary>
    ''' Leaves DialogResult as it is, so OnFormClosing saves unless the result is Abort.
    ''' </summary>
    Private Sub enterButton_Click(sender As Object, e As System.EventArgs) Handles enterButton.Click
        Me.Close()
    End Sub

    Private Sub HelpMenuItem_Click(sender As Object, e As EventArgs) Handles HelpMenuItem.Click
        Connect.HelpManager.ShowHelpAt(Me, "OptionsDialog", Nothing)
    End Sub

    ''' <summary>
    ''' Marks the request as handled before calling the base, and shows the same help topic as the
    ''' Help menu.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(hevent As System.Windows.Forms.HelpEventArgs)

        Connect.HelpManager.ShowHelpAt(Me, "OptionsDialog", Nothing)
        hevent.Handled = True

        MyBase.OnHelpRequested(hevent)
    End Sub

    ''' <summary>
    ''' Escape sets Abort before closing, so OnFormClosing reloads the options and discards any
    ''' edits, including a reset.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Me.Close()
        End Select
        MyBase.OnKeyUp(e)
    End Sub

    ''' <summary>
    ''' Sets each option to a hard-coded default and refreshes the grid to show the new values.
    ''' Nothing is written to My.Settings until the dialog closes without Abort, so pressing Escape
    ''' afterwards reloads the stored options.
    ''' </summary>
    Private Sub ResetOptionsMenuItem_Click(sender As Object, e As EventArgs) Handles ResetOptionsMenuItem.Click

        Dim options As MeasureOptions = DefaultMeasureOptions
        options.ColorLabels = False
        options.DatumElementColor = Color.Orange
        options.DatumElementWeight = VisualizationLineWeight.Bold
        options.DatumLocationColor = Color.Magenta
        options.DatumLocationWeight = VisualizationLineWeight.Thick
        options.DefaultSnapLocation = SnapType.NearestExtremity
        options.DefaultSnapLocationArcCircle = SnapTypeWithCenter.NearestExtremity
        options.Delta2Visualization = VisualizationDelta2.Box
        options.EnableDatumModes = False
        options.MeasuredDistanceColor = Color.Yellow
        options.MeasuredDistanceLineType = VisualizationLineType.Dashed
        options.MeasuredDistanceWeight = VisualizationLineWeight.Thick
        options.NumberOfDecimalPlacesForAngle = 2
        options.NumberOfDecimalPlacesForPercent = 0
        options.NumberOfDecimalPlacesInch = 6
        options.NumberOfDecimalPlacesMetric = 4
        options.NumberOfDecimalPlacesParametricUV = 6
        options.ShowDelta2Tab = True
        options.MostRecentElementColor = Color.DeepSkyBlue
        options.MostRecentElementWeight = VisualizationLineWeight.Bold
        options.MostRecentLocationColor = Color.Lime
        options.MostRecentLocationWeight = VisualizationLineWeight.Thick
        options.UIncrementPercent = 20D
        options.VIncrementPercent = 20D
        Me.OptionsGrid.Refresh()

    End Sub

#End Region

End Class
