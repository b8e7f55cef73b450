' Shared helper routines for geometry objects from the Esprit COM geometry libraries. They cover
' casting and type tests; building points, vectors, lines, arcs, matrices and boxes; projecting
' into local coordinates; parallel and angle tests; bounding boxes; sampling points along
' elements; and fillet and trim operations. Common constants such as the origin, the unit axes and
' the XYZ, YZX and ZXY matrices are created on first access and cached in shared fields, and
' several builders fall back to them when an optional vector or matrix is omitted. Cross and dot
' products, arc and circle construction, intersections and trims all go through one cached
' GeoUtility instance. FinalReleaseComObjects must run before NullifyComObjects, so the cached
' objects are released first and then recreated on the next property access.
Option Explicit On

Imports System.Runtime.InteropServices
Imports CallaNia.AnnexLibraries.MathAnnex

Partial Public Class ComGeometryUtilities

#Region " private variables "

    ''' <summary>
    ''' Lazily built shared constants. Each field stays Nothing until its property is first read,
    ''' and every later caller then gets the same object. Callers must not change these objects in
    ''' place, for example by calling Reverse or SetXyz on ComXVector, or every later use of the
    ''' constant sees the change.
    ''' </summary>
    Private Shared _ComOrigin As EspritGeometry.ComPoint
    Private Shared _ComXAxis, _ComYAxis, _ComZAxis As EspritGeometry.ComLine
    Private Shared _ComXVector, _ComYVector, _ComZVector As EspritGeometry.ComVector
    Private Shared _ComXYZMatrix As EspritGeometry.ComMatrix
    Private Shared _ComYZXMatrix As EspritGeometry.ComMatrix
    Private Shared _ComYZXMatrixReverseVW As EspritGeometry.ComMatrix
    Private Shared _ComZXYMatrix As EspritGeometry.ComMatrix
    ''' <summary>
    ''' The inverse matrices are typed as IComMatrix because that is what ComMatrix.Inverse returns.
    ''' Each is computed from its cached matrix the first time it is read.
    ''' </summary>
    Private Shared _ComXYZMatrixInverse As EspritGeometryBase.IComMatrix
    Private Shared _ComYZXMatrixInverse As EspritGeometryBase.IComMatrix
    Private Shared _ComZXYMatrixInverse As EspritGeometryBase.IComMatrix
    ''' <summary>
    ''' The single GeoUtility instance through which cross and dot products, arc and circle
    ''' construction, intersections, fillets and trims are routed.
    ''' </summary>
    Private Shared _GeoUtility As EspritGeometryRoutines.GeoUtility

#End Region ' private variables

#Region " com object lifetime "

    ''' <summary>
    ''' Releases each cached COM object with Marshal.FinalReleaseComObject, which drops every
    ''' runtime-callable-wrapper reference at once. The IsComObject check keeps plain managed
    ''' objects away from that call, which would otherwise throw. The fields still hold the released
    ''' wrappers afterwards, so NullifyComObjects has to follow before any shared property is read
    ''' again.
    ''' </summary>
    Friend Shared Sub FinalReleaseComObjects()
        If _ComOrigin IsNot Nothing Then
            If Marshal.IsComObject(_ComOrigin) Then Marshal.FinalReleaseComObject(_ComOrigin)
        End If
        If _ComXAxis IsNot Nothing Then
            If Marshal.IsComObject(_ComXAxis) Then Marshal.FinalReleaseComObject(_ComXAxis)
        End If
        If _ComYAxis IsNot Nothing Then
            If Marshal.IsComObject(_ComYAxis) Then Marshal.FinalReleaseComObject(_ComYAxis)
        End If
        If _ComZAxis IsNot Nothing Then
            If Marshal.IsComObject(_ComZAxis) Then Marshal.FinalReleaseComObject(_ComZAxis)
        End If
        If _ComXVector IsNot Nothing Then
            If Marshal.IsComObject(_ComXVector) Then Marshal.FinalReleaseComObject(_ComXVector)
        End If
        If _ComYVector IsNot Nothing Then
            If Marshal.IsComObject(_ComYVector) Then Marshal.FinalReleaseComObject(_ComYVector)
        End If
        If _ComZVector IsNot Nothing Then
            If Marshal.IsComObject(_ComZVector) Then Marshal.FinalReleaseComObject(_ComZVector)
        End If
        If _ComXYZMatrix IsNot Nothing Then
            If Marshal.IsComObject(_ComXYZMatrix) Then Marshal.FinalReleaseComObject(_ComXYZMatrix)
        End If
        If _ComYZXMatrix IsNot Nothing Then
            If Marshal.IsComObject(_ComYZXMatrix) Then Marshal.FinalReleaseComObject(_ComYZXMatrix)
        End If
        If _ComZXYMatrix IsNot Nothing Then
            If Marshal.IsComObject(_ComZXYMatrix) Then Marshal.FinalReleaseComObject(_ComZXYMatrix)
        End If
        If _GeoUtility IsNot Nothing Then
            If Marshal.IsComObject(_GeoUtility) Then Marshal.FinalReleaseComObject(_GeoUtility)
        End If
    End Sub

    ''' <summary>
    ''' Clears the cached references so the next read of each shared property creates a fresh
    ''' object. Call it after FinalReleaseComObjects, because a released wrapper left in a field
    ''' would otherwise be returned and then fail on first use.
    ''' </summary>
    Friend Shared Sub NullifyComObjects()
        _ComOrigin = Nothing
        _ComXAxis = Nothing
        _ComYAxis = Nothing
        _ComZAxis = Nothing
        _ComXVector = Nothing
        _ComYVector = Nothing
        _ComZVector = Nothing
        _ComXYZMatrix = Nothing
        _ComYZXMatrix = Nothing
        _ComZXYMatrix = Nothing
        _GeoUtility = Nothing
    End Sub

#End Region ' com object lifetime

#Region " shared properties "

    ''' <summary>
    ''' Cached point at (0, 0, 0), created on first access. The three axis lines are built through
    ''' this point.
    ''' </summary>
    Public Shared ReadOnly Property ComOrigin As EspritGeometry.ComPoint
        Get
            If _ComOrigin Is Nothing Then
                _ComOrigin = GetComPoint(0, 0, 0)
            End If
            Return _ComOrigin
        End Get
    End Property

    ''' <summary>
    ''' Each axis line depends on ComOrigin and on its axis vector, so reading one axis can create
    ''' those objects as well. The line itself comes from GetComLine(point, vector).
    ''' </summary>
    Public Shared ReadOnly Property ComXAxis As EspritGeometry.ComLine
        Get
            If _ComXAxis Is Nothing Then
                _ComXAxis = GetComLine(ComOrigin, ComXVector)
            End If
            Return _ComXAxis
        End Get
    End Property

    Public Shared ReadOnly Property ComYAxis As EspritGeometry.ComLine
        Get
            If _ComYAxis Is Nothing Then
                _ComYAxis = GetComLine(ComOrigin, ComYVector)
            End If
            Return _ComYAxis
        End Get
    End Property

    Public Shared ReadOnly Property ComZAxis As EspritGeometry.ComLine
        Get
            If _ComZAxis Is Nothing Then
                _ComZAxis = GetComLine(ComOrigin, ComZVector)
            End If
            Return _ComZAxis
        End Get
    End Property

    ''' <summary>
    ''' Unit vector along X. GetComVector normalizes it, which leaves (1, 0, 0) unchanged.
    ''' </summary>
    Public Shared ReadOnly Property ComXVector As EspritGeometry.ComVector
        Get
            If _ComXVector Is Nothing Then
                _ComXVector = GetComVector(1, 0, 0)
            End If
            Return _ComXVector
        End Get
    End Property

    Public Shared ReadOnly Property ComYVector As EspritGeometry.ComVector
        Get
            If _ComYVector Is Nothing Then
                _ComYVector = GetComVector(0, 1, 0)
            End If
            Return _ComYVector
        End Get
    End Property

    Public Shared ReadOnly Property ComZVector As EspritGeometry.ComVector
        Get
            If _ComZVector Is Nothing Then
                _ComZVector = GetComVector(0, 0, 1)
            End If
            Return _ComZVector
        End Get
    End Property

    ''' <summary>
    ''' Matrix with U = X, V = Y and W = Z, built through the three-vector GetComMatrix overload,
    ''' which sets no origin point. IsXYZ compares other matrices with it, and AngleProjected and
    ''' the private CreateBox fall back to it when no matrix is given.
    ''' </summary>
    Public Shared ReadOnly Property ComXYZMatrix As EspritGeometry.ComMatrix
        Get
            If _ComXYZMatrix Is Nothing Then
                _ComXYZMatrix = GetComMatrix(ComXVector, ComYVector, ComZVector)
            End If
            Return _ComXYZMatrix
        End Get
    End Property

    ''' <summary>
    ''' A cyclic permutation of the axes, U = Y, V = Z and W = X. It stays right-handed because Y ×
    ''' Z = X.
    ''' </summary>
    Public Shared ReadOnly Property ComYZXMatrix As EspritGeometry.ComMatrix
        Get
            If _ComYZXMatrix Is Nothing Then
                _ComYZXMatrix = GetComMatrix(ComYVector, ComZVector, ComXVector)
            End If
            Return _ComYZXMatrix
        End Get
    End Property

    ''' <summary>
    ''' Uses U = Y, V = -Z and W = -X. Reverse works on a clone, so the cached Z and X vectors are
    ''' not flipped. The set is still right-handed because Y × (-Z) = -X.
    ''' </summary>
    Public Shared ReadOnly Property ComYZXMatrixReverseVW As EspritGeometry.ComMatrix
        Get
            If _ComYZXMatrixReverseVW Is Nothing Then
                _ComYZXMatrixReverseVW = GetComMatrix(ComYVector, Reverse(ComZVector), Reverse(ComXVector))
            End If
            Return _ComYZXMatrixReverseVW
        End Get
    End Property

    ''' <summary>
    ''' The other cyclic permutation, U = Z, V = X and W = Y. It is the same axis layout that
    ''' FlipWtoVtoU gives for ComXYZMatrix.
    ''' </summary>
    Public Shared ReadOnly Property ComZXYMatrix As EspritGeometry.ComMatrix
        Get
            If _ComZXYMatrix Is Nothing Then
                _ComZXYMatrix = GetComMatrix(ComZVector, ComXVector, ComYVector)
            End If
            Return _ComZXYMatrix
        End Get
    End Property

    ''' <summary>
    ''' Inverse computed once from the cached ComXYZMatrix. The YZX and ZXY inverses below follow
    ''' the same pattern.
    ''' </summary>
    Public Shared ReadOnly Property ComXYZMatrixInverse As EspritGeometryBase.IComMatrix
        Get
            If _ComXYZMatrixInverse Is Nothing Then
                _ComXYZMatrixInverse = ComXYZMatrix.Inverse()
            End If
            Return _ComXYZMatrixInverse
        End Get
    End Property

    Public Shared ReadOnly Property ComYZXMatrixInverse As EspritGeometryBase.IComMatrix
        Get
            If _ComYZXMatrixInverse Is Nothing Then
                _ComYZXMatrixInverse = ComYZXMatrix.Inverse()
            End If
            Return _ComYZXMatrixInverse
        End Get
    End Property

    Public Shared ReadOnly Property ComZXYMatrixInverse As EspritGeometryBase.IComMatrix
        Get
            If _ComZXYMatrixInverse Is Nothing Then
                _ComZXYMatrixInverse = ComZXYMatrix.Inverse()
            End If
            Return _ComZXYMatrixInverse
        End Get
    End Property

    ''' <summary>
    ''' Created with New GeoUtilityClass on first use and then shared by every routine in this class
    ''' that calls into GeoUtility.
    ''' </summary>
    Public Shared ReadOnly Property GeoUtility As EspritGeometryRoutines.GeoUtility
        Get
            If _GeoUtility Is Nothing Then
                _GeoUtility = New EspritGeometryRoutines.GeoUtilityClass()
            End If
            Return _GeoUtility
        End Get
    End Property

#End Region ' shared properties

