Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class SelectionSetHandler

  ''' <summary>
  ''' Makes a selection set of this handler the document's active one, so the user's picks come
  ''' to it with the prompt, and follows the host's Undo command while it is active.
  ''' </summary>
  Private Sub InitializeSelection(digitizePrompt As String, digitizeMask() As EspritConstants.espDigitizeType)
    SelectionSet = SelectionSetUtilities.GetSelectionSet(GetType(SelectionSetHandler).Name, True)
    SelectionSet.DigitizePrompt = digitizePrompt
    AddHandler SelectionSet.OnAdd, AddressOf selectionSet_OnAdd
    AddHandler application.BeforeCommandRun, AddressOf application_BeforeCommandRun
    document.ActiveSelectionSet = SelectionSet
  End Sub

  ''' <summary>Ends the selection: the handlers are removed and the selection set deleted.</summary>
  Public Sub TerminateSelection()
    If SelectionSet Is Nothing Then Return
    RemoveHandler SelectionSet.OnAdd, AddressOf selectionSet_OnAdd
    RemoveHandler application.BeforeCommandRun, AddressOf application_BeforeCommandRun
    If document.ActiveSelectionSet Is SelectionSet Then document.ActiveSelectionSet = Nothing
    SelectionSetUtilities.RemoveSelectionSet(SelectionSet)
    SelectionSet = Nothing
  End Sub

  ''' <summary>The host's Undo while selecting takes back the last pick.</summary>
  Private Sub Undo()
    If SelectionSet IsNot Nothing AndAlso SelectionSet.Count > 0 Then SelectionSet.Remove(SelectionSet.Count)
  End Sub

End Class
