' Holds the height, starting radius and taper angle of a taper hole item as serializable data.
' AssignFrom reads them from the COM data object and CopyTo writes them back in the same order.
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritFeatures
Imports System.Runtime.Serialization

''' <summary> 
''' No members in this class are Marshal safe. All members are Marshal data.
''' </summary>
<DataContract(Namespace:="http://www.camaddins.example/xmlns")>
Public Class ComFeatureHoleItemTaperData
    Inherits SerializableDataWrapper(Of FeatureHoleItemTaperData, ComFeatureHoleItemTaperData)
    Public Sub New()
    End Sub
    Public Sub New(comFeatureHoleItemTaperData As FeatureHoleItemTaperData)
        AssignFrom(comFeatureHoleItemTaperData)
    End Sub
    Public Overrides Sub AssignFrom(comFeatureHoleItemTaperData As FeatureHoleItemTaperData)
        Me.Height = comFeatureHoleItemTaperData.Height
        Me.StartingRadius = comFeatureHoleItemTaperData.StartingRadius
        Me.TaperAngle = comFeatureHoleItemTaperData.TaperAngle
    End Sub
    ''' <summary>
    ''' Writes into the object the caller supplies and copies the three values as they are, with no
    ''' conversion of the angle unit.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef comFeatureHoleItemTaperData As FeatureHoleItemTaperData)
        comFeatureHoleItemTaperData.Height = Me.Height
        comFeatureHoleItemTaperData.StartingRadius = Me.StartingRadius
        comFeatureHoleItemTaperData.TaperAngle = Me.TaperAngle
    End Sub
    <DataMember> Public Property Height As Double
    <DataMember> Public Property StartingRadius As Double
    <DataMember> Public Property TaperAngle As Double
End Class
