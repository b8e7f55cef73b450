' Two enums name snap locations with matching values from -1 to 4 and the same resource keys.
' SnapTypeWithCenter adds CenterPoint as 5. A SnapType value therefore keeps its meaning when cast
' through Integer to SnapTypeWithCenter.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters

<TypeConverter(GetType(EnumResourceConverter(Of SnapType)))>
Public Enum SnapType
    ''' <summary>
    ''' Previous is the only negative value, and zero is NearestExtremity, so a default-initialized
    ''' field of either enum holds NearestExtremity.
    ''' </summary>
    <DescriptionResource("SnapLocationPrevious", False)>
    Previous = -1

    <DescriptionResource("SnapLocationNearestExtremity", False)>
    NearestExtremity = 0

    <DescriptionResource("SnapLocationStartPoint", False)>
    StartPoint = 1

    <DescriptionResource("SnapLocationMidPoint", False)>
    MidPoint = 2

    <DescriptionResource("SnapLocationEndPoint", False)>
    EndPoint = 3

    <DescriptionResource("SnapLocationDigitized", False)>
    Digitized = 4
End Enum

<TypeConverter(GetType(EnumResourceConverter(Of SnapTypeWithCenter)))>
Public Enum SnapTypeWithCenter
    <DescriptionResource("SnapLocationPrevious", False)>
    Previous = -1

    <DescriptionResource("SnapLocationNearestExtremity", False)>
    NearestExtremity = 0

    <DescriptionResource("SnapLocationStartPoint", False)>
    StartPoint = 1

    <DescriptionResource("SnapLocationMidPoint", False)>
    MidPoint = 2

    <DescriptionResource("SnapLocationEndPoint", False)>
    EndPoint = 3

    <DescriptionResource("SnapLocationDigitized", False)>
    Digitized = 4

    ''' <summary>
    ''' CenterPoint has no SnapType counterpart, so casting it back to SnapType yields an unnamed
    ''' value.
    ''' </summary>
    <DescriptionResource("SnapLocationCenterPoint", False)>
    CenterPoint = 5
End Enum
