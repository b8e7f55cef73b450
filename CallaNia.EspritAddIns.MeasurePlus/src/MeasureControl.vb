' Builds a measuring pane for an Esprit document that shows two element slots side by side. Nearly
' all per-slot state and paired controls live in two-element arrays, indexed 0 for the first
' element and 1 for the second, so one handler can serve either slot. The constructor allocates
' these arrays before InitializeComponent, then gathers the designer's paired controls into
' matching arrays. It then binds the measurement objects to the document's active plane and work
' coordinate, applies saved settings, and finally subscribes to work coordinate changes.
#Region " Imports "

Imports System.ComponentModel
Imports System.Windows.Forms
Imports EspritConstants
Imports CallaNia.ClassExtensions.ValueType
Imports CallaNia.CollectionsExtension
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.MeasureAction
Imports CallaNia.AnnexLibraries.EspritAnnex.GraphicsSelectors
Imports CallaNia.AnnexLibraries.MeasureAnnex
Imports Microsoft.VisualBasic.CompilerServices

#End Region

<DesignerGenerated()>
Partial Public Class MeasureControl
    Inherits System.Windows.Forms.UserControl


#Region " Component Designer generated code "

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'This control is used in Windows.Forms Designer.  It does not function if it is modified
    'using the VB code editor.
    Friend WithEvents GetShorty As System.Windows.Forms.Button
    Friend WithEvents TotalDistanceLabel As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents CreateMenuButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents PlusMenuButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ClearHistoryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogTotalDistance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The split button's drop-down items name the three measure modes, and their Text values
    ''' become the MeasureModes captions in the constructor.
    ''' </summary>
    Friend WithEvents ModeButton As ToolStripSplitButton
    Friend WithEvents Datum1Mode As ToolStripMenuItem
    Friend WithEvents Datum2Mode As ToolStripMenuItem
    Friend WithEvents QueueSelectionsMode As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents mnuEnablePropertyGridInteraction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContextEnablePropertyGridInteraction As System.Windows.Forms.ToolStripMenuItem

