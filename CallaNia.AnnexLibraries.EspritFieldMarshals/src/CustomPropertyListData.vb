' Captures the items of an Esprit custom property list as a serializable list of
' CustomPropertyListItemData and appends them to another list. AssignFrom wraps each source item
' in order. CopyTo turns each stored item back into a new list item through its CopyToNew and adds
' it, so item order is kept. The class-typed overloads only cast and forward to the
' interface-typed ones.
#Region " Imports "

Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.Serialization

#End Region

#Region " class CustomPropertyListData "

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class CustomPropertyListData
    Inherits Serialization.SerializableDataWrapperConstructibleData(Of EspritProperties.CustomPropertyListClass,
                                                                       CustomPropertyListData)

#Region " Properties "

#Region " Data "

    '#####################################################################################################

    <DataMember()> Public Property Items As List(Of CustomPropertyListItemData)

    '#####################################################################################################

#End Region

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Items is created in both constructors so that AssignFrom can append right away.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Me._Items = New List(Of CustomPropertyListItemData)

    End Sub

    Public Sub New(ByVal customPropertyList As EspritProperties.CustomPropertyList)
        MyBase.New()

        Me._Items = New List(Of CustomPropertyListItemData)

        AssignFrom(customPropertyList)

    End Sub

#End Region

#Region " Methods "

#Region " AssignFrom( CustomPropertyList ) "

    ''' <summary>
    ''' Appends to Items without clearing it, so capturing twice into one instance doubles the
    ''' entries.
    ''' </summary>
    Public Overloads Sub AssignFrom(ByVal customPropertyList As EspritProperties.CustomPropertyList)

        With Me._Items

            For Each customPropertyListItem As EspritProperties.CustomPropertyListItem In customPropertyList

                .Add(New CustomPropertyListItemData(customPropertyListItem))

            Next

        End With

    End Sub

#End Region

#Region " AssignFrom( CustomPropertyListClass ) "

    Public Overrides Sub AssignFrom(ByVal customPropertyList As EspritProperties.CustomPropertyListClass)

        AssignFrom(CType(customPropertyList,
                         EspritProperties.CustomPropertyList))

    End Sub

#End Region

#Region " CopyTo( CustomPropertyList ) "

    ''' <summary>
    ''' The target is not cleared first. Copying into a list that already has items, or copying
    ''' twice, adds the new items after the existing ones.
    ''' </summary>
    Public Overloads Sub CopyTo(ByRef customPropertyList As EspritProperties.CustomPropertyList)

        For Each customPropertyListItem As CustomPropertyListItemData In Me._Items

            customPropertyList.Add(customPropertyListItem.CopyToNew())

        Next

    End Sub

#End Region

#Region " CopyTo( CustomPropertyListClass ) "

    Public Overrides Sub CopyTo(ByRef customPropertyList As EspritProperties.CustomPropertyListClass)

        CopyTo(CType(customPropertyList,
                     EspritProperties.CustomPropertyList))

    End Sub

#End Region

#End Region

End Class

#End Region
