Imports FieldMarshals = CallaNia.AnnexLibraries.EspritFieldMarshals

''' <summary>
''' A display name looked up in this program's own resources.
''' </summary>
Friend NotInheritable Class DisplayNameResourceAttribute
    Inherits FieldMarshals.DisplayNameResourceAttribute

    Sub New(displayNameResourceId As String, Optional prefixWithTab As Boolean = False)
        MyBase.New(displayNameResourceId, prefixWithTab)
    End Sub

    Public Overrides ReadOnly Property ResourceManager As Resources.ResourceManager
        Get
            Return My.Resources.ResourceManager
        End Get
    End Property

End Class
