' Sort options for rotation direction, ascending or descending order, and the corner a zig-zag
' sort starts from. Each value is tied to a description resource key and the resource enum
' converter.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters

Namespace Sort

    ''' <summary>
    ''' Uses the same -1 and 1 values as ArcDirection but different resource keys, and is a separate
    ''' type.
    ''' </summary>
    <TypeConverter(GetType(EnumResourceConverter(Of ClockDirection)))>
    Public Enum ClockDirection
        <DescriptionResource("DirectionClockwise", False)>
        CW = -1

        <DescriptionResource("DirectionCounterClockwise", False)>
        CCW = 1
    End Enum

    <TypeConverter(GetType(EnumResourceConverter(Of SortOrder)))>
    Public Enum SortOrder
        <DescriptionResource("SortOrderAscending", False)>
        Ascending = 0

        <DescriptionResource("SortOrderDescending", False)>
        Descending = 1
    End Enum

    <TypeConverter(GetType(EnumResourceConverter(Of ZigZagSortStartCorner)))>
    Public Enum ZigZagSortStartCorner
        <DescriptionResource("StartCornerLowerLeft", False)>
        LowerLeft = 0

        <DescriptionResource("StartCornerLowerRight", False)>
        LowerRight = 1

        <DescriptionResource("StartCornerUpperRight", False)>
        UpperRight = 2

        <DescriptionResource("StartCornerUpperLeft", False)>
        UpperLeft = 3
    End Enum

End Namespace
