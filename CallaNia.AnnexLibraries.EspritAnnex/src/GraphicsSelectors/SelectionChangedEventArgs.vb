' Carries a selection to handlers of a selection-changed event, keyed by each selected object with
' its DigitizeInformation. The dictionary passed in is stored and exposed as the same object.
Imports Esprit
Namespace GraphicsSelectors
Public Class SelectionChangedEventArgs
    Inherits EventArgs
    Protected _Selection As Dictionary(Of Object, DigitizeInformation)
    Public ReadOnly Property Selection As Dictionary(Of Object, DigitizeInformation)
        Get
            Return Me._Selection
        End Get
    End Property

    Sub New(selection As Dictionary(Of Object, DigitizeInformation))
        Me._Selection = selection
    End Sub
End Class
End Namespace
