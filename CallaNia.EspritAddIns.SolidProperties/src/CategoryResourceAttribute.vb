' Lets properties name their grid category by a resource id, passing the id and the optional tab
' prefix unchanged to the shared base attribute.
Imports FieldMarshals = CallaNia.AnnexLibraries.EspritFieldMarshals

Namespace CallaNia.EspritAddIns.SolidProperties

    Friend NotInheritable Class CategoryResourceAttribute
        Inherits FieldMarshals.CategoryResourceAttribute

        Sub New(categoryResourceId As String, Optional prefixWithTab As Boolean = False)
            MyBase.New(categoryResourceId, prefixWithTab)
        End Sub

        ''' <summary>
        ''' Category ids are looked up in this add-in's own resources, not in the base library's.
        ''' </summary>
        Public Overrides ReadOnly Property ResourceManager As Resources.ResourceManager
            Get
                Return My.Resources.Resources.ResourceManager
            End Get
        End Property

    End Class

End Namespace
