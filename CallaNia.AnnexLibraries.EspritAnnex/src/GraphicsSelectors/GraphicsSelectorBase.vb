Imports Esprit

Namespace GraphicsSelectors

  ''' <summary>
  ''' Picks of graphics while enabled: the host's group of the active document tells each pick,
  ''' with its digitize information, and the selection of the pick is raised as SelectionChanged.
  ''' Prompt is the text shown for the pick; Clear forgets the selection.
  ''' </summary>
  Public MustInherit Class GraphicsSelectorBase

    Public Event SelectionChanged(sender As Object, e As SelectionChangedEventArgs)

    Private WithEvents group As Group
    Private ReadOnly selection As New Dictionary(Of Object, DigitizeInformation)
    Private _Enabled As Boolean

    Protected Sub New(prompt As String, masks As EspritConstants.espDigitizeType())
      Me.Prompt = prompt
      Me.Masks = masks
    End Sub

    Public Property Prompt As String

    Public ReadOnly Property Masks As EspritConstants.espDigitizeType()

    Public Property Enabled As Boolean
      Get
        Return _Enabled
      End Get
      Set(value As Boolean)
        _Enabled = value
        group = If(value, EspritManager.Document?.Group, Nothing)
      End Set
    End Property

    Public Sub Clear()
      selection.Clear()
    End Sub

    ''' <summary>
    ''' Each pick comes with its digitize information; objects grouped without it were selected,
    ''' not picked.
    ''' </summary>
    Private Sub group_OnAdd(ByRef objects As Array, digitizedInfo As Object) Handles group.OnAdd
      Dim information As DigitizeInformation = TryCast(digitizedInfo, DigitizeInformation)
      If information Is Nothing OrElse objects Is Nothing OrElse objects.Length = 0 Then Return
      selection.Remove(objects.GetValue(0))
      selection.Add(objects.GetValue(0), information)
      RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(selection))
    End Sub

  End Class

End Namespace
