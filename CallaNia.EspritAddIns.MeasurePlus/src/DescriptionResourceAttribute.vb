' Points the library's description attribute at this add-in's resource manager, so description
' resource ids resolve to this project's localized strings.
Imports FieldMarshals = CallaNia.AnnexLibraries.EspritFieldMarshals

Friend NotInheritable Class DescriptionResourceAttribute
    Inherits FieldMarshals.DescriptionResourceAttribute

    Sub New(descriptionResourceId As String, Optional prefixWithTab As Boolean = False)
        MyBase.New(descriptionResourceId, prefixWithTab)
    End Sub

    Public Overrides ReadOnly Property ResourceManager As Resources.ResourceManager
        Get
            ' Overriding this property is what ties lookups to this assembly's resources.
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property

End Class
