Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class ToolUsageDialog

    ''' <summary>Lists the tools of the active document, in tool number order, with the operations that use each.</summary>
    Public Sub New()
        InitializeComponent()
        document = EspritManager.Document
        toolsCollection = EspritManager.Tools
        SetDataSourceTools()
    End Sub

End Class
