' Ties the inherited description attribute to this assembly's own resource file, so description
' resource ids are looked up in this project's resources.
Imports System.Resources

Friend NotInheritable Class DescriptionResourceAttribute
    Inherits CallaNia.AnnexLibraries.EspritFieldMarshals.DescriptionResourceAttribute

    Public Sub New(descriptionResourceId As String, Optional prefixWithTab As Boolean = False)
        MyBase.New(descriptionResourceId, prefixWithTab)
    End Sub

#Region " ReadOnly Properties "
    Public Overrides ReadOnly Property ResourceManager As ResourceManager
        Get
            Return My.Resources.ResourceManager
        End Get
    End Property
#End Region

End Class
