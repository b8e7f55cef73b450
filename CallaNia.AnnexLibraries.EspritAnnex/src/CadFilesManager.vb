' Builds shared lookup tables on first use and assembles filter text from them for a chosen set of
' CAD file types. Each type maps to a trimmed resource description, a list of extensions, a
' wildcard pattern string and a "description (patterns)" label. The tables build on one another:
' patterns come from the extensions, and labels combine descriptions with patterns, so reading one
' table builds the tables it needs. Each property returns its cached shared instance, so editing a
' returned dictionary changes what every later call sees.
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class CadFilesManager
  ''' <summary>
  ''' Each member needs an entry in both the descriptions and extensions tables; a member missing
  ''' from the extensions makes the label table throw KeyNotFoundException while it is being built.
  ''' </summary>
  Public Enum CadFileType
    AcisFiles
    CatiaV4Files
    CatiaV5Files
    CatiaV6Files
    CgrFiles
    DesignerFiles
    DxfFiles
    DwgFiles
    IgesFiles
    InventorFiles
    JtFiles
    KompasFiles
    ParasolidFiles
    PtcCreoFiles
    SiemensNxFiles
    SolidEdgeFiles
    SolidWorksFiles
    StepFiles
    StlFiles
    ThreeDMFiles
    ThreeDPdfFiles
    VisiFiles
    WaveFront
  End Enum

#Region "Properties"

  Private Shared _CadFileTypeDescriptions As Dictionary(Of CadFileType, String)
  Public Shared ReadOnly Property CadFileTypeDescriptions As Dictionary(Of CadFileType, String)
    Get
      ' Trim strips surrounding whitespace from the resource text, so labels built later have no
      ' stray spaces before the parenthesised patterns.
      If _CadFileTypeDescriptions Is Nothing Then _CadFileTypeDescriptions = New Dictionary(Of CadFileType, String) From {
        {CadFileType.AcisFiles, My.Resources.CadFileTypeAcisFiles.Trim},
        {CadFileType.CatiaV4Files, My.Resources.CadFileTypeCatiaV4Files.Trim},
        {CadFileType.CatiaV5Files, My.Resources.CadFileTypeCatiaV5Files.Trim},
        {CadFileType.CatiaV6Files, My.Resources.CadFileTypeCatiaV6Files.Trim},
        {CadFileType.CgrFiles, My.Resources.CadFileTypeCgrFiles.Trim},
        {CadFileType.DesignerFiles, My.Resources.CadFileTypeDesignerFiles.Trim},
        {CadFileType.DxfFiles, My.Resources.CadFileTypeDxfFiles.Trim},
        {CadFileType.DwgFiles, My.Resources.CadFileTypeDwgFiles.Trim},
        {CadFileType.IgesFiles, My.Resources.CadFileTypeIgesFiles.Trim},
        {CadFileType.InventorFiles, My.Resources.CadFileTypeInventorFiles.Trim},
        {CadFileType.JtFiles, My.Resources.CadFileTypeJtFiles.Trim},
        {CadFileType.KompasFiles, My.Resources.CadFileTypeKompasFiles.Trim},
        {CadFileType.ParasolidFiles, My.Resources.CadFileTypeParasolidFiles.Trim},
        {CadFileType.PtcCreoFiles, My.Resources.CadFileTypePtcCreoFiles.Trim},
        {CadFileType.SiemensNxFiles, My.Resources.CadFileTypeSiemensNxFiles.Trim},
        {CadFileType.SolidEdgeFiles, My.Resources.CadFileTypeSolidEdgeFiles.Trim},
        {CadFileType.SolidWorksFiles, My.Resources.CadFileTypeSolidWorksFiles.Trim},
        {CadFileType.StepFiles, My.Resources.CadFileTypeStepFiles.Trim},
        {CadFileType.StlFiles, My.Resources.CadFileTypeStlFiles.Trim},
        {CadFileType.ThreeDMFiles, My.Resources.CadFileTypeThreeDMFiles.Trim},
        {CadFileType.ThreeDPdfFiles, My.Resources.CadFileTypeThreeDPdfFiles.Trim},
        {CadFileType.VisiFiles, My.Resources.CadFileTypeVisiFiles.Trim},
        {CadFileType.WaveFront, My.Resources.CadFileTypeWaveFront.Trim}
      }
      Return _CadFileTypeDescriptions
    End Get
  End Property

  Private Shared _CadFileTypeDescriptionsWithFilters As Dictionary(Of CadFileType, String)
  Public Shared ReadOnly Property CadFileTypeDescriptionsWithFilters() As Dictionary(Of CadFileType, String)
    Get
      If _CadFileTypeDescriptionsWithFilters Is Nothing Then
        _CadFileTypeDescriptionsWithFilters = New Dictionary(Of CadFileType, String)
        ' Iterates the descriptions and looks up each pattern by key. For CatiaV5Files the value
        ' is the description followed by " (*.catpart; *.catproduct)".
        For Each entry In CadFileTypeDescriptions
          Dim value As String = $"{entry.Value} ({CadFileTypeFilters(entry.Key)})"
          _CadFileTypeDescriptionsWithFilters.Add(entry.Key, value)
        Next
      End If
      Return _CadFileTypeDescriptionsWithFilters
    End Get
  End Property

  Private Shared _CadFileTypeExtensions As Dictionary(Of CadFileType, IEnumerable(Of String))
  Public Shared ReadOnly Property CadFileTypeExtensions As Dictionary(Of CadFileType, IEnumerable(Of String))
    Get
      If _CadFileTypeExtensions Is Nothing Then
        ' Extensions are lowercase with no dot, and one may belong to several types: "prt" appears
        ' under PtcCreoFiles and SiemensNxFiles, and "asm" under PtcCreoFiles and SolidEdgeFiles.
        ' So an extension cannot be mapped back to a single type.
        Dim result As New Dictionary(Of CadFileType, IEnumerable(Of String))
        result.Add(CadFileType.AcisFiles, {"sat"})
        result.Add(CadFileType.CatiaV4Files, {"model", "exp", "dlv*", "session"})
        result.Add(CadFileType.CatiaV5Files, {"catpart", "catproduct"})
        result.Add(CadFileType.CatiaV6Files, {"3dxml"})
        result.Add(CadFileType.CgrFiles, {"cgr"})
        result.Add(CadFileType.DesignerFiles, {"vdf"})
        result.Add(CadFileType.DxfFiles, {"dxf"})
        result.Add(CadFileType.DwgFiles, {"dwg"})
        result.Add(CadFileType.IgesFiles, {"igs"})
        result.Add(CadFileType.InventorFiles, {"ipt", "iam"})
        result.Add(CadFileType.JtFiles, {"jt"})
        result.Add(CadFileType.KompasFiles, {"a3d", "m3d"})
        result.Add(CadFileType.ParasolidFiles, {"x_t", "x_b"})
        result.Add(CadFileType.PtcCreoFiles, {"prt", "asm", "neu"})
        result.Add(CadFileType.SiemensNxFiles, {"prt"})
        result.Add(CadFileType.SolidEdgeFiles, {"par", "psm", "asm"})
        result.Add(CadFileType.SolidWorksFiles, {"sldprt", "sldasm"})
        result.Add(CadFileType.StepFiles, {"stp", "step"})
        result.Add(CadFileType.StlFiles, {"stl"})
        result.Add(CadFileType.ThreeDMFiles, {"3dm"})
        result.Add(CadFileType.ThreeDPdfFiles, {"pdf"})
        result.Add(CadFileType.VisiFiles, {"wkf"})
        result.Add(CadFileType.WaveFront, {"obj"})
        _CadFileTypeExtensions = result
      End If
      Return _CadFileTypeExtensions
    End Get
  End Property

  Private Shared _CadFileTypeFilters As Dictionary(Of CadFileType, String)
  Public Shared ReadOnly Property CadFileTypeFilters() As Dictionary(Of CadFileType, String)
    Get
      If _CadFileTypeFilters Is Nothing Then
        _CadFileTypeFilters = New Dictionary(Of CadFileType, String)
        For Each entry In CadFileTypeExtensions
          ' Prefixes the first extension with "*." and joins the rest with "; *.". So {"stp",
          ' "step"} gives "*.stp; *.step", {"sat"} gives "*.sat", and "dlv*" keeps its wildcard as
          ' "*.dlv*".
          _CadFileTypeFilters.Add(entry.Key, "*." & String.Join("; *.", entry.Value))
        Next
      End If
      Return _CadFileTypeFilters
    End Get
  End Property

