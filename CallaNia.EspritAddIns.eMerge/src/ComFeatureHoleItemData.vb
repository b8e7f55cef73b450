' Wraps one hole item, which is a blend, face, straight or taper segment, as serializable data.
' AssignFrom records the item type and wraps only the geometry object that matches it, leaving the
' other three Nothing. CopyTo then writes back each geometry that is present, so its Nothing
' checks are what select the segment kind. Each geometry class handles its own fields, and this
' class only routes between them.
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritFeatures
Imports System.runtime.Serialization
Imports EspritProperties
Imports System.ComponentModel

''' <summary> 
''' No members in this class are Marshal safe. All members are Marshal data.
''' </summary>
<DataContract(Namespace:="http://www.camaddins.example/xmlns")>
Public Class ComFeatureHoleItemData
    Inherits SerializableDataWrapper(Of IComFeatureHoleItem, ComFeatureHoleItemData)
    Public Sub New()
    End Sub
    Public Sub New(comFeatureHoleItem As IComFeatureHoleItem)
        AssignFrom(comFeatureHoleItem)
    End Sub
    Public Overrides Sub AssignFrom(comFeatureHoleItem As IComFeatureHoleItem)
        With comFeatureHoleItem
            ' Custom properties are optional, and without them CustomProperties keeps its current
            ' value.
            If .CustomProperties IsNot Nothing Then
                Me.CustomProperties = New CustomPropertiesData(.CustomProperties)
            End If
            Me.Type = .Type
            ' A type outside these four cases wraps no geometry, and only Type is kept.
            Select Case .Type
                Case espFeatureHoleItemType.espBlendHoleItem
                    Me.BlendHoleItemData = New ComFeatureHoleItemBlendData(.BlendHoleItemData)
                Case espFeatureHoleItemType.espFaceHoleItem
                    Me.FaceHoleItemData = New ComFeatureHoleItemFaceData(.FaceHoleItemData)
                Case espFeatureHoleItemType.espStraightHoleItem
                    Me.StraightHoleItemData = New ComFeatureHoleItemStraightData(.StraightHoleItemData)
                Case espFeatureHoleItemType.espTaperHoleItem
                    Me.TaperHoleItemData = New ComFeatureHoleItemTaperData(.TaperHoleItemData)
            End Select
        End With
    End Sub
    Public Overrides Sub CopyTo(ByRef comFeatureHoleItem As IComFeatureHoleItem)
        With comFeatureHoleItem
            ' Fills the item's existing custom property set rather than assigning a new one.
            If Me.CustomProperties IsNot Nothing Then
                Me.CustomProperties.CopyTo(.CustomProperties)
            End If
            If Me.BlendHoleItemData IsNot Nothing Then
                ' A new COM data object is assigned first and then passed ByRef as a property.
                ' Visual Basic reads the property, lets CopyTo fill what it returns, and writes it
                ' back through the setter afterwards.
                .BlendHoleItemData = New FeatureHoleItemBlendData
                Me.BlendHoleItemData.CopyTo(.BlendHoleItemData)
            End If
            If Me.FaceHoleItemData IsNot Nothing Then
                .FaceHoleItemData = New FeatureHoleItemFaceData
                Me.FaceHoleItemData.CopyTo(.FaceHoleItemData)
            End If
            If Me.StraightHoleItemData IsNot Nothing Then
                .StraightHoleItemData = New FeatureHoleItemStraightData
                Me.StraightHoleItemData.CopyTo(.StraightHoleItemData)
            End If
            If Me.TaperHoleItemData IsNot Nothing Then
                .TaperHoleItemData = New FeatureHoleItemTaperData
                Me.TaperHoleItemData.CopyTo(.TaperHoleItemData)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Browsable(False) hides these nested objects from a PropertyGrid while they are still
    ''' serialized.
    ''' </summary>
    <DataMember, Browsable(False)> Public Property CustomProperties As CustomPropertiesData
    <DataMember, Browsable(False)> Public Property BlendHoleItemData As ComFeatureHoleItemBlendData
    <DataMember, Browsable(False)> Public Property FaceHoleItemData As ComFeatureHoleItemFaceData
    <DataMember, Browsable(False)> Public Property StraightHoleItemData As ComFeatureHoleItemStraightData
    <DataMember, Browsable(False)> Public Property TaperHoleItemData As ComFeatureHoleItemTaperData
    <DataMember, DisplayNameResource("Type", False)> Public Property Type As espFeatureHoleItemType
End Class
