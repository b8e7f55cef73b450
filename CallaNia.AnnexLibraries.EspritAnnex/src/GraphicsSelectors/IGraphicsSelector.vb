' Declares the selector contracts: a non-generic interface that carries the event delegate types,
' and a generic interface whose implementers raise typed SelectionChanged and SelectionCompleted
' events.
Imports ESPRIT

Namespace GraphicsSelectors

  Public Interface IGraphicsSelector

    Delegate Sub SelectionChangedEventHandler(sender As Object, e As SelectionChangedEventArgs)
    Delegate Sub SelectionCompletedEventHandler(sender As Object, e As SelectionCompletedEventArgs)

  End Interface

  Public Interface IGraphicsSelector(Of T)

    Event SelectionChanged(sender As Object, e As SelectionChangedEventArgs(Of T))
    Event SelectionCompleted(sender As Object, e As SelectionCompletedEventArgs(Of T))

  End Interface

End Namespace
