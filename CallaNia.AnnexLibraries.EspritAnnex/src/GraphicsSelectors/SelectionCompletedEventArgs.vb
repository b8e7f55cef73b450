Imports Esprit
Namespace GraphicsSelectors

  ''' <summary>
  ''' The selection of a typed selector, keyed by the selected objects.
  ''' </summary>
  Public Class SelectionChangedEventArgs(Of T)
    Inherits EventArgs

    Public ReadOnly Property Selection As Dictionary(Of T, DigitizeInformation)

    Sub New(selection As Dictionary(Of T, DigitizeInformation))
      Me.Selection = selection
    End Sub
  End Class

  ''' <summary>
  ''' The selection as it stands when the selector has finished.
  ''' </summary>
  Public Class SelectionCompletedEventArgs
    Inherits SelectionChangedEventArgs

    Sub New(selection As Dictionary(Of Object, DigitizeInformation))
      MyBase.New(selection)
    End Sub
  End Class

  Public Class SelectionCompletedEventArgs(Of T)
    Inherits SelectionChangedEventArgs(Of T)

    Sub New(selection As Dictionary(Of T, DigitizeInformation))
      MyBase.New(selection)
    End Sub
  End Class

End Namespace
