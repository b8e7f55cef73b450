' Holds the measure control's lazily built objects and its handlers for tab activation and
' document changes. The graphics selector, box colours and snap-location lists are created on
' first read and then reused. The tab and document handlers push the document's active work
' coordinate, active plane or system unit into the measurement objects. They then refresh the data
' when refreshDataEnabled is set, and re-point any element still showing "Active Plane" or "Active
' Work Coordinate". OnActivateTab turns graphics selection on and OnDeactivateTab turns it off, so
' each activation is expected to be balanced by a deactivation.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.Targeting
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritGeometryBase
Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.GraphicsSelectors
Imports CallaNia.AnnexLibraries.EspritAnnex.Visualizations

Partial Public Class MeasureControl
    Inherits System.Windows.Forms.UserControl

#Region "fields"

    ''' <summary>
    ''' Created only on the first read of ActiveGraphicsSelector; OnDeactivateTab reads this field
    ''' directly so that disabling selection never creates a selector.
    ''' </summary>
    Private WithEvents _ActiveGraphicsSelector As GraphicsSelector

#End Region

#Region "properties"

    Private ReadOnly Property ActiveGraphicsSelector() As GraphicsSelector
        Get
            If _ActiveGraphicsSelector Is Nothing Then
                ' Uses masks as it stands at first access, so masks must already be set by then.
                Me._ActiveGraphicsSelector = New GraphicsSelector(My.Resources.SelectElementPrompt, Me.masks)
            End If
            Return _ActiveGraphicsSelector
        End Get
    End Property

    Private ReadOnly Property BoxAttributeColor() As Color()
        Get
            If _BoxAttributeColor Is Nothing Then
                ' Built once in red, green, blue order.
                _BoxAttributeColor = New Color() {Color.Red, Color.Green, Color.Blue}
            End If
            Return _BoxAttributeColor
        End Get
    End Property

    ''' <summary>
    ''' This getter and the similar ones below hand back the backing array itself, so callers share
    ''' it and any element they replace changes it for everyone.
    ''' </summary>
    Private ReadOnly Property CoordinateGrid() As PropertyGrid()
        Get
            Return _CoordinateGrid
        End Get
    End Property

    Private ReadOnly Property CreatePointContextMenuItem() As ToolStripMenuItem()
        Get
            Return _CreatePointContextMenuItem
        End Get
    End Property

    Private ReadOnly Property CreatePointMenuItem() As ToolStripMenuItem()
        Get
            Return _CreatePointMenuItem
        End Get
    End Property

    Private ReadOnly Property ElementGroup() As GroupBox()
        Get
            Return _ElementGroup
        End Get
    End Property

    Private ReadOnly Property ElementItemIndex() As NumericUpDown()
        Get
            Return _ElementItemIndex
        End Get
    End Property

    Private ReadOnly Property ElementLayoutPanel() As TableLayoutPanel()
        Get
            Return _ElementLayoutPanel
        End Get
    End Property

    Private ReadOnly Property ElementSelection() As ComboBox()
        Get
            Return _ElementSelection
        End Get
    End Property

    Private ReadOnly Property GoToUVContextMenuItem() As ToolStripMenuItem()
        Get
            Return _GoToUVContextMenuItem
        End Get
    End Property

    Private ReadOnly Property GoToUVMenuItem() As ToolStripMenuItem()
        Get
            Return _GoToUVMenuItem
        End Get
    End Property

    Private ReadOnly Property GroupElementContextMenuItem() As ToolStripMenuItem()
        Get
            Return _GroupElementContextMenuItem
        End Get
    End Property

    Private ReadOnly Property GroupElementMenuItem() As ToolStripMenuItem()
        Get
            Return _GroupElementMenuItem
        End Get
    End Property

    Private ReadOnly Property LengthBox() As TextBox()
        Get
            Return _LengthBox
        End Get
    End Property

    Private ReadOnly Property LengthOrFaceUGroup() As GroupBox()
        Get
            Return _LengthOrFaceUGroup
        End Get
    End Property

    Private ReadOnly Property LocationOrFaceVGroup() As GroupBox()
        Get
            Return _LocationOrFaceVGroup
        End Get
    End Property

