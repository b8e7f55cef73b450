Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class SplitFaceManager

    ''' <summary>Follows the host's Split Faces command.</summary>
    Public Sub New()
        ' Reset runs before the events are attached, so the face lists exist and no selection set
        ' is followed until a Split Faces command starts.
        Reset()
        AddHandler EspritManager.Application.BeforeCommandRun, AddressOf application_BeforeCommandRun
        AddHandler EspritManager.Application.AfterCommandRun, AddressOf application_AfterCommandRun
    End Sub

    Friend Sub Disable()
        ' Reset comes first so every selection set still followed loses its OnAdd handler before
        ' the application events are detached.
        Reset()
        RemoveHandler EspritManager.Application.BeforeCommandRun, AddressOf application_BeforeCommandRun
        RemoveHandler EspritManager.Application.AfterCommandRun, AddressOf application_AfterCommandRun
    End Sub

    ''' <summary>The Split Faces command starts: the faces picked into the document's selection sets are followed.</summary>
    Private Sub application_BeforeCommandRun(nCmdId As Integer, nAuxId As Integer, ByRef bOverride As Boolean)
        ' Any other command returns at once and leaves the faces gathered for the last Split Faces
        ' command in place.
        If nCmdId <> EspritConstants.espCommandId.espCmdSplitFaces Then Return
        ' Drops the handlers and faces of the previous run, so a set is never followed twice.
        Reset()
        selectionSet = EspritManager.Document.ActiveSelectionSet
        ' Union adds the active set when it is not already one of the document's sets and drops
        ' duplicates, so each set gets exactly one handler.
        selectionSets = EspritManager.Document.SelectionSets.Cast(Of Esprit.SelectionSet)().Union({selectionSet}).ToList()
        For Each followed As Esprit.SelectionSet In selectionSets
            AddHandler followed.OnAdd, AddressOf selectionSet_OnAdd
        Next
    End Sub

    ''' <summary>Stops following the selection sets and forgets the faces of the last command.</summary>
    Private Sub Reset()
        ' selectionSets is Nothing only on the first call, from the constructor.
        If selectionSets IsNot Nothing Then
            For Each followed As Esprit.SelectionSet In selectionSets
                RemoveHandler followed.OnAdd, AddressOf selectionSet_OnAdd
            Next
        End If
        selectionSets = New List(Of Esprit.SelectionSet)
        selectionSet = Nothing
        splitFaces = New List(Of EspritSolids.SolidFace)
        originalFaces = New Dictionary(Of Integer, List(Of EspritSolids.SolidFace))
        splitFacesElements = New Dictionary(Of Integer, Dictionary(Of String, EspritFeatures.ComFreeFormFeatureElement))
        splitFacesSolidElements = New Dictionary(Of Integer, Dictionary(Of String, EspritFeatures.ComFreeFormFeatureElement))
    End Sub

End Class
