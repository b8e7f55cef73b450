' Wraps an Esprit selection set so a form or other caller can collect picked objects through the
' OnAdd event. Each batch the selection set reports goes through selectionSet_OnAdd, which trims
' the set to the batch, raises OnAdd, and clears the set unless a handler says otherwise. Items
' already grouped in the document can be sent through the same path, either on demand or
' automatically once the first OnAdd handler attaches. Closing the parent form, or the document
' switching its active selection set, ends the selection; with a parent form the switch closes the
' form, whose closing handler then ends it.
Option Explicit On
Option Strict On

Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals

Partial Public Class SelectionSetHandler

  ''' <summary>
  ''' clearSelection is passed by reference so a handler can set it False and keep the picked
  ''' objects in the selection set.
  ''' </summary>
  Public Delegate Sub OnAddEventHandler(ByVal objects() As Object, ByVal DigitizedInfo As Object, ByRef clearSelection As Boolean)

  Private onAddHandlers As OnAddEventHandler

  ''' <summary>
  ''' No handler is attached while the constructor runs, so grouped items wait for the first one.
  ''' </summary>
  Private processGroupedItemsPending As Boolean

  Public Custom Event OnAdd As OnAddEventHandler
    AddHandler(value As OnAddEventHandler)
      ' Pending grouped items are flushed on the first subscription only, because the flag is
      ' reset before processing starts.
      onAddHandlers = CType([Delegate].Combine(onAddHandlers, value), OnAddEventHandler)
      If processGroupedItemsPending Then
        processGroupedItemsPending = False
        ProcessGroupedItems()
      End If
    End AddHandler
    RemoveHandler(value As OnAddEventHandler)
      onAddHandlers = CType([Delegate].Remove(onAddHandlers, value), OnAddEventHandler)
    End RemoveHandler
    RaiseEvent(objects() As Object, DigitizedInfo As Object, ByRef clearSelection As Boolean)
      ' With no subscribers nothing runs and clearSelection keeps its True value.
      If onAddHandlers IsNot Nothing Then onAddHandlers(objects, DigitizedInfo, clearSelection)
    End RaiseEvent
  End Event

  Private ReadOnly application As Esprit.Application = EspritAddIn.Application

  Private ReadOnly document As Esprit.Document = EspritAddIn.Document

  Private ReadOnly parent As Form

  Private ReadOnly promptTextBox As TextBox

  Private WithEvents SelectionSet As Esprit.SelectionSet

  ''' <summary>
  ''' This overload never sets processGroupedItemsPending, so here grouped items are processed only
  ''' by an explicit ProcessGroupedItems call.
  ''' </summary>
  Public Sub New(parentForm As Form,
                 digitizePrompt As String,
                 digitzeMask() As EspritConstants.espDigitizeType,
                 Optional digitizePromptTextBox As TextBox = Nothing)

    parent = parentForm
    AddHandler parent.FormClosing, AddressOf ParentForm_FormClosing

    If digitizePromptTextBox IsNot Nothing Then
      promptTextBox = digitizePromptTextBox
      promptTextBox.Text = digitizePrompt
    End If

    InitializeSelection(digitizePrompt, digitzeMask)

  End Sub

  Public Sub New(digitizePrompt As String,
                 digitzeMask() As EspritConstants.espDigitizeType,
                 Optional processGroupedItems As Boolean = False)

    InitializeSelection(digitizePrompt, digitzeMask)

    processGroupedItemsPending = processGroupedItems

  End Sub

  Public Property DigitizePrompt As String
    Get
      Return SelectionSet.DigitizePrompt
    End Get
    Set(value As String)
      SelectionSet.DigitizePrompt = value
    End Set
  End Property

  Public Sub ProcessGroupedItems()

    With document.Group

      If .Count > 0 Then

        ' The document group is 1-based while the array is 0-based: a group of three fills
        ' groupItems(0) to groupItems(2) from Item(1) to Item(3).
        Dim groupItems(.Count - 1) As Object
        For i = 1 To .Count
          groupItems(i - 1) = .Item(i)
        Next

        Dim FirstRoutine As Array = groupItems.ToArray

        selectionSet_OnAdd(FirstRoutine, Nothing)

      End If

    End With

  End Sub

  Private Sub ParentForm_FormClosing(sender As Object, e As FormClosingEventArgs)
    ' Unsubscribes first so this handler cannot run again for the same form.
    RemoveHandler parent.FormClosing, AddressOf ParentForm_FormClosing
    TerminateSelection()
  End Sub

  Private Sub application_BeforeCommandRun(ByVal nCmdId As Integer, ByVal nAuxId As Integer, ByRef bOverride As Boolean)
    ' Command 9000 is intercepted: setting bOverride suppresses its normal run and Undo is called
    ' instead.
    If nCmdId = 9000 Then
      bOverride = True
      Undo()
    End If
  End Sub

  Private Sub document_OnActiveSelectionSetChanged()
    If parent Is Nothing Then
      TerminateSelection()
    Else
      parent.Close()
    End If
  End Sub

  Private Sub selectionSet_OnAbort()
    document.ActiveSelectionSet = Nothing
  End Sub

  Private Sub selectionSet_OnAdd(ByRef objects As Array, DigitizedInfo As Object)

    Dim clearSelection As Boolean = True
    Dim objectArray() As Object = CType(objects, Object())

    ' When the set holds more items than the batch, positions from Count minus batch size down to
    ' 1 are removed. With five items and a batch of two, positions 3, 2 and 1 go, leaving the last
    ' two. Removing downward keeps the remaining positions valid during the loop.
    If SelectionSet.Count > objectArray.Count Then

      For i = SelectionSet.Count - objectArray.Count To 1 Step -1
        SelectionSet.Remove(i)
      Next

    End If

    RaiseEvent OnAdd(objectArray, DigitizedInfo, clearSelection)

    ' Clears only when every handler left clearSelection True and a selection set is still
    ' present.
    If clearSelection AndAlso SelectionSet IsNot Nothing Then
      SelectionSet.Clear()
    End If

  End Sub

End Class
