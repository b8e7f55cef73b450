#Region " Imports Statements "

Imports System.ComponentModel
Imports Drawing = System.Drawing

Imports CallaNia.AnnexLibraries
Imports EspritFieldMarshals = CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritFieldMarshalsDisplayOptions = CallaNia.AnnexLibraries.EspritFieldMarshals.DisplayOptions
Imports EspritFieldMarshalsVisualizationLineWeight = CallaNia.AnnexLibraries.EspritFieldMarshals.VisualizationLineWeight

#End Region

Namespace CallaNia.EspritAddIns.SolidProperties

#Region " SolidPropertyOptions Class "

    ''' <summary>
    ''' Defines the solid property options.
    ''' </summary>
    Public Class SolidPropertyOptions
        Inherits EspritFieldMarshalsDisplayOptions

        ''' <summary>
        ''' Fields keep their type defaults: False, 0, Color.Empty and weight 0. The DefaultValue
        ''' attributes below assign nothing; they only tell the property grid which value counts as
        ''' default for reset and bold display.
        ''' </summary>
        Public Sub New()
        End Sub

#Region " Properties "

        Private _CreateBoxCenter As Boolean
        ''' <summary>
        ''' Gets or sets a value to determine if a center tap should be placed on bounding boxes.
        ''' </summary>
        <CategoryResource("CreateBoundingBox"),
         DisplayNameResource("CreateBoxCenter"),
         DefaultValue(True)>
        Public Property CreateBoxCenter() As Boolean
            Get
                Return _CreateBoxCenter
            End Get
            Set(ByVal value As Boolean)
                ' An equal value returns early, so writing back an unchanged value from the grid
                ' does nothing.
                If value = _CreateBoxCenter Then Return
                _CreateBoxCenter = value
            End Set
        End Property

        Private _CreateSideCenters As Boolean
        ''' <summary>
        ''' Gets or sets a value to determine if a taps should be placed on the sides of bounding boxes.
        ''' </summary>
        <CategoryResource("CreateBoundingBox"),
         DisplayNameResource("CreateSideCenters"),
         DefaultValue(True)>
        Public Property CreateSideCenters() As Boolean
            Get
                Return _CreateSideCenters
            End Get
            Set(ByVal value As Boolean)
                ' An equal value returns early, so writing back an unchanged value from the grid
                ' does nothing.
                If value = _CreateSideCenters Then Return
                _CreateSideCenters = value
            End Set
        End Property

        ''' <summary>
        ''' This is stored independently of SmashNormalsLengthMetric; setting one never changes the
        ''' other.
        ''' </summary>
        Private _SmashNormalsLengthInch As Double
        ''' <summary>
        ''' Gets or sets a value from the smash normals LengthInch.
        ''' </summary>
        <CategoryResource("SmashNormals"),
         DisplayNameResource("LengthInch"),
         DefaultValue(0.5)>
        Public Property SmashNormalsLengthInch() As Double
            Get
                Return _SmashNormalsLengthInch
            End Get
            Set(ByVal value As Double)
                ' Zero and negative lengths are dropped silently and the previous value stays.
                ' Since the field starts at 0, it reads 0 until a positive value is set.
                If value > 0 Then
                    _SmashNormalsLengthInch = value
                End If
            End Set
        End Property

        Private _SmashNormalsLengthMetric As Double
        ''' <summary>
        ''' Gets or sets a value from the smash normals LengthMetric.
        ''' </summary>
        <CategoryResource("SmashNormals"),
         DisplayNameResource("LengthMetric"),
         DefaultValue(10)>
        Public Property SmashNormalsLengthMetric() As Double
            Get
                Return _SmashNormalsLengthMetric
            End Get
            Set(ByVal value As Double)
                ' Zero and negative lengths are dropped silently and the previous value stays. For
                ' example, setting -5 after 10 leaves 10.
                If value > 0 Then
                    _SmashNormalsLengthMetric = value
                End If
            End Set
        End Property

        Private _AnalysisGridColor As Drawing.Color
        ''' <summary>
        ''' Gets or sets a value from the visualization colors for analysisGridColor.
        ''' </summary>
        <CategoryResource("VisualizationColors"),
         DisplayNameResource("AnalysisGrid"),
         DefaultValue("Black")>
        Public Property AnalysisGridColor() As Drawing.Color
            Get
                Return _AnalysisGridColor
            End Get
            Set(ByVal value As Drawing.Color)
                ' Any color is accepted, including Color.Empty; unlike the lengths, nothing is
                ' range-checked.
                _AnalysisGridColor = value
            End Set
        End Property

        Private _EvaluationPointColor As Drawing.Color
        ''' <summary>
        ''' Gets or sets a value from the visualization colors for evaluationPointColor.
        ''' </summary>
        <CategoryResource("VisualizationColors"),
         DisplayNameResource("EvaluationPoint"),
         DefaultValue("Black")>
        Public Property EvaluationPointColor() As Drawing.Color
            Get
                Return _EvaluationPointColor
            End Get
            Set(ByVal value As Drawing.Color)
                _EvaluationPointColor = value
            End Set
        End Property

        Private _SubElementColor As Drawing.Color
        ''' <summary>
        ''' Gets or sets a value from the visualization colors for subElementColor.
        ''' </summary>
        <CategoryResource("VisualizationColors"),
         DisplayNameResource("SubElement"),
         DefaultValue("Lime")>
        Public Property SubElementColor() As Drawing.Color
            Get
                Return _SubElementColor
            End Get
            Set(ByVal value As Drawing.Color)
                _SubElementColor = value
            End Set
        End Property

        Private _AnalysisGridWeight As EspritFieldMarshalsVisualizationLineWeight
        ''' <summary>
        ''' Gets or sets a value from the visualization colors for analysisGridWeight.
        ''' </summary>
        <CategoryResource("VisualizationWeights"),
         DisplayNameResource("AnalysisGrid"),
         DefaultValue(6)>
        Public Property AnalysisGridWeight() As EspritFieldMarshalsVisualizationLineWeight
            Get
                Return _AnalysisGridWeight
            End Get
            Set(ByVal value As EspritFieldMarshalsVisualizationLineWeight)
                ' The weight is stored as given, with no check that it is a defined
                ' VisualizationLineWeight member.
                _AnalysisGridWeight = value
            End Set
        End Property

        Private _EvaluationPointWeight As EspritFieldMarshalsVisualizationLineWeight
        ''' <summary>
        ''' Gets or sets a value from the visualization colors for evaluationPointWeight.
        ''' </summary>
        <CategoryResource("VisualizationWeights"),
         DisplayNameResource("EvaluationPoint"),
         DefaultValue(6)>
        Public Property EvaluationPointWeight() As EspritFieldMarshalsVisualizationLineWeight
            Get
                Return _EvaluationPointWeight
            End Get
            Set(ByVal value As EspritFieldMarshalsVisualizationLineWeight)
                _EvaluationPointWeight = value
            End Set
        End Property

        Private _SubElementWeight As EspritFieldMarshalsVisualizationLineWeight
        ''' <summary>
        ''' Gets or sets a value from the visualization colors for subElementWeight.
        ''' </summary>
        <CategoryResource("VisualizationWeights"),
         DisplayNameResource("SubElement"),
         DefaultValue(6)>
        Public Property SubElementWeight() As EspritFieldMarshalsVisualizationLineWeight
            Get
                Return _SubElementWeight
            End Get
            Set(ByVal value As EspritFieldMarshalsVisualizationLineWeight)
                _SubElementWeight = value
            End Set
        End Property

#End Region

    End Class

#End Region

End Namespace
