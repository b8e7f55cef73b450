' Holds the height and radius of a straight hole item as serializable data. AssignFrom and CopyTo
' move the same two values in opposite directions, so a round trip leaves them unchanged.
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritFeatures
Imports System.Runtime.Serialization

''' <summary> 
''' No members in this class are Marshal safe. All members are Marshal data.
''' </summary>
<DataContract(Namespace:="http://www.camaddins.example/xmlns")>
Public Class ComFeatureHoleItemStraightData
    Inherits SerializableDataWrapper(Of FeatureHoleItemStraightData, ComFeatureHoleItemStraightData)
    Public Sub New()
    End Sub
    Public Sub New(comFeatureHoleItemStraightData As FeatureHoleItemStraightData)
        AssignFrom(comFeatureHoleItemStraightData)
    End Sub
    Public Overrides Sub AssignFrom(comFeatureHoleItemStraightData As FeatureHoleItemStraightData)
        Me.Height = comFeatureHoleItemStraightData.Height
        Me.Radius = comFeatureHoleItemStraightData.Radius
    End Sub
    ''' <summary>
    ''' Needs an existing object from the caller, since it only sets that object's Height and
    ''' Radius.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef comFeatureHoleItemStraightData As FeatureHoleItemStraightData)
        comFeatureHoleItemStraightData.Height = Me.Height
        comFeatureHoleItemStraightData.Radius = Me.Radius
    End Sub
    <DataMember> Public Property Height As Double
    <DataMember> Public Property Radius As Double
End Class
