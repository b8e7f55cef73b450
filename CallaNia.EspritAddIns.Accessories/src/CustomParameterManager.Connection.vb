Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritTechnology

Partial Public Class CustomParameterManager

    ''' <summary>Follows the technology pages of the active document until it closes.</summary>
    Public Sub New()
        document = EspritManager.Document
        technologyUtility = CType(document.TechnologyUtility, TechnologyUtility)
        AddHandler technologyUtility.OnEdit, AddressOf technologyUtility_OnEdit
        AddHandler technologyUtility.OnCustomizeGui, AddressOf technologyUtility_OnCustomizeGui
        AddHandler EspritManager.Application.BeforeDocumentClose, AddressOf document_BeforeDocumentClose
    End Sub

    Private Sub document_BeforeDocumentClose()
        If technologyUtility IsNot Nothing Then
            RemoveHandler technologyUtility.OnEdit, AddressOf technologyUtility_OnEdit
            RemoveHandler technologyUtility.OnCustomizeGui, AddressOf technologyUtility_OnCustomizeGui
        End If
        RemoveHandler EspritManager.Application.BeforeDocumentClose, AddressOf document_BeforeDocumentClose
        technologyUtility = Nothing
        document = Nothing
        editedTechnology = Nothing
    End Sub

    ''' <summary>
    ''' A page opens: the options decide what it gets. A tool gets its barcode strings, a
    ''' technology with a feed its feed unit, and with the text tab on, each its custom text. A
    ''' page that gets none of them is left alone.
    ''' </summary>
    Private Sub technologyUtility_OnEdit(Technology As Object, TechEditType As EspritConstants.espTechEditType, ByRef Override As Boolean, ByRef ResultCode As Integer)
        editedTechnology = TryCast(Technology, EspritTechnology.Technology)
        textAdded = Nothing
        If editedTechnology Is Nothing Then Return

        Dim isTool As Boolean = TypeOf editedTechnology Is EspritTechnology.Tool
        hasBarcode = isTool AndAlso My.Settings.AddBarcodeParametersToAllTools
        If hasBarcode Then
            toolBarcodes = BarcodeCLCodes.Select(Function(code, index) TechnologyParameterUtilities.GetString(editedTechnology, code, My.Resources.ToolBarcodeString & " " & (index + 1), Nothing, "BarcodeString" & (index + 1))).ToList()
        End If
        hasFeedUnitAdded = ShowFeedUnit()
        If My.Settings.ShowTextTab Then
            AddCustomText(If(isTool, CustomTextCLCode.Tools, If(TechnologyUtilities.IsInsertTech(editedTechnology), CustomTextCLCode.InsertTechnology, CustomTextCLCode.Operations)))
        End If

        If Not (hasBarcode OrElse hasFeedUnitAdded OrElse textAdded.HasValue) Then editedTechnology = Nothing
    End Sub

End Class
