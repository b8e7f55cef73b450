''' <summary>
''' Adds writable Name and Path strings to the enabled flag that it inherits.
''' </summary>
Public Interface IPostTestElement
    Inherits IEnabled
    Property Name As String
    Property Path As String
End Interface
