' Points the library's display-name attribute at this add-in's resource manager, so display-name
' resource ids resolve to this project's localized strings.
Imports FieldMarshals = CallaNia.AnnexLibraries.EspritFieldMarshals

Friend NotInheritable Class DisplayNameResourceAttribute
    Inherits FieldMarshals.DisplayNameResourceAttribute

    Sub New(displayNameResourceId As String, Optional prefixWithTab As Boolean = False)
        MyBase.New(displayNameResourceId, prefixWithTab)
    End Sub

    Public Overrides ReadOnly Property ResourceManager As Resources.ResourceManager
        Get
            ' Overriding this property is what ties lookups to this assembly's resources.
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property

End Class
