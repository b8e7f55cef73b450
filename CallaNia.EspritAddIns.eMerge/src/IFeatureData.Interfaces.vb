' Defines the feature data contract: IFeatureDataBase adds the Esprit feature, graphic object
' type, name and optional feature type to the selection state of IMergeSelectable, and
' IFeatureData adds plane and work coordinate names with setters that take Esprit objects. Members
' marked Browsable(False) stay out of property grids.
Imports System.ComponentModel

Public Interface IFeatureData
    Inherits IFeatureDataBase

    <DisplayNameResource("PlaneName", False)>
    Property PlaneName() As String

    <Browsable(False)>
    Property WorkCoordinateKey() As String

    <DisplayNameResource("WorkCoordinateName", False)>
    Property WorkCoordinateName() As String

    Sub SetPlane(plane As Esprit.Plane)

    Sub SetWorkCoordinate(workCoordinate As Esprit.WorkCoordinate)

End Interface

Public Interface IFeatureDataBase
    Inherits IMergeSelectable

    <Browsable(False)> ReadOnly Property Feature() As Esprit.IFeature

    <Browsable(False)> Property GraphicObjectType() As EspritConstants.espGraphicObjectType

    <DisplayNameResource("FeatureType", False)> ReadOnly Property GraphicObjectTypeDescription() As String

    <DisplayNameResource("Name", False)> Property Name() As String

    <DisplayNameResource("Selected", False)> Property Selected() As Boolean

    ''' <summary>
    ''' Nullable, so a feature may carry no feature type at all, and readers must check HasValue
    ''' before using Value.
    ''' </summary>
    <Browsable(False)> Property Type() As espFeatureType?

    <DisplayNameResource("SubType", False)> ReadOnly Property TypeDescription() As String

End Interface

''' <summary>
''' Numbering jumps from 12 to 20, with hole variants at 20 to 25, so the values are not contiguous.
''' </summary>
Public Enum espFeatureType

    espFeatureTypeBasic = 0
    espFeatureTypeProfile = 1
    espFeatureTypePocket = 2
    espFeatureTypeIsland = 3
    espFeatureTypeHole = 4
    espFeatureTypeBoundary = 5
    espFeatureTypeDraftGroup = 6
    espFeatureTypeRuled = 7
    espFeatureTypeRuledGroup = 8
    espFeatureTypeGroup = 9
    espFeatureTypeWall = 10
    espFeatureTypeFreeForm = 11
    espFeatureTypeAdditive = 12
    espFeatureTypeHoleCustom = 20
    espFeatureTypeHoleDrill = 21
    espFeatureTypeHoleCounterbore = 22
    espFeatureTypeHoleCountersink = 23
    espFeatureTypeHoleThread = 24
    espFeatureTypeHoleTapered = 25

End Enum
