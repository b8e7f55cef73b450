' One palette row for a property grid: a read-only face color, an unlabeled ColorBox slot, and a
' face count derived from the hidden FaceTags list.
Imports System.ComponentModel
Imports System.Drawing

Namespace CallaNia.EspritAddIns.SolidProperties

    Public Class FaceColorPaletteItem

        <DisplayNameResource("FaceColor", False)>
        <[ReadOnly](True)>
        Public Property Color As System.Drawing.Color

        <DisplayName("")>
        <[ReadOnly](True)>
        Public Property ColorBox As Object

        <DisplayNameResource("FaceCount", False)>
        Public ReadOnly Property Count As Integer
            Get
                ' FaceTags must be assigned before Count is read, or reading Count throws.
                Return Me.FaceTags.Count
            End Get
        End Property

        <Browsable(False)>
        Public Property FaceTags As List(Of Integer)

    End Class

End Namespace
