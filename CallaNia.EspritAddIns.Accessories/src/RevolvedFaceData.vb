' Describes a face of revolution. TryGetRevolvedFaceData takes the face and its latitude arcs,
' gets a common axis direction from the arcs, and builds a matrix at the center of the arc at
' index 1. GetAxisSegment then spans the face's bounding box along that axis and checks the axis
' against a shared reference matrix; the first successful call creates that matrix and hands it
' back by reference, so later faces must be parallel to it. The private constructor takes the top
' and bottom Z and the height from the segment, while the radius statistics are computed from the
' arcs on first read and then cached.
Imports System.ComponentModel

Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.SolidEntityUtilities
Imports EspritComBase.Collections

Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritSolids
Imports Esprit

Public Class RevolvedFaceData

#Region " Fields "
    ' properties
    Dim _CenterAxis As ComSegment
    Dim _LatitudeArcs() As ComArc
    Dim _ReferenceMatrix As IComMatrix
    Dim _SurfaceType As SolidSurfaceType
    Dim _TypeDescription As String
    Dim _VisualAttribute As VisualAttribute
    ' additional properties
    Dim _BottomZ As Double
    Dim _TopZ As Double
    Dim _BottomDiameter As Double
    Dim _TopDiameter As Double
    Dim _Height As Double
    Dim _Radius As Double?
    Dim _TaperAngle As Double?
    ' properties
    Dim radiusAverageCalculated As Boolean
    Dim _RadiusAverage As Double?
    ' enumerable properties
    Dim radiiSortedCalculated As Boolean
    Dim _RadiiSorted As IEnumerable(Of Double)

    Private _ProfileGeometry As ComGeoBounded
#End Region

    Private Sub New(solidFace As SolidFace, centerAxis As ComSegment, latitudeArcs() As ComArc, referenceMatrix As IComMatrix)
        ' initialize
        Me._CenterAxis = centerAxis
        ' The segment starts at the end farthest along the reference W direction, so TopZ comes
        ' from StartPoint and BottomZ from EndPoint. Height is positive when that direction has a
        ' positive Z component.
        Me._TopZ = centerAxis.StartPoint.Z
        Me._BottomZ = centerAxis.EndPoint.Z
        Me.Height = Me.TopZ - Me.BottomZ
        Me._LatitudeArcs = latitudeArcs
        Me._ReferenceMatrix = referenceMatrix
        Me._SurfaceType = solidFace.SolidSurface.SurfaceType
        Me._VisualAttribute = VisualAttributeUtilities.GetVisualAttribute(solidFace, Color.LimeGreen, espLineWeight.espLineWeight6, espLineType.espLineTypeNormal, False)
    End Sub

#Region " Properties "

    <Browsable(False)>
    Public ReadOnly Property CenterAxis() As ComSegment
        Get
            Return Me._CenterAxis
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property LatitudeArcs() As ComArc()
        Get
            Return Me._LatitudeArcs
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property ReferenceMatrix() As IComMatrix
        Get
            Return Me._ReferenceMatrix
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property SurfaceType() As SolidSurfaceType
        Get
            Return Me._SurfaceType
        End Get
    End Property

    <DisplayNameResource("RevolvedToolSectionDescription", False)>
    Public ReadOnly Property TypeDescription() As String
        Get
            Return Me._TypeDescription
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property VisualAttribute() As VisualAttribute
        Get
            Return Me._VisualAttribute
        End Get
    End Property
#End Region

#Region " Additional Properties "

    <Browsable(False)>
    Public ReadOnly Property BottomZ() As Double
        Get
            Return Me._BottomZ
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property TopZ() As Double
        Get
            Return Me._TopZ
        End Get
    End Property

    <Browsable(False)>
    Property BottomDiameter() As Double
        Get
            Return Me._BottomDiameter
        End Get
        Set(value As Double)
            Me._BottomDiameter = value
        End Set
    End Property

    <DisplayNameResource("RevolvedToolSectionTopDiameter", False)>
    Property TopDiameter() As Double
        Get
            Return Me._TopDiameter
        End Get
        Set(value As Double)
            Me._TopDiameter = value
        End Set
    End Property

    <DisplayNameResource("RevolvedToolSectionHeight", False)>
    Property Height() As Double
        Get
            Return Me._Height
        End Get
        Set(value As Double)
            Me._Height = value
        End Set
    End Property

    <DisplayNameResource("RevolvedToolSectionRadius", False)>
    Property Radius() As Double?
        Get
            Return Me._Radius
        End Get
        Set(value As Double?)
            ' Stores the magnitude only; assigning Nothing is ignored, so a radius that has been
            ' set cannot be cleared through this setter.
            If value.HasValue Then
                Me._Radius = Math.Abs(value.Value)
            End If
        End Set
    End Property

    <DisplayNameResource("RevolvedToolSectionTaperAngle", False)>
    Property TaperAngle() As Double?
        Get
            Return Me._TaperAngle
        End Get
        Set(value As Double?)
            Me._TaperAngle = value
        End Set
    End Property

#End Region

