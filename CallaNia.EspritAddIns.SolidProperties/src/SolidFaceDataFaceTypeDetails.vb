Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters

Namespace CallaNia.EspritAddIns.SolidProperties
''' <summary>
''' Holds a SolidFaceData and exposes only its FaceTypeDetails property.
''' </summary>
<TypeConverter(GetType(ExpandableProperty))>
Public Class SolidFaceDataFaceTypeDetails
    Private ReadOnly parent As SolidFaceData

    Public Sub New(parent As SolidFaceData)
        Me.parent = parent
    End Sub

    <DisplayNameResource("FaceTypeDetails", False)>
    Public ReadOnly Property FaceTypeDetails As IExpandableProperty
        Get
            ' Reads through the parent on every access rather than caching, so it always reflects
            ' the parent's current value; a Nothing parent throws here.
            Return parent.FaceTypeDetails
        End Get
    End Property

End Class
End Namespace
