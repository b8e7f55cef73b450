' Two movement modes, Rapid as 0 and Feed as 1, each with a description resource key and the
' resource enum converter.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters

<TypeConverter(GetType(EnumResourceConverter(Of MovementMode)))>
Public Enum MovementMode
    <DescriptionResource("MovementModeRapid", False)>
    Rapid = 0

    <DescriptionResource("MovementModeFeed", False)>
    Feed = 1
End Enum
