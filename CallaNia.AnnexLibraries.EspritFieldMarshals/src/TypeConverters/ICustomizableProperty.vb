' Implementing types pick up the CustomizableProperty converter through TypeDescriptor and provide
' DisplayValue text.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex

Namespace TypeConverters
    <TypeConverter(GetType(CustomizableProperty))>
    Public Interface ICustomizableProperty
        ReadOnly Property DisplayValue As String
    End Interface
End Namespace
