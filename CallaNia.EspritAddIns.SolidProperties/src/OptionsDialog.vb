' Edits the shared DefaultSolidPropertyOptions object directly in a property grid and decides on
' close whether to keep or undo those edits. Pressing Escape sets escaped, so OnFormClosing
' reloads the options from My.Settings and throws the grid edits away. Any other close, such as
' Enter through enterButton or the window's close box, writes every option plus the dialog's size
' and location back to My.Settings. OnVisibleChanged clears escaped each time the dialog is shown,
' so an earlier Escape does not affect a later close.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.EspritAddIns.SolidProperties.DefaultSolidPropertyOptionsProvider

Namespace CallaNia.EspritAddIns.SolidProperties
Public Class OptionsDialog

#Region "Private Data"
	' Private Data
	Private WithEvents enterButton As New Button
	''' <summary>
	''' Set only by the Escape key and cleared when the dialog becomes visible; OnFormClosing reads
	''' it to choose between discarding and saving.
	''' </summary>
	Private escaped As Boolean

#End Region

#Region "Constructors & Destructor"
	' Constructors and Destructor
	Public Sub New()
		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		AcceptButton = enterButton
		' effect define proper size of dialog and location
		GetSettings()
		Icon = My.Resources.Resources.SolidProperties

		' Display the options
		OptionsGrid.SelectedObject = DefaultSolidPropertyOptions

	End Sub

#End Region

#Region "Overridden Event Handlers"
	' Overridden event handlers

	Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
		' The grid has already changed the shared options object, so discarding means reloading
		' the last saved values over it.
		If (escaped) Then
			LoadSolidPropertyOptions()
		Else
			SaveSettings()
		End If

		MyBase.OnFormClosing(e)
	End Sub

	''' <summary>
	''' Clearing the flag on show keeps a reused instance from discarding on close just because it
	''' was escaped last time.
	''' </summary>
	Protected Overrides Sub OnVisibleChanged(e As EventArgs)
		If Me.Visible Then
			escaped = False
		End If
		MyBase.OnVisibleChanged(e)
	End Sub

#End Region

