' Names the two curve directions, clockwise as -1 and counterclockwise as 1, each with a
' description resource key and the resource enum converter.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters

''' <summary>
''' Specifies the direction of a curve.
''' </summary>
<TypeConverter(GetType(EnumResourceConverter(Of ArcDirection)))>
Public Enum ArcDirection
    <DescriptionResource("ArcDirectionClockwise", False)>
    CW = -1

    <DescriptionResource("ArcDirectionCounterclockwise", False)>
    CCW = 1
End Enum
