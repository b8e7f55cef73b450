Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class EspritDocumentLocker

    ''' <summary>A locker of the document's file; the file is locked by LockDocument.</summary>
    Public Sub New(document As Esprit.Document, allowOpenReadOnly As Boolean)
        activeDocument = document
        _DocumentPath = document.DocumentProperties.Path
        _AllowOpenReadOnly = allowOpenReadOnly
        ' Records whether the file was already read only when this locker was made, before any
        ' lock.
        leaveReadOnlySet = FileUtilities.IsReadOnly(_DocumentPath)
        ' The save handlers are added here, so the locker follows saves from creation, even before
        ' LockDocument is called.
        AddHandler activeDocument.BeforeDocumentSave, AddressOf ActiveDocument_BeforeDocumentSave
        AddHandler activeDocument.AfterDocumentSave, AddressOf ActiveDocument_AfterDocumentSave
    End Sub

End Class
