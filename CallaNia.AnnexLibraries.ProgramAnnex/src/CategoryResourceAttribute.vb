' Ties the inherited category attribute to this assembly's own resource file, so category resource
' ids are looked up in this project's resources.
Imports System.Resources

Friend NotInheritable Class CategoryResourceAttribute
    Inherits CallaNia.AnnexLibraries.EspritFieldMarshals.CategoryResourceAttribute

    Public Sub New(categoryResourceId As String, Optional prefixWithTab As Boolean = False)
        MyBase.New(categoryResourceId, prefixWithTab)
    End Sub

#Region " ReadOnly Properties "
    Public Overrides ReadOnly Property ResourceManager As ResourceManager
        Get
            Return My.Resources.ResourceManager
        End Get
    End Property
#End Region

End Class
