' Wraps creation of tech-editor objects for a technology in Try methods that return False instead
' of throwing. A DefaultTechnologyHandler is built from the technology, the edit flag and the edit
' type. The page-control method passes that handler to a single shared Commands instance to obtain
' a TechPage.
Imports EspritTechnology
Imports ESPRIT.TechEditor
Namespace CallaNia.InternalLibraries.ProgramAnnex
Public Class TechnologyEditorUtilities
    Private Shared _Commands As Commands
    ''' <summary>
    ''' Creates the Commands object on first access and returns the same instance afterwards.
    ''' </summary>
    Public Shared ReadOnly Property Commands() As Commands
        Get
            If _Commands Is Nothing Then _Commands = New Commands
            Return _Commands
        End Get
    End Property
    Public Shared Function TryGetDefaultTechnologyHandler(ByRef technology As ITechnology,
                                                       ByRef returnDefaultTechnologyHandler As DefaultTechnologyHandler,
                                                       Optional isEdit As Boolean = False,
                                                       Optional techEditType As EspritConstants.espTechEditType = EspritConstants.espTechEditType.espTET_DEFAULT) As Boolean

        returnDefaultTechnologyHandler = Nothing
        Try
            ' The handler is built from the technology, the edit flag and the edit type. Any
            ' exception from this constructor yields False with the handler left Nothing.
            returnDefaultTechnologyHandler = New DefaultTechnologyHandler(technology,
                                                                                 isEdit,
                                                                                 techEditType)
            Return returnDefaultTechnologyHandler IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Function TryGetTechnologyPageControl(ByRef technology As ITechnology,
                                                       ByRef returnTechnologyPageControl As ESPRIT.TechEditor.TechControls.TechPage,
                                                       Optional isEdit As Boolean = False,
                                                       Optional techEditType As EspritConstants.espTechEditType = EspritConstants.espTechEditType.espTET_DEFAULT) As Boolean

        returnTechnologyPageControl = Nothing
        Dim returnDefaultTechnologyHandler As DefaultTechnologyHandler
        ' A handler that cannot be created means no page is requested and
        ' returnTechnologyPageControl stays Nothing.
        If TryGetDefaultTechnologyHandler(technology, returnDefaultTechnologyHandler, isEdit, techEditType) Then
            Try
                ' The page comes from the shared Commands instance. An exception, or a Nothing
                ' page, is reported as False.
                returnTechnologyPageControl = Commands.GetTechPage(defaultHandler:=returnDefaultTechnologyHandler)
                Return returnTechnologyPageControl IsNot Nothing
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function


End Class
End Namespace
