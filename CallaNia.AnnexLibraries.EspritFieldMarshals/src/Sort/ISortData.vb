' Defines the sort axes and sort kinds. Each ISortData reports its kind through Type.
Imports CallaNia.AnnexLibraries.EspritAnnex

Namespace Sort

    Public Enum SortCoordinate
        X
        Y
    End Enum

    Public Enum SortDataType
        ByCoordinate
        Spiral
        ZigZagAngles
        ZigZagNormal
    End Enum

    Public Interface ISortData
        ReadOnly Property [Type] As SortDataType
    End Interface

End Namespace
