' Holds the values of a blend hole item as serializable data. AssignFrom reads the five blend
' values from the COM data object, and CopyTo writes the same five back field for field, so a
' round trip returns them unchanged.
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritFeatures
Imports System.Runtime.Serialization

''' <summary> 
''' No members in this class are Marshal safe. All members are Marshal data.
''' </summary>
<DataContract(Namespace:="http://www.camaddins.example/xmlns")>
Public Class ComFeatureHoleItemBlendData
    Inherits SerializableDataWrapper(Of FeatureHoleItemBlendData, ComFeatureHoleItemBlendData)
    Public Sub New()
    End Sub
    Public Sub New(comFeatureHoleItemBlendData As FeatureHoleItemBlendData)
        AssignFrom(comFeatureHoleItemBlendData)
    End Sub
    Public Overrides Sub AssignFrom(comFeatureHoleItemBlendData As FeatureHoleItemBlendData)
        Me.BlendRadius = comFeatureHoleItemBlendData.BlendRadius
        Me.Direction = comFeatureHoleItemBlendData.Direction
        Me.EndingRadius = comFeatureHoleItemBlendData.EndingRadius
        Me.Height = comFeatureHoleItemBlendData.Height
        Me.StartingRadius = comFeatureHoleItemBlendData.StartingRadius
    End Sub
    ''' <summary>
    ''' Fills the object the caller passes in instead of creating one, so the caller must supply an
    ''' existing FeatureHoleItemBlendData, as ComFeatureHoleItemData does before calling this.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef comFeatureHoleItemBlendData As FeatureHoleItemBlendData)
        comFeatureHoleItemBlendData.BlendRadius = Me.BlendRadius
        comFeatureHoleItemBlendData.Direction = Me.Direction
        comFeatureHoleItemBlendData.EndingRadius = Me.EndingRadius
        comFeatureHoleItemBlendData.Height = Me.Height
        comFeatureHoleItemBlendData.StartingRadius = Me.StartingRadius
    End Sub
    <DataMember> Public Property BlendRadius As Double
    ''' <summary>
    ''' Kept as the raw Integer from the COM object, with no range check.
    ''' </summary>
    <DataMember> Public Property Direction As Integer
    <DataMember> Public Property EndingRadius As Double
    <DataMember> Public Property Height As Double
    <DataMember> Public Property StartingRadius As Double
End Class
