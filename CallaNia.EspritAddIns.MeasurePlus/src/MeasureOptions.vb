' Holds the measure add-in's user settings: the default snap type for arcs or circles and for
' other curve segments, user-interface switches, and the colors, line type and weights for datum,
' most-recent and measured-distance visuals. Every property is a plain wrapper over a private
' field with no validation and no change notification, so a new value is seen only by code that
' reads the property afterwards. Each one carries a category attribute, a display-name resource
' attribute and a DefaultValue, and the constructor assigns the matching starting values.
Imports System.ComponentModel

Imports CallaNia.AnnexLibraries.EspritFieldMarshals

Public Class MeasureOptions
    Inherits DisplayOptions

    ''' <summary>
    ''' DefaultValue only informs the property grid and serializers; it assigns nothing. The
    ''' defaults are set here to match their attributes, and the settings whose default is False
    ''' or Box start at their type's default value.
    ''' </summary>
    Public Sub New()

        ' Each assignment here must agree with the DefaultValue on its property. If one is changed
        ' without the other, a setting equal to the attribute's value can be left unsaved and come
        ' back on load as the constructor's value instead.
        DefaultSnapLocationArcCircle = SnapTypeWithCenter.CenterPoint
        DefaultSnapLocation = SnapType.EndPoint
        ShowDelta2Tab = True
        DatumElementColor = Color.Orange
        DatumLocationColor = Color.Magenta
        MostRecentElementColor = Color.DeepSkyBlue
        MostRecentLocationColor = Color.Lime
        MeasuredDistanceColor = Color.Yellow
        MeasuredDistanceLineType = VisualizationLineType.Dashed
        DatumElementWeight = VisualizationLineWeight.Bold
        DatumLocationWeight = VisualizationLineWeight.Thick
        MostRecentElementWeight = VisualizationLineWeight.Bold
        MostRecentLocationWeight = VisualizationLineWeight.Thick
        MeasuredDistanceWeight = VisualizationLineWeight.Bold
    End Sub

    ''' <summary>
    ''' Arcs and circles use SnapTypeWithCenter and start at CenterPoint. DefaultSnapLocation below
    ''' uses SnapType and starts at EndPoint, and both are listed under the same DefaultSnapLocation
    ''' category.
    ''' </summary>
    Private _DefaultSnapLocationArcCircle As SnapTypeWithCenter

    <CategoryResource("DefaultSnapLocation", False),
     DisplayNameResource("ArcCircle", False),
     DefaultValue(SnapTypeWithCenter.CenterPoint)>
    Public Property DefaultSnapLocationArcCircle As SnapTypeWithCenter
        Get
            Return _DefaultSnapLocationArcCircle
        End Get

        Set(ByVal value As SnapTypeWithCenter)

            _DefaultSnapLocationArcCircle = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores whatever value it gets, including numbers outside the enum's named
    ''' members, since no check is made.
    ''' </summary>
    Private _DefaultSnapLocation As SnapType

    <CategoryResource("DefaultSnapLocation", False),
     DisplayNameResource("CurveSegment", False),
     DefaultValue(SnapType.EndPoint)>
    Public Property DefaultSnapLocation As SnapType
        Get

            Return _DefaultSnapLocation
        End Get

        Set(ByVal value As SnapType)

            _DefaultSnapLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Starts False because Boolean fields default to False and the constructor never sets it,
    ''' which matches DefaultValue(False).
    ''' </summary>
    Private _ColorLabels As Boolean
    <CategoryResource("UserInterface", False),
    DisplayNameResource("ColorLabels", False),
    DefaultValue(False)>
    Public Property ColorLabels As Boolean
        Get

            Return _ColorLabels
        End Get

        Set(ByVal value As Boolean)

            _ColorLabels = value
        End Set
    End Property

    ''' <summary>
    ''' Like ColorLabels, starts False with no constructor assignment.
    ''' </summary>
    Private _EnableDatumModes As Boolean
    <CategoryResource("UserInterface", False),
    DisplayNameResource("EnableDatumModes", False),
    DefaultValue(False)>
    Public Property EnableDatumModes As Boolean
        Get

            Return _EnableDatumModes
        End Get

        Set(ByVal value As Boolean)

            _EnableDatumModes = value
        End Set
    End Property

    ''' <summary>
    ''' The only Boolean setting that starts True, which is why the constructor has to set it
    ''' explicitly.
    ''' </summary>
    Private _ShowDelta2Tab As Boolean
    <CategoryResource("UserInterface", False),
     DisplayNameResource("ShowDelta2Tab", False),
     DefaultValue(True)>
    Public Property ShowDelta2Tab As Boolean
        Get

            Return _ShowDelta2Tab
        End Get

        Set(ByVal value As Boolean)

            _ShowDelta2Tab = value
        End Set
    End Property

    ''' <summary>
    ''' The default, Box, draws every edge of the delta boxes.
    ''' </summary>
    Private _Delta2Visualization As VisualizationDelta2
    ''' <summary>
    ''' If the enum's members are reordered so that Box is no longer its zero value, this setting's
    ''' starting value will drift from its DefaultValue unless the constructor assigns it.
    ''' </summary>
    <CategoryResource("UserInterface", False),
    DisplayNameResource("Delta2Visualization", False),
    DefaultValue(VisualizationDelta2.Box)>
    Public Property Delta2Visualization As VisualizationDelta2
        Get

            Return _Delta2Visualization
        End Get

        Set(ByVal value As VisualizationDelta2)

            _Delta2Visualization = value
        End Set
    End Property

    ''' <summary>
    ''' The five colors are set in the constructor from named Color members whose names match the
    ''' strings given to DefaultValue.
    ''' </summary>
    Private _DatumElementColor As Color
    <CategoryResource("VisualizationColors", False),
    DisplayNameResource("DatumElement", False),
    DefaultValue("Orange")>
    Public Property DatumElementColor As Color
        Get

            Return _DatumElementColor
        End Get

        Set(ByVal value As Color)

            _DatumElementColor = value
        End Set
    End Property

    ''' <summary>
    ''' Datum and most-recent locations each have their own color, separate from the element colors,
    ''' so a point can be drawn differently from the element it belongs to.
    ''' </summary>
    Private _DatumLocationColor As Color
    <CategoryResource("VisualizationColors", False),
    DisplayNameResource("DatumLocation", False),
    DefaultValue("Magenta")>
    Public Property DatumLocationColor As Color
        Get

            Return _DatumLocationColor
        End Get

        Set(ByVal value As Color)

            _DatumLocationColor = value
        End Set
    End Property

    ''' <summary>
    ''' The most-recent settings mirror the datum settings, with one color and one weight each for
    ''' the element and for its location.
    ''' </summary>
    Private _MostRecentElementColor As Color
    <CategoryResource("VisualizationColors", False),
    DisplayNameResource("MostRecentElement", False),
    DefaultValue("DeepSkyBlue")>
    Public Property MostRecentElementColor As Color
        Get

            Return _MostRecentElementColor
        End Get

        Set(ByVal value As Color)

            _MostRecentElementColor = value
        End Set
    End Property

    Private _MostRecentLocationColor As Color
    <CategoryResource("VisualizationColors", False),
    DisplayNameResource("MostRecentLocation", False),
    DefaultValue("Lime")>
    Public Property MostRecentLocationColor As Color
        Get

            Return _MostRecentLocationColor
        End Get

        Set(ByVal value As Color)

            _MostRecentLocationColor = value
        End Set
    End Property

    Private _MeasuredDistanceColor As Color
    <CategoryResource("VisualizationColors", False),
    DisplayNameResource("MeasuredDistance", False),
    DefaultValue("Yellow")>
    Public Property MeasuredDistanceColor As Color
        Get

            Return _MeasuredDistanceColor
        End Get

        Set(ByVal value As Color)

            _MeasuredDistanceColor = value
        End Set
    End Property

    ''' <summary>
    ''' The measured distance is the only visual with a line-type setting; it starts Dashed,
    ''' assigned in the constructor.
    ''' </summary>
    Private _MeasuredDistanceLineType As VisualizationLineType
    <CategoryResource("VisualizationLineTypes", False),
    DisplayNameResource("MeasuredDistance", False),
    DefaultValue(VisualizationLineType.Dashed)>
    Public Property MeasuredDistanceLineType As VisualizationLineType
        Get

            Return _MeasuredDistanceLineType
        End Get

        Set(ByVal value As VisualizationLineType)

            _MeasuredDistanceLineType = value
        End Set
    End Property

    ''' <summary>
    ''' By default, elements and the measured distance use weight Bold, while datum and
    ''' most-recent locations use Thick. This keeps points distinct from the elements they lie
    ''' on.
    ''' </summary>
    Private _DatumElementWeight As VisualizationLineWeight
    <CategoryResource("VisualizationWeights", False),
    DisplayNameResource("DatumElement", False),
    DefaultValue(VisualizationLineWeight.Bold)>
    Public Property DatumElementWeight As VisualizationLineWeight
        Get

            Return _DatumElementWeight
        End Get

        Set(ByVal value As VisualizationLineWeight)

            _DatumElementWeight = value
        End Set
    End Property

    Private _DatumLocationWeight As VisualizationLineWeight
    <CategoryResource("VisualizationWeights", False),
    DisplayNameResource("DatumLocation", False),
    DefaultValue(VisualizationLineWeight.Thick)>
    Public Property DatumLocationWeight As VisualizationLineWeight
        Get

            Return _DatumLocationWeight
        End Get

        Set(ByVal value As VisualizationLineWeight)

            _DatumLocationWeight = value
        End Set
    End Property

    Private _MostRecentElementWeight As VisualizationLineWeight
    <CategoryResource("VisualizationWeights", False),
    DisplayNameResource("MostRecentElement", False),
    DefaultValue(VisualizationLineWeight.Bold)>
    Public Property MostRecentElementWeight As VisualizationLineWeight
        Get

            Return _MostRecentElementWeight
        End Get

        Set(ByVal value As VisualizationLineWeight)

            _MostRecentElementWeight = value
        End Set
    End Property

    Private _MostRecentLocationWeight As VisualizationLineWeight
    <CategoryResource("VisualizationWeights", False),
    DisplayNameResource("MostRecentLocation", False),
    DefaultValue(VisualizationLineWeight.Thick)>
    Public Property MostRecentLocationWeight As VisualizationLineWeight
        Get

            Return _MostRecentLocationWeight
        End Get

        Set(ByVal value As VisualizationLineWeight)

            _MostRecentLocationWeight = value
        End Set
    End Property

    ''' <summary>
    ''' Shares the Bold default with the element weights, so by default the measured-distance
    ''' settings differ from the element settings only in color and in the Dashed line type.
    ''' </summary>
    Private _MeasuredDistanceWeight As VisualizationLineWeight
    <CategoryResource("VisualizationWeights", False),
    DisplayNameResource("MeasuredDistance", False),
    DefaultValue(VisualizationLineWeight.Bold)>
    Public Property MeasuredDistanceWeight As VisualizationLineWeight
        Get

            Return _MeasuredDistanceWeight
        End Get

        Set(ByVal value As VisualizationLineWeight)

            _MeasuredDistanceWeight = value
        End Set
    End Property

End Class
