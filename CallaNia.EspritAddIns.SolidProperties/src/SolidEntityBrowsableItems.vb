' Wraps a list of solid entity tags as a browsable item list tied to the entity they were gathered
' from. The constructor looks up a caption and the kind of entity listed in the shared tables of
' SolidEntityDescriptors. DisplayValue reports only the tag count.
Imports System.ComponentModel

Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.UtilityAnnex.StringUtilities
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters

Namespace CallaNia.EspritAddIns.SolidProperties

    <TypeConverter(GetType(CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters.CustomizableProperty))>
    Public Class SolidEntityBrowsableItems
        Inherits EspritFieldMarshals.BrowsableItemsInt32
        Implements EspritFieldMarshals.TypeConverters.ICustomizableProperty

        ''' <summary>
        ''' Shadows the base field with the SolidEntityData type so Parent needs no cast; the
        ''' constructor sets both fields.
        ''' </summary>
        Protected _Parent As SolidEntityData

        ''' <summary>
        ''' The tags list itself is kept, not a copy, so later changes to it show in Tags and in the
        ''' count. A parent that is not an ISolidEntityIdentification fails the cast, and a type
        ''' missing from BrowsableItemsTypes throws KeyNotFoundException.
        ''' </summary>
        Public Sub New(ByVal parent As SolidEntityData,
                       ByVal tags As List(Of Int32),
                       ByVal type As SolidEntityBrowsableItemsType)
            MyBase._Parent = parent
            _Parent = parent
            MyBase._Items = tags
            _Type = type
            _Description = SafeFormat(SolidEntityDescriptors.BrowsableItemsTypeDescriptor(_Type),
                                      SolidEntityDescriptors.BrowsableItemsTypeDescriptorDefault(_Type),
                                      CType(parent, ISolidEntityIdentification).Tag)
            _ItemType = SolidEntityDescriptors.BrowsableItemsTypes(type)
            _ItemDescription = SolidEntityDescriptors.SolidEntityTypeDescriptor(_ItemType)
            SelectedItemIndex = 1
        End Sub

        Public ReadOnly Property DisplayValue() As String Implements EspritFieldMarshals.TypeConverters.ICustomizableProperty.DisplayValue
            Get
                Return MyBase._Items.Count.ToString
            End Get
        End Property

        Public ReadOnly Property Parent As SolidEntityData
            Get
                Return _Parent
            End Get
        End Property

        <Browsable(False)> Public ReadOnly Property Tags() As List(Of Int32)
            Get
                Return MyBase._Items
            End Get
        End Property
    End Class

End Namespace
