' Line styles and line weights for visualization. Each value is tied to a description resource key
' and the resource enum converter, so property grids show resource text instead of member names.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters


<TypeConverter(GetType(EnumResourceConverter(Of VisualizationLineType)))>
Public Enum VisualizationLineType
    <DescriptionResource("LineTypeSolid", False)>
    Solid   = 0

    <DescriptionResource("LineTypeDotted", False)>
    Dotted  = 1

    <DescriptionResource("LineTypeDashed", False)>
    Dashed  = 2

    <DescriptionResource("LineTypeHidden", False)>
    Hidden  = 3

    <DescriptionResource("LineTypePhantom", False)>
    Phantom = 4
End Enum

''' <summary>
''' Weights start at 1, so no member is 0. A default-initialized VisualizationLineWeight field holds
''' 0 and matches none of them.
''' </summary>
<TypeConverter(GetType(EnumResourceConverter(Of VisualizationLineWeight)))>
Public Enum VisualizationLineWeight
    <DescriptionResource("LineWeightThin", False)>
    Thin        = 1

    <DescriptionResource("LineWeightMedium", False)>
    Medium      = 2

    <DescriptionResource("LineWeightSemiBold", False)>
    SemiBold    = 3

    <DescriptionResource("LineWeightBold", False)>
    Bold        = 4

    <DescriptionResource("LineWeightExtraBold", False)>
    ExtraBold   = 5

    <DescriptionResource("LineWeightThick", False)>
    Thick       = 6
End Enum
