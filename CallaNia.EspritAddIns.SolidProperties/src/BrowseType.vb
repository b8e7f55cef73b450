Namespace CallaNia.EspritAddIns.SolidProperties

    ''' <summary>
    ''' The kind of entity an item browser lists; the values are those of the host's
    ''' SolidEntityType that SolidEntityDescriptors.BrowsableItemsTypes gives as ItemType.
    ''' </summary>
    Public Enum BrowseType
        Face = 2002
        [Loop] = 2004
        Edge = 2005
        Vertex = 2010
    End Enum

End Namespace
