Imports Extensibility

''' <summary>
''' COM extensibility callbacks plus a step that localizes the registration.
''' </summary>
Public Interface IEspritAddIn
    Inherits IDTExtensibility2

    Sub LocalizeRegistration()

End Interface
