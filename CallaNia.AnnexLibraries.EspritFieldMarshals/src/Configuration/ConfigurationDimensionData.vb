' Serializable snapshot of the 26 dimensioning settings of a configuration dimension, including
' angle and length units, arrow shape, center lines, datum, scale, prefix and suffix text,
' tolerances and witness distances. AssignFrom reads every setting from a live dimension
' configuration into the public fields, and CopyTo writes each one back in the same order. Saving
' is a construction from a live object followed by serialization. Restoring is deserialization
' followed by CopyTo onto the target. The fields carry no logic of their own, so values travel
' unchanged in both directions.
Imports EspritConstants
Imports CallaNia.AnnexLibraries.Serialization
Imports System.Runtime.Serialization
Namespace Configuration
    ''' <summary>
    ''' Class used to read from and write to a serializable file that sotres the configuration Dimension data.
    ''' </summary>
    ''' <remarks>This data is typically dervied from an <see cref="Esprit.ConfigurationDimension"/></remarks>
    <DataContract(Namespace:="http://www.callania.com/xmlns")>
    Public Class ConfigurationDimensionData
        Inherits SerializableDataWrapper(Of Esprit.IConfigurationDimension, ConfigurationDimensionData)

        ''' <summary>
        ''' Public fields, not properties, are the data members, so each serialized element takes
        ''' the field's name.
        ''' </summary>
        <DataMember()> Public AllowMajorAngle As Boolean
        <DataMember()> Public AngleTrailingDigits As Integer
        ''' <summary>
        ''' Enum-typed fields such as this one hold EspritConstants values and are written by member
        ''' name under data-contract serialization.
        ''' </summary>
        <DataMember()> Public AngleUnit As espAngleUnitType
        <DataMember()> Public ArcCenterLine As Boolean
        <DataMember()> Public ArcType As espDimensionRoundType
        <DataMember()> Public ArrowHeight As Double
        <DataMember()> Public ArrowType As espArrowType
        <DataMember()> Public ArrowWidth As Double
        <DataMember()> Public AutoCenter As Boolean
        <DataMember()> Public AutoDimensionSide As espDimensionAutoPlacementType
        <DataMember()> Public CircleCenterLine As Boolean
        <DataMember()> Public CircleType As espDimensionRoundType
        <DataMember()> Public DatumDistance As Double
        <DataMember()> Public DatumType As espDimensionDatumType
        <DataMember()> Public DrawingScale As Double
        <DataMember()> Public LeaderDistance As Double
        <DataMember()> Public LengthTrailingDigits As Integer
        <DataMember()> Public LengthUnit As espUnitType
        ''' <summary>
        ''' Prefix and Suffix are copied as is, including Nothing or empty text.
        ''' </summary>
        <DataMember()> Public Prefix As String
        <DataMember()> Public Suffix As String
        ''' <summary>
        ''' The minus and plus tolerances are kept as two separate values, with no sign change or
        ''' check between them.
        ''' </summary>
        <DataMember()> Public ToleranceMinus As Double
        <DataMember()> Public TolerancePlus As Double
        <DataMember()> Public ToleranceTextProportion As Double
        <DataMember()> Public ToleranceType As espDimensionToleranceType
        <DataMember()> Public WitnessDistance As Double
        <DataMember()> Public WitnessExtentDistance As Double

        ''' <summary>
        ''' Used by the serializer, and for building data by hand before CopyTo; all fields then
        ''' keep their type defaults until set.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Takes the concrete ConfigurationDimension but hands it on to AssignFrom, which accepts
        ''' the IConfigurationDimension interface.
        ''' </summary>
        Public Sub New(configurationDimension As Esprit.ConfigurationDimension)
            AssignFrom(configurationDimension)
        End Sub

        ''' <summary>
        ''' Every field is read exactly once, in declaration order, so a new field must be added
        ''' here, in CopyTo and in the field list together, or it will be saved but never applied.
        ''' </summary>
        Public Overrides Sub AssignFrom(configurationDimension As Esprit.IConfigurationDimension)
            With configurationDimension
                AllowMajorAngle = .AllowMajorAngle
                AngleTrailingDigits = .AngleTrailingDigits
                AngleUnit = .AngleUnit
                ArcCenterLine = .ArcCenterLine
                ArcType = .ArcType
                ArrowHeight = .ArrowHeight
                ArrowType = .ArrowType
                ArrowWidth = .ArrowWidth
                AutoCenter = .AutoCenter
                AutoDimensionSide = .AutoDimensionSide
                CircleCenterLine = .CircleCenterLine
                CircleType = .CircleType
                DatumDistance = .DatumDistance
                DatumType = .DatumType
                ' The scale is copied as a plain number; no distance in this class is multiplied
                ' by it.
                DrawingScale = .DrawingScale
                LeaderDistance = .LeaderDistance
                LengthTrailingDigits = .LengthTrailingDigits
                LengthUnit = .LengthUnit
                Prefix = .Prefix
                Suffix = .Suffix
                ToleranceMinus = .ToleranceMinus
                TolerancePlus = .TolerancePlus
                ToleranceTextProportion = .ToleranceTextProportion
                ToleranceType = .ToleranceType
                WitnessDistance = .WitnessDistance
                WitnessExtentDistance = .WitnessExtentDistance
            End With
        End Sub

        ''' <summary>
        ''' Writes each field back onto the passed object in the same order as AssignFrom, so
        ''' AssignFrom followed by CopyTo onto a second configuration duplicates all 26 settings.
        ''' Only the object's members change; its reference is not replaced despite ByRef.
        ''' </summary>
        Public Overrides Sub CopyTo(ByRef configurationDimension As Esprit.IConfigurationDimension)
            With configurationDimension
                .AllowMajorAngle = AllowMajorAngle
                .AngleTrailingDigits = AngleTrailingDigits
                .AngleUnit = AngleUnit
                .ArcCenterLine = ArcCenterLine
                .ArcType = ArcType
                .ArrowHeight = ArrowHeight
                .ArrowType = ArrowType
                .ArrowWidth = ArrowWidth
                .AutoCenter = AutoCenter
                .AutoDimensionSide = AutoDimensionSide
                .CircleCenterLine = CircleCenterLine
                .CircleType = CircleType
                .DatumDistance = DatumDistance
                .DatumType = DatumType
                .DrawingScale = DrawingScale
                .LeaderDistance = LeaderDistance
                .LengthTrailingDigits = LengthTrailingDigits
                .LengthUnit = LengthUnit
                .Prefix = Prefix
                .Suffix = Suffix
                .ToleranceMinus = ToleranceMinus
                .TolerancePlus = TolerancePlus
                .ToleranceTextProportion = ToleranceTextProportion
                .ToleranceType = ToleranceType
                .WitnessDistance = WitnessDistance
                .WitnessExtentDistance = WitnessExtentDistance
            End With
        End Sub
    End Class
End Namespace