#End Region

#Region "Public Shared Methods"

  ''' <summary>
  ''' The filter runs when the result is enumerated, not when this returns. Results follow the
  ''' table's order rather than the order of cadFileTypes, and a type requested twice yields its
  ''' description once.
  ''' </summary>
  Public Shared Function GetDescriptions(cadFileTypes As IEnumerable(Of CadFileType)) As IEnumerable(Of String)
    Return CadFileTypeDescriptions.Where(Function(ByVal entry) (cadFileTypes.Contains(entry.Key))).Select(Function(ByVal entry) entry.Value)
  End Function

  ''' <summary>
  ''' Copies the matches into a new dictionary, so this result, unlike the properties, can be edited
  ''' without touching the shared table.
  ''' </summary>
  Public Shared Function GetDescriptionsWithFilters(cadFileTypes As IEnumerable(Of CadFileType)) As Dictionary(Of CadFileType, String)
    Return CadFileTypeDescriptionsWithFilters.Where(Function(ByVal entry) cadFileTypes.Contains(entry.Key)).ToDictionary
  End Function

  Public Shared Function GetFilters(cadFileTypes As IEnumerable(Of CadFileType)) As IEnumerable(Of String)
    Return CadFileTypeFilters.Where(Function(entry) cadFileTypes.Contains(entry.Key)).Select(Function(ByVal entry) entry.Value)
  End Function

  ''' <summary>
  ''' Joins alternating label and pattern entries with "|", led by an all-types entry whose pattern
  ''' combines every requested one. For StepFiles then StlFiles the result is: all-types text,
  ''' "|*.stp; *.step; *.stl|", the STEP label, "|*.stp; *.step|", the STL label, "|*.stl". Caller
  ''' order is kept, a repeated type appears twice, and empty input gives the all-types text
  ''' followed by "|".
  ''' </summary>
  Public Shared Function GetFilterText(cadFileTypes As IEnumerable(Of CadFileType)) As String
    Dim filters = New List(Of String)
    Dim entries = New List(Of String)
    For Each fileType In cadFileTypes
      ' Indexing instead of filtering means a value missing from the tables throws
      ' KeyNotFoundException.
      Dim description = CadFileTypeDescriptionsWithFilters(fileType)
      entries.Add(description)
      Dim filter = CadFileTypeFilters(fileType)
      filters.Add(filter)
      entries.Add(filter)
    Next
    Dim allSupportedTypeFilter = String.Join("; ", filters)
    ' Inserting at 0 and then at 1 puts the all-types label directly before its combined pattern,
    ' ahead of every per-type pair.
    entries.Insert(0, My.Resources.AllAutomationCadFileTypes)
    entries.Insert(1, allSupportedTypeFilter)
    Return String.Join("|", entries)
  End Function

#End Region

End Class
