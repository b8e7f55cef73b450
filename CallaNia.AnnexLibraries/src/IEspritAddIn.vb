' Extends the standard add-in connection interface with naming, trace level, resource culture and
' registration localization.
Imports Extensibility

Public Interface IEspritAddIn
    Inherits IDTExtensibility2

    Sub LocalizeRegistration()
    ReadOnly Property Name As String
    ReadOnly Property FriendlyName As String
    ReadOnly Property OutputWindowTraceLevel As TraceLevel
    Property ResourcesCulture As Globalization.CultureInfo

End Interface
