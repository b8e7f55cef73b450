' Holds the starting and ending radius of a face hole item as serializable data. AssignFrom reads
' them from the COM data object and CopyTo writes them back to one.
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritFeatures
Imports System.Runtime.Serialization

''' <summary> 
''' No members in this class are Marshal safe. All members are Marshal data.
''' </summary>
<DataContract(Namespace:="http://www.camaddins.example/xmlns")>
Public Class ComFeatureHoleItemFaceData
    Inherits SerializableDataWrapper(Of FeatureHoleItemFaceData, ComFeatureHoleItemFaceData)
    Public Sub New()
    End Sub
    Public Sub New(comFeatureHoleItemFaceData As FeatureHoleItemFaceData)
        AssignFrom(comFeatureHoleItemFaceData)
    End Sub
    Public Overrides Sub AssignFrom(comFeatureHoleItemFaceData As FeatureHoleItemFaceData)
        Me.EndingRadius = comFeatureHoleItemFaceData.EndingRadius
        Me.StartingRadius = comFeatureHoleItemFaceData.StartingRadius
    End Sub
    ''' <summary>
    ''' Changes only the two radius fields of the object passed in and does not create or replace
    ''' that object.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef comFeatureHoleItemFaceData As FeatureHoleItemFaceData)
        comFeatureHoleItemFaceData.EndingRadius = Me.EndingRadius
        comFeatureHoleItemFaceData.StartingRadius = Me.StartingRadius
    End Sub
    <DataMember> Public Property EndingRadius As Double
    <DataMember> Public Property StartingRadius As Double
End Class
