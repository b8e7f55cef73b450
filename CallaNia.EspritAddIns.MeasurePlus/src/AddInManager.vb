' Hosts the MeasurePlus measuring panel in an Esprit pane and keeps it in step with the open
' document and with the host's other panes. Settings are upgraded and loaded into the shared
' default measure options at construction. Assigning a document then builds the control, reuses or
' creates the pane, reactivates the previously used panes and attaches the event handlers. Pane
' notifications track which pane was shown last and whether the measure tab is active. Closing the
' document detaches most handlers and saves the panel state, while Disconnect also releases the
' control.
Option Explicit On

Imports System.Windows.Forms
Imports System.Linq
Imports System.Collections.Generic
Imports CallaNia.AnnexLibraries.EspritFieldMarshals

Partial Public Class AddInManager

    Private Const measurePlusPaneKey As String = "CallaNia.EspritAddIns.MeasurePlus"

    Private activePlaneName As String
    Private addIn As EspritCommands.AddIn
    Private systemUnit As EspritConstants.espUnitType

    Private ReadOnly espritApplication As Esprit.Application
    Private measureControl As MeasureControl
    Private measurePane As Esprit.Pane

    ''' <summary>
    ''' Three states: True once the measure tab has been told it is active, False after it was told
    ''' to deactivate, and Nothing when the pane was hidden or no notification has arrived yet;
    ''' Equals(True) treats Nothing as not active.
    ''' </summary>
    Private measurePaneActive As Boolean? = Nothing
    ''' <summary>
    ''' Guards the pane notification handler against being attached twice, because that handler
    ''' outlives a document close while the other three handlers do not.
    ''' </summary>
    Private OnPaneNotifyChangeHandlerAdded As Boolean

    Private _Document As Esprit.Document

    Sub New(ByVal espritApplication As Esprit.Application)

        Me.espritApplication = espritApplication

        UpgradeSettings()

        Me.addIn = espritApplication.AddIn
        LoadMeasureOptions()

    End Sub

    Friend Property Document() As Esprit.Document
        Get
            Return _Document
        End Get
        Set(ByVal value As Esprit.Document)

            _Document = value

            If _Document IsNot Nothing Then

                With _Document
                    ' The plane name and unit are cached so the command UI poll can detect later
                    ' changes by comparison.
                    activePlaneName = .ActivePlane.Name
                    systemUnit = .SystemUnit
                    DefaultMeasureOptionsProvider.DefaultMeasureOptions.ActiveSystemUnit = .SystemUnit
                End With

                ' A new control is built for every assigned document, but the pane is looked up by
                ' key and reused if it already exists.
                measureControl = New MeasureControl(espritApplication)

                With espritApplication.Panes
                    measurePane = If(.Contains(measurePlusPaneKey), .Item(measurePlusPaneKey), .Add(measurePlusPaneKey))
                End With

                With measurePane
                    .Caption = My.Resources.AddInFriendlyName
                    .SetControl(measureControl)
                    .SetIcon(My.Resources.MeasurePlus.Handle.ToInt32())
                    .Visible = My.Settings.MeasureTabVisible
                End With

                ' The saved pane order is read from settings only once; after that the in-memory
                ' list, updated by pane notifications, is used.
                If lastActivatedPaneKeys Is Nothing Then
                    Dim storedPaneKeys As String = My.Settings.LastActivatedPaneKeys
                    If Not String.IsNullOrWhiteSpace(storedPaneKeys) Then
                        ' The stored string ends with a trailing separator, so RemoveEmptyEntries
                        ' drops the empty last item; "A|B|" gives {A, B}.
                        lastActivatedPaneKeys = storedPaneKeys.Split(New String() {"|"}, StringSplitOptions.RemoveEmptyEntries).ToList()
                    End If
                End If

                ' Panes are reactivated before AddHandlers so that the pane notification handler
                ' is still detached during the restore.
                TryActivatePanes()
                AddHandlers()

            End If

        End Set
    End Property

    Private dynamicCommandActive As Boolean
    Private ReadOnly dynamicCommandPaneKey As String = "Pane.DynamicCommand"
    Private lastActivatedPaneKeys As List(Of String)

    ''' <summary>
    ''' Activates each remembered pane that still exists and is visible, in stored order, so the
    ''' pane activated most recently ends up active. The pane notification handler is removed first;
    ''' otherwise each Activate would make it remove and re-add that key in the list being
    ''' enumerated, and For Each would throw.
    ''' </summary>
    Private Sub TryActivatePanes()

        If lastActivatedPaneKeys Is Nothing Then
            Return
        End If

        RemoveHandlerOnPaneNotifyChange()

        For Each paneKey As String In lastActivatedPaneKeys
            With espritApplication.Panes
                If .Contains(paneKey) Then
                    With .Item(paneKey)
                        If .Visible Then
                            .Activate()
                        End If
                    End With
                End If
            End With
        Next

    End Sub

    ''' <summary>
    ''' Called by the host as it refreshes command state, and used here as a poll. Outside command
    ''' processing and while the pane is visible, it compares the cached plane name and unit with
    ''' the document's and tells the control only when one has changed.
    ''' </summary>
    Private Sub addIn_OnCommandUI(ByVal Cookie As Integer, _
                                  ByVal UserId As Integer, _
                                  ByRef Enabled As Boolean, _
                                  ByRef Checked As Boolean)

        If Document IsNot Nothing AndAlso _
           Not Document.Application.CommandProcessingState Then

            With Document

                If measureControl IsNot Nothing AndAlso measurePane.Visible Then

                    If Not activePlaneName.Equals(.ActivePlane.Name) Then
                        activePlaneName = .ActivePlane.Name
                        measureControl.OnActiveWorkPlaneChanged()
                    End If

                    If Not systemUnit = .SystemUnit Then
                        systemUnit = .SystemUnit
                        measureControl.OnSystemUnitChanged()
                    End If

                End If

            End With

        End If

    End Sub

    ''' <summary>
    ''' Runs before the document closes. It detaches the per-document handlers and writes the panel
    ''' state to settings so the next document or session can restore it.
    ''' </summary>
    Private Sub _Document_BeforeDocumentClose()

        RemoveHandlers()

        If measureControl IsNot Nothing Then

            With My.Settings

                .DetailsSelectedTabIndex = measureControl.DetailsTabControl.SelectedIndex

                ' Store the list of activated panes.
                If lastActivatedPaneKeys IsNot Nothing Then
                    .LastActivatedPaneKeys = EncodeStringArray(lastActivatedPaneKeys)
                End If

                ' Store the LogTotalDistance setting.
                .LogTotalDistance = measureControl.ContextLogTotalDistance.Checked

                .QueueSelections = Not measureControl.QueueSelectionsMode.Available

                .Save()

            End With

            ' The pane is hidden only after its state has been saved.
            measurePane.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Joins the keys with a trailing "|" after each one, so {A, B} becomes "A|B|". An empty list
    ''' gives Nothing, and the saved value is then left unchanged by the caller.
    ''' </summary>
    Private Function EncodeStringArray(values As List(Of String)) As String

        If Not values.Any() Then Return Nothing

        Dim encoded As String = ""
        values.ForEach(Sub(item) encoded = encoded & item & "|")

        Return encoded

    End Function

    ''' <summary>
    ''' Only command 3747 is singled out here.
    ''' </summary>
    Private Sub espritApplication_BeforeCommandRun(ByVal CmdId As Integer, _
                                                   ByVal AuxId As Integer, _
                                                   ByRef Override As Boolean)

        Select Case CmdId

            Case 3747
                If measurePane.Visible Then
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Tracks the host's dynamic command pane and the order in which panes are shown, and activates
    ''' or deactivates the measure tab to match. It also mirrors the measure pane's visibility into
    ''' settings.
    ''' </summary>
    Private Sub espritApplication_OnPaneNotifyChange(ByVal paneKey As String, _
                                                     ByVal action As EspritConstants.espPaneNotifyChangeType)

        ' Hide or can-hide events for the dynamic command pane clear the flag, and any other event
        ' for it sets the flag. While the flag is set, every notification only deactivates the
        ' measure tab, and the dynamic pane never enters the activation list.
        If paneKey = dynamicCommandPaneKey Then

            Select Case action

                Case EspritConstants.espPaneNotifyChangeType.espPaneAfterHide, _
                     EspritConstants.espPaneNotifyChangeType.espPaneCanHide

                    dynamicCommandActive = False

                Case Else

                    dynamicCommandActive = True

            End Select

        End If

        If dynamicCommandActive Then

            If measurePaneActive.Equals(True) Then
                measureControl.OnDeactivateTab()
                measurePaneActive = False
            End If

        Else

            Select Case action

                Case EspritConstants.espPaneNotifyChangeType.espPaneAfterShow, _
                     EspritConstants.espPaneNotifyChangeType.espPaneAfterReposition

                    ' Moves the key to the end so the list stays ordered from least to most
                    ' recently shown; with {A, M} a show of A gives {M, A}.
                    If lastActivatedPaneKeys Is Nothing Then
                        lastActivatedPaneKeys = New List(Of String)
                    Else
                        lastActivatedPaneKeys.Remove(paneKey)
                    End If

                    lastActivatedPaneKeys.Add(paneKey)

                    If measureControl Is Nothing Then
                        Return
                    End If

                    If paneKey = measurePlusPaneKey Then
                        If Not measurePaneActive.Equals(True) Then
                            measureControl.OnActivateTab()
                            measurePaneActive = True
                        End If
                    Else
                        ' Showing any other pane deactivates the measure tab. The return skips the
                        ' settings sync because the measure pane itself did not change.
                        If measurePaneActive.Equals(True) Then
                            measureControl.OnDeactivateTab()
                            measurePaneActive = False
                        End If
                        Return
                    End If

                Case Else

                    ' Of the remaining actions, only those for the measure pane matter; only
                    ' after-hide needs handling.
                    If paneKey <> measurePlusPaneKey Then
                        Return
                    End If

                    If action = EspritConstants.espPaneNotifyChangeType.espPaneAfterHide Then
                        HideMeasureTab()
                    End If

            End Select

            ' Saved only when the value differs, which avoids writing settings on every
            ' notification.
            With My.Settings
                If measurePane.Visible <> .MeasureTabVisible Then
                    .MeasureTabVisible = measurePane.Visible
                    .Save()
                End If
            End With

        End If

    End Sub

    Private Sub HideMeasureTab()

        measurePane.Visible = False

        If measureControl IsNot Nothing Then
            measureControl.OnDeactivateTab()
        End If

        ' Reset to Nothing rather than False so the next show of the pane triggers OnActivateTab
        ' again.
        measurePaneActive = Nothing

    End Sub

    ''' <summary>
    ''' While NeedUpgrade is set, settings from an earlier install are copied in. The flag is then
    ''' cleared and saved so this happens only once, and PreviousLanguage is reset.
    ''' </summary>
    Private Sub UpgradeSettings()

        With My.Settings

            If .NeedUpgrade Then

                .Upgrade()
                .NeedUpgrade = False
                .PreviousLanguage = Nothing
                .Save()

            End If

        End With

    End Sub

    ''' <summary>
    ''' Shared so it can be called again from elsewhere to reapply changed settings. It copies
    ''' settings one to one into the shared default options; the Delta2 Boolean selects Box when
    ''' True and Rectangle when False.
    ''' </summary>
    Friend Shared Sub LoadMeasureOptions()

        With DefaultMeasureOptionsProvider.DefaultMeasureOptions

            .ColorLabels = My.Settings.ColorLabels
            .DatumElementColor = My.Settings.DatumElementColor
            .DatumElementWeight = My.Settings.DatumElementWeight
            .DatumLocationColor = My.Settings.DatumLocationColor
            .DatumLocationWeight = My.Settings.DatumLocationWeight
            .DefaultSnapLocation = My.Settings.DefaultSnap
            .DefaultSnapLocationArcCircle = My.Settings.DefaultSnapArcCircle
            .Delta2Visualization = If(My.Settings.Delta2VisualizationBox, _
                                      VisualizationDelta2.Box, _
                                      VisualizationDelta2.Rectangle)
            .EnableDatumModes = My.Settings.EnableDatumModes
            .MeasuredDistanceColor = My.Settings.MeasuredDistanceColor
            .MeasuredDistanceLineType = My.Settings.MeasuredDistanceLineType
            .MeasuredDistanceWeight = My.Settings.MeasuredDistanceWeight
            .MostRecentElementColor = My.Settings.MostRecentElementColor
            .MostRecentElementWeight = My.Settings.MostRecentElementWeight
            .MostRecentLocationColor = My.Settings.MostRecentLocationColor
            .MostRecentLocationWeight = My.Settings.MostRecentLocationWeight

            .NumberOfDecimalPlacesForAngle = My.Settings.NumberOfDecimalPlacesForAngle
            .NumberOfDecimalPlacesForPercent = My.Settings.NumberOfDecimalPlacesForPercent
            .NumberOfDecimalPlacesInch = My.Settings.NumberOfDecimalPlacesInch
            .NumberOfDecimalPlacesMetric = My.Settings.NumberOfDecimalPlacesMetric
            .NumberOfDecimalPlacesParametricUV = My.Settings.NumberOfDecimalPlacesParametricUV
            .ShowDelta2Tab = My.Settings.ShowDelta2Tab
            .UIncrementPercent = My.Settings.UIncrementPercent
            .VIncrementPercent = My.Settings.VIncrementPercent

        End With

    End Sub


    ''' <summary>
    ''' Unhooks the add-in from the host and lets go of the pane's control. A disconnect while the
    ''' host keeps running also hides the pane; at shutdown the pane is left as it is.
    ''' </summary>
    Friend Sub Disconnect(ByVal espritIsShuttingDown As Boolean)

        RemoveHandlers()
        RemoveHandlerOnPaneNotifyChange()

        If measureControl IsNot Nothing Then
            ' The tab is deactivated before the control is disposed so it can finish its own
            ' cleanup while still intact.
            measureControl.OnDeactivateTab()
            If Not espritIsShuttingDown Then measurePane.Visible = False
            measureControl.Dispose()
            measureControl = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The three per-document handlers are attached on every document assignment, and each close
    ''' detaches them. The pane notification handler is added only if the flag shows it is missing.
    ''' </summary>
    Private Sub AddHandlers()

        AddHandler addIn.OnCommandUI, AddressOf addIn_OnCommandUI
        AddHandler espritApplication.BeforeDocumentClose, AddressOf _Document_BeforeDocumentClose
        AddHandler espritApplication.BeforeCommandRun, AddressOf espritApplication_BeforeCommandRun
        If Not OnPaneNotifyChangeHandlerAdded Then
            AddHandler espritApplication.OnPaneNotifyChange, AddressOf espritApplication_OnPaneNotifyChange
            OnPaneNotifyChangeHandlerAdded = True
        End If

    End Sub

    ''' <summary>
    ''' The pane notification handler is deliberately left attached here, so pane order keeps being
    ''' tracked between documents; it is removed separately.
    ''' </summary>
    Private Sub RemoveHandlers()

        RemoveHandler addIn.OnCommandUI, AddressOf addIn_OnCommandUI
        RemoveHandler espritApplication.BeforeDocumentClose, AddressOf _Document_BeforeDocumentClose
        RemoveHandler espritApplication.BeforeCommandRun, AddressOf espritApplication_BeforeCommandRun

    End Sub

    ''' <summary>
    ''' Safe to call repeatedly: the flag makes a second call do nothing and allows AddHandlers to
    ''' reattach later.
    ''' </summary>
    Private Sub RemoveHandlerOnPaneNotifyChange()

        If OnPaneNotifyChangeHandlerAdded Then
            RemoveHandler espritApplication.OnPaneNotifyChange, AddressOf espritApplication_OnPaneNotifyChange
            OnPaneNotifyChangeHandlerAdded = False
        End If

    End Sub

End Class
