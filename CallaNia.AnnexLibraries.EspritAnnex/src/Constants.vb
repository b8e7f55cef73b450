''' <summary>
''' Holds one shared constant, the property name text "OriginalKey".
''' </summary>
Public Module Constants

  Public Const OriginalKeyPropertyName As String = "OriginalKey"

End Module
