' Read-only record types describing items inserted into a toolpath, for listing in a grid-like
' view: Browsable(False) hides the underlying objects and the display-name attributes label the
' visible columns. The base class stores the insertion number and toolpath index and derives an X,
' Y, Z position from the geometry item that precedes the insertion. InsertedTechnologyData adds
' text read from a Technology object at construction: a comment, whether it is a stop or an
' insert, and a stop-mode description. All values are fixed once constructed.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritGeometryBase
Imports EspritTechnology
Imports System.ComponentModel

Public Class InsertedToolPathItemDataBase

    ''' <summary>
    ''' The position comes from the end snap point of a bounded item, or from the item itself when
    ''' it is a point; for any other item, including Nothing, PositionItem stays Nothing and X, Y, Z
    ''' stay 0.
    ''' </summary>
    Public Sub New(insertionNumber As Integer, toolpathIndex As Integer, previousGeometryItem As ComGeoBase)
        _InsertionNumber = insertionNumber
        _ToolpathIndex = toolpathIndex
        _GeometryItem = TryCast(previousGeometryItem, ComGeoBounded)
        If _GeometryItem IsNot Nothing Then
            ' The end snap is used so the recorded position is where the previous item finishes.
            _PositionItem = _GeometryItem.SnapPoint(geoSnapType.geoSnapEnd)
        Else
            _PositionItem = TryCast(previousGeometryItem, IComPoint)
        End If
        If _PositionItem IsNot Nothing Then
            _PositionItem.GetXyz(_X, _Y, _Z)
        End If
    End Sub
    <Browsable(False)>
    Public ReadOnly Property GeometryItem As ComGeoBounded
        Get
            Return _GeometryItem
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property PositionItem As IComPoint
        Get
            Return _PositionItem
        End Get
    End Property

    <DisplayNameResourceAttribute("InsertedTechnologyNumber", False)>
    Public ReadOnly Property InsertionNumber As Integer
        Get
            Return _InsertionNumber
        End Get
    End Property
    <DisplayNameResourceAttribute("InsertedTechnologyIndex", False)>
    Public ReadOnly Property ToolpathIndex As Integer
        Get
            Return _ToolpathIndex
        End Get
    End Property
    <DisplayNameResourceAttribute("InsertedTechnologyPositionX", False)>
    Public ReadOnly Property X As Double
        Get
            Return _X
        End Get
    End Property
    <DisplayNameResourceAttribute("InsertedTechnologyPositionY", False)>
    Public ReadOnly Property Y As Double
        Get
            Return _Y
        End Get
    End Property
    <DisplayNameResourceAttribute("InsertedTechnologyPositionZ", False)>
    Public ReadOnly Property Z As Double
        Get
            Return _Z
        End Get
    End Property

    Private _GeometryItem As ComGeoBounded
    Private _PositionItem As IComPoint
    Private _InsertionNumber As Integer
    Private _ToolpathIndex As Integer
    Private _X As Double
    Private _Y As Double
    Private _Z As Double
End Class

Public Class InsertedTechnologyData
    Inherits InsertedToolPathItemDataBase

    Public Sub New(technology As Technology, insertionNumber As Integer, toolpathIndex As Integer, previousGeometryItem As ComGeoBase)
        MyBase.New(insertionNumber, toolpathIndex, previousGeometryItem)
        _Technology = technology
        ' Parameter key "7" supplies the comment; the DirectCast throws if that entry is not an
        ' IParameter, and a Nothing value would fail at ToString.
        _Comment = DirectCast(technology("7"), IParameter).Value.ToString()
        ' TechnologyUtilities.IsStopInsert decides between the localized stop and insert labels.
        _InsertType =
            If(
                TechnologyUtilities.IsStopInsert(technology),
                My.Resources.InsertedTechnologyInsertTypeStop,
                My.Resources.InsertedTechnologyInsertTypeInsert
            )
        ' Parameter key "213" holds the stop mode as a value convertible to espStopMode; it is
        ' turned into display text here so the record keeps only strings.
        Dim stopMode As EspritConstants.espStopMode = CType(DirectCast(technology("213"), IParameter).Value, EspritConstants.espStopMode)
        _StopCode = EnumDescriptions.GetStopModeDescription(stopMode)
    End Sub

    <Browsable(False)>
    Public ReadOnly Property Technology As Technology
        Get
            Return _Technology
        End Get
    End Property

    <DisplayNameResourceAttribute("InsertedTechnologyInsertType", False)>
    Public ReadOnly Property InsertType As String
        Get
            Return _InsertType
        End Get
    End Property

    <DisplayNameResourceAttribute("InsertedTechnologyStopCode", False)>
    Public ReadOnly Property StopCode As String
        Get
            Return _StopCode
        End Get
    End Property

    <DisplayNameResourceAttribute("InsertedTechnologyComment", False)>
    Public ReadOnly Property Comment As String
        Get
            Return _Comment
        End Get
    End Property

    Private _Technology As Technology
    Private _InsertType As String
    Private _StopCode As String
    Private _Comment As String
End Class

Public Class InsertedFeedSpeedData
    Inherits InsertedToolPathItemDataBase

    Public Sub New(clCodesAndValues As IEnumerable(Of KeyValuePair(Of Integer, Object)), insertionNumber As Integer, toolpathIndex As Integer, previousGeometryItem As ComGeoBase)
        MyBase.New(insertionNumber, toolpathIndex, previousGeometryItem)
        For Each feedOrSpeed In clCodesAndValues
        Next
    End Sub
End Class

Public Class InsertedCLCodeData
    Inherits InsertedToolPathItemDataBase

    Public Sub New(clCodesAndValues As IEnumerable(Of KeyValuePair(Of Integer, Object)), insertionNumber As Integer, toolpathIndex As Integer, previousGeometryItem As ComGeoBase)
        MyBase.New(insertionNumber, toolpathIndex, previousGeometryItem)
        For Each clCodeAndValue In clCodesAndValues
        Next
    End Sub
End Class
