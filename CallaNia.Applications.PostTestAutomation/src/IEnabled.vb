''' <summary>
''' Defines a contract for any object that exposes a readable and writable Boolean enabled flag.
''' </summary>
Public Interface IEnabled
    Property Enabled As Boolean
End Interface