#Region " casting "

    ''' <summary>
    ''' The casting helpers use DirectCast. An object of another type throws InvalidCastException,
    ''' while Nothing passes through as Nothing. Use the Is... functions below when the type is not
    ''' known in advance.
    ''' </summary>
    Public Shared Function CComArc(ByVal arc As Esprit.IArc) As EspritGeometry.ComArc
        Return DirectCast(arc, EspritGeometry.ComArc)
    End Function

    ''' <summary>
    ''' The generic overloads accept any ComGeoBase subtype, so a caller holding a typed geometry
    ''' object needs no intermediate cast to Object.
    ''' </summary>
    Public Shared Function CComArc(Of T As EspritGeometryBase.ComGeoBase)(ByVal comArc As T) As EspritGeometry.ComArc
        Return DirectCast(comArc, EspritGeometry.ComArc)
    End Function

    ''' <summary>
    ''' Object overload for values that arrive typed only as Object. When an argument is typed as an
    ''' Esprit interface, the more specific overload is chosen instead.
    ''' </summary>
    Public Shared Function CComArc(ByVal edgeGeometry As Object) As EspritGeometry.ComArc
        Return DirectCast(edgeGeometry, EspritGeometry.ComArc)
    End Function

    Public Shared Function CComCircle(Of T As EspritGeometryBase.ComGeoBase)(ByVal comCircle As T) As EspritGeometry.ComCircle
        Return DirectCast(comCircle, EspritGeometry.ComCircle)
    End Function

    Public Shared Function CComCircle(ByVal circle As Esprit.ICircle) As EspritGeometry.ComCircle
        Return DirectCast(circle, EspritGeometry.ComCircle)
    End Function

    Public Shared Function CComComplexArc(Of T As EspritGeometryBase.ComGeoBase)(ByVal comComplexArc As T) As EspritGeometry.ComComplexArc
        Return DirectCast(comComplexArc, EspritGeometry.ComComplexArc)
    End Function

    Public Shared Function CComCurve(Of T As EspritGeometryBase.ComGeoBase)(ByVal comCurve As T) As EspritGeometry.ComCurve
        Return DirectCast(comCurve, EspritGeometry.ComCurve)
    End Function

    Public Shared Function CComCurve(ByVal edgeGeometry As Object) As EspritGeometry.ComCurve
        Return DirectCast(edgeGeometry, EspritGeometry.ComCurve)
    End Function

    Public Shared Function CComEllipse(Of T As EspritGeometryBase.ComGeoBase)(ByVal comEllipse As T) As EspritGeometry.ComEllipse
        Return DirectCast(comEllipse, EspritGeometry.ComEllipse)
    End Function

    Public Shared Function CComEllipseArc(Of T As EspritGeometryBase.ComGeoBase)(ByVal comEllipseArc As T) As EspritGeometry.ComEllipseArc
        Return DirectCast(comEllipseArc, EspritGeometry.ComEllipseArc)
    End Function

    ''' <summary>
    ''' Casts a host graphic object to the geometry base type. It succeeds only when the host object
    ''' also implements ComGeoBase.
    ''' </summary>
    Public Shared Function CComGeoBase(ByVal graphicObject As Esprit.IGraphicObject) As EspritGeometryBase.ComGeoBase
        Return DirectCast(graphicObject, EspritGeometryBase.ComGeoBase)
    End Function

    Public Shared Function CComGeoBounded(ByVal comGeoBounded As Object) As EspritGeometryBase.ComGeoBounded
        Return DirectCast(comGeoBounded, EspritGeometryBase.ComGeoBounded)
    End Function

    Public Shared Function CComLine(Of T As EspritGeometryBase.ComGeoBase)(ByVal comLine As T) As EspritGeometry.ComLine
        Return DirectCast(comLine, EspritGeometry.ComLine)
    End Function

    Public Shared Function CComLine(ByVal line As Esprit.ILine) As EspritGeometry.ComLine
        Return DirectCast(line, EspritGeometry.ComLine)
    End Function

    Public Shared Function CComPoint(Of T As EspritGeometryBase.ComGeoBase)(ByVal comPoint As T) As EspritGeometry.ComPoint
        Return DirectCast(comPoint, EspritGeometry.ComPoint)
    End Function

    Public Shared Function CComPoint(ByVal point As Esprit.IPoint) As EspritGeometry.ComPoint
        Return DirectCast(point, EspritGeometry.ComPoint)
    End Function

    Public Shared Function CComSegment(Of T As EspritGeometryBase.ComGeoBase)(ByVal comSegment As T) As EspritGeometry.ComSegment
        Return DirectCast(comSegment, EspritGeometry.ComSegment)
    End Function

    Public Shared Function CComSegment(ByVal edgeGeometry As Object) As EspritGeometry.ComSegment
        Return DirectCast(edgeGeometry, EspritGeometry.ComSegment)
    End Function

    Public Shared Function CComSegment(ByVal segment As Esprit.ISegment) As EspritGeometry.ComSegment
        Return DirectCast(segment, EspritGeometry.ComSegment)
    End Function

    Public Shared Function CComVector(Of T As EspritGeometryBase.ComGeoBase)(ByVal comVector As T) As EspritGeometry.ComVector
        Return DirectCast(comVector, EspritGeometry.ComVector)
    End Function

#End Region ' casting

#Region " cross product "

    ''' <summary>
    ''' Delegates to GeoUtility.CrossProduct. The result is U × V, so swapping the arguments
    ''' reverses its direction.
    ''' </summary>
    Public Shared Function CrossProduct(ByVal U As EspritGeometryBase.IComVector, ByVal V As EspritGeometryBase.IComVector) As EspritGeometryBase.IComVector
        Return GeoUtility.CrossProduct(U, V)
    End Function

    ''' <summary>
    ''' When normalize is True, TryNormalize scales the product to unit length in place. Parallel or
    ''' zero inputs give a zero vector, which TryNormalize leaves as zero instead of failing.
    ''' </summary>
    Public Shared Function CrossProduct(ByVal U As EspritGeometryBase.IComVector, ByVal V As EspritGeometryBase.IComVector, ByVal normalize As Boolean) As EspritGeometryBase.IComVector
        Dim w = GeoUtility.CrossProduct(U, V)
        If normalize Then
            TryNormalize(w)
        End If
        Return w
    End Function

#End Region ' cross product

    ''' <summary>
    ''' The Is... tests use TryCast. A wrong type or Nothing gives False and sets the ByRef output
    ''' to Nothing rather than throwing.
    ''' </summary>
    Public Shared Function IsArc(ByVal obj As Object, ByRef returnComArc As EspritGeometryBase.IComArc) As Boolean
        returnComArc = TryCast(obj, EspritGeometryBase.IComArc)
        Return returnComArc IsNot Nothing
    End Function

    Public Shared Function IsCircle(ByVal obj As Object, ByRef returnComCircle As EspritGeometryBase.IComCircle) As Boolean
        returnComCircle = TryCast(obj, EspritGeometryBase.IComCircle)
        Return returnComCircle IsNot Nothing
    End Function

    Public Shared Function IsLine(ByVal obj As Object, ByRef returnComLine As EspritGeometryBase.IComLine) As Boolean
        returnComLine = TryCast(obj, EspritGeometryBase.IComLine)
        Return returnComLine IsNot Nothing
    End Function

    Public Shared Function IsPoint(ByVal obj As Object, ByRef returnComPoint As EspritGeometryBase.IComPoint) As Boolean
        returnComPoint = TryCast(obj, EspritGeometryBase.IComPoint)
        Return returnComPoint IsNot Nothing
    End Function

    Public Shared Function IsSegment(ByVal obj As Object, ByRef returnComSegment As EspritGeometryBase.IComSegment) As Boolean
        returnComSegment = TryCast(obj, EspritGeometryBase.IComSegment)
        Return returnComSegment IsNot Nothing
    End Function

#Region " local coordinates "

    ''' <summary>
    ''' Dot product of the point's position with componentVector. It equals the coordinate along
    ''' that axis only when componentVector has unit length. LocalVector uses this form because a
    ''' direction has no origin to subtract.
    ''' </summary>
    Private Shared Function LocalCoordinate(ByVal point As EspritGeometryBase.IComPoint, ByVal componentVector As EspritGeometryBase.IComVector) As Double
        With componentVector
            Return (point.X * .X) + (point.Y * .Y) + (point.Z * .Z)
        End With
    End Function

    ''' <summary>
    ''' Dot product of (point - P) with componentVector, that is, the signed distance of the point
    ''' from P along that axis. For P = (1, 2, 3), axis X and point (4, 2, 3), the result is 3.
    ''' </summary>
    Private Shared Function LocalCoordinate(ByVal point As EspritGeometryBase.IComPoint, ByVal P As EspritGeometryBase.IComPoint, ByVal componentVector As EspritGeometryBase.IComVector) As Double
        With componentVector
            Return ((point.X - P.X) * .X) + ((point.Y - P.Y) * .Y) + ((point.Z - P.Z) * .Z)
        End With
    End Function

    ''' <summary>
    ''' The same computation for a host IPoint, so host points can be projected without first
    ''' building a COM point.
    ''' </summary>
    Private Shared Function LocalCoordinate(ByVal point As Esprit.IPoint, ByVal P As EspritGeometryBase.IComPoint, ByVal componentVector As EspritGeometryBase.IComVector) As Double
        With componentVector
            Return ((point.X - P.X) * .X) + ((point.Y - P.Y) * .Y) + ((point.Z - P.Z) * .Z)
        End With
    End Function

    ''' <summary>
    ''' Projects the point onto the matrix axes, using the matrix origin P as the local origin. For
    ''' P = (10, 0, 0), U = Y, V = Z, W = X and point (12, 5, 7), the local point is (5, 7, 2). The
    ''' result is a true coordinate change only when U, V and W are orthonormal.
    ''' </summary>
    Public Shared Function LocalPoint(ByVal point As EspritGeometryBase.IComPoint, ByVal planeMatrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComPoint
        With planeMatrix
            Return GetComPoint(LocalCoordinate(point, .P, .U),
                               LocalCoordinate(point, .P, .V),
                               LocalCoordinate(point, .P, .W))
        End With
    End Function

    Public Shared Function LocalPoint(ByVal point As Esprit.IPoint, ByVal planeMatrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComPoint
        With planeMatrix
            Return GetComPoint(LocalCoordinate(point, .P, .U),
                               LocalCoordinate(point, .P, .V),
                               LocalCoordinate(point, .P, .W))
        End With
    End Function

    ''' <summary>
    ''' The same projection with the W coordinate dropped, which flattens the point onto the
    ''' matrix's local XY plane.
    ''' </summary>
    Public Shared Function LocalPointXY(ByVal point As EspritGeometryBase.IComPoint, ByVal planeMatrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComPoint
        With planeMatrix
            Return GetComPoint(LocalCoordinate(point, .P, .U),
                               LocalCoordinate(point, .P, .V),
                               0)
        End With
    End Function

    Public Shared Function LocalPointXY(ByVal point As Esprit.IPoint, ByVal planeMatrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComPoint
        With planeMatrix
            Return GetComPoint(LocalCoordinate(point, .P, .U),
                               LocalCoordinate(point, .P, .V),
                               0)
        End With
    End Function

    ''' <summary>
    ''' Also reports the dropped W coordinate through returnLocalZ, so a caller gets the height
    ''' above the plane without a second projection.
    ''' </summary>
    Public Shared Function LocalPointXY(ByVal point As EspritGeometryBase.IComPoint, ByVal planeMatrix As EspritGeometryBase.IComMatrix, ByRef returnLocalZ As Double) As EspritGeometry.ComPoint
        With planeMatrix
            returnLocalZ = LocalCoordinate(point, .P, .W)
            Return GetComPoint(LocalCoordinate(point, .P, .U),
                               LocalCoordinate(point, .P, .V),
                               0)
        End With
    End Function

    Public Shared Function LocalPointXY(ByVal point As Esprit.IPoint, ByVal planeMatrix As EspritGeometryBase.IComMatrix, ByRef returnLocalZ As Double) As EspritGeometry.ComPoint
        With planeMatrix
            returnLocalZ = LocalCoordinate(point, .P, .W)
            Return GetComPoint(LocalCoordinate(point, .P, .U),
                               LocalCoordinate(point, .P, .V),
                               0)
        End With
    End Function

    ''' <summary>
    ''' Rotates a direction into the matrix frame by dotting it with U, V and W; the origin P is
    ''' ignored because a direction has no position. GetComVector runs with its default
    ''' makeUnitVector = True, so a nonzero result comes back normalized. For example, (0, 3, 0) in
    ''' ComXYZMatrix becomes (0, 1, 0).
    ''' </summary>
    Public Shared Function LocalVector(ByVal vector As EspritGeometryBase.IComVector, ByVal planeMatrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComVector
        Dim point = GetComPoint(vector)
        With planeMatrix
            Return GetComVector(LocalCoordinate(point, .U),
                                LocalCoordinate(point, .V),
                                LocalCoordinate(point, .W))
        End With
    End Function

    ''' <summary>
    ''' The Select is deferred, so each enumeration of the result builds new local vectors.
    ''' Materialize it with ToList if it is read more than once.
    ''' </summary>
    Public Shared Function LocalVectors(ByVal vectors As IEnumerable(Of EspritGeometryBase.IComVector),
                                        ByVal planeMatrix As EspritGeometryBase.IComMatrix) As IEnumerable(Of EspritGeometryBase.IComVector)
        Return vectors.Select(Function(v) LocalVector(v, planeMatrix))
    End Function

    ''' <summary>
    ''' LocalX, LocalY and LocalZ each return one coordinate, along U, V and W respectively,
    ''' measured from the matrix origin P.
    ''' </summary>
    Public Shared Function LocalX(ByVal point As EspritGeometryBase.IComPoint, ByVal planeMatrix As EspritGeometryBase.IComMatrix) As Double
        With planeMatrix
            Return LocalCoordinate(point, .P, .U)
        End With
    End Function

    Public Shared Function LocalX(ByVal point As Esprit.IPoint, ByVal planeMatrix As EspritGeometryBase.IComMatrix) As Double
        With planeMatrix
            Return LocalCoordinate(point, .P, .U)
        End With
    End Function

    Public Shared Function LocalY(ByVal point As EspritGeometryBase.IComPoint, ByVal planeMatrix As EspritGeometryBase.IComMatrix) As Double
        With planeMatrix
            Return LocalCoordinate(point, .P, .V)
        End With
    End Function

    Public Shared Function LocalY(ByVal point As Esprit.IPoint, ByVal planeMatrix As EspritGeometryBase.IComMatrix) As Double
        With planeMatrix
            Return LocalCoordinate(point, .P, .V)
        End With
    End Function

    Public Shared Function LocalZ(ByVal point As EspritGeometryBase.IComPoint, ByVal planeMatrix As EspritGeometryBase.IComMatrix) As Double
        With planeMatrix
            Return LocalCoordinate(point, .P, .W)
        End With
    End Function

    Public Shared Function LocalZ(ByVal point As Esprit.IPoint, ByVal planeMatrix As EspritGeometryBase.IComMatrix) As Double
        With planeMatrix
            Return LocalCoordinate(point, .P, .W)
        End With
    End Function

#End Region ' local coordinates

#Region " geometry manipulations "

    ''' <summary>
    ''' Adds the whole list with one AddElements call and casts the returned collection to graphic
    ''' objects. If anything in that step throws, each element is added on its own and any element
    ''' whose Add throws is skipped, so the result can be shorter than the input. Both paths pass
    ''' the created objects through AttributesUtilities.CheckAttributes. The fallback enumerates the
    ''' input again, so a deferred query is evaluated twice.
    ''' </summary>
    Public Shared Function AddGeometry(ByVal comGeoBaseList As IEnumerable(Of EspritGeometryBase.ComGeoBase)) As IEnumerable(Of Esprit.IGraphicObject)
        With EspritManager.GraphicsCollection
            ' try the fast way
            Try
                Return AttributesUtilities.CheckAttributes(CType(.AddElements(comGeoBaseList.ToArray()), IEnumerable).Cast(Of Esprit.IGraphicObject)())
            Catch ex As System.Exception
                ' do the slow way
            End Try
            Dim newGeoList = New List(Of Esprit.IGraphicObject)
            For Each geoElement In comGeoBaseList
                Try
                    newGeoList.Add(.Add(geoElement))
                Catch ex As System.Exception
                End Try
            Next
            Return AttributesUtilities.CheckAttributes(newGeoList)
        End With
    End Function

    ''' <summary>
    ''' Wraps the add in one undo transaction so the whole batch is undone as a single step. With
    ''' enableUndo False it simply calls the plain overload.
    ''' </summary>
    Public Shared Function AddGeometry(ByVal comGeoBaseList As IEnumerable(Of EspritGeometryBase.ComGeoBase),
                                       ByVal enableUndo As Boolean) As IEnumerable(Of Esprit.IGraphicObject)
        If Not enableUndo Then
            Return AddGeometry(comGeoBaseList)
        End If
        With EspritManager.Document
            .OpenUndoTransaction()
            Dim returnGeoList = AddGeometry(comGeoBaseList)
            .CloseUndoTransaction(True)
            Return returnGeoList
        End With
    End Function

    ''' <summary>
    ''' Returns Nothing for a null sequence or one without exactly three points. The points go to
    ''' GeoUtility.Arc3 in sequence order, with Nothing for each companion argument, and any
    ''' exception becomes Nothing. Counting and then indexing both walk the sequence, so a deferred
    ''' sequence is evaluated more than once.
    ''' </summary>
    Public Shared Function Arc3(ByVal points As IEnumerable(Of EspritGeometryBase.IComPoint)) As EspritGeometry.ComArc
        If points Is Nothing OrElse points.Count <> 3 Then
            Return Nothing
        End If
        Try
            Return DirectCast(GeoUtility.Arc3(points(0), Nothing, points(1), Nothing, points(2), Nothing), EspritGeometry.ComArc)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The three-point form has no count check. Any exception from GeoUtility.Arc3 becomes Nothing.
    ''' </summary>
    Public Shared Function Arc3(ByVal point1 As EspritGeometryBase.IComPoint,
                                ByVal point2 As EspritGeometryBase.IComPoint,
                                ByVal point3 As EspritGeometryBase.IComPoint) As EspritGeometry.ComArc
        Try
            Return DirectCast(GeoUtility.Arc3(point1, Nothing, point2, Nothing, point3, Nothing), EspritGeometry.ComArc)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Unsigned angle in radians between the two directions, from 0 to PI. The dot product computed
    ''' along the way is discarded.
    ''' </summary>
    Public Shared Function AngleBetween(ByVal vector1 As EspritGeometryBase.IComVector,
                                        ByVal vector2 As EspritGeometryBase.IComVector) As Double
        Dim ignore As Double = 0.0
        Return AngleBetween(vector1, vector2, ignore)
    End Function

    ''' <summary>
    ''' Parallel inputs are resolved from the dot product alone: 0 when it is positive, PI
    ''' otherwise. Their cross product is zero, so it could not serve as a reference axis. Otherwise
    ''' the normalized cross product vector1 × vector2 becomes the reference W, which puts vector2
    ''' on the positive side and keeps the result between 0 and PI. For X and Y, the dot is 0, the
    ''' cross is Z and the result is PI / 2.
    ''' </summary>
    Private Shared Function AngleBetween(ByVal vector1 As EspritGeometryBase.IComVector,
                                         ByVal vector2 As EspritGeometryBase.IComVector,
                                         ByRef returnDotProduct As Double) As Double
        If AreParallel(vector1, vector2, returnDotProduct) Then
            ' return 0, PI
            Return If(returnDotProduct > 0, 0, System.Math.PI)
        End If
        Dim crossVector = CrossProduct(vector1, vector2, True)
        Return AngleBetween(vector1, vector2, crossVector)
    End Function

    ''' <summary>
    ''' Gets the angle between vector1 and vector2 relative to vector3 direction.
    ''' For example, with vector1 pointing towards X, Vector2 towards Y and
    ''' vector3 being Z, the return value is PI/2 or 90°. Flip any of the vectors for a 3rd case.
    ''' </summary>
    Public Shared Function AngleBetween(ByVal vector1 As EspritGeometryBase.IComVector,
                                        ByVal vector2 As EspritGeometryBase.IComVector,
                                        ByVal withRespectToW As EspritGeometryBase.IComVector) As Double
        ' Builds a frame with U = vector1, W = withRespectToW and V = W × vector1, then reads
        ' vector2's angle in that frame with Atan2, giving a signed result from -PI to PI. With
        ' vector1 = X, vector2 = -Y and W = Z, V is Y, vector2 projects to (0, -1) and the result
        ' is -PI / 2. Any component of vector2 along W is ignored.
        Dim directionV = CrossProduct(withRespectToW, vector1, True)
        Dim matrix = GetComMatrix(vector1, directionV, withRespectToW)
        Return AngleProjected(vector2, matrix)
    End Function

    ''' <summary>
    ''' Gets the angle of the projection of vector over XY
    ''' Vector in X-> 0°, Y-> 90°, -Y-> -90°
    ''' </summary>
    Public Shared Function AngleProjected(ByVal vector As EspritGeometryBase.IComVector) As Double
        ' Uses the global XYZ frame, so the result is Atan2(Y, X) of the vector.
        Return AngleProjected(vector, ComXYZMatrix)
    End Function

    ''' <summary>
    ''' Projects the vector into the matrix frame and takes Atan2 of its local Y and X. The
    ''' normalization done by LocalVector does not change the angle, and the local W component is
    ''' ignored.
    ''' </summary>
    Public Shared Function AngleProjected(ByVal vector As EspritGeometryBase.IComVector,
                                          ByVal matrix As EspritGeometryBase.IComMatrix) As Double
        With LocalVector(vector, matrix)
            Return System.Math.Atan2(.Y, .X)
        End With
    End Function

    ''' <summary>
    ''' Returns False at once when any arc is Nothing, before returnNormals is assigned. Otherwise
    ''' each arc's normal U × V is compared only with its neighbor in sequence order, so a small
    ''' drift within tolerance from one arc to the next can still pass. An empty or single-arc
    ''' sequence returns True, with zero or one normal in returnNormals.
    ''' </summary>
    Public Shared Function AreAllCoincident(ByVal comArcs As IEnumerable(Of EspritGeometry.ComArc),
                                            Optional ByRef returnNormals As List(Of EspritGeometryBase.IComVector) = Nothing) As Boolean
        If Not comArcs.All(Function(item) item IsNot Nothing) Then
            Return False
        End If
        returnNormals = comArcs.Select(Function(item) GetNormal(item)).ToList()
        For index = 1 To returnNormals.Count - 1
            If Not AreCoincident(returnNormals(index - 1), returnNormals(index)) Then
                ' if one together with its neighbors is skewed then return False
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The chain's plane W is compared with comVector through their dot product, so comVector
    ''' should be a unit vector. GetWVector already returns a normalized vector.
    ''' </summary>
    Public Shared Function AreCoincident(ByVal featureChain As Esprit.FeatureChain,
                                         ByVal comVector As EspritGeometryBase.IComVector) As Boolean
        Return AreCoincident(DirectCast(GetWVector(featureChain), EspritGeometryBase.IComVector),
                             comVector)
    End Function

    Public Shared Function AreCoincident(ByVal featurePtop As Esprit.FeaturePtop,
                                         ByVal comVector As EspritGeometryBase.IComVector) As Boolean
        Return AreCoincident(DirectCast(GetWVector(featurePtop), EspritGeometryBase.IComVector),
                             comVector)
    End Function

    ''' <summary>
    ''' Returns true if both vectors point in the same direction 
    ''' </summary>
    Public Shared Function AreCoincident(ByVal vector1 As EspritGeometryBase.IComVector,
                                         ByVal vector2 As EspritGeometryBase.IComVector) As Boolean
        ' The dot product is compared with 1 within system tolerance, which means "same direction"
        ' only for unit vectors. For example, (2, 0, 0) and (1, 0, 0) give a dot of 2 and fail.
        Return SystemToleranceProvider.EqualWithinTolerance(GeoUtility.DotProduct(vector1, vector2), 1)
    End Function

    ''' <summary>
    ''' Returns true if both vectors point towards or away from each other
    ''' </summary>
    Public Shared Function AreOpposing(ByVal vector1 As EspritGeometryBase.IComVector,
                                       ByVal vector2 As EspritGeometryBase.IComVector) As Boolean
        ' A dot product near -1 means the unit vectors are antiparallel, such as Z and -Z.
        Return SystemToleranceProvider.EqualWithinTolerance(GeoUtility.DotProduct(vector1, vector2), -1)
    End Function

    ''' <summary>
    ''' Dot-product form: the absolute dot product must be within tolerance of 1. This holds for
    ''' unit vectors pointing the same way or opposite ways.
    ''' </summary>
    Public Shared Function AreParallel(ByVal vector1 As EspritGeometryBase.IComVector,
                                       ByVal vector2 As EspritGeometryBase.IComVector) As Boolean
        Return SystemToleranceProvider.EqualWithinTolerance(Math.Abs(GeoUtility.DotProduct(vector1, vector2)), 1)
    End Function

    ''' <summary>
    ''' Also returns the raw dot product, so callers can tell same direction (near 1) from opposite
    ''' (near -1) without a second call. IsParallelToX, IsParallelToY and IsParallelToZ use this
    ''' overload.
    ''' </summary>
    Public Shared Function AreParallel(ByVal vector1 As EspritGeometryBase.IComVector, 
                                       ByVal vector2 As EspritGeometryBase.IComVector, 
                                       ByRef returnDotProduct As Double) As Boolean
        returnDotProduct = GeoUtility.DotProduct(vector1, vector2)
        Return SystemToleranceProvider.EqualWithinTolerance(Math.Abs(returnDotProduct), 1)
    End Function

    ''' <summary>
    ''' Cross-product form: the vectors are parallel when the magnitude of vector1 × vector2 is
    ''' within tolerance of zero. Unlike the dot form it does not need unit vectors, but its
    ''' tolerance applies to a value scaled by both lengths. A call with only two vectors resolves
    ''' to the two-parameter overload, not this one, because Visual Basic prefers the candidate that
    ''' omits no optional parameters.
    ''' </summary>
    Public Shared Function AreParallel(ByVal vector1 As EspritGeometryBase.IComVector,
                                       ByVal vector2 As EspritGeometryBase.IComVector,
                                       Optional ByRef returnCrossProduct As EspritGeometryBase.IComVector =
                                                                             Nothing) As Boolean
        returnCrossProduct = GeoUtility.CrossProduct(vector1, vector2)
        Return SystemToleranceProvider.EqualWithinTolerance(Magnitude(returnCrossProduct), 0)
    End Function

    ''' <summary>
    ''' An arc is parallel to a plane matrix when the arc normal U × V lines up with the matrix W,
    ''' in either direction.
    ''' </summary>
    Public Shared Function AreParallel(ByVal comArc As EspritGeometryBase.IComArc,
                                       ByVal comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        Return AreParallel(GetNormal(comArc), comMatrix.W)
    End Function

    Public Shared Function AreParallel(ByVal comArc As EspritGeometryBase.IComArc,
                                       ByVal comMatrix As EspritGeometryBase.IComMatrix,
                                       Optional ByRef returnCrossProduct As EspritGeometryBase.IComVector =
                                                                             Nothing) As Boolean
        Return AreParallel(GetNormal(comArc), comMatrix.W, returnCrossProduct)
    End Function

    Public Shared Function AreParallel(ByVal comCircle As EspritGeometryBase.IComCircle,
                                       ByVal comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        Return AreParallel(GetNormal(comCircle), comMatrix.W)
    End Function

    Public Shared Function AreParallel(ByVal comCircle As EspritGeometryBase.IComCircle,
                                       ByVal comMatrix As EspritGeometryBase.IComMatrix,
                                       Optional ByRef returnCrossProduct As EspritGeometryBase.IComVector =
                                                                             Nothing) As Boolean
        Return AreParallel(GetNormal(comCircle), comMatrix.W, returnCrossProduct)
    End Function

    ''' <summary>
    ''' The feature overloads test the feature's plane W against the matrix W. The type of the ByRef
    ''' argument selects the cross-product form or the dot-product form.
    ''' </summary>
    Public Shared Function AreParallel(ByVal featureChain As Esprit.FeatureChain,
                                       ByVal comMatrix As EspritGeometryBase.IComMatrix,
                                       Optional ByRef returnCrossProduct As EspritGeometryBase.IComVector =
                                                                             Nothing) As Boolean
        Return AreParallel(GetWVector(featureChain), comMatrix.W, returnCrossProduct)
    End Function

    Public Shared Function AreParallel(ByVal featureChain As Esprit.FeatureChain,
                                       ByVal comMatrix As EspritGeometryBase.IComMatrix,
                                       ByRef returnDotProduct As Double) As Boolean
        Return AreParallel(GetWVector(featureChain), comMatrix.W, returnDotProduct)
    End Function

    Public Shared Function AreParallel(ByVal featurePtop As Esprit.FeaturePtop,
                                       ByVal comMatrix As EspritGeometryBase.IComMatrix,
                                       Optional ByRef returnCrossProduct As EspritGeometryBase.IComVector =
                                                                             Nothing) As Boolean
        Return AreParallel(GetWVector(featurePtop), comMatrix.W, returnCrossProduct)
    End Function

    Public Shared Function AreParallel(ByVal featurePtop As Esprit.FeaturePtop,
                                       ByVal comMatrix As EspritGeometryBase.IComMatrix,
                                       ByRef returnDotProduct As Double) As Boolean
        Return AreParallel(GetWVector(featurePtop), comMatrix.W, returnDotProduct)
    End Function

    ''' <summary>
    ''' Two matrices count as parallel when their W axes are, whatever their origins or in-plane
    ''' rotations.
    ''' </summary>
    Public Shared Function AreParallel(ByVal comMatrix1 As EspritGeometryBase.IComMatrix, ByVal comMatrix2 As EspritGeometryBase.IComMatrix, Optional ByRef returnCrossProduct As EspritGeometryBase.IComVector = Nothing) As Boolean
        Return AreParallel(comMatrix1.W, comMatrix2.W, returnCrossProduct)
    End Function


    ''' <summary>
    ''' Perpendicular when the dot product is within tolerance of zero. Unlike the tests against 1,
    ''' this holds for any nonzero lengths.
    ''' </summary>
    Public Shared Function ArePerpendicular(ByVal vector1 As EspritGeometryBase.IComVector,
                                            ByVal vector2 As EspritGeometryBase.IComVector) As Boolean
        Return SystemToleranceProvider.EqualWithinTolerance(GeoUtility.DotProduct(vector1, vector2), 0)
    End Function

    ''' <summary>
    ''' Also returns the unsigned angle between the vectors. The private AngleBetween fills dot, so
    ''' one dot product serves both the angle and the test.
    ''' </summary>
    Public Shared Function ArePerpendicular(ByVal vector1 As EspritGeometryBase.IComVector, 
                                            ByVal vector2 As EspritGeometryBase.IComVector, 
                                            ByRef returnAngleBetween As Double) As Boolean
        Dim dot As Double
        returnAngleBetween = AngleBetween(vector1, vector2, dot)
        Return SystemToleranceProvider.EqualWithinTolerance(dot, 0)
    End Function

    ''' <summary>
    ''' Component-wise mean of the vectors, normalized by GetComVector. X and Y average to (0.5,
    ''' 0.5, 0) and come back as about (0.707, 0.707, 0). Opposite vectors average to zero and stay
    ''' zero. An empty sequence makes Average throw InvalidOperationException, and the sequence is
    ''' enumerated three times.
    ''' </summary>
    Public Shared Function AverageVector(ByVal vectors As IEnumerable(Of EspritGeometryBase.IComVector)) As EspritGeometry.ComVector
        Dim x = vectors.Select(Function(vector) vector.X).Average()
        Dim y = vectors.Select(Function(vector) vector.Y).Average()
        Dim z = vectors.Select(Function(vector) vector.Z).Average()
        Return GetComVector(x, y, z)
    End Function

    ''' <summary>
    ''' Returns the circle that passes through 3 points or 
    ''' Nothing if the circle cannot be created
    ''' </summary>
    Public Shared Function Circle3(ByVal point1 As EspritGeometryBase.IComPoint,
                                   ByVal point2 As EspritGeometryBase.IComPoint,
                                   ByVal point3 As EspritGeometryBase.IComPoint) As EspritGeometry.ComCircle
        ' Each point is followed by a Nothing companion argument, and any exception from
        ' GeoUtility.Circle3 is caught.
        Try
            Return DirectCast(GeoUtility.Circle3(point1, Nothing, point2, Nothing, point3, Nothing), EspritGeometry.ComCircle)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Clones through the element's own Clone and casts back to T, so the caller keeps its static
    ''' type.
    ''' </summary>
    Public Shared Function Clone(Of T As EspritGeometryBase.ComGeoBase)(ByVal comGeoBaseObject As T) As T
        Return DirectCast(comGeoBaseObject.Clone(), T)
    End Function

    ''' <summary>
    ''' Deferred Select: each enumeration of the result makes a fresh set of clones.
    ''' </summary>
    Public Shared Function Clone(Of T As EspritGeometryBase.ComGeoBase)(ByVal comGeoBaseObjects As IEnumerable(Of T)) As IEnumerable(Of T)
        Return comGeoBaseObjects.Select(Function(item) Clone(item))
    End Function

    Public Shared Function CombineBoxes(ByVal boxes As IEnumerable(Of EspritGeometryBase.IComPoint())) As EspritGeometry.ComPoint()
        ' A missing box or corner is skipped. The minimum comes only from first corners and
        ' the maximum only from second corners, so each box must be ordered min then max. For
        ' example, (0, 0, 0)-(1, 1, 1) and (-1, 2, 0)-(0, 3, 5) give (-1, 0, 0)-(1, 3, 5). If no
        ' box is left, Min throws InvalidOperationException.
        Dim extremityPoints = boxes.Where(Function(item) item IsNot Nothing AndAlso item(0) IsNot Nothing AndAlso item(1) IsNot Nothing)
        ' Take(1) keeps each box's first corner for the minimum, and Skip(1) keeps every later
        ' element for the maximum. Because extremityPoints is a deferred query, each of the six
        ' Min and Max calls below enumerates the source sequence again.
        Dim point0Collection = extremityPoints.SelectMany(Function(item) item.Take(1))
        Dim point1Collection = extremityPoints.SelectMany(Function(item) item.Skip(1))
        Dim minimumXCorner = point0Collection.Select(Function(item) item.X).Min
        Dim minimumYCorner = point0Collection.Select(Function(item) item.Y).Min
        Dim minimumZCorner = point0Collection.Select(Function(item) item.Z).Min
        Dim maximumXCorner = point1Collection.Select(Function(item) item.X).Max
        Dim maximumYCorner = point1Collection.Select(Function(item) item.Y).Max
        Dim maximumZCorner = point1Collection.Select(Function(item) item.Z).Max
        ' Both returned corners are new points, so changing them does not touch the input boxes.
        Return {GetComPoint(minimumXCorner, minimumYCorner, minimumZCorner),
                GetComPoint(maximumXCorner, maximumYCorner, maximumZCorner)}
    End Function

    ''' <summary>
    ''' The XY variant does no filtering: a Nothing box makes SelectMany throw, and a Nothing corner
    ''' fails on .X. Z is ignored and both returned corners get Z = 0. Like CombineBoxes, it expects
    ''' corners ordered min then max and throws on an empty input.
    ''' </summary>
    Public Shared Function CombineBoxesXY(ByVal boxes As IEnumerable(Of EspritGeometryBase.IComPoint())) As EspritGeometry.ComPoint()
        Dim point0Collection = boxes.SelectMany(Function(item) item.Take(1))
        Dim point1Collection = boxes.SelectMany(Function(item) item.Skip(1))
        Dim minimumXCorner = point0Collection.Select(Function(item) item.X).Min
        Dim minimumYCorner = point0Collection.Select(Function(item) item.Y).Min
        Dim maximumXCorner = point1Collection.Select(Function(item) item.X).Max
        Dim maximumYCorner = point1Collection.Select(Function(item) item.Y).Max
        Return {GetComPoint(minimumXCorner, minimumYCorner, 0),
                GetComPoint(maximumXCorner, maximumYCorner, 0)}
    End Function

    ''' <summary>
    ''' Builds the twelve box edges from the eight corner points p(i, j, k), where i, j and k pick
    ''' the first or second X, Y and Z value. Row s(axis, n) holds the four edges parallel to that
    ''' axis. An axis whose extent is zero within system tolerance gets no edges in its row and sets
    ''' returnIsRectangle. That flag is only ever set to True here, so callers should pass False or
    ''' leave the default.
    ''' </summary>
    Private Shared Function CreateBox(ByVal p As EspritGeometry.ComPoint(,,), Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        Const X As Integer = 0, Y As Integer = 1, Z As Integer = 2
        Dim s(X To Z, 0 To 3) As EspritGeometry.ComSegment
        ' Comparing corner (0, 0, 0) with (1, 0, 0) checks whether the X extent is zero; the Y and
        ' Z tests below compare against (0, 1, 0) and (0, 0, 1). The constant X is 0, so p(X + 1,
        ' 0, 0) is p(1, 0, 0).
        If Not p(X, 0, 0).IsSameTolerance(p(X + 1, 0, 0), SystemToleranceProvider.DefaultSystemTolerance.Value) Then
            s(0, 0) = GetComSegment(p(0, 0, 0), p(1, 0, 0))
            s(0, 1) = GetComSegment(p(0, 1, 0), p(1, 1, 0))
            s(0, 2) = GetComSegment(p(0, 1, 1), p(1, 1, 1))
            s(0, 3) = GetComSegment(p(0, 0, 1), p(1, 0, 1))
        Else
            returnIsRectangle = True
        End If
        If Not p(X, 0, 0).IsSameTolerance(p(X, 1, 0), SystemToleranceProvider.DefaultSystemTolerance.Value) Then
            s(1, 0) = GetComSegment(p(0, 0, 0), p(0, 1, 0))
            s(1, 1) = GetComSegment(p(0, 0, 1), p(0, 1, 1))
            s(1, 2) = GetComSegment(p(1, 0, 1), p(1, 1, 1))
            s(1, 3) = GetComSegment(p(1, 0, 0), p(1, 1, 0))
        Else
            returnIsRectangle = True
        End If
        If Not p(X, 0, 0).IsSameTolerance(p(X, 0, 1), SystemToleranceProvider.DefaultSystemTolerance.Value) Then
            s(2, 0) = GetComSegment(p(0, 0, 0), p(0, 0, 1))
            s(2, 1) = GetComSegment(p(1, 0, 0), p(1, 0, 1))
            s(2, 2) = GetComSegment(p(1, 1, 0), p(1, 1, 1))
            s(2, 3) = GetComSegment(p(0, 1, 0), p(0, 1, 1))
        Else
            returnIsRectangle = True
        End If
        ' In a flat box, two of each remaining row's four edges coincide with the other two. One
        ' duplicate is therefore swapped for a distinct edge and the rows are cut to two columns.
        ' With a zero X extent, Z edges 0 and 1 both lie at Y = 0, so s(Z, 1) takes edge 3, which
        ' lies at Y = 1. The other branches fix the X row and the Y row the same way. The row of
        ' the flat axis stays Nothing.
        If returnIsRectangle Then
            If s(X, 0) Is Nothing Then
                s(Z, 1) = s(Z, 3)
            ElseIf s(Y, 0) Is Nothing Then
                s(X, 1) = s(X, 3)
            ElseIf s(Z, 0) Is Nothing Then
                s(Y, 1) = s(Y, 3)
            End If
            ' ReDim Preserve can change only the last dimension of a multi-dimensional array,
            ' which here is the edge index.
            ReDim Preserve s(X To Z, 0 To 1)
        End If
        Return s
    End Function

    ''' <summary>
    ''' The same edge construction as the overload above, plus face centers: one center for a flat
    ''' box and six for a solid one.
    ''' </summary>
    Private Shared Function CreateBox(ByVal p As EspritGeometry.ComPoint(,,),
                                      ByRef returnSideCenters As List(Of EspritGeometry.ComPoint),
                                      Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        returnSideCenters = New List(Of EspritGeometry.ComPoint)
        Const X As Integer = 0, Y As Integer = 1, Z As Integer = 2
        Dim s(X To Z, 0 To 3) As EspritGeometry.ComSegment
        If Not p(X, 0, 0).IsSameTolerance(p(X + 1, 0, 0), SystemToleranceProvider.DefaultSystemTolerance.Value) Then
            s(0, 0) = GetComSegment(p(0, 0, 0), p(1, 0, 0))
            s(0, 1) = GetComSegment(p(0, 1, 0), p(1, 1, 0))
            s(0, 2) = GetComSegment(p(0, 1, 1), p(1, 1, 1))
            s(0, 3) = GetComSegment(p(0, 0, 1), p(1, 0, 1))
        Else
            returnIsRectangle = True
        End If
        If Not p(X, 0, 0).IsSameTolerance(p(X, 1, 0), SystemToleranceProvider.DefaultSystemTolerance.Value) Then
            s(1, 0) = GetComSegment(p(0, 0, 0), p(0, 1, 0))
            s(1, 1) = GetComSegment(p(0, 0, 1), p(0, 1, 1))
            s(1, 2) = GetComSegment(p(1, 0, 1), p(1, 1, 1))
            s(1, 3) = GetComSegment(p(1, 0, 0), p(1, 1, 0))
        Else
            returnIsRectangle = True
        End If
        If Not p(X, 0, 0).IsSameTolerance(p(X, 0, 1), SystemToleranceProvider.DefaultSystemTolerance.Value) Then
            s(2, 0) = GetComSegment(p(0, 0, 0), p(0, 0, 1))
            s(2, 1) = GetComSegment(p(1, 0, 0), p(1, 0, 1))
            s(2, 2) = GetComSegment(p(1, 1, 0), p(1, 1, 1))
            s(2, 3) = GetComSegment(p(0, 1, 0), p(0, 1, 1))
        Else
            returnIsRectangle = True
        End If
        If returnIsRectangle Then
            ' help avoid zero height rectangles
            If s(X, 0) Is Nothing Then
                s(Z, 1) = s(Z, 3)
            ElseIf s(Y, 0) Is Nothing Then
                s(X, 1) = s(X, 3)
            ElseIf s(Z, 0) Is Nothing Then
                s(Y, 1) = s(Y, 3)
            End If
            ReDim Preserve s(X To Z, 0 To 1)
            ' For a flat box, the midpoint of the diagonal from p(0, 0, 0) to p(1, 1, 1) is the
            ' center of its single face.
            returnSideCenters.Add(FindHalfWayPointBetween(p(0, 0, 0), p(1, 1, 1)))
        Else
            ' Each center is the midpoint of a diagonal of one face, in the order first X, second
            ' X, first Y, second Y, first Z, second Z. For corners (0, 0, 0) and (2, 4, 6), the
            ' first two centers are (0, 2, 3) and (2, 2, 3).
            With returnSideCenters
                ' box has 6 sides
                .Add(FindHalfWayPointBetween(p(0, 0, 0), p(0, 1, 1))) ' first cross section
                .Add(FindHalfWayPointBetween(p(1, 0, 0), p(1, 1, 1))) ' second cross section
                .Add(FindHalfWayPointBetween(p(0, 0, 0), p(1, 0, 1))) ' first cross section
                .Add(FindHalfWayPointBetween(p(0, 1, 0), p(1, 1, 1))) ' second cross section
                .Add(FindHalfWayPointBetween(p(0, 0, 0), p(1, 1, 0))) ' first cross section
                .Add(FindHalfWayPointBetween(p(0, 0, 1), p(1, 1, 1))) ' second cross section
            End With
        End If
        Return s
    End Function

    ''' <summary>
    ''' Expands two opposite corners into the eight corners of an axis-aligned box by combining each
    ''' corner's X, Y and Z values. The corners need not be ordered min then max, because every
    ''' combination is built either way.
    ''' </summary>
    Public Shared Function CreateBox(ByVal corner0 As EspritGeometryBase.IComPoint,
                                     ByVal corner1 As EspritGeometryBase.IComPoint,
                                     Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        Dim x(0 To 1) As Double, y(0 To 1) As Double, z(0 To 1) As Double
        corner0.GetXyz(x(0), y(0), z(0))
        corner1.GetXyz(x(1), y(1), z(1))
        Dim p(0 To 1, 0 To 1, 0 To 1) As EspritGeometry.ComPoint
        For i = 0 To 1
            For j = 0 To 1
                For k = 0 To 1
                    p(i, j, k) = GetComPoint(x(i), y(j), z(k))
                Next
            Next
        Next
        Return CreateBox(p, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Creates a rectangle or a 6-sided prism
    ''' </summary>
    Public Shared Function CreateBox(ByVal corner0 As EspritGeometryBase.IComPoint,
                                     ByVal corner1 As EspritGeometryBase.IComPoint,
                                     ByRef returnSideCenters As List(Of EspritGeometry.ComPoint),
                                     Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        Dim x(0 To 1) As Double, y(0 To 1) As Double, z(0 To 1) As Double
        corner0.GetXyz(x(0), y(0), z(0))
        corner1.GetXyz(x(1), y(1), z(1))
        Dim p(0 To 1, 0 To 1, 0 To 1) As EspritGeometry.ComPoint
        For i = 0 To 1
            For j = 0 To 1
                For k = 0 To 1
                    p(i, j, k) = GetComPoint(x(i), y(j), z(k))
                Next
            Next
        Next
        Return CreateBox(p, returnSideCenters, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Builds the eight corners from local X, Y and Z values and applies ManipulateByMatrix to
    ''' each, placing the local box in the matrix frame. A Nothing matrix is replaced by
    ''' ComXYZMatrix, and because matrix is ByRef, the caller's variable receives that cached matrix
    ''' too.
    ''' </summary>
    Private Shared Function CreateBox(ByVal x() As Double,
                                      ByVal y() As Double,
                                      ByVal z() As Double,
                                      ByRef matrix As EspritGeometryBase.IComMatrix,
                                      Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        If matrix Is Nothing Then
            matrix = ComXYZMatrix
        End If
        Dim p(0 To 1, 0 To 1, 0 To 1) As EspritGeometry.ComPoint
        For i = 0 To 1
            For j = 0 To 1
                For k = 0 To 1
                    p(i, j, k) = GetComPoint(x(i), y(j), z(k))
                    DirectCast(p(i, j, k), EspritGeometryBase.IManipulation).ManipulateByMatrix(matrix, False)
                Next
            Next
        Next
        Return CreateBox(p, returnIsRectangle)
    End Function

    Private Shared Function CreateBox(ByVal x() As Double,
                                      ByVal y() As Double,
                                      ByVal z() As Double,
                                      ByRef matrix As EspritGeometryBase.IComMatrix,
                                      ByRef returnSideCenters As List(Of EspritGeometry.ComPoint),
                                      Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        If matrix Is Nothing Then
            matrix = ComXYZMatrix
        End If
        Dim p(0 To 1, 0 To 1, 0 To 1) As EspritGeometry.ComPoint
        For i = 0 To 1
            For j = 0 To 1
                For k = 0 To 1
                    p(i, j, k) = GetComPoint(x(i), y(j), z(k))
                    DirectCast(p(i, j, k), EspritGeometryBase.IManipulation).ManipulateByMatrix(matrix, False)
                Next
            Next
        Next
        Return CreateBox(p, returnSideCenters, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Creates a rectangle or a 6-sided prism. The coordinates of the corners
    ''' are offset based on matrix U, V and W directions.
    ''' </summary>
    Public Shared Function CreateBox(ByVal corner0 As EspritGeometryBase.IComPoint,
                                     ByVal corner1 As EspritGeometryBase.IComPoint,
                                     ByRef matrix As EspritGeometryBase.IComMatrix,
                                     Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        ' Converts both global corners into the matrix frame with PlaneUtilities.GetXYZLocal, then
        ' builds the box from those local values. Its edges therefore follow U, V and W rather
        ' than the global axes.
        Dim x(0 To 1) As Double, y(0 To 1) As Double, z(0 To 1) As Double
        PlaneUtilities.GetXYZLocal(corner0, matrix, x(0), y(0), z(0))
        PlaneUtilities.GetXYZLocal(corner1, matrix, x(1), y(1), z(1))
        Return CreateBox(x, y, z, matrix, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Creates a rectangle or a 6-sided prism. The coordinates of the corners
    ''' are offset based on matrix U, V and W directions.
    ''' </summary>
    Public Shared Function CreateBox(ByVal corner0 As EspritGeometryBase.IComPoint,
                                     ByVal corner1 As EspritGeometryBase.IComPoint,
                                     ByRef matrix As EspritGeometryBase.IComMatrix,
                                     ByRef returnSideCenters As List(Of EspritGeometry.ComPoint),
                                     Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        Dim x(0 To 1) As Double, y(0 To 1) As Double, z(0 To 1) As Double
        PlaneUtilities.GetXYZLocal(corner0, matrix, x(0), y(0), z(0))
        PlaneUtilities.GetXYZLocal(corner1, matrix, x(1), y(1), z(1))
        Return CreateBox(x, y, z, matrix, returnSideCenters, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Creates a rectangle or a 6-sided prism where the origin of corner0 and corner1
    ''' is already located on the origin of matrix
    ''' </summary>
    Public Shared Function CreateBoxLocal(ByVal localCorner0 As EspritGeometryBase.IComPoint,
                                          ByVal localCorner1 As EspritGeometryBase.IComPoint,
                                          ByRef matrix As EspritGeometryBase.IComMatrix,
                                          Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        ' The corners are taken as already local, so their coordinates go straight into the box
        ' without the GetXYZLocal conversion.
        Dim x(0 To 1) As Double, y(0 To 1) As Double, z(0 To 1) As Double
        localCorner0.GetXyz(x(0), y(0), z(0))
        localCorner1.GetXyz(x(1), y(1), z(1))
        Return CreateBox(x, y, z, matrix, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Creates a rectangle or a 6-sided prism where the origin of corner0 and corner1
    ''' is already located on the origin of matrix
    ''' </summary>
    Public Shared Function CreateBoxLocal(ByVal localCorner0 As EspritGeometryBase.IComPoint,
                                          ByVal localCorner1 As EspritGeometryBase.IComPoint,
                                          ByRef matrix As EspritGeometryBase.IComMatrix,
                                          ByRef returnSideCenters As List(Of EspritGeometry.ComPoint),
                                          Optional ByRef returnIsRectangle As Boolean = False) As EspritGeometry.ComSegment(,)
        Dim x(0 To 1) As Double, y(0 To 1) As Double, z(0 To 1) As Double
        localCorner0.GetXyz(x(0), y(0), z(0))
        localCorner1.GetXyz(x(1), y(1), z(1))
        Return CreateBox(x, y, z, matrix, returnSideCenters, returnIsRectangle)
    End Function

    ''' <summary>
    ''' Straight-line distance from the coordinate differences. For (0, 0, 0) and (3, 4, 12) it is
    ''' 13.
    ''' </summary>
    Public Shared Function Distance2Points(ByVal point1 As EspritGeometryBase.IComPoint,
                                           ByVal point2 As EspritGeometryBase.IComPoint) As Double
        With point2
            Dim x = .X - point1.X, y = .Y - point1.Y, z = .Z - point1.Z
            Return Math.Sqrt(x * x + y * y + z * z)
        End With
    End Function

    ''' <summary>
    ''' Also returns the differences point2 - point1 as {dx, dy, dz}.
    ''' </summary>
    Public Shared Function Distance2Points(ByVal point1 As EspritGeometryBase.IComPoint,
                                           ByVal point2 As EspritGeometryBase.IComPoint, 
                                           ByRef returnDeltaDistances() As Double) As Double
        With point2
            Dim x = .X - point1.X, y = .Y - point1.Y, z = .Z - point1.Z
            returnDeltaDistances = {x, y, z}
            Return Math.Sqrt(x * x + y * y + z * z)
        End With
    End Function

    Public Shared Function Distance2Points(ByVal point1 As EspritGeometryBase.IComPoint,
                                           ByVal point2 As EspritGeometryBase.IComPoint,
                                           ByRef returnDeltaDistances() As Double,
                                           ByRef returnProjectedDistances() As Double) As Double
        With point2
            Dim x = .X - point1.X, y = .Y - point1.Y, z = .Z - point1.Z
            returnDeltaDistances = {x, y, z}
            ' The projected lengths follow the order XY, YZ, ZX. For deltas (3, 4, 12) they are 5,
            ' about 12.65 and about 12.37, and the full distance is 13.
            returnProjectedDistances = {Math.Sqrt(x * x + y * y), ' over XY
                                        Math.Sqrt(y * y + z * z), ' over YZ
                                        Math.Sqrt(z * z + x * x)} ' over ZX
            Return Math.Sqrt(x * x + y * y + z * z)
        End With
    End Function

    ''' <summary>
    ''' Builds a segment from point1 to point2 and returns its Length, which matches
    ''' Distance2Points. The segment is also handed back for callers that need it.
    ''' </summary>
    Public Shared Function DistanceAlongSegmentBetween(ByVal point1 As EspritGeometryBase.IComPoint,
                                                       ByVal point2 As EspritGeometryBase.IComPoint,
                                                       Optional ByRef returnSegment As EspritGeometry.ComSegment = Nothing) As Double
        returnSegment = GetComSegment(point1, point2)
        Return returnSegment.Length
    End Function

    ''' <summary>
    ''' Averages the coordinates directly. GetMidPoint reaches the same point through a temporary
    ''' segment's mean snap point.
    ''' </summary>
    Public Shared Function FindHalfWayPointBetween(ByVal point1 As EspritGeometryBase.IComPoint,
                                                   ByVal point2 As EspritGeometryBase.IComPoint) As EspritGeometry.ComPoint
        With point1
            Dim X = (.X + point2.X) / 2, Y = (.Y + point2.Y) / 2, Z = (.Z + point2.Z) / 2
            Return GetComPoint(X, Y, Z)
        End With
    End Function

    ''' <summary>
    ''' Rotates the axis roles by one step and keeps the origin: new U = old V, new V = old W, new W
    ''' = old U. ComXYZMatrix becomes the YZX layout, and a right-handed frame stays right-handed.
    ''' </summary>
    Public Shared Function FlipUtoVtoW(ByVal matrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComMatrix
        With matrix
            Return GetComMatrix(.P, .V, .W, .U)
        End With
    End Function

    ''' <summary>
    ''' Rotates the other way: new U = old W, new V = old U, new W = old V. This turns the XYZ
    ''' layout into ZXY.
    ''' </summary>
    Public Shared Function FlipWtoVtoU(ByVal matrix As EspritGeometryBase.IComMatrix) As EspritGeometry.ComMatrix
        With matrix
            Return GetComMatrix(.P, .W, .U, .V)
        End With
    End Function

    ''' <summary>
    ''' Unit vector from the arc center to its mean snap point, normalized by GetComVector's
    ''' default.
    ''' </summary>
    Public Shared Function GetBisector(ByVal arc As EspritGeometryBase.IComArc) As EspritGeometry.ComVector
        With arc
            Return GetComVector(.CenterPoint, .SnapPoint(EspritGeometryBase.geoSnapType.geoSnapMean))
        End With
    End Function

    ''' <summary>
    ''' Adds the two unit vectors, halves the sum and renormalizes it. X and Y give about (0.707,
    ''' 0.707, 0). Opposite vectors sum to zero, which TryNormalize leaves unchanged. Working on
    ''' unit copies keeps a longer input from pulling the result toward itself.
    ''' </summary>
    Public Shared Function GetBisector(ByVal vector1 As EspritGeometryBase.IComVector, ByVal vector2 As EspritGeometryBase.IComVector) As EspritGeometry.ComVector
        Dim vectors() As EspritGeometry.ComVector = {GetUnitVector(vector1), GetUnitVector(vector2)}
        Dim result As EspritGeometry.ComVector
        With vectors(0)
            result = GetComVector((.X + vectors(1).X) / 2,
                                  (.Y + vectors(1).Y) / 2,
                                  (.Z + vectors(1).Z) / 2)
        End With
        TryNormalize(result)
        Return result
    End Function

    ''' <summary>
    ''' Returns box corners in global coordinates
    ''' </summary>
    ''' <param name="element">The element</param>
    ''' <returns>
    ''' Returns an array of pt and pt, the globalmin and global max corners
    ''' </returns>
    Public Shared Function GetBoundingBox(ByVal element As EspritGeometryBase.ComGeoBounded) As EspritGeometryBase.IComPoint()
        ' element.Box receives the two array slots as its outputs. Any exception yields Nothing,
        ' which CombineBoxes skips when merging several boxes.
        Dim boundingCorners(0 To 1) As EspritGeometryBase.IComPoint
        Try
            element.Box(boundingCorners(0), boundingCorners(1))
            Return boundingCorners
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns box corners in global coordinates
    ''' </summary>
    ''' <param name="geometry">A list of geometry</param>
    ''' <returns>
    ''' Returns an array of pt and pt, the global min and global max corners around the entire set of input geometry
    ''' </returns>
    Public Shared Function GetBoundingBox(ByVal geometry As IEnumerable(Of EspritGeometryBase.ComGeoBounded)) As EspritGeometry.ComPoint()
        ' The Select is deferred and CombineBoxes scans its input six times, so Box runs six times
        ' per element. A sequence with no measurable element makes Min throw
        ' InvalidOperationException.
        Return CombineBoxes(geometry.Select(Function(element) GetBoundingBox(element)))
    End Function

    ''' <summary>
    ''' Angles are stored as given; GetComplement and TryCreateArc2 treat them as radians. With no U
    ''' or V, the arc uses the cached global X and Y vectors, so it lies in a plane parallel to XY
    ''' through center.
    ''' </summary>
    Public Shared Function GetComArc(ByVal center As EspritGeometryBase.IComPoint,
                                     ByVal radius As Double,
                                     ByVal startAngle As Double,
                                     ByVal endAngle As Double,
                                     Optional ByVal uVector As EspritGeometryBase.IComVector = Nothing,
                                     Optional ByVal vVector As EspritGeometryBase.IComVector = Nothing) As EspritGeometry.ComArc
        If uVector Is Nothing Then
            uVector = ComXVector
        End If
        If vVector Is Nothing Then
            vVector = ComYVector
        End If
        Dim newArc = New EspritGeometry.ComArcClass()
        With newArc
            .CenterPoint = center
            .Radius = radius
            .StartAngle = startAngle
            .EndAngle = endAngle
            .U = uVector
            .V = vVector
        End With
        Return newArc
    End Function

    ''' <summary>
    ''' Builds the arc covering the rest of the circle by swapping start and end and shifting one of
    ''' them by 2 PI. For start 0 and end PI / 2, the else branch gives an arc from PI / 2 to 2 PI,
    ''' a sweep of 3 PI / 2. For start 3 PI / 2 and end 5 PI / 2, the end is past 2 PI, so it drops
    ''' to PI / 2 and the result runs from PI / 2 to 3 PI / 2.
    ''' </summary>
    Public Shared Function GetComplement(ByVal arc As EspritGeometry.ComArc) As EspritGeometry.ComArc
        With arc
            Dim startAngle, endAngle As Double
            If .EndAngle > TrigonometryUtilities.TwicePi Then
                endAngle = .EndAngle - TrigonometryUtilities.TwicePi
                startAngle = .StartAngle
            Else
                endAngle = .EndAngle
                startAngle = .StartAngle + TrigonometryUtilities.TwicePi
            End If
            ' The complement is built on the arc's own U and V axes, so it lies in the arc's plane.
            Return GetComArc(.CenterPoint, .Radius, endAngle, startAngle, .U, .V)
        End With
    End Function

    ''' <summary>
    ''' Same defaults as GetComArc: with no U or V, the circle lies in a plane parallel to XY
    ''' through center.
    ''' </summary>
    Public Shared Function GetComCircle(ByVal center As EspritGeometryBase.IComPoint,
                                        ByVal radius As Double,
                                        Optional ByVal uVector As EspritGeometryBase.IComVector = Nothing,
                                        Optional ByVal vVector As EspritGeometryBase.IComVector = Nothing) As EspritGeometry.ComCircle
        If uVector Is Nothing Then
            uVector = ComXVector
        End If
        If vVector Is Nothing Then
            vVector = ComYVector
        End If
        Dim newCircle = New EspritGeometry.ComCircleClass()
        With newCircle
            .CenterPoint = center
            .Radius = radius
            .U = uVector
            .V = vVector
        End With
        Return newCircle
    End Function

    ''' <summary>
    ''' A minorRadius of 0 is read as equal to majorRadius. startAngle and endAngle become
    ''' StartParameter and EndParameter, and deltaZ is set as given.
    ''' </summary>
    Public Shared Function GetComComplexArc(ByVal center As EspritGeometryBase.IComPoint,
                                            ByVal majorRadius As Double,
                                            ByVal startAngle As Double,
                                            ByVal endAngle As Double,
                                            Optional ByVal deltaZ As Double = 0,
                                            Optional ByVal minorRadius As Double = 0,
                                            Optional ByVal uVector As EspritGeometryBase.IComVector = Nothing,
                                            Optional ByVal vVector As EspritGeometryBase.IComVector = Nothing) _
                                            As EspritGeometry.ComComplexArc
        If minorRadius = 0 Then minorRadius = majorRadius
        If uVector Is Nothing Then
            uVector = ComXVector
        End If
        If vVector Is Nothing Then
            vVector = ComYVector
        End If
        Dim newComplexArc = New EspritGeometry.ComComplexArcClass()
        With newComplexArc
            .CenterPoint = center
            .DeltaZ = deltaZ
            .MajorRadius = majorRadius
            .MinorRadius = minorRadius
            .StartParameter = startAngle
            .EndParameter = endAngle
            .U = uVector
            .V = vVector
        End With
        Return newComplexArc
    End Function

    ''' <summary>
    ''' With minorRadius omitted or 0, the ellipse gets equal radii.
    ''' </summary>
    Public Shared Function GetComEllipse(ByVal center As EspritGeometryBase.IComPoint,
                                         ByVal majorRadius As Double,
                                         Optional ByVal minorRadius As Double = 0,
                                         Optional ByVal uVector As EspritGeometryBase.IComVector = Nothing,
                                         Optional ByVal vVector As EspritGeometryBase.IComVector = Nothing) As EspritGeometry.ComEllipse
        If minorRadius = 0 Then minorRadius = majorRadius
        If uVector Is Nothing Then
            uVector = ComXVector
        End If
        If vVector Is Nothing Then
            vVector = ComYVector
        End If
        Dim newEllipse = New EspritGeometry.ComEllipseClass()
        With newEllipse
            .CenterPoint = center
            .MajorRadius = majorRadius
            .MinorRadius = minorRadius
            .U = uVector
            .V = vVector
        End With
        Return newEllipse
    End Function

    ''' <summary>
    ''' Same defaults and parameter mapping as GetComComplexArc, applied to an ellipse arc.
    ''' </summary>
    Public Shared Function GetComEllipseArc(ByVal center As EspritGeometryBase.IComPoint,
                                            ByVal majorRadius As Double,
                                            ByVal startAngle As Double,
                                            ByVal endAngle As Double,
                                            Optional ByVal deltaZ As Double = 0,
                                            Optional ByVal minorRadius As Double = 0,
                                            Optional ByVal uVector As EspritGeometryBase.IComVector = Nothing,
                                            Optional ByVal vVector As EspritGeometryBase.IComVector = Nothing) _
                                            As EspritGeometry.ComEllipseArc
        If minorRadius = 0 Then minorRadius = majorRadius
        If uVector Is Nothing Then
            uVector = ComXVector
        End If
        If vVector Is Nothing Then
            vVector = ComYVector
        End If
        Dim newEllipseArc = New EspritGeometry.ComEllipseArcClass()
        With newEllipseArc
            .CenterPoint = center
            .DeltaZ = deltaZ
            .MajorRadius = majorRadius
            .MinorRadius = minorRadius
            .StartParameter = startAngle
            .EndParameter = endAngle
            .U = uVector
            .V = vVector
        End With
        Return newEllipseArc
    End Function

    ''' <summary>
    ''' The line starts at the segment's start point and runs along the unit direction from start to
    ''' end.
    ''' </summary>
    Public Shared Function GetComLine(ByVal alongSegment As EspritGeometryBase.IComSegment) As EspritGeometry.ComLine
        Return GetComLine(alongSegment.StartPoint, GetComVector(alongSegment))
    End Function

    ''' <summary>
    ''' Direction (cos a, sin a, 0) in the global XY plane, with a in radians; an angle of PI / 2
    ''' points along Y.
    ''' </summary>
    Public Shared Function GetComLine(ByVal throughPoint As EspritGeometryBase.IComPoint,
                                      ByVal angleInRadians As Double) As EspritGeometry.ComLine
        Dim newVector = GetComVector(Math.Cos(angleInRadians),
                                     Math.Sin(angleInRadians),
                                     0)
        Return New EspritGeometry.ComLineClass() With {.Point = throughPoint, .Vector = newVector}
    End Function

    Public Shared Function GetComLine(ByVal throughPoint As EspritGeometryBase.IComPoint,
                                      ByVal withVector As EspritGeometryBase.IComVector) As EspritGeometry.ComLine
        Return New EspritGeometry.ComLineClass() With {.Point = throughPoint, .Vector = withVector}
    End Function

    ''' <summary>
    ''' The direction is the unit vector from throughPoint to withVectorTowards. Identical points
    ''' give a zero direction, because TryNormalize skips zero vectors.
    ''' </summary>
    Public Shared Function GetComLine(ByVal throughPoint As EspritGeometryBase.IComPoint,
                                      ByVal withVectorTowards As EspritGeometryBase.IComPoint) As EspritGeometry.ComLine
        Return New EspritGeometry.ComLineClass() With {.Point = throughPoint,
                                                       .Vector = GetComVector(throughPoint, withVectorTowards)}
    End Function

    ''' <summary>
    ''' Copies the plane structure's origin and its U, V and W components into the new matrix
    ''' through SetXyz calls.
    ''' </summary>
    Public Shared Function GetComMatrix(ByVal planeStructure As Esprit.ESPPLANE) As EspritGeometry.ComMatrix
        Dim newMatrix = New EspritGeometry.ComMatrixClass()
        newMatrix.P.SetXyz(planeStructure.X, planeStructure.Y, planeStructure.Z)
        newMatrix.U.SetXyz(planeStructure.Ux, planeStructure.Uy, planeStructure.Uz)
        newMatrix.V.SetXyz(planeStructure.Vx, planeStructure.Vy, planeStructure.Vz)
        newMatrix.W.SetXyz(planeStructure.Wx, planeStructure.Wy, planeStructure.Wz)
        Return newMatrix
    End Function

    ''' <summary>
    ''' Assigns the four parts as given, without checking that U, V and W are unit length or
    ''' orthogonal.
    ''' </summary>
    Public Shared Function GetComMatrix(ByVal P As EspritGeometryBase.IComPoint,
                                        ByVal U As EspritGeometryBase.IComVector,
                                        ByVal V As EspritGeometryBase.IComVector,
                                        ByVal W As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        Dim newMatrix = New EspritGeometry.ComMatrixClass()
        newMatrix.P = P
        newMatrix.U = U
        newMatrix.V = V
        newMatrix.W = W
        Return newMatrix
    End Function

    ''' <summary>
    ''' The argument order is P, W, U. V = W × U, normalized, while U is kept as passed, so U must
    ''' already be perpendicular to W for an orthonormal frame. A three-argument call lands here
    ''' rather than on the overload with optional recreateOrthogonalU, because Visual Basic prefers
    ''' the candidate that omits no optional parameters.
    ''' </summary>
    Public Shared Function GetComMatrix(ByVal P As EspritGeometryBase.IComPoint,
                                        ByVal W As EspritGeometryBase.IComVector,
                                        ByVal U As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        Dim V = CrossProduct(W, U, True)
        Return GetComMatrix(P, U, V, W)
    End Function

    ''' <summary>
    ''' Reached only when recreateOrthogonalU is passed explicitly. When it is True, U is rebuilt as
    ''' V × W, which removes any part of directionU along W. For W = Z and directionU = (1, 0, 1), V
    ''' = Z × (1, 0, 1) = (0, 1, 0) and U becomes (1, 0, 0).
    ''' </summary>
    Public Shared Function GetComMatrix(ByVal P As EspritGeometryBase.IComPoint,
                                        ByVal W As EspritGeometryBase.IComVector,
                                        ByVal directionU As EspritGeometryBase.IComVector,
                                        Optional ByVal recreateOrthogonalU As Boolean = True) As EspritGeometry.ComMatrix
        Dim directionV = CrossProduct(W, directionU, True)
        If recreateOrthogonalU Then
            directionU = CrossProduct(directionV, W, True)
        End If
        Return GetComMatrix(P, directionU, directionV, W)
    End Function

    ''' <summary>
    ''' Three-vector form that sets no origin.
    ''' </summary>
    Public Shared Function GetComMatrix(ByVal U As EspritGeometryBase.IComVector,
                                        ByVal V As EspritGeometryBase.IComVector,
                                        ByVal W As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        Dim newMatrix = New EspritGeometry.ComMatrixClass()
        newMatrix.U = U
        newMatrix.V = V
        newMatrix.W = W
        Return newMatrix
    End Function

    ''' <summary>
    ''' Takes W, then U; V = W × U, and U is used unchanged, as in the point overload.
    ''' </summary>
    Public Shared Function GetComMatrix(ByVal W As EspritGeometryBase.IComVector,
                                        ByVal U As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        Dim V = CrossProduct(W, U, True)
        Return GetComMatrix(U, V, W)
    End Function

    ''' <summary>
    ''' Vector-only version of the builder that rebuilds U; like the point version, it is reached
    ''' only when recreateOrthogonalU is passed.
    ''' </summary>
    Public Shared Function GetComMatrix(ByVal W As EspritGeometryBase.IComVector,
                                        ByVal directionU As EspritGeometryBase.IComVector,
                                        Optional ByVal recreateOrthogonalU As Boolean = True) As EspritGeometry.ComMatrix
        Dim directionV = CrossProduct(W, directionU, True)
        If recreateOrthogonalU Then
            directionU = CrossProduct(directionV, W, True)
        End If
        Return GetComMatrix(directionU, directionV, W)
    End Function

    ''' <summary>
    ''' Builds a frame whose U is the line's direction and whose origin is the line's point.
    ''' </summary>
    Public Shared Function GetComMatrixHavingU(ByVal axisLine As EspritGeometryBase.IComLine) As EspritGeometry.ComMatrix
        Return GetComMatrixHavingU(axisLine.Point, axisLine.Vector)
    End Function

    Public Shared Function GetComMatrixHavingU(ByVal axisLine As EspritGeometryBase.IComLine,
                                               ByVal directionV As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        Return GetComMatrixHavingU(axisLine.Point, axisLine.Vector, directionV)
    End Function

    ''' <summary>
    ''' Uses Y as the hint for V unless U is parallel to Y, in which case Z is used, so the hint
    ''' does not line up with U. The parallel test is dot-based and expects U to be a unit vector.
    ''' </summary>
    Public Shared Function GetComMatrixHavingU(ByVal P As EspritGeometryBase.IComPoint,
                                               ByVal U As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        ' what if the direction vector is coincidental with vector U?
        Dim directionV = If(AreParallel(U, ComYVector), ComZVector, ComYVector)
        Return GetComMatrixHavingU(P, U, directionV)
    End Function

    ''' <summary>
    ''' W = U × directionV and V = W × U, both normalized, so V is the part of directionV
    ''' perpendicular to U. U itself is not normalized. For U = X with hint Y the result is the XYZ
    ''' layout; for U = Y with hint Z it is the YZX layout.
    ''' </summary>
    Public Shared Function GetComMatrixHavingU(ByVal P As EspritGeometryBase.IComPoint,
                                               ByVal U As EspritGeometryBase.IComVector,
                                               ByVal directionV As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        Dim w = CrossProduct(U, directionV, True)
        Dim v = CrossProduct(w, U, True)
        Return GetComMatrix(P, U, v, w)
    End Function

    ''' <summary>
    ''' Vector-only variant with the same Y-or-Z hint; the matrix origin is left unset.
    ''' </summary>
    Public Shared Function GetComMatrixHavingU(ByVal U As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        ' what if the direction vector is coincidental with vector U?
        Dim directionV = If(AreParallel(U, ComYVector), ComZVector, ComYVector)
        Return GetComMatrixHavingU(U, directionV)
    End Function

    Public Shared Function GetComMatrixHavingU(ByVal U As EspritGeometryBase.IComVector,
                                               ByVal directionV As EspritGeometryBase.IComVector) As EspritGeometry.ComMatrix
        Dim w = CrossProduct(U, directionV, True)
        Dim v = CrossProduct(w, U, True)
        Return GetComMatrix(U, v, w)
    End Function

    ''' <summary>
    ''' Checks start-start, start-end, end-start and then end-end with IsSame. It returns the first
    ''' element's point from the first match, or Nothing when the elements share no endpoint.
    ''' </summary>
    Public Shared Function GetCommonExtremity(ByVal firstElement As EspritGeometryBase.ComGeoBounded,
                                              ByVal secondElement As EspritGeometryBase.ComGeoBounded) As EspritGeometryBase.IComPoint
        Dim extremityPoints()() As EspritGeometryBase.IComPoint = {GetExtremityPoints(firstElement),
                                                                   GetExtremityPoints(secondElement)}
        For i = 0 To 1
            For j = 0 To 1
                If extremityPoints(0)(i).IsSame(extremityPoints(1)(j)) Then
                    Return extremityPoints(0)(i)
                End If
            Next
        Next
        Return Nothing
    End Function

#End Region ' geometry manipulations

#Region " creation of commonly used objects with intelligent default properties "

    ''' <summary>
    ''' Point with the vector's components, that is, the tip of the vector placed at the origin.
    ''' </summary>
    Public Shared Function GetComPoint(ByVal vector As EspritGeometryBase.IComVector) As EspritGeometry.ComPoint
        With vector
            Return GetComPoint(.X, .Y, .Z)
        End With
    End Function

    ''' <summary>
    ''' Translates referencePoint by the vector into a new point; the reference point itself is not
    ''' changed.
    ''' </summary>
    Public Shared Function GetComPoint(ByVal referencePoint As EspritGeometryBase.IComPoint,
                                       ByVal vector As EspritGeometryBase.IComVector) As EspritGeometry.ComPoint
        With vector
            Return GetComPoint(referencePoint, .X, .Y, .Z)
        End With
    End Function

    ''' <summary>
    ''' Offsets the point in the global XY plane by a distance at an angle given in degrees. From
    ''' (1, 1, 0) at 90 degrees and distance 5, the point is about (1, 6, 0), where the X part
    ''' carries a rounding residue near zero.
    ''' </summary>
    Public Shared Function GetComPoint(ByVal referencePoint As EspritGeometryBase.IComPoint,
                                       ByVal angleInDegrees As Double,
                                       ByVal distance As Double) As EspritGeometry.ComPoint
        Dim angleInRadians = TrigonometryUtilities.D2R(angleInDegrees)
        Return GetComPoint(referencePoint, distance * Math.Cos(angleInRadians),
                           distance * Math.Sin(angleInRadians), 0)
    End Function

    ''' <summary>
    ''' The vector is used as given, so the offset is distance times its length. Only a unit vector
    ''' moves the point exactly distance units.
    ''' </summary>
    Public Shared Function GetComPoint(ByVal referencePoint As EspritGeometryBase.IComPoint,
                                       ByVal normalizedVector As EspritGeometryBase.IComVector,
                                       ByVal distance As Double) As EspritGeometry.ComPoint
        With normalizedVector
            Return GetComPoint(referencePoint, distance * .X, distance * .Y, distance * .Z)
        End With
    End Function

    ''' <summary>
    ''' Base builder for offset points: a new point at the reference plus (X, Y, Z).
    ''' </summary>
    Public Shared Function GetComPoint(ByVal referencePoint As EspritGeometryBase.IComPoint,
                                       ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As EspritGeometry.ComPoint
        Dim newPoint = New EspritGeometry.ComPointClass()
        With referencePoint
            newPoint.SetXyz(.X + X, .Y + Y, .Z + Z)
        End With
        Return newPoint
    End Function

    ''' <summary>
    ''' Creates a new COM point and sets all three coordinates in one SetXyz call.
    ''' </summary>
    Public Shared Function GetComPoint(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As EspritGeometry.ComPoint
        Dim newPoint = New EspritGeometry.ComPointClass()
        newPoint.SetXyz(X, Y, Z)
        Return newPoint
    End Function

    Public Shared Function GetComSegment(ByVal startPoint As EspritGeometryBase.IComPoint,
                                         ByVal endPoint As EspritGeometryBase.IComPoint) As EspritGeometry.ComSegment
        Dim newSegment = New EspritGeometry.ComSegmentClass()
        newSegment.StartPoint = startPoint
        newSegment.EndPoint = endPoint
        Return newSegment
    End Function

    ''' <summary>
    ''' Unit vector in the global XY plane at the given angle in degrees; 180 gives (-1, 0, 0) up to
    ''' rounding.
    ''' </summary>
    Public Shared Function GetComVector(ByVal angleInDegrees As Double) As EspritGeometry.ComVector
        Dim angleInRadians = TrigonometryUtilities.D2R(angleInDegrees)
        Return GetComVector(Math.Cos(angleInRadians), Math.Sin(angleInRadians), 0, True)
    End Function

    Public Shared Function GetComVector(ByVal vector As EspritGeometryBase.IComVector,
                                        ByVal multiplier As Double) As EspritGeometry.ComVector
        With vector
            Return GetComVector(.X * multiplier, .Y * multiplier, .Z * multiplier)
        End With
    End Function

    ''' <summary>
    ''' Direction from fromPoint to toPoint for host points, unit length by default. Pass
    ''' makeUnitVector False to keep the full difference.
    ''' </summary>
    Public Shared Function GetComVector(ByVal fromPoint As Esprit.IPoint,
                                        ByVal toPoint As Esprit.IPoint,
                                        Optional ByVal makeUnitVector As Boolean = True) As EspritGeometry.ComVector
        With toPoint
            Return GetComVector(.X - fromPoint.X, .Y - fromPoint.Y, .Z - fromPoint.Z,
                                makeUnitVector)
        End With
    End Function

    Public Shared Function GetComVector(ByVal fromPoint As EspritGeometryBase.IComPoint,
                                        ByVal toPoint As EspritGeometryBase.IComPoint,
                                        Optional ByVal makeUnitVector As Boolean = True) As EspritGeometry.ComVector
        With toPoint
            Return GetComVector(.X - fromPoint.X, .Y - fromPoint.Y, .Z - fromPoint.Z,
                                makeUnitVector)
        End With
    End Function

    ''' <summary>
    ''' Position vector of the point, normalized unless makeUnitVector is False. TryGetCurvature
    ''' passes False so derivative magnitudes survive.
    ''' </summary>
    Public Shared Function GetComVector(ByVal point As EspritGeometryBase.IComPoint,
                                        Optional ByVal makeUnitVector As Boolean = True) As EspritGeometry.ComVector
        With point
            Return GetComVector(.X, .Y, .Z, makeUnitVector)
        End With
    End Function

    ''' <summary>
    ''' Segment direction from start to end.
    ''' </summary>
    Public Shared Function GetComVector(ByVal comSegment As EspritGeometryBase.IComSegment,
                                        Optional ByVal makeUnitVector As Boolean = True) As EspritGeometry.ComVector
        With comSegment
            Return GetComVector(.StartPoint, .EndPoint, makeUnitVector)
        End With
    End Function

    ''' <summary>
    ''' Every GetComVector overload ends here. Normalization is on by default, so callers that need
    ''' the raw length must pass False. A zero vector is returned unnormalized.
    ''' </summary>
    Public Shared Function GetComVector(ByVal X As Double, ByVal Y As Double, ByVal Z As Double,
                                        Optional ByVal makeUnitVector As Boolean = True) As EspritGeometry.ComVector
        Dim newVector = New EspritGeometry.ComVectorClass()
        newVector.SetXyz(X, Y, Z)
        If makeUnitVector Then
            TryNormalize(newVector)
        End If
        Return newVector
    End Function

#End Region ' creation of commonly used objects with intelligent default properties

#Region " element properties "

    ''' <summary>
    ''' EndAngle minus StartAngle with no wrapping applied, so the result follows the stored angles
    ''' directly. An arc stored from PI / 2 to 2 PI has a sweep of 3 PI / 2.
    ''' </summary>
    Public Shared Function GetSweep(ByVal arc As EspritGeometry.ComArc) As Double
        With arc
            Return .EndAngle - .StartAngle
        End With
    End Function

    ''' <summary>
    ''' Normalizes the vector in place when its length is above zero. A zero vector is left
    ''' unchanged, and any exception from Normalize is swallowed, so the caller keeps the input
    ''' rather than getting an error.
    ''' </summary>
    Private Shared Sub TryNormalize(ByVal comVector As EspritGeometryBase.IComVector)
        If Magnitude(comVector) > 0 Then
            With comVector
                Try
                    .Normalize()
                Catch ex As Exception
                End Try
            End With
        End If
    End Sub

    ''' <summary>
    ''' Returns the start and end points as a two-element array, start first; GetCommonExtremity
    ''' relies on this order.
    ''' </summary>
    Public Shared Function GetExtremityPoints(ByVal comGeoBounded As EspritGeometryBase.ComGeoBounded) As EspritGeometryBase.IComPoint()
        With comGeoBounded
            Return {.ExtremityPoint(EspritGeometryBase.geoExtremityType.geoStart),
                    .ExtremityPoint(EspritGeometryBase.geoExtremityType.geoEnd)}
        End With
    End Function

    ''' <summary>
    ''' Tangents at the start and the end, in the same order as GetExtremityPoints.
    ''' </summary>
    Public Shared Function GetExtremityTangents(ByVal comGeoBounded As EspritGeometryBase.ComGeoBounded) As EspritGeometryBase.IComVector()
        With comGeoBounded
            Return {.ExtremityTangent(EspritGeometryBase.geoExtremityType.geoStart),
                    .ExtremityTangent(EspritGeometryBase.geoExtremityType.geoEnd)}
        End With
    End Function

    ''' <summary>
    ''' Mean snap point of a temporary segment between the two points.
    ''' </summary>
    Public Shared Function GetMidPoint(ByVal point1 As EspritGeometryBase.IComPoint,
                                       ByVal point2 As EspritGeometryBase.IComPoint) As EspritGeometry.ComPoint
        Return DirectCast(GetComSegment(point1, point2).SnapPoint(EspritGeometryBase.geoSnapType.geoSnapMean), EspritGeometry.ComPoint)
    End Function

    ''' <summary>
    ''' Unit normal built from the host arc's W components.
    ''' </summary>
    Public Shared Function GetNormal(ByVal arc As Esprit.IArc) As EspritGeometry.ComVector
        With arc
            Return GetComVector(.Wx, .Wy, .Wz)
        End With
    End Function

    ''' <summary>
    ''' A host arc may also be its COM arc; its normal is still the one of its W axis.
    ''' </summary>
    Public Shared Function GetNormal(ByVal arc As Esprit.Arc) As EspritGeometry.ComVector
        Return GetNormal(CType(arc, Esprit.IArc))
    End Function

    ''' <summary>
    ''' The normal is the normalized U × V, so reversing V flips it.
    ''' </summary>
    Public Shared Function GetNormal(ByVal comArc As EspritGeometryBase.IComArc) As EspritGeometryBase.IComVector
        With comArc
            Return CrossProduct(.U, .V, True)
        End With
    End Function

    Public Shared Function GetNormal(ByVal circle As Esprit.ICircle) As EspritGeometry.ComVector
        With circle
            Return GetComVector(.Wx, .Wy, .Wz)
        End With
    End Function

    Public Shared Function GetNormal(ByVal comCircle As EspritGeometryBase.IComCircle) As EspritGeometryBase.IComVector
        With comCircle
            Return CrossProduct(.U, .V, True)
        End With
    End Function

#End Region ' element properties

#Region " geometry points "

    ''' <summary>
    ''' Gets the points that split FeatureChain points 
    ''' into equal parts which are not longer than maximumStepAlong
    ''' </summary>
    Public Shared Function GetPointsAlong(ByVal comFeature As EspritFeatures.ComFeature,
                                          ByVal maximumStepAlong As Double,
                                          Optional ByRef featureUtility As EspritFeatures.FeatureUtility = Nothing,
                                          Optional ByRef returnStepCount As Integer = 0) As List(Of EspritGeometryBase.IComPoint)
        ' A zero step would make GetStepAlong divide by zero, so it is rejected up front. A
        ' negative step is treated as its absolute value.
        If maximumStepAlong = 0 Then
            Throw New ArgumentException("Value cannot be zero.", "maximumStepAlong")
        End If
        ' featureUtility is ByRef, so the default utility is also written back to the caller's
        ' variable.
        If featureUtility Is Nothing Then
            featureUtility = FeatureUtilities.FeatureUtility
        End If
        With comFeature
            Dim allPoints As New List(Of EspritGeometryBase.IComPoint) From
                {.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapStart)}
            ' The result is the start snap, then returnStepCount - 1 interior points at equal
            ' lengths along the feature, then the end snap. For length 10 and maximum step 3, the
            ' count is 4 and the step 2.5, so the points sit at 0, 2.5, 5, 7.5 and 10.
            Dim optimalStepAlong = GetStepAlong(.Length, maximumStepAlong, returnStepCount)
            For i = 1 To returnStepCount - 1
                allPoints.Add(featureUtility.PointAlong(comFeature, i * optimalStepAlong))
            Next
            allPoints.Add(.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapEnd))
            Return allPoints
        End With
    End Function

    ''' <summary>
    ''' Gets the points that split FeatureChain points into equal parts which are 
    ''' not longer than maximumStepAlong. If recalculateStepOverForEachElement is
    ''' set to false, returns GetPointsAlong(ComFeature, ByVal Double)
    ''' </summary>
    Public Shared Function GetPointsAlong(ByVal comFeature As EspritFeatures.ComFeature,
                                          ByVal maximumStepAlong As Double,
                                          ByVal recalculateStepOverForEachElement As Boolean,
                                          Optional ByRef featureUtility As EspritFeatures.FeatureUtility = Nothing,
                                          Optional ByRef returnStepCount As Integer = 0) As List(Of EspritGeometryBase.IComPoint)
        ' if we are not interested in having equal distances between successive points
        ' then we do not need to recalculate the step-over value for successive
        ' elements. Instead we can make the entire FeatureChain and choose the points
        ' there.
        If Not recalculateStepOverForEachElement Then ' if same step-over value is OK
            Return GetPointsAlong(comFeature, maximumStepAlong, featureUtility, returnStepCount)
        End If
        If maximumStepAlong = 0 Then
            Throw New ArgumentException("Value cannot be zero.", "maximumStepAlong")
        End If
        If featureUtility Is Nothing Then
            featureUtility = FeatureUtilities.FeatureUtility
        End If
        With comFeature
            Dim allPoints As New List(Of EspritGeometryBase.IComPoint) From
                {.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapStart)}
            ' Elements are indexed from 1. Each element's list starts with its own start point,
            ' which in a connected chain repeats the previous element's end, so Skip(1) drops it.
            ' Step lengths are chosen per element, so spacing can change from one element to the
            ' next.
            For i = 1 To .Count
                Dim comGeoBounded = DirectCast(.Item(i).ElementObject, EspritGeometryBase.ComGeoBounded)
                allPoints.AddRange(GetPointsAlong(comGeoBounded, maximumStepAlong).Skip(1))
            Next
            Return allPoints
        End With
    End Function

    ''' <summary>
    ''' The same sampling on one bounded element, using the element's own PointAlong.
    ''' </summary>
    Public Shared Function GetPointsAlong(ByVal element As EspritGeometryBase.ComGeoBounded,
                                          ByVal maximumStepAlong As Double, 
                                          Optional ByRef returnStepCount As Integer = 0) As List(Of EspritGeometryBase.IComPoint)
        If maximumStepAlong = 0 Then
            Throw New ArgumentException("Value cannot be zero.", "maximumStepAlong")
        End If
        With element
            Dim allPoints As New List(Of EspritGeometryBase.IComPoint) From
                {.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapStart)}
            Dim optimalStepAlong = GetStepAlong(.Length, maximumStepAlong, returnStepCount)
            For i = 1 To returnStepCount - 1
                allPoints.Add(.PointAlong(i * optimalStepAlong))
            Next
            allPoints.Add(.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapEnd))
            Return allPoints
        End With
    End Function

    ''' <summary>
    ''' Returns an optimal step-over value that will be less or equal to
    ''' maximumStepAlong value and will split the length in equal increments
    ''' </summary>
    ''' <param name="length">The total length</param>
    ''' <param name="maximumStepAlong">The maximum step</param>
    ''' <returns>The optimal step value that divides the length by stepCount</returns>
    Public Shared Function GetStepAlong(ByVal length As Double,
                                        ByVal maximumStepAlong As Double,
                                        Optional ByRef returnStepCount As Integer = 0) As Double
        ' The step count is length divided by the absolute maximum step, rounded up, and the
        ' returned step is length / count, so for a positive length it never exceeds the maximum.
        ' Length 10 with maximum 4 gives count 3 and step about 3.33. A length of 0 gives count 0
        ' and a step of 0 / 0, which is NaN.
        If maximumStepAlong = 0 Then
            Throw New ArgumentException("Value cannot be zero.", "maximumStepAlong")
        End If
        returnStepCount = CInt(Math.Ceiling(length / Math.Abs(maximumStepAlong)))
        Return length / returnStepCount
    End Function

#End Region ' geometry points

#Region " polar relations "

    ''' <summary>
    ''' Gets the polar angle of point on the local XY plane of the arc.
    ''' </summary>
    Public Shared Function GetPolarAngle(ByVal point As EspritGeometryBase.IComPoint,
                                         ByVal arc As EspritGeometryBase.IComArc) As Double
        ' Gets the point's local coordinates from PlaneUtilities.GetXYZLocal and takes Atan2 of
        ' local Y and X, giving a value from -PI to PI. The local Z is discarded.
        Dim localX, localY, localZ As Double
        PlaneUtilities.GetXYZLocal(point, arc, localX, localY, localZ)
        Return Math.Atan2(localY, localX)
    End Function

    ''' <summary>
    ''' Gets the polar angle of point on the local XY plane of the circle.
    ''' </summary>
    Public Shared Function GetPolarAngle(ByVal point As EspritGeometryBase.IComPoint,
                                         ByVal circle As EspritGeometryBase.IComCircle) As Double
        Dim localX, localY, localZ As Double
        PlaneUtilities.GetXYZLocal(point, circle, localX, localY, localZ)
        Return Math.Atan2(localY, localX)
    End Function

#End Region ' polar relations

#Region " snap properties "

    ''' <summary>
    ''' Start, mean and end snap points, in that order.
    ''' </summary>
    Public Shared Function GetSnapPoints(ByVal comGeoBounded As EspritGeometryBase.ComGeoBounded) As EspritGeometryBase.IComPoint()
        With comGeoBounded
            Return {.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapStart),
                    .SnapPoint(EspritGeometryBase.geoSnapType.geoSnapMean),
                    .SnapPoint(EspritGeometryBase.geoSnapType.geoSnapEnd)}
        End With
    End Function

    Public Shared Function GetSnapTangents(ByVal comGeoBounded As EspritGeometryBase.ComGeoBounded) As EspritGeometryBase.IComVector()
        With comGeoBounded
            Return {.SnapTangent(EspritGeometryBase.geoSnapType.geoSnapStart),
                    .SnapTangent(EspritGeometryBase.geoSnapType.geoSnapMean),
                    .SnapTangent(EspritGeometryBase.geoSnapType.geoSnapEnd)}
        End With
    End Function

#End Region ' snap properties

#Region " vector properties "

    ''' <summary>
    ''' Normalizes a clone, so the input vector keeps its length.
    ''' </summary>
    Public Shared Function GetUnitVector(ByVal vector As EspritGeometryBase.IComVector) As EspritGeometry.ComVector
        Dim uv = CType(vector.Clone(), EspritGeometry.ComVector)
        TryNormalize(uv)
        Return uv
    End Function

    ''' <summary>
    ''' Unit W of the chain's plane; GetComVector normalizes the components.
    ''' </summary>
    Public Shared Function GetWVector(ByVal featureChain As Esprit.FeatureChain) As EspritGeometry.ComVector
        With featureChain.Plane
            Return GetComVector(.Wx, .Wy, .Wz)
        End With
    End Function

    Public Shared Function GetWVector(ByVal featurePtop As Esprit.FeaturePtop) As EspritGeometry.ComVector
        With featurePtop.Plane
            Return GetComVector(.Wx, .Wy, .Wz)
        End With
    End Function

#Region " xyz distances (no units) "

    ''' <summary>
    ''' The planar distances ignore the third coordinate. For (0, 0, 0) and (3, 4, 12), XY gives 5,
    ''' YZ about 12.65 and ZX about 12.37.
    ''' </summary>
    Public Shared Function GetXYDistance(ByVal firstPoint As EspritGeometryBase.IComPoint,
                                         ByVal secondPoint As EspritGeometryBase.IComPoint) As Double
        With secondPoint
            Dim XOffset = .X - firstPoint.X
            Dim YOffset = .Y - firstPoint.Y
            Return Math.Sqrt(XOffset * XOffset + YOffset * YOffset)
        End With
    End Function

    Public Shared Function GetYZDistance(ByVal firstPoint As EspritGeometryBase.IComPoint,
                                         ByVal secondPoint As EspritGeometryBase.IComPoint) As Double
        With secondPoint
            Dim YOffset = .Y - firstPoint.Y
            Dim ZOffset = .Z - firstPoint.Z
            Return Math.Sqrt(YOffset * YOffset + ZOffset * ZOffset)
        End With
    End Function

    Public Shared Function GetZXDistance(ByVal firstPoint As EspritGeometryBase.IComPoint,
                                         ByVal secondPoint As EspritGeometryBase.IComPoint) As Double
        With secondPoint
            Dim ZOffset = .Z - firstPoint.Z
            Dim XOffset = .X - firstPoint.X
            Return Math.Sqrt(ZOffset * ZOffset + XOffset * XOffset)
        End With
    End Function

#End Region ' xyz distances

#End Region ' vector properties

#Region " boolean testing functions "

    ''' <summary>
    ''' The comparisons are exact and inclusive, so a point on a face counts as inside. For box (0,
    ''' 0, 0)-(1, 1, 1), point (1, 0.5, 0) is inside and (1.1, 0.5, 0) is not.
    ''' </summary>
    Public Shared Function IsInsideBox(ByVal checkPoint As EspritGeometryBase.IComPoint,
                                       ByVal boxCorners() As EspritGeometryBase.IComPoint) As Boolean
        With checkPoint
            ' assumes that corners are sorted so that corner(0) has the min values
            If .X < boxCorners(0).X Then Return False
            If .Y < boxCorners(0).Y Then Return False
            If .Z < boxCorners(0).Z Then Return False
            If .X > boxCorners(1).X Then Return False
            If .Y > boxCorners(1).Y Then Return False
            If .Z > boxCorners(1).Z Then Return False

        End With
        Return True
    End Function

    ''' <summary>
    ''' Z is not checked, so the test covers an unbounded column standing on the XY rectangle.
    ''' </summary>
    Public Shared Function IsInsideBoxXY(ByVal checkPoint As EspritGeometryBase.IComPoint,
                                         ByVal boxCorners() As EspritGeometryBase.IComPoint) As Boolean
        With checkPoint
            ' assumes that corners are sorted so that corner(0) has the min values
            If .X < boxCorners(0).X Then Return False
            If .Y < boxCorners(0).Y Then Return False
            If .X > boxCorners(1).X Then Return False
            If .Y > boxCorners(1).Y Then Return False
        End With
        Return True
    End Function

    ''' <summary>
    ''' Returns true if first box is smaller or equal to second box
    ''' </summary>
    Public Shared Function IsInsideBox(ByVal firstCorners() As EspritGeometryBase.IComPoint,
                                       ByVal secondCorners() As EspritGeometryBase.IComPoint) As Boolean
        ' The first box's min corner must be at or above the second box's min corner, and its max
        ' corner at or below the second's max, all with exact comparisons. Two identical boxes
        ' return True.
        With firstCorners(0)
            ' assumes that corners are sorted so that corner(0) has the min values
            If .X < secondCorners(0).X Then Return False
            If .Y < secondCorners(0).Y Then Return False
            If .Z < secondCorners(0).Z Then Return False
        End With
        With firstCorners(1)
            ' assumes that corners are sorted so that corner(0) has the min values
            If .X > secondCorners(1).X Then Return False
            If .Y > secondCorners(1).Y Then Return False
            If .Z > secondCorners(1).Z Then Return False
        End With
        Return True
    End Function

    ''' <summary>
    ''' The test is dot-based, so vector should be unit length. The returned dot product lets the
    ''' caller tell +X (1) from -X (-1).
    ''' </summary>
    Public Shared Function IsParallelToX(ByVal vector As EspritGeometryBase.IComVector,
                                         Optional ByRef returnDotProduct As Double = 0) As Boolean
        Return AreParallel(vector, ComXVector, returnDotProduct)
    End Function

    Public Shared Function IsParallelToY(ByVal vector As EspritGeometryBase.IComVector,
                                         Optional ByRef returnDotProduct As Double = 0) As Boolean
        Return AreParallel(vector, ComYVector, returnDotProduct)
    End Function

    Public Shared Function IsParallelToZ(ByVal vector As EspritGeometryBase.IComVector,
                                         Optional ByRef returnDotProduct As Double = 0) As Boolean
        Return AreParallel(vector, ComZVector, returnDotProduct)
    End Function

    ''' <summary>
    ''' Only W is compared with Z, so a matrix rotated about Z, or one with W = -Z, still counts as
    ''' parallel to XYZ. The origin is ignored.
    ''' </summary>
    Public Shared Function IsParallelToXYZ(ByVal comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        Return AreParallel(comMatrix.W, ComZVector)
    End Function

    Public Shared Function IsParallelToYZX(ByVal comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        Return AreParallel(comMatrix.W, ComXVector)
    End Function

    Public Shared Function IsParallelToZXY(ByVal comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        Return AreParallel(comMatrix.W, ComYVector)
    End Function

    ''' <summary>
    ''' Compares the origin and all three axes with the library's IsSame, stopping at the first
    ''' difference.
    ''' </summary>
    Public Shared Function IsSame(ByVal firstMatrix As EspritGeometryBase.IComMatrix,
                                  ByVal secondMatrix As EspritGeometryBase.IComMatrix) As Boolean
        With firstMatrix
            If Not .P.IsSame(secondMatrix.P) Then
                Return False
            End If
            If Not .U.IsSame(secondMatrix.U) Then
                Return False
            End If
            If Not .V.IsSame(secondMatrix.V) Then
                Return False
            End If
            If Not .W.IsSame(secondMatrix.W) Then
                Return False
            End If
        End With
        Return True
    End Function

    ''' <summary>
    ''' Like IsSame, but the origin is ignored, so two frames with the same orientation at different
    ''' places match.
    ''' </summary>
    Public Shared Function IsSameVectors(ByVal firstMatrix As EspritGeometryBase.IComMatrix,
                                         ByVal secondMatrix As EspritGeometryBase.IComMatrix) As Boolean
        With firstMatrix
            If Not .U.IsSame(secondMatrix.U) Then
                Return False
            End If
            If Not .V.IsSame(secondMatrix.V) Then
                Return False
            End If
            If Not .W.IsSame(secondMatrix.W) Then
                Return False
            End If
        End With
        Return True
    End Function

    ''' <summary>
    ''' Per-coordinate tolerance test on X and Y only; Z may differ by any amount.
    ''' </summary>
    Public Shared Function IsSameXY(ByVal firstPoint As EspritGeometryBase.IComPoint,
                                    ByVal secondPoint As EspritGeometryBase.IComPoint) As Boolean
        Return SystemToleranceProvider.EqualWithinTolerance(firstPoint.X, secondPoint.X) AndAlso
               SystemToleranceProvider.EqualWithinTolerance(firstPoint.Y, secondPoint.Y)
    End Function

    ''' <summary>
    ''' Compares the whole matrix, origin included, with the cached ComXYZMatrix. IsParallelToXYZ is
    ''' the looser check on W alone.
    ''' </summary>
    Public Shared Function IsXYZ(ByVal comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        Return IsSame(comMatrix, ComXYZMatrix)
    End Function

    Public Shared Function IsYZX(ByVal comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        Return IsSame(comMatrix, ComYZXMatrix)
    End Function

    Public Shared Function IsZXY(ByVal comMatrix As EspritGeometryBase.IComMatrix) As Boolean
        Return IsSame(comMatrix, ComZXYMatrix)
    End Function

    ''' <summary>
    ''' Casts the GeoUtility.Intersect result to points and returns whether there is at least one.
    ''' Any failure, including a result item that is not a ComPoint, returns False, and
    ''' returnIntersections then keeps its earlier value.
    ''' </summary>
    Public Shared Function TryGetIntersections(ByVal element1 As EspritGeometryBase.ComGeoBase,
                                               ByVal element2 As EspritGeometryBase.ComGeoBase,
                                               ByRef returnIntersections As EspritGeometry.ComPoint()) As Boolean
        Try
            returnIntersections = CType(GeoUtility.Intersect(element1, element2), IEnumerable).Cast(Of EspritGeometry.ComPoint).ToArray()
            Return returnIntersections.Any()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True if start snap is the same as end snap
    ''' </summary>
    Public Shared Function IsFull360(ByVal comArc As EspritGeometry.ComArc) As Boolean
        ' The arc counts as closed when its start and end snap points coincide, as decided by the
        ' library's IsSame.
        With comArc
            Return .SnapPoint(EspritGeometryBase.geoSnapType.geoSnapStart).IsSame(.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapEnd))
        End With
    End Function

    ''' <summary>
    ''' TryCast test that also hands back the typed reference, so the caller needs no second cast.
    ''' </summary>
    Public Shared Function IsComGeoBase(ByVal element As Object,
                                        Optional ByRef returnGeoElement As EspritGeometryBase.ComGeoBase = Nothing) As Boolean
        returnGeoElement = TryCast(element, EspritGeometryBase.ComGeoBase)
        Return returnGeoElement IsNot Nothing
    End Function

    Public Shared Function IsComGeoBounded(ByVal element As Object,
                                           Optional ByRef returnGeoElement As EspritGeometryBase.ComGeoBounded = Nothing) As Boolean
        returnGeoElement = TryCast(element, EspritGeometryBase.ComGeoBounded)
        Return returnGeoElement IsNot Nothing
    End Function

    ''' <summary>
    ''' A machine axis is parallel to Z when its line's vector is. The dot-based test expects a unit
    ''' vector.
    ''' </summary>
    Public Shared Function IsParallelToZ(ByVal axis As Esprit.IMachineAxis) As Boolean
        Return IsParallelToZ(axis.Line)
    End Function

    Public Shared Function IsParallelToZ(ByVal line As EspritGeometryBase.IComLine) As Boolean
        Return AreParallel(line.Vector, ComZVector)
    End Function

    ''' <summary>
    ''' Two checks must both pass. First, the library's IsPointOn is called with the system
    ''' tolerance for both tolerance arguments and isOnPoint as its last argument. Second, the given
    ''' point must match isOnPoint within that same tolerance. The initial (0, 0, 0) value of
    ''' isOnPoint only serves as the holder for that argument.
    ''' </summary>
    Public Shared Function IsPointOn(ByVal comGeoBounded As EspritGeometryBase.ComGeoBounded,
                                     ByVal point As EspritGeometryBase.IComPoint) As Boolean
        Dim isOnPoint As EspritGeometryBase.IComPoint = GetComPoint(0, 0, 0)
        Dim tolerance = SystemToleranceProvider.DefaultSystemTolerance.Value
        Return comGeoBounded.IsPointOn(point, tolerance, tolerance, isOnPoint) AndAlso
               point.IsSameTolerance(isOnPoint, tolerance)
    End Function

    ''' <summary>
    ''' Length within system tolerance of 1; the dot-based tests above expect inputs that pass this
    ''' check.
    ''' </summary>
    Public Shared Function IsUnitVector(ByVal vector As EspritGeometryBase.IComVector) As Boolean
        Return SystemToleranceProvider.EqualWithinTolerance(Magnitude(vector), 1)
    End Function

    ''' <summary>
    ''' Euclidean norm of the vector: Sqrt(x^2 + y^2 + z^2)
    ''' </summary>
    Public Shared Function Magnitude(ByVal vector As EspritGeometryBase.IComVector) As Double
        With vector
            Return Math.Sqrt(.X * .X + .Y * .Y + .Z * .Z)
        End With
    End Function

    ''' <summary>
    ''' Euclidean norm of the vector: Sqrt(x^2 + y^2 + z^2)
    ''' </summary>
    Public Shared Function Norm(ByVal vector As EspritGeometryBase.IComVector) As Double
        ' Same computation as Magnitude; TryGetCurvature uses this name.
        With vector
            Return Math.Sqrt(.X * .X + .Y * .Y + .Z * .Z)
        End With
    End Function

    ''' <summary>
    ''' Reverses a clone in place, so the input vector is left as it was. ComYZXMatrixReverseVW
    ''' relies on this to keep the cached axes intact.
    ''' </summary>
    Public Shared Function Reverse(ByVal vector As EspritGeometryBase.IComVector) As EspritGeometry.ComVector
        Dim reversedVector = CType(Clone(vector), EspritGeometry.ComVector)
        reversedVector.Reverse()
        Return reversedVector
    End Function

#End Region ' boolean testing functions

#Region " translations "

    ''' <summary>
    ''' Moves only the center point, in place. Radius, angles, U and V are untouched, so the arc
    ''' moves without changing shape.
    ''' </summary>
    Public Shared Sub TranslateComArc(ByVal comArc As EspritGeometryBase.IComArc,
                                      ByVal XTranslation As Double,
                                      ByVal YTranslation As Double,
                                      ByVal ZTranslation As Double)
        With comArc.CenterPoint
            .SetXyz(.X + XTranslation, .Y + YTranslation, .Z + ZTranslation)
        End With
    End Sub

    Public Shared Sub TranslateComComplexArc(ByVal comComplexArc As EspritGeometryBase.IComComplexArc,
                                             ByVal XTranslation As Double,
                                             ByVal YTranslation As Double,
                                             ByVal ZTranslation As Double)
        With comComplexArc.CenterPoint
            .SetXyz(.X + XTranslation, .Y + YTranslation, .Z + ZTranslation)
        End With
    End Sub

    ''' <summary>
    ''' Changes the given point in place rather than returning a new one.
    ''' </summary>
    Public Shared Sub TranslateComPoint(ByVal comPoint As EspritGeometryBase.IComPoint,
                                        ByVal XTranslation As Double,
                                        ByVal YTranslation As Double,
                                        ByVal ZTranslation As Double)
        With comPoint
            .SetXyz(.X + XTranslation, .Y + YTranslation, .Z + ZTranslation)
        End With
    End Sub

    ''' <summary>
    ''' Both end points move by the same offsets, in place.
    ''' </summary>
    Public Shared Sub TranslateComSegment(ByVal comSegment As EspritGeometryBase.IComSegment,
                                          ByVal XTranslation As Double,
                                          ByVal YTranslation As Double,
                                          ByVal ZTranslation As Double)
        With comSegment
            With .StartPoint
                .SetXyz(.X + XTranslation, .Y + YTranslation, .Z + ZTranslation)
            End With
            With .EndPoint
                .SetXyz(.X + XTranslation, .Y + YTranslation, .Z + ZTranslation)
            End With
        End With
    End Sub

#End Region ' translations

#Region " trig "

    ''' <summary>
    ''' Builds an arc of filletRadius between the elements with GeoUtility.Arc2, using element1's
    ''' start point, element2's end point and the midpoint between them as pick points. If Arc2
    ''' fails on the elements as given, it is tried again on their unbounded forms. An arc with a
    ''' sweep of PI or more is replaced by its complement. False is returned only when neither
    ''' attempt yields an arc.
    ''' </summary>
    Public Shared Function TryCreateArc2(ByVal element1 As EspritGeometryBase.ComGeoBoundUnbound,
                                         ByVal element2 As EspritGeometryBase.ComGeoBoundUnbound,
                                         ByVal filletRadius As Double,
                                         ByRef returnGeometry As IEnumerable(Of EspritGeometryBase.ComGeoBounded),
                                         Optional ByVal trimReturnElements As Boolean = False) As Boolean
        Dim snapPoints() As EspritGeometryBase.IComPoint =
                            {element1.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapStart),
                             element2.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapEnd)}
        Dim midPoint = GetMidPoint(snapPoints(0), snapPoints(1))
        Dim resultArc As EspritGeometry.ComArc = Nothing
        Try
            resultArc = DirectCast(GeoUtility.Arc2(element1, snapPoints(0),
                                                   element2, snapPoints(1),
                                                   midPoint, filletRadius), EspritGeometry.ComArc)
        Catch ex As Exception
        End Try
        If resultArc Is Nothing Then
            ' The unbounded forms are gathered in an Object array and cast back; First and Last
            ' then pick element1's and element2's forms.
            Dim elements As IEnumerable(Of EspritGeometryBase.ComGeoBoundUnbound) =
                New Object() {element1.Unbound(), element2.Unbound()}.Cast(Of EspritGeometryBase.ComGeoBoundUnbound)()
            Try
                resultArc = DirectCast(GeoUtility.Arc2(elements.First(), snapPoints(0),
                                                       elements.Last(), snapPoints(1),
                                                       midPoint, filletRadius), EspritGeometry.ComArc)
            Catch ex As Exception
            End Try
        End If
        If resultArc IsNot Nothing Then
            ' For example, a sweep of 3 PI / 2 is replaced by the complementary arc, which sweeps
            ' PI / 2.
            If resultArc.EndAngle - resultArc.StartAngle >= Math.PI Then
                resultArc = GetComplement(resultArc)
            End If
            ' Trimming keeps element1 from its start to its first intersection with the arc, and
            ' element2 from its first intersection to its end. An element that does not intersect
            ' the arc, fails to trim or ends with zero length is left out. The result therefore
            ' holds one to three items and always ends with the arc.
            If trimReturnElements Then
                Dim intersections As EspritGeometry.ComPoint() = Nothing
                Dim trimmedElements(0 To 1) As EspritGeometryBase.ComGeoBounded
                If TryGetIntersections(element1, resultArc, intersections) Then
                    trimmedElements(0) = KeepTo(element1, intersections(0))
                End If
                If TryGetIntersections(element2, resultArc, intersections) Then
                    trimmedElements(1) = KeepFrom(element2, intersections(0))
                End If
                returnGeometry = trimmedElements.Where(Function(item) item IsNot Nothing AndAlso item.Length > 0).Append(resultArc)
            Else
                ' Without trimming, the input elements are returned unchanged, followed by the
                ' arc.
                returnGeometry = {element1, element2, resultArc}
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' GeoUtility.QuickKeep gets a point on the part to keep plus the two bounds of that part. A
    ''' failure, or a result that is not ComGeoBounded, yields Nothing.
    ''' </summary>
    Private Shared Function KeepBetween(ByVal element1 As EspritGeometryBase.ComGeoBounded,
                                        ByVal keepAtPoint As EspritGeometryBase.IComPoint,
                                        ByVal keepFrom As EspritGeometryBase.IComPoint,
                                        ByVal keepTo As EspritGeometryBase.IComPoint) As EspritGeometryBase.ComGeoBounded
        Try
            Return TryCast(GeoUtility.QuickKeep(element1, keepAtPoint, keepFrom, keepTo), EspritGeometryBase.ComGeoBounded)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Keeps the part from keepFromPoint to the element's end, using the point halfway along that
    ''' part as the keep point. For length 10 and a cut 4 along, the keep point is 7 along.
    ''' </summary>
    Private Shared Function KeepFrom(ByVal element As EspritGeometryBase.ComGeoBounded,
                                     ByVal keepFromPoint As EspritGeometryBase.IComPoint) As EspritGeometryBase.ComGeoBounded
        Dim lengthAlong = element.LengthAlong(keepFromPoint)
        Dim newMidPoint = element.PointAlong((element.Length + lengthAlong) / 2)
        Return KeepBetween(element, newMidPoint, keepFromPoint, element.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapEnd))
    End Function

    ''' <summary>
    ''' Keeps the part from the start to keepToPoint, with the keep point halfway there: a cut 4
    ''' along gives a keep point 2 along.
    ''' </summary>
    Private Shared Function KeepTo(ByVal element As EspritGeometryBase.ComGeoBounded,
                                   ByVal keepToPoint As EspritGeometryBase.IComPoint) As EspritGeometryBase.ComGeoBounded
        Dim lengthAlong = element.LengthAlong(keepToPoint)
        Dim newMidPoint = element.PointAlong(lengthAlong / 2)
        Return KeepBetween(element, newMidPoint, element.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapStart), keepToPoint)
    End Function

    ''' <summary>
    ''' Each element must be longer than filletRadius. The pick points sit filletRadius before
    ''' element1's end and filletRadius after element2's start. The GeoUtility.Fillet result is cast
    ''' to bounded geometry; an empty result or any exception gives False.
    ''' </summary>
    Public Shared Function TryFillet(ByVal element1 As EspritGeometryBase.ComGeoBounded,
                                     ByVal element2 As EspritGeometryBase.ComGeoBounded,
                                     ByVal filletRadius As Double,
                                     ByRef returnGeometry As IEnumerable(Of EspritGeometryBase.ComGeoBounded)) As Boolean
        If element1.Length <= filletRadius OrElse element2.Length <= filletRadius Then Return False
        Dim snapPoints() As EspritGeometryBase.IComPoint =
                            {element1.PointAlong(element1.Length - filletRadius),
                             element2.PointAlong(filletRadius)}
        Try
            returnGeometry = CType(GeoUtility.Fillet(element1, snapPoints(0),
                                                     element2, snapPoints(1), filletRadius), IEnumerable).Cast(Of EspritGeometryBase.ComGeoBounded)()
            Return returnGeometry.Any()
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Makes the same fillet call, but takes the last arc in the result as the fillet and hands the
    ''' remaining items back through the ByRef parameters: the first to element1, the last to
    ''' element2. With one remaining item both references get it; with none both become Nothing. If
    ''' the result holds no arc, the inputs are left unchanged and False is returned.
    ''' </summary>
    Public Shared Function TryFilletReplace(ByRef element1 As EspritGeometryBase.ComGeoBounded,
                                            ByRef element2 As EspritGeometryBase.ComGeoBounded,
                                            ByVal filletRadius As Double,
                                            ByRef returnFilletArc As EspritGeometry.ComArc) As Boolean
        If element1.Length <= filletRadius OrElse element2.Length <= filletRadius Then Return False
        Dim snapPoints() As EspritGeometryBase.IComPoint =
                            {element1.PointAlong(element1.Length - filletRadius),
                             element2.PointAlong(filletRadius)}
        Try
            Dim resultGeometry = CType(GeoUtility.Fillet(element1, snapPoints(0),
                                                         element2, snapPoints(1), filletRadius), IEnumerable) _
                                           .Cast(Of EspritGeometryBase.ComGeoBounded)()
            returnFilletArc = resultGeometry.OfType(Of EspritGeometry.ComArc).LastOrDefault()
            If returnFilletArc IsNot Nothing Then
                resultGeometry = resultGeometry.Except({returnFilletArc})
                element1 = resultGeometry.FirstOrDefault()
                element2 = resultGeometry.LastOrDefault()
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The derivatives are turned into vectors without normalization, because normalizing would
    ''' lose their magnitudes.
    ''' </summary>
    Public Shared Function TryGetCurvature(ByVal firstDerivative As EspritGeometryBase.IComPoint,
                                           ByVal secondDerivative As EspritGeometryBase.IComPoint,
                                           Optional ByVal unit As EspritConstants.espUnitType = EspritConstants.espUnitType.espMetric) As Double?
        Return TryGetCurvature(GetComVector(firstDerivative, False), GetComVector(secondDerivative, False), unit)
    End Function

    ''' <summary>
    ''' Computes |r' × r''| / |r'|^3, divides it by 1000 and multiplies it by 25.4 unless the unit
    ''' is metric. For r' = (1, 0, 0) and r'' = (0, 2, 0), the cross product has length 2, giving
    ''' 0.002 in metric and 0.0508 otherwise. A zero first derivative returns Nothing instead of
    ''' dividing by zero.
    ''' </summary>
    Public Shared Function TryGetCurvature(ByVal firstDerivative As EspritGeometryBase.IComVector,
                                           ByVal secondDerivative As EspritGeometryBase.IComVector,
                                           Optional ByVal unit As EspritConstants.espUnitType = EspritConstants.espUnitType.espMetric) As Double?
        Dim divisor = Norm(firstDerivative)
        If divisor = 0 Then
            Return Nothing
        End If
        Dim result = Norm(GeoUtility.CrossProduct(firstDerivative, secondDerivative)) / (divisor * divisor * divisor) / 1000
        Return If(unit = EspritConstants.espUnitType.espMetric, result, result * 25.4)
    End Function

    ''' <summary>
    ''' LengthAlong gives the distance along the element to the point. It counts only if it lies
    ''' from 0 to Length inclusive and PointAlong at that distance gives back the same point, which
    ''' rejects points off the element. Any exception gives False.
    ''' </summary>
    Public Shared Function TryGetLengthAlong(ByVal comGeoBounded As EspritGeometryBase.ComGeoBounded,
                                             ByVal pointOn As EspritGeometryBase.IComPoint,
                                             ByRef returnLengthAlong As Double) As Boolean
        Try
            returnLengthAlong = comGeoBounded.LengthAlong(pointOn)
            Select Case returnLengthAlong
                Case 0 To comGeoBounded.Length
                    Return comGeoBounded.PointAlong(returnLengthAlong).IsSame(pointOn)
            End Select
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    Public Shared Function SameWithinTolerance(ByVal firstPoint As EspritGeometryBase.IComPoint,
                                               ByVal secondPoint As EspritGeometryBase.IComPoint) As Boolean
        Return firstPoint.IsSameTolerance(secondPoint, SystemToleranceProvider.DefaultSystemTolerance.Value)
    End Function

    ''' <summary>
    ''' Angle in radians, from -PI to PI, of the point's XY position seen from the origin; Z is
    ''' ignored.
    ''' </summary>
    Public Shared Function GetXYAngle(ByVal point As EspritGeometryBase.IComPoint) As Double
        With point
            Return System.Math.Atan2(.Y, .X)
        End With
    End Function

    Public Shared Function GetXYAngle(ByVal line As EspritGeometryBase.IComLine) As Double
        With line.Vector
            Return System.Math.Atan2(.Y, .X)
        End With
    End Function

    ''' <summary>
    ''' Direction angle from start to end in the XY plane; a segment from (0, 0) to (0, 2) gives PI
    ''' / 2.
    ''' </summary>
    Public Shared Function GetXYAngle(ByVal segment As EspritGeometryBase.IComSegment) As Double
        With segment
            Return System.Math.Atan2(.EndPoint.Y - .StartPoint.Y, .EndPoint.X - .StartPoint.X)
        End With
    End Function

#End Region ' trig

    ''' <summary>
    ''' Keeps the first toLength of the element. A negative toLength counts back from the end: for
    ''' length 10, -3 keeps the first 7. Any absolute toLength at or beyond the length returns False
    ''' with no change.
    ''' </summary>
    Public Shared Function TryKeepToLength(ByRef comGeoBounded As EspritGeometryBase.ComGeoBounded,
                                           ByVal toLength As Double) As Boolean
        If Math.Abs(toLength) >= comGeoBounded.Length Then
            Return False
        End If
        If toLength < 0 Then
            toLength += comGeoBounded.Length
        End If
        Dim snapPoints() As EspritGeometryBase.IComPoint =
                {comGeoBounded.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapStart),
                 comGeoBounded.PointAlong(toLength / 2),
                 comGeoBounded.PointAlong(toLength)}
        Try
            ' QuickKeep gets the point at half of toLength as the keep point, with the start point
            ' and the point at toLength as bounds. The ByRef element is replaced as soon as this
            ' succeeds, even if the length check that follows returns False.
            Dim trimmedObject = GeoUtility.QuickKeep(comGeoBounded, snapPoints(1), snapPoints(0), snapPoints(2))
            comGeoBounded = CType(trimmedObject, EspritGeometryBase.ComGeoBounded)
            Return SystemToleranceProvider.EqualWithinTolerance(comGeoBounded.Length, toLength)
        Catch ex As Exception
        End Try
        Return False
    End Function

    Public Shared Function GetAverageVector(ByVal vector1 As EspritGeometryBase.IComVector,
                                            ByVal vector2 As EspritGeometryBase.IComVector,
                                            Optional ByVal numberOfDecimalPlaces As Integer = 6) As EspritGeometry.ComVector
        ' Each component is averaged with MathUtilities.AverageOf using numberOfDecimalPlaces, and
        ' the result is built by ManipulationUtilities.GetTranslator rather than through
        ' GetComVector.
        Dim x = MathUtilities.AverageOf(numberOfDecimalPlaces, {vector1.X, vector2.X})
        Dim y = MathUtilities.AverageOf(numberOfDecimalPlaces, {vector1.Y, vector2.Y})
        Dim z = MathUtilities.AverageOf(numberOfDecimalPlaces, {vector1.Z, vector2.Z})
        Return ManipulationUtilities.GetTranslator(x, y, z)
    End Function

    ''' <summary>
    ''' Alias of Magnitude.
    ''' </summary>
    Public Shared Function GetLength(ByVal vector As EspritGeometryBase.IComVector) As Double
        Return Magnitude(vector)
    End Function

    Public Shared Function IsSameTolerance(ByVal vector1 As EspritGeometryBase.IComVector,
                                           ByVal vector2 As EspritGeometryBase.IComVector) As Boolean
        ' Direction is checked first through AreCoincident on the unit vectors, which compares
        ' their dot product with 1; the two lengths are compared after that.
        If Not AreCoincident(GetUnitVector(vector1), GetUnitVector(vector2)) Then
            Return False
        End If
        ' Matching direction alone is not enough: (2, 0, 0) and (1, 0, 0) pass the direction test
        ' but fail on length.
        Return SystemToleranceProvider.EqualWithinTolerance(GetLength(vector1), GetLength(vector2))
    End Function

End Class
