' Implementing types get the ExpandableProperty converter and supply collapsed text plus a Refresh
' driven by DisplayOptions.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex

Namespace TypeConverters
    <TypeConverter(GetType(ExpandableProperty))>
    Public Interface IExpandableProperty
        ReadOnly Property CollapsedValue As String

        Sub Refresh(displayOptions As DisplayOptions)
    End Interface
End Namespace
