' Offers module-wide helpers for Accessories settings. Display options are loaded once from
' DisplayOptions.xml, named XML files get paths in the Esprit user folder, and the document's
' string custom properties can be fetched or created.
Imports System.IO
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals

Friend Module OptionsProvider

    Public ReadOnly Property AccessoriesDisplayOptions As DisplayOptionsBase
        Get

            ' Loads only while the field is empty. With hasUnit False, inch and metric documents
            ' share one DisplayOptions.xml, and a missing or unreadable file yields a new default
            ' object.
            If _AccessoriesDisplayOptions Is Nothing Then
                OptionsManager.GetOptions("DisplayOptions", _AccessoriesDisplayOptions, hasUnit:=False)
            End If

            Return _AccessoriesDisplayOptions

        End Get
    End Property

    Private _AccessoriesDisplayOptions As DisplayOptionsBase

    ''' <summary>
    ''' For example, name Foo gives Accessories.Foo.xml in the user folder; this path does not
    ''' depend on OptionsManager's data folder.
    ''' </summary>
    Function GetXmlDataPath(name As String) As String
        Return Path.Combine(ApplicationUtilities.EspritUserFolder, "Accessories." & name & ".xml")
    End Function

    ''' <summary>
    ''' Looks up the named string property and creates it only when it is absent, so repeated calls
    ''' with the same name return the existing property.
    ''' </summary>
    Public Function GetDocumentCustomPropertyString(name As String) As EspritProperties.CustomProperty

        Dim property_string As EspritProperties.CustomProperty = Nothing

        If Not CustomPropertyUtilities.HasCustomString(EspritManager.DocumentCustomProperties, name, property_string) Then
            property_string = CustomPropertyUtilities.AddCustomString(EspritManager.DocumentCustomProperties, name)
        End If

        Return property_string

    End Function

End Module