#Region "Private Methods"

	''' <summary>
	''' The location is passed through FormUtilities.ValidateScreenLocation rather than assigned
	''' directly.
	''' </summary>
	Private Sub GetSettings()

		With My.Settings

			' Size of dialog
			Me.Size = .OptionsDialogSize

			' Location of dialog
			FormUtilities.ValidateScreenLocation(Me, .OptionsDialogLocation)

		End With

	End Sub

	''' <summary>
	''' Each option is copied to a setting whose name does not always match, for example
	''' SmashNormalsLengthInch goes to AnalysisSmashNormalLengthInch and CreateBoxCenter to
	''' BoundingBoxCreateBoxCenter. Keep this mapping in step with LoadSolidPropertyOptions.
	''' </summary>
	Private Sub SaveSettings()

		With My.Settings

			.AnalysisGridColor = DefaultSolidPropertyOptions.AnalysisGridColor

			.AnalysisGridWeight = DefaultSolidPropertyOptions.AnalysisGridWeight

			.AnalysisSmashNormalLengthInch = DefaultSolidPropertyOptions.SmashNormalsLengthInch

			.AnalysisSmashNormalLengthMetric = DefaultSolidPropertyOptions.SmashNormalsLengthMetric

			.BoundingBoxCreateBoxCenter = DefaultSolidPropertyOptions.CreateBoxCenter

			.BoundingBoxCreateSideCenters = DefaultSolidPropertyOptions.CreateSideCenters

			.EvaluationPointColor = DefaultSolidPropertyOptions.EvaluationPointColor

			.EvaluationPointWeight = DefaultSolidPropertyOptions.EvaluationPointWeight

			.NumberOfDecimalPlacesForAngle = DefaultSolidPropertyOptions.NumberOfDecimalPlacesForAngle

			.NumberOfDecimalPlacesForPercent = DefaultSolidPropertyOptions.NumberOfDecimalPlacesForPercent

			.NumberOfDecimalPlacesInch = DefaultSolidPropertyOptions.NumberOfDecimalPlacesInch

			.NumberOfDecimalPlacesMetric = DefaultSolidPropertyOptions.NumberOfDecimalPlacesMetric

			.NumberOfDecimalPlacesParametricUV = DefaultSolidPropertyOptions.NumberOfDecimalPlacesParametricUV

			.SubElementColor = DefaultSolidPropertyOptions.SubElementColor

			.SubElementWeight = DefaultSolidPropertyOptions.SubElementWeight

			' Size and location are taken from the form at closing time, so the next GetSettings
			' reopens the dialog as it was left.
			.OptionsDialogSize = Me.Size
			.OptionsDialogLocation = Me.Location

			.UIncrementPercent = DefaultSolidPropertyOptions.UIncrementPercent

			.VIncrementPercent = DefaultSolidPropertyOptions.VIncrementPercent

			' Without Save the values would only live in memory for this session.
			.Save()

		End With

	End Sub

#End Region

#Region "Event Handlers"
	''' <summary>
	''' enterButton serves as the AcceptButton, so this is the Enter-key path, and it saves because
	''' escaped stays False.
	''' </summary>
	Private Sub enterButton_Click(sender As Object, e As EventArgs) Handles enterButton.Click
		Me.Close()
	End Sub

	Private Sub HelpMenuItem_Click(sender As Object, e As EventArgs) Handles HelpMenuItem.Click
		Connect.HelpManager.ShowHelpAt(Me, "OptionsDialog", Nothing)
	End Sub

	''' <summary>
	''' Marking the event handled stops the default help handling from running as well as the
	''' add-in's own help page.
	''' </summary>
	Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
		Connect.HelpManager.ShowHelpAt(Me, "OptionsDialog", Nothing)
		hevent.Handled = True
		MyBase.OnHelpRequested(hevent)
	End Sub

	Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
		' Close the form if Escape is pressed
		Select Case e.KeyCode
			Case Keys.Escape
				escaped = True
				Me.Close()
			Case Else
		End Select

		MyBase.OnKeyUp(e)
	End Sub
	''' <summary>
	''' Hard-coded defaults are written into the shared object but not persisted; they are saved
	''' only if the dialog then closes without Escape, and Escape reverts them with the rest of the
	''' edits.
	''' </summary>
	Private Sub ResetOptionsMenuItem_Click(sender As Object, e As EventArgs) Handles ResetOptionsMenuItem.Click
		With DefaultSolidPropertyOptions

			.AnalysisGridColor = Color.Black

			.AnalysisGridWeight = 6

			.CreateBoxCenter = True

			.CreateSideCenters = True

			.EvaluationPointColor = Color.Black

			.EvaluationPointWeight = 6

			.NumberOfDecimalPlacesForAngle = 2

			.NumberOfDecimalPlacesForPercent = 0

			.NumberOfDecimalPlacesInch = 6

			.NumberOfDecimalPlacesMetric = 4

			.NumberOfDecimalPlacesParametricUV = 6

			.SmashNormalsLengthInch = 0.5

			.SmashNormalsLengthMetric = 10

			.SubElementColor = Color.Lime

			.SubElementWeight = 6

			.UIncrementPercent = 20

			.VIncrementPercent = 20

		End With

		' The grid does not see changes made behind its back, so it is refreshed to show the reset
		' values.
		OptionsGrid.Refresh()

	End Sub

	''' <summary>
	''' Shared, so the saved settings can be loaded into the shared options object without an open
	''' dialog; this is the inverse of SaveSettings.
	''' </summary>
	Friend Shared Sub LoadSolidPropertyOptions()

		With DefaultSolidPropertyOptions

			.AnalysisGridColor = My.Settings.AnalysisGridColor

			.AnalysisGridWeight = My.Settings.AnalysisGridWeight

			.CreateBoxCenter = My.Settings.BoundingBoxCreateBoxCenter

			.CreateSideCenters = My.Settings.BoundingBoxCreateSideCenters

			.EvaluationPointColor = My.Settings.EvaluationPointColor

			.EvaluationPointWeight = My.Settings.EvaluationPointWeight

			.NumberOfDecimalPlacesForAngle = My.Settings.NumberOfDecimalPlacesForAngle

			.NumberOfDecimalPlacesForPercent = My.Settings.NumberOfDecimalPlacesForPercent

			.NumberOfDecimalPlacesInch = My.Settings.NumberOfDecimalPlacesInch

			.NumberOfDecimalPlacesMetric = My.Settings.NumberOfDecimalPlacesMetric

			.NumberOfDecimalPlacesParametricUV = My.Settings.NumberOfDecimalPlacesParametricUV

			.SmashNormalsLengthInch = My.Settings.AnalysisSmashNormalLengthInch

			.SmashNormalsLengthMetric = My.Settings.AnalysisSmashNormalLengthMetric

			.SubElementColor = My.Settings.SubElementColor

			.SubElementWeight = My.Settings.SubElementWeight

			.UIncrementPercent = My.Settings.UIncrementPercent

			.VIncrementPercent = My.Settings.VIncrementPercent

		End With

	End Sub
#End Region

End Class
End Namespace
