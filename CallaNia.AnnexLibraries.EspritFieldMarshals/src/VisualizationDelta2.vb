' Two visualization shapes, Box as 0 and Rectangle as 1, each with a description resource key for
' the resource enum converter.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters

<TypeConverter(GetType(EnumResourceConverter(Of VisualizationDelta2)))>
Public Enum VisualizationDelta2
    <DescriptionResource("VisualizationBox", False)>
    Box         = 0

    <DescriptionResource("VisualizationRectangle", False)>
    Rectangle   = 1
End Enum