#End Region

    ''' <summary>
    ''' Assigned once in the constructor with the digitize types that can be picked for a slot.
    ''' </summary>
    Private ReadOnly masks As EspritConstants.espDigitizeType()
    Private _BoxAttributeColor As System.Drawing.Color()
    Private _CoordinateGrid As PropertyGrid()
    Private _CreatePointContextMenuItem As ToolStripMenuItem()
    Private _CreatePointMenuItem As ToolStripMenuItem()
    Private ReadOnly DatumGroupText As List(Of String)
    Private ReadOnly MostRecentGroupText As List(Of String)
    Private _ElementGroup As GroupBox()
    Private _ElementItemIndex As NumericUpDown()
    Private _ElementLayoutPanel As TableLayoutPanel()
    ''' <summary>
    ''' The element combo box spans three columns by default, or two when the item spin box shares
    ''' its row.
    ''' </summary>
    Private Const ElementSelectionDefaultColumnSpan As Integer = 3
    Private Const ElementSelectionWithItemColumnSpan As Integer = 2
    Private _ElementSelection As ComboBox()
    Private _GoToUVContextMenuItem As ToolStripMenuItem()
    Private _GoToUVMenuItem As ToolStripMenuItem()
    Private _GroupElementContextMenuItem As ToolStripMenuItem()
    Private _GroupElementMenuItem As ToolStripMenuItem()
    Private _LengthBox As TextBox()
    Private _LengthOrFaceUGroup As GroupBox()
    Private _LocationOrFaceVGroup As GroupBox()
    Private _SelectElementButton As Button()
    Private _SmashElementContextMenuItem As ToolStripMenuItem()
    Private _SmashElementMenuItem As ToolStripMenuItem()
    Private _SnapBox As ComboBox()
    ''' <summary>
    ''' Each of these arrays has one list per slot, and every entry pairs a text with an integer;
    ''' both slots start as Nothing until a list is assigned.
    ''' </summary>
    Private ReadOnly _SnapLocationsBase As List(Of KeyValuePair(Of String, Integer))()
    Private ReadOnly _SnapLocationsDigitized As List(Of KeyValuePair(Of String, Integer))()
    Private ReadOnly _SnapLocationsArcCircleBase As List(Of KeyValuePair(Of String, Integer))()
    Private ReadOnly _SnapLocationsArcCircleDigitized As List(Of KeyValuePair(Of String, Integer))()
    ''' <summary>
    ''' Captured once in the constructor; the work coordinate event handler is attached to this same
    ''' document.
    ''' </summary>
    Private ReadOnly document As Esprit.Document
    Private optionsDialog As OptionsDialog
    Private activeAngleMeasurements As AngleMeasurements
    Private activeDistanceMeasurements As DistanceMeasurements
    Private activeDistanceMeasurements2D As DistanceMeasurements2D
    Private ReadOnly activeCoordinates As LocationCoordinates()
    ''' <summary>
    ''' Slot indexes (0 or 1) of the element being worked on and of the other one.
    ''' </summary>
    Private activeElementIndex As Integer
    Private inactiveElementIndex As Integer
    ''' <summary>
    ''' Nullable, so no mode can be distinguished from any of the three MeasureMode values.
    ''' </summary>
    Private activeMeasureMode As MeasureMode?
    Private visualElement As Esprit.VisualAttribute()
    Private visualLocation As Esprit.VisualAttribute()
    Private visualMeasurement As Esprit.VisualAttribute
    Private measurementSegment As EspritGeometryBase.IComSegment
    Private ReadOnly previousSnapLocation As Integer()
    Private ReadOnly previousSnapLocationArcCircle As Integer()
    Private previousSelectionWasFace As Boolean()
    Private refreshDataEnabled As Boolean
    Private visualizationVisible As Boolean
    ''' <summary>
    ''' Fixed snap type value kept separate from the per-slot snap lists.
    ''' </summary>
    Private Const snapTypeDigitized As Integer = 4
    Private ReadOnly faceUVControlsInitialized As Boolean()
    Private selectionHistory As Dictionary(Of String, ILocation)
    Private selectedParentObjects As Dictionary(Of String, Object)
    Private ReadOnly u As NumericUpDown()
    Private ReadOnly v As NumericUpDown()
    Private ReadOnly uIncrement As TextBox()
    Private ReadOnly vIncrement As TextBox()
    Private ReadOnly uTable As TableLayoutPanel()
    Private ReadOnly vTable As TableLayoutPanel()
    Private ReadOnly locationOnFace As LocationOnFace()
    Private activeDelta1MatrixType As DeltaMatrixType?
    Private activeDelta2MatrixType As DeltaMatrixType?
    ''' <summary>
    ''' One flag per slot; while a flag is True, ValueChanged on that slot's item spin box is
    ''' ignored, which the constructor relies on during InitializeComponent.
    ''' </summary>
    Private ReadOnly ignoreElementItemIndexChanged As Boolean()
    Private ReadOnly previousElementItemIndex As Integer()
    ''' <summary>
    ''' Built once from AddSelection and kept, so every caller passes the same delegate instance.
    ''' </summary>
    Private ReadOnly addSelectionAction As Action(Of String, ILocationSnappable, Esprit.IGraphicObject)
    ''' <summary>
    ''' Maps each measure mode to the caption of its menu item.
    ''' </summary>
    Private ReadOnly MeasureModes As Dictionary(Of MeasureMode, String)
    Private ReadOnly delta1Visualization As List(Of Esprit.VisualAttribute)
    Private mostRecentDelta1Matrix As EspritGeometryBase.IComMatrix
    Private mostRecentDelta1Direction As Delta1Direction
    Private ReadOnly delta2Visualization As List(Of Esprit.VisualAttribute)
    Private mostRecentDelta2Matrix As EspritGeometryBase.IComMatrix
    Private mostRecentDelta2Direction As Delta2Direction


    ''' <summary>
    ''' Builds the pane's control for the document of the application: the two-slot arrays, the
    ''' arrays of paired controls, the pick masks and mode texts, and the measurements; then clears
    ''' the history and applies the saved settings.
    ''' </summary>
    Public Sub New(ByVal espritApplication As Esprit.Application)

        ' The document is read from the application passed in, so the control works against
        ' whichever document is current when it is created.
        document = espritApplication.Document

        ' Every per-slot array is created with upper bound 1, which in Visual Basic gives two
        ' elements, indexes 0 and 1, one for each element slot.
        activeCoordinates = New LocationCoordinates(1) {}
        visualElement = New Esprit.VisualAttribute(1) {}
        visualLocation = New Esprit.VisualAttribute(1) {}
        previousSnapLocation = New Integer(1) {}
        previousSnapLocationArcCircle = New Integer(1) {}
        previousSelectionWasFace = New Boolean(1) {}
        faceUVControlsInitialized = New Boolean(1) {}
        u = New NumericUpDown(1) {}
        v = New NumericUpDown(1) {}
        uIncrement = New TextBox(1) {}
        vIncrement = New TextBox(1) {}
        uTable = New TableLayoutPanel(1) {}
        vTable = New TableLayoutPanel(1) {}
        locationOnFace = New LocationOnFace(1) {}
        ignoreElementItemIndexChanged = New Boolean(1) {}
        previousElementItemIndex = New Integer(1) {}
        ' These arrays of lists hold two Nothing entries until lists are assigned to them.
        _SnapLocationsBase = New List(Of KeyValuePair(Of String, Integer))(1) {}
        _SnapLocationsDigitized = New List(Of KeyValuePair(Of String, Integer))(1) {}
        _SnapLocationsArcCircleBase = New List(Of KeyValuePair(Of String, Integer))(1) {}
        _SnapLocationsArcCircleDigitized = New List(Of KeyValuePair(Of String, Integer))(1) {}

        ' The controls come after the arrays their handlers read; setting the item spin boxes'
        ' minimum raises ValueChanged, which is ignored here.
        ignoreElementItemIndexChanged(0) = True
        ignoreElementItemIndexChanged(1) = True
        InitializeComponent()
        ' The flags are cleared only after InitializeComponent returns, so later user changes to
        ' the item spin boxes are handled normally.
        ignoreElementItemIndexChanged(0) = False
        ignoreElementItemIndexChanged(1) = False

        ' An array initializer copies the control references current at this point, so these
        ' arrays must be built after InitializeComponent has created the controls. Element 0 of
        ' each array belongs to the first slot and element 1 to the second.
        _CoordinateGrid = {Coordinates0, Coordinates1}
        _ElementSelection = {Element0, Element1}
        _SnapBox = {Snap0, Snap1}
        _LengthBox = {Length0, Length1}
        _ElementGroup = {FirstElementGroup, SecondElementGroup}
        _LengthOrFaceUGroup = {Element1Group1, Element2Group1}
        _LocationOrFaceVGroup = {Element1Group2, Element2Group2}
        _ElementItemIndex = {Element0Item, Element1Item}
        _ElementLayoutPanel = {TableLayoutPanelFirstElement, TableLayoutPanelSecondElement}
        _SelectElementButton = {SelectElement0, SelectElement1}
        _CreatePointMenuItem = {CreatePointAtFirstLocation, CreatePointAtSecondLocation}
        _CreatePointContextMenuItem = {ContextCreatePointAtFirstLocation, ContextCreatePointAtSecondLocation}
        _GoToUVMenuItem = {GoToUVFirstFace, GoToUVSecondFace}
        _GoToUVContextMenuItem = {ContextGoToUVFirstFace, ContextGoToUVSecondFace}
        _GroupElementMenuItem = {GroupFirstElement, GroupSecondElement}
        _GroupElementContextMenuItem = {ContextGroupFirstElement, ContextGroupSecondElement}
        _SmashElementMenuItem = {SmashFirstElementItem, SmashSecondElementItem}
        _SmashElementContextMenuItem = {ContextSmashFirstElement, ContextSmashSecondElement}

        ' Every kind of element that AddSelection turns into a location can be picked.
        masks = {espDigitizeType.espDigitizePoints, espDigitizeType.espDigitizeSegments, espDigitizeType.espDigitizeArcs,
                 espDigitizeType.espDigitizeCircles, espDigitizeType.espDigitizeLines, espDigitizeType.espDigitizeCurves,
                 espDigitizeType.espDigitizeFeatures, espDigitizeType.espDigitizeOperations, espDigitizeType.espDigitizeSolidEdges,
                 espDigitizeType.espDigitizeSolidFaces, espDigitizeType.espDigitizeSolidVertices, espDigitizeType.espDigitizeWorkCoordinates}
        ' The captions come from the designer-set menu texts, which is another reason this must
        ' follow InitializeComponent.
        MeasureModes = New Dictionary(Of MeasureMode, String) From {{MeasureMode.Datum1, Datum1Mode.Text},
                                                                  {MeasureMode.Datum2, Datum2Mode.Text},
                                                                  {MeasureMode.Queue, QueueSelectionsMode.Text}}
        ' Each list holds a plain caption and an "and Item" variant of it.
        DatumGroupText = New List(Of String) From {"Datum Element", "Datum Element and Item"}
        MostRecentGroupText = New List(Of String) From {"Most Recent Element", "Most Recent Element and Item"}
        delta1Visualization = New List(Of Esprit.VisualAttribute)
        delta2Visualization = New List(Of Esprit.VisualAttribute)
        addSelectionAction = AddressOf AddSelection

        ' The coordinates of every location are read in the active plane and work coordinate.
        Dim activeWorkCoordinate As Esprit.WorkCoordinate = WorkCoordinateUtilities.GetActiveWorkCoordinate()
        ' ActivePlane and ActiveWorkCoordinate are set through the type name, so they are shared
        ' members; every LocationCoordinates instance reads them, and creating another control
        ' overwrites them.
        LocationCoordinates.ActivePlane = document.ActivePlane
        LocationCoordinates.ActiveWorkCoordinate = activeWorkCoordinate
        ' All three measurement objects get the same plane and work coordinate that
        ' LocationCoordinates was just given, so coordinates and measurements agree.
        activeAngleMeasurements = New AngleMeasurements(document.ActivePlane, activeWorkCoordinate)
        activeDistanceMeasurements = New DistanceMeasurements(document.ActivePlane, activeWorkCoordinate)
        activeDistanceMeasurements2D = New DistanceMeasurements2D(document.ActivePlane, activeWorkCoordinate)

        ' ClearHistory is called only after the arrays, controls and measurement objects above
        ' exist.
        ClearHistory()

        With My.Settings
            ' The saved tab index is used only when it lies between 0 and TabCount minus 1. For
            ' example, with three tabs a saved 3 or -1 leaves the designer's selected tab
            ' unchanged.
            If .DetailsSelectedTabIndex >= 0 AndAlso .DetailsSelectedTabIndex < DetailsTabControl.TabCount Then
                DetailsTabControl.SelectedIndex = .DetailsSelectedTabIndex
            End If
            ' The toolbar item and the context menu item both mirror the same saved setting, so
            ' they start in agreement.
            LogTotalDistance.Checked = .LogTotalDistance
            ContextLogTotalDistance.Checked = .LogTotalDistance
            SetPropertyGridsEnabled(.EnablePropertyGridInteraction)
        End With
        HideShowDelta2Tab()
        ' When datum modes are off, the select buttons are removed from their layout panels, but
        ' the _SelectElementButton array still references them.
        If Not DefaultMeasureOptionsProvider.DefaultMeasureOptions.EnableDatumModes Then
            TableLayoutPanelFirstElement.Controls.Remove(SelectElement0)
            TableLayoutPanelSecondElement.Controls.Remove(SelectElement1)
        End If
        SetModeButton()

        ' The work coordinate event is subscribed last, after all of the setup above has run.
        AddHandler document.OnActiveWorkCoordinateChanged, AddressOf _Document_OnActiveWorkCoordinateChanged

    End Sub

End Class
