Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class SplitFaceManager

    ''' <summary>Follows the host's Split Faces command.</summary>
    Public Sub New()
        AddHandler EspritManager.Application.AfterCommandRun, AddressOf application_AfterCommandRun
    End Sub

    Friend Sub Disable()
        RemoveHandler EspritManager.Application.AfterCommandRun, AddressOf application_AfterCommandRun
    End Sub

End Class