#Region "snap locations"

    ''' <summary>
    ''' This is the class's default property, so Me(0) elsewhere means SnapLocationsBase(0). Slot 0
    ''' being Nothing triggers building both slots at once, and the index must fall within the
    ''' backing array.
    ''' </summary>
    Default Public ReadOnly Property SnapLocationsBase(ByVal index As Integer) As List(Of KeyValuePair(Of String, Integer))
        Get
            If _SnapLocationsBase(0) Is Nothing Then
                ' Yields the pairs StartPoint→1, MidPoint→2 and EndPoint→3; slot 1 gets its own
                ' copy so that editing one slot's list leaves the other untouched.
                _SnapLocationsBase(0) = (From aPair As KeyValuePair(Of String, Integer) In New Dictionary(Of String, Integer) From {{My.Resources.SnapLocationStartPoint, 1}, {My.Resources.SnapLocationMidPoint, 2}, {My.Resources.SnapLocationEndPoint, 3}}).ToList
                _SnapLocationsBase(1) = New List(Of KeyValuePair(Of String, Integer))(_SnapLocationsBase(0))
            End If
            Return _SnapLocationsBase(index)
        End Get
    End Property

    Public ReadOnly Property SnapLocationsDigitized(ByVal index As Integer) As List(Of KeyValuePair(Of String, Integer))
        Get
            If _SnapLocationsDigitized(0) Is Nothing Then
                ' Copies the base list through the default property and appends Digitized, giving
                ' Start, Mid, End, Digitized.
                _SnapLocationsDigitized(0) = New List(Of KeyValuePair(Of String, Integer))(Me(0))
                _SnapLocationsDigitized(0).Add(New KeyValuePair(Of String, Integer)(My.Resources.SnapLocationDigitized, SnapTypeWithCenter.Digitized))
                _SnapLocationsDigitized(1) = New List(Of KeyValuePair(Of String, Integer))(_SnapLocationsDigitized(0))
            End If
            Return _SnapLocationsDigitized(index)
        End Get
    End Property

    Public ReadOnly Property SnapLocationsArcCircleBase(ByVal index As Integer) As List(Of KeyValuePair(Of String, Integer))
        Get
            If _SnapLocationsArcCircleBase(0) Is Nothing Then
                _SnapLocationsArcCircleBase(0) = New List(Of KeyValuePair(Of String, Integer))(Me(0))
                ' Inserting at position 0 puts the centre point first, giving Center, Start, Mid,
                ' End.
                _SnapLocationsArcCircleBase(0).Insert(0, New KeyValuePair(Of String, Integer)(My.Resources.SnapLocationCenterPoint, SnapTypeWithCenter.CenterPoint))
                _SnapLocationsArcCircleBase(1) = New List(Of KeyValuePair(Of String, Integer))(_SnapLocationsArcCircleBase(0))
            End If
            Return _SnapLocationsArcCircleBase(index)
        End Get
    End Property

    Public ReadOnly Property SnapLocationsArcCircleDigitized(ByVal index As Integer) As List(Of KeyValuePair(Of String, Integer))
        Get
            If _SnapLocationsArcCircleDigitized(0) Is Nothing Then
                ' Starts from the arc/circle base list rather than Me(0), so the result is Center,
                ' Start, Mid, End, Digitized.
                _SnapLocationsArcCircleDigitized(0) = New List(Of KeyValuePair(Of String, Integer))(SnapLocationsArcCircleBase(0))
                _SnapLocationsArcCircleDigitized(0).Add(New KeyValuePair(Of String, Integer)(My.Resources.SnapLocationDigitized, SnapTypeWithCenter.Digitized))
                _SnapLocationsArcCircleDigitized(1) = New List(Of KeyValuePair(Of String, Integer))(_SnapLocationsArcCircleDigitized(0))
            End If
            Return _SnapLocationsArcCircleDigitized(index)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' These two locations are the ones whose lengths RefreshData passes to RefreshLength.
    ''' </summary>
    Private WithEvents element0Location As ILocation
    Private WithEvents element1Location As ILocation

    Private ReadOnly Property SnapBox() As ComboBox()
        Get
            Return _SnapBox
        End Get
    End Property

    Private ReadOnly Property SelectElementButton() As Button()
        Get
            Return _SelectElementButton
        End Get
    End Property

    Private ReadOnly Property SmashElementContextMenuItem() As ToolStripMenuItem()
        Get
            Return _SmashElementContextMenuItem
        End Get
    End Property

    Private ReadOnly Property SmashElementMenuItem() As ToolStripMenuItem()
        Get
            Return _SmashElementMenuItem
        End Get
    End Property

