' Opens the feature shape dialogs as modeless windows, with one public shared command per dialog
' type. Each command passes its own shared field to ModelessFormAssistant.ShowModelessDialog, so
' each dialog type has one slot shared by every caller.
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class FeatureShapesManager

#Region "Fields"

    Private Shared dialogDDHole As DDHoleDialog
    Private Shared dialogDHole As DHoleDialog
    Private Shared dialogPolygon As PolygonDialog
    Private Shared dialogRectangle As RectangleDialog
    Private Shared dialogSlot As SlotDialog

#End Region ' Fields

#Region "Methods"

    Public Shared Sub DDHole()

        ModelessFormAssistant.ShowModelessDialog(dialogDDHole, Nothing)

    End Sub

    Public Shared Sub DHole()

        ModelessFormAssistant.ShowModelessDialog(dialogDHole, Nothing)

    End Sub

    Public Shared Sub Polygon()

        ModelessFormAssistant.ShowModelessDialog(dialogPolygon, Nothing)

    End Sub

    Public Shared Sub Rectangle()

        ModelessFormAssistant.ShowModelessDialog(dialogRectangle, Nothing)

    End Sub

    Public Shared Sub Slot()

        ModelessFormAssistant.ShowModelessDialog(dialogSlot, Nothing)

    End Sub

#End Region ' Methods

End Class
