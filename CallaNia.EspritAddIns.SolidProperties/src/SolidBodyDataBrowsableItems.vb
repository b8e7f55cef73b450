' Groups the browsable item lists shown for a solid body: a FacesOnBody list built from the
' parent's face tags and edited through SolidEntityItemsBrowser.
Imports System.ComponentModel
Imports EspritSolids


Namespace CallaNia.EspritAddIns.SolidProperties

    <TypeConverter(GetType(AnnexLibraries.EspritFieldMarshals.TypeConverters.ExpandableProperty))> _
    Public Class SolidBodyDataBrowsableItems

        Private ReadOnly _FacesOnBody As SolidEntityBrowsableItems


        Public Sub New(ByVal parent As SolidBodyData)
            Me._FacesOnBody = New SolidEntityBrowsableItems(parent, parent.SolidFaceTags, SolidEntityBrowsableItemsType.FacesOnBody)
        End Sub

        <DisplayNameResource("FacesOnBody")> _
        <Editor(GetType(SolidEntityItemsBrowser), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property FacesOnBody() As SolidEntityBrowsableItems
            Get
                Return _FacesOnBody
            End Get
            Set(ByVal value As SolidEntityBrowsableItems)
                ' Only the selected index is copied from the edited value, so the instance built
                ' in the constructor, with its face tags, stays the one shown.
                _FacesOnBody.SelectedItemIndex = value.SelectedItemIndex
            End Set
        End Property

    End Class

End Namespace
