Namespace CallaNia.EspritAddIns.SolidProperties

    ''' <summary>The kinds of solid entity, with the host's SolidEntityType numbers.</summary>
    Public Enum SolidEntityInfoType
        espEntityBody = 2001
        espEntityFace = 2002
        espEntityLoop = 2004
        espEntityEdge = 2005
        espEntityVertex = 2010
    End Enum

End Namespace
