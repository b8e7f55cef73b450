' Wraps an ESPRIT tool to expose its custom tool geometry, its custom holder or shank geometry and
' its identifying data. The constructor reads the geometry from the tool's technology parameters.
' It picks the tool kind and the holder or shank preview colour from which CL codes are present,
' and sets the Has flags from whether that geometry is non-null. The element and preview
' properties are built lazily on first read and then cached. Reading an element list can clear its
' Has flag, and each preview reads its element list, so the flags are settled only after that
' first read. Browsable(False) hides most members from a property grid.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex.CLCodes
Imports CallaNia.AnnexLibraries.EspritAnnex.VisualAttributeUtilities
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritConstants
Imports EspritGeometryBase
Imports EspritTechnology
Imports Esprit

Public Class CustomToolData

    ''' <summary>
    ''' Blue for a custom insert holder, gray for a tool shank; left empty when neither code is
    ''' present, which is harmless because the holder preview is built only while
    ''' HasCustomHolderOrShank is true.
    ''' </summary>
    Private ReadOnly holderShankPreviewColor As Color

    Sub New(ByVal tool As Tool)
        ' The same tool object is viewed as Technology so its CL codes and parameter items can be
        ' read.
        _Technology = CType(tool, Technology)

        With Technology
            ' HasCustomGeometry starts true only when the parameter holds a non-null geometry.
            If .HasClCode(CL.Custom_Geometry) Then
                _CustomGeometry = CType(CType(.Item("440"), IParameter).Value, IGeometry)
                _HasCustomGeometry = CustomGeometry IsNot Nothing
            End If
            ' The holder code is checked first, so a tool carrying both the holder and the shank
            ' codes is treated as a turning tool, and the shank parameter is never read.
            If .HasClCode(CL.CustomToolHolderGeometry) Then
                _CustomHolderShank = CType(CType(.Item("441"), IParameter).Value, IGeometry)
                holderShankPreviewColor = Color.Blue
                _IsTurningTool = True
                _ToolType = My.Resources.Resources.CustomToolPlotterToolTypeCustomInsert
            ElseIf .HasClCode(CL.ToolShankGeometry) Then
                _CustomHolderShank = CType(CType(.Item("2546"), IParameter).Value, IGeometry)
                holderShankPreviewColor = Color.Gray
                ' Mill custom and additive total custom get their own handling; any other style is
                ' still flagged as a mill tool, with its description looked up from the style.
                Select Case CType(tool, EspritTechnology.ITool).ToolStyle
                    Case espToolType.espMillCustom
                        _IsMillTool = True
                        _ToolType = My.Resources.Resources.CustomToolPlotterToolTypeMillCustom
                    Case espToolType.espAdditiveToolTotalCustom
                        _IsAdditiveTool = True
                        _ToolType = EnumDescriptions.ToolTypeDescriptions(CType(tool, EspritTechnology.ITool).ToolStyle)
                    Case Else
                        _IsMillTool = True
                        _ToolType = EnumDescriptions.ToolTypeDescriptions(CType(tool, EspritTechnology.ITool).ToolStyle)
                End Select
            End If
            ' When neither code is present this is false, and ToolType and all three kind flags
            ' keep their defaults.
            _HasCustomHolderOrShank = CustomHolderShank IsNot Nothing
        End With
        ' Number and ID come from the Tool interface rather than the Technology view.
        With tool
            _ToolNumber = .ToolNumber
            _ToolId = .ToolID
        End With
    End Sub


    <Browsable(False)>
    Public ReadOnly Property CustomGeometry As IGeometry

    <Browsable(False)>
    Public ReadOnly Property CustomHolderShank As IGeometry

    Private _CustomGeometryElements As IEnumerable(Of ComGeoBounded)
    <Browsable(False)>
    Public ReadOnly Property CustomGeometryElements As IEnumerable(Of ComGeoBounded)
        Get
            ' Keeps only ComGeoBounded items, so HasCustomGeometry drops to false when the
            ' geometry contains no bounded elements.
            If _CustomGeometryElements Is Nothing AndAlso HasCustomGeometry Then
                _CustomGeometryElements = CustomGeometry.OfType(Of ComGeoBounded)

                _HasCustomGeometry = _CustomGeometryElements IsNot Nothing AndAlso _CustomGeometryElements.Any
            End If

            Return _CustomGeometryElements
        End Get
    End Property

    Private _CustomGeometryElementsPreview As List(Of VisualAttribute)
    <Browsable(False)>
    Public ReadOnly Property CustomGeometryElementsPreview As List(Of VisualAttribute)
        Get
            ' Reading CustomGeometryElements here may clear HasCustomGeometry after the check has
            ' passed; the elements are drawn gold, thin and solid.
            If _CustomGeometryElementsPreview Is Nothing AndAlso HasCustomGeometry Then _
            _CustomGeometryElementsPreview = GetVisualAttributes(CustomGeometryElements, Color.Gold, espLineWeight.espThin4, espLineType.espSolid, False)

            Return _CustomGeometryElementsPreview
        End Get
    End Property

    Private _CustomHolderOrShankElements As IEnumerable(Of ComGeoBounded)
    <Browsable(False)>
    Public ReadOnly Property CustomHolderOrShankElements As IEnumerable(Of ComGeoBounded)
        Get
            ' Same caching as the tool geometry: HasCustomHolderOrShank drops to false when no
            ' bounded elements are found.
            If _CustomHolderOrShankElements Is Nothing AndAlso HasCustomHolderOrShank Then
                _CustomHolderOrShankElements = CustomHolderShank.OfType(Of ComGeoBounded)

                _HasCustomHolderOrShank = _CustomHolderOrShankElements IsNot Nothing AndAlso _CustomHolderOrShankElements.Any
            End If

            Return _CustomHolderOrShankElements
        End Get
    End Property

    Private _CustomHolderOrShankElementsPreview As List(Of VisualAttribute)
    <Browsable(False)>
    Public ReadOnly Property CustomHolderOrShankElementsPreview As List(Of VisualAttribute)
        Get
            ' Uses the colour chosen in the constructor, with a slightly different line weight
            ' from the tool geometry preview.
            If _CustomHolderOrShankElementsPreview Is Nothing AndAlso HasCustomHolderOrShank Then _
            _CustomHolderOrShankElementsPreview = GetVisualAttributes(CustomHolderOrShankElements, holderShankPreviewColor, espLineWeight.espThin3, espLineType.espSolid, False)


            Return _CustomHolderOrShankElementsPreview
        End Get
    End Property


    Private _HasCustomGeometry As Boolean
    <Browsable(False)>
    Public ReadOnly Property HasCustomGeometry As Boolean
        Get
            Return _HasCustomGeometry
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property IsAdditiveTool As Boolean

    <Browsable(False)>
    Public ReadOnly Property IsMillTool As Boolean

    <Browsable(False)>
    Public ReadOnly Property IsTurningTool As Boolean

    <Browsable(False)>
    Public ReadOnly Property Technology As Technology

    <DisplayNameResource("CustomToolPlotterToolNumber", False)>
    Public ReadOnly Property ToolNumber As Integer

    <DisplayNameResource("CustomToolPlotterToolId", False)>
    Public ReadOnly Property ToolId As String

    <DisplayNameResource("CustomToolPlotterToolType", False)>
    Public ReadOnly Property ToolType As String

    Private _HasCustomHolderOrShank As Boolean
    <DisplayNameResource("CustomToolPlotterCustomShank", False)>
    Public ReadOnly Property HasCustomHolderOrShank As Boolean
        Get
            Return _HasCustomHolderOrShank
        End Get
    End Property

End Class
