Namespace GraphicsSelectors

  ''' <summary>The graphics selector of the add-ins: a prompt and the kinds of element picked.</summary>
  Public Class GraphicsSelector
    Inherits GraphicsSelectorBase

    Public Sub New(prompt As String, masks As EspritConstants.espDigitizeType())
      MyBase.New(prompt, masks)
    End Sub

  End Class

End Namespace