#End Region

#Region "public methods"

    ''' <summary>
    ''' Updates the interface according to whether the document has changed and the measure control tab has been activated.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub OnActivateTab()

        ' refresh if necessary
        If refreshDataEnabled Then
            ' Brings the data up to date before visualizations are shown, so they draw current
            ' values.
            RefreshData()
        End If

        ' show visualizations if necessary
        If visualizationVisible Then
            ShowVisualizations()
        End If

        ' activate graphic selection according to mode
        If activeMeasureMode Is Nothing Then
            ' On first activation no mode exists yet. Queue is chosen when selections are queued
            ' or datum modes are off; only QueueSelections=False with EnableDatumModes=True gives
            ' Datum1.
            If My.Settings.QueueSelections OrElse Not My.Settings.EnableDatumModes Then
                SetMeasureMode(MeasureMode.Queue)
            Else
                SetMeasureMode(MeasureMode.Datum1)
            End If
        Else
            ' A mode already exists, so only the selector that OnDeactivateTab disabled needs to
            ' be switched back on.
            If Not Me.ActiveGraphicsSelector.Enabled Then
                Me.ActiveGraphicsSelector.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Updates the interface when the measure control tab is no longer activated.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub OnDeactivateTab()

        ' Persists the menu's checked state each time the tab is left, so it survives to the next
        ' session.
        My.Settings.EnablePropertyGridInteraction = Me.mnuEnablePropertyGridInteraction.Checked
        My.Settings.Save()

        ' remove visualizations
        HideVisualizations()

        ' disable graphic selection
        If _ActiveGraphicsSelector IsNot Nothing Then
            ' Reads the field rather than the property, so no selector is created when none was
            ' ever used.
            _ActiveGraphicsSelector.Enabled = False
        End If

    End Sub

    Private Sub OnActiveWorkCoordinateChanged()

        ' All three measurement sets and LocationCoordinates get the new coordinate before
        ' RefreshData runs, so the refreshed values are expressed in it.
        With document
            ' update active coordinate systems and distance measurements
            activeAngleMeasurements.ActiveWorkCoordinate = .ActiveWorkCoordinate
            activeDistanceMeasurements.ActiveWorkCoordinate = .ActiveWorkCoordinate
            activeDistanceMeasurements2D.ActiveWorkCoordinate = .ActiveWorkCoordinate
            ' update location coordinates
            LocationCoordinates.ActiveWorkCoordinate = .ActiveWorkCoordinate
        End With

        ' update data if necessary
        If refreshDataEnabled Then
            RefreshData()
        End If

        ' update delta visualizations
        RefreshDelta1Visualization(DeltaMatrixType.ActiveWorkCoordinate)
        ' Both delta visualizations are redrawn whether or not data refresh is enabled.
        RefreshDelta2Visualization(DeltaMatrixType.ActiveWorkCoordinate)

        ' update "Active Work Coordinate" reference
        ResetSelection(My.Resources.ActiveWorkCoordinate)

    End Sub

    ''' <summary>
    ''' Mirrors OnActiveWorkCoordinateChanged but for the active plane, with the same ordering of
    ''' update, refresh and reset.
    ''' </summary>
    Friend Sub OnActiveWorkPlaneChanged()

        With document
            ' update active coordinate systems and distance measurements
            activeAngleMeasurements.ActivePlane = .ActivePlane
            activeDistanceMeasurements.ActivePlane = .ActivePlane
            activeDistanceMeasurements2D.ActivePlane = .ActivePlane
            ' update location coordinates
            LocationCoordinates.ActivePlane = .ActivePlane
        End With

        ' update data if necessary
        If refreshDataEnabled Then
            RefreshData()
        End If

        ' update delta visualizations
        RefreshDelta1Visualization(DeltaMatrixType.ActivePlane)
        RefreshDelta2Visualization(DeltaMatrixType.ActivePlane)

        ' update "Active Plane" reference
        ResetSelection(My.Resources.ActivePlane)

    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        ' Opens the control's help topic with no extra argument.
        Connect.HelpManager.ShowHelpAt(Me, "Measuretab", Nothing)
        ' Marking the request handled stops Windows Forms from passing it on to parent controls.
        hevent.Handled = True
        ' The base call still raises HelpRequested for any subscribers.
        MyBase.OnHelpRequested(hevent)
    End Sub

    ''' <summary>
    ''' The unit is set on the shared default options before refreshing, so the refreshed values
    ''' display in the new unit.
    ''' </summary>
    Friend Sub OnSystemUnitChanged()
        ' update display options
        DefaultMeasureOptionsProvider.DefaultMeasureOptions.ActiveSystemUnit = document.SystemUnit
        ' update data if necessary
        If refreshDataEnabled Then
            RefreshData()
        End If
    End Sub

