' Provides one lazily created ExcelApplicationManagerBase shared by the whole program.
' HideModuleName lets callers write ExcelApplicationManager directly.
Imports Microsoft.Office.Interop
Imports CallaNia.AnnexLibraries.UtilityAnnex

<HideModuleName>
Public Module ExcelApplicationManagerProvider
    Private _ExcelApplicationManager As ExcelApplicationManagerBase
    Public ReadOnly Property ExcelApplicationManager() As ExcelApplicationManagerBase
        Get
            ' The first read creates the instance, and later reads return that same one.
            If _ExcelApplicationManager Is Nothing Then
                _ExcelApplicationManager = New ExcelApplicationManagerBase()
            End If
            Return _ExcelApplicationManager
        End Get
    End Property
End Module