#Region " Additional Properties "

    <Browsable(False)>
    Public ReadOnly Property RadiusAverage() As Double?
        Get
            If Not Me.radiusAverageCalculated Then
                Me._RadiusAverage = SolidAnalysisUtilities.GetRadiusAverage(Me.LatitudeArcs)
                Me.radiusAverageCalculated = True
            End If

            Return Me._RadiusAverage
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property RadiiSorted() As IEnumerable(Of Double)
        Get
            If Not Me.radiiSortedCalculated Then
                Me._RadiiSorted = SolidAnalysisUtilities.GetRadiiSorted(Me.LatitudeArcs)
                Me.radiiSortedCalculated = True
            End If

            Return Me._RadiiSorted
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Returns the axis segment in world space, or Nothing when a reference matrix exists and the
    ''' axis is not parallel to its W. When no reference is supplied, this face's axis matrix
    ''' becomes the reference and is passed back, so the first face fixes the frame for later ones.
    ''' </summary>
    Private Shared Function GetAxisSegment(solidFace As SolidFace, axisMatrix As IComMatrix, ByRef referenceMatrix As IComMatrix) As ComSegment
        ' localize
        Dim returnAxisSegment As ComSegment = Nothing
        ' Starts at 1, so without a reference the axis counts as pointing the same way as the
        ' reference.
        Dim isReversed As Double = 1R

        ' test reverse
        If referenceMatrix IsNot Nothing Then
            If Not AreParallel(axisMatrix.W, referenceMatrix.W, isReversed) Then Return Nothing
            ' isReversed > 0 is upward (Z+), isReversed < 0 is downward (Z-)
        Else
            ' flip not used, no further test needed
            referenceMatrix = axisMatrix
        End If

        ' localize
        Dim apexPoint As IComPoint = axisMatrix.P
        ' The code treats entries 0 and 1 as the lowest and highest Z along the axis, measured
        ' from the apex at Z 0.
        Dim extremities() As IComPoint = SolidEntityUtilities.GetBoundingBox(AddressOf solidFace.Box, axisMatrix)

        ' localize
        Dim startPoint As IComPoint = If(extremities(0).Z < 0R, GetComPoint(apexPoint, axisMatrix.W, extremities(0).Z), apexPoint)
        ' Both ends are clamped so the apex is included: a box Z from -2 to 5 gives ends 2 below
        ' and 5 above the apex along W, while a box from 1 to 5 leaves the lower end at the apex,
        ' for a span of 5.
        Dim endPoint As IComPoint = If(extremities(1).Z > 0R, GetComPoint(apexPoint, axisMatrix.W, extremities(1).Z), apexPoint)

        ' reference: uses supplied reference to vector underneath axis, always Z+
        Dim referenceVector As ComVector = GetComVector(axisMatrix.P, referenceMatrix.P, False)

        ' apply to points
        startPoint = GetComPoint(startPoint, referenceVector)
        ' Both ends are shifted by the vector between the axis and reference origins; for the face
        ' that created the reference, the two matrices are the same and the shift is zero. The
        ' segment is then ordered to start at the end farthest along the reference W: the upper
        ' end when the axis agrees with it, the lower end when it is reversed.
        endPoint = GetComPoint(endPoint, referenceVector)

        ' localize
        returnAxisSegment = If(isReversed > 0R, GetComSegment(endPoint, startPoint), GetComSegment(startPoint, endPoint))

        ' return
        Return returnAxisSegment
    End Function

    Public Function GetProfileGeometry() As ComGeoBounded
        Return Me._ProfileGeometry
    End Function

    ''' <summary>
    ''' Returns False, leaving returnRevolvedFaceData as Nothing, when the arcs give no common axis
    ''' or the axis is not parallel to an existing reference. referenceMatrix changes only on
    ''' success, and only when it was Nothing.
    ''' </summary>
    Public Shared Function TryGetRevolvedFaceData(solidFace As SolidFace, axisArcs() As ComArc, ByRef referenceMatrix As IComMatrix, 
                                                  ByRef returnRevolvedFaceData As RevolvedFaceData) As Boolean


        ' initialize
        returnRevolvedFaceData = Nothing
        Dim axisVector As IComVector = Nothing

        ' localize: test the arcs are converging toward a single axis parallel to machine
        If Not SolidAnalysisUtilities.TryGetAxis(axisArcs, axisVector) Then Return False

        ' localize: use the second arc to set the matrix
        Dim largestArc As ComArc = axisArcs(1)
        ' Uses the arc at index 1 for the origin and U direction, so axisArcs needs at least two
        ' entries; the same array is kept as LatitudeArcs.
        Dim axisMatrix As ComMatrix = GetComMatrix(largestArc.CenterPoint, axisVector, largestArc.U)

        ' localize: get center axis segment (tool vector will suffice, machine: which is lower)
        Dim centerAxis As ComSegment = RevolvedFaceData.GetAxisSegment(solidFace, axisMatrix, referenceMatrix)

        ' test
        If centerAxis Is Nothing Then
            largestArc = Nothing

            Return False
        End If

        ' return
        returnRevolvedFaceData = New RevolvedFaceData(solidFace, centerAxis, axisArcs, referenceMatrix)

        ' return
        Return True
    End Function

End Class