#End Region

#Region "private methods"

    ''' <summary>
    ''' Each coordinate slot is refreshed only when it holds an object, and the object is refreshed
    ''' before its grid so the grid reads the new values.
    ''' </summary>
    Private Sub RefreshData()

        If activeCoordinates(0) IsNot Nothing Then
            activeCoordinates(0).Refresh()
            Coordinates0.Refresh()
        End If

        If activeCoordinates(1) IsNot Nothing Then
            activeCoordinates(1).Refresh()
            Coordinates1.Refresh()
        End If

        activeAngleMeasurements.Refresh()
        activeDistanceMeasurements.Refresh()
        activeDistanceMeasurements2D.Refresh()

        AnglesGrid.Refresh()

        Delta1Grid.Refresh()
        Delta2Grid.Refresh()

        ' A Nothing location, or one not attached to an element, leaves the length box as it is.
        RefreshLength(element0Location, Length0)
        RefreshLength(element1Location, Length1)

        ' The binding is re-applied after the 2D measurements are refreshed so the total shows
        ' their current value.
        SetDataBindings(TotalDistanceTextBox, activeDistanceMeasurements2D, "TotalDistance")

    End Sub

    ''' <summary>
    ''' Only locations on an element are refreshed; of those, only bounded ones have a length, so
    ''' only they are bound to the text box's Length.
    ''' </summary>
    Public Sub RefreshLength(ByVal location As ILocation, ByVal textBox As TextBox)
        Dim locationOnElement = TryCast(location, ILocationOnElement)
        If locationOnElement IsNot Nothing Then
            locationOnElement.Refresh()
            If TypeOf locationOnElement Is ILocationOnElementBounded Then
                SetDataBindings(textBox, location, "Length")
            End If
        End If
    End Sub

#End Region

#Region "selection history"

    Private Sub ResetActivePlane()
        With document.ActivePlane
            ' Stores the active plane's X, Y, Z as a plain location under the "Active Plane" key,
            ' replacing any earlier entry.
            selectionHistory.Item(My.Resources.ActivePlane) = New LocationBase(ComGeometryUtilities.GetComPoint(.X, .Y, .Z))
        End With
    End Sub

    Private Sub ResetActiveWorkCoordinate()
        With document.ActiveWorkCoordinate.Plane
            ' Same as ResetActivePlane but takes X, Y, Z from the active work coordinate's plane.
            selectionHistory.Item(My.Resources.ActiveWorkCoordinate) = New LocationBase(ComGeometryUtilities.GetComPoint(.X, .Y, .Z))
        End With
    End Sub

    ''' <summary>
    ''' Resets the selection to "Active Plane" or "Active Work Coordinate"
    ''' and updates the selection history for those references.
    ''' </summary>
    ''' <param name="checkText">Text of the target selection (to be reset.)</param>
    ''' <remarks></remarks>
    Private Sub ResetSelection(ByVal checkText As String)
        ' Element0 is checked first. When both elements show the text, both are reset.
        If Element0.Text = checkText Then
            ' Re-selecting element 0 makes it pick up the updated reference for this text.
            SetSelection(Element0, 0)
        End If
        If Element1.Text = checkText Then
            SetSelection(Element1, 1)
        End If
    End Sub

#End Region

End Class
