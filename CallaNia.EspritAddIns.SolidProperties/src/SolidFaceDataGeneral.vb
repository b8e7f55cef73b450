' Exposes the editable colour of a face by reading and writing through the parent's live entity.
' It converts between the OLE colour integer stored on the face and System.Drawing.Color.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public Class SolidFaceDataGeneral
    Private ReadOnly parent As SolidFaceData

    Public Sub New(parent As SolidFaceData)
        Me.parent = parent
    End Sub

    <DisplayNameResource("FaceColor", False)>
    Public Property Color As System.Drawing.Color
        Get
            ' When no entity is available, the getter ends without a Return, so it yields the
            ' default Color value (Color.Empty).
            Dim solidFace = parent.TryGetEntity
            If solidFace IsNot Nothing Then
                Return System.Drawing.ColorTranslator.FromOle(solidFace.Color)
            End If
        End Get
        Set
            Dim solidFace = parent.TryGetEntity
            If solidFace IsNot Nothing Then
                Dim currentColor = System.Drawing.ColorTranslator.FromOle(solidFace.Color)
                ' The model is written only on a real change. Before the new value is stored on
                ' the face, the owning solid's FaceColors flag is switched on if it is off.
                If value <> currentColor Then
                    Dim solid = CallaNia.AnnexLibraries.EspritAnnex.SolidUtilities.GetSolid(solidFace.SolidBody)
                    If Not solid.FaceColors Then
                        solid.FaceColors = True
                    End If
                    solidFace.Color = AnnexLibraries.UtilityAnnex.ColorUtilities.ToUInt32(value)
                End If
            End If
        End Set
    End Property

End Class
End Namespace
