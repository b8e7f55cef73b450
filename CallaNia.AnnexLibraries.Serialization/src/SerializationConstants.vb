''' <summary>
''' Holds the XML namespace strings shared by the serialization types.
''' </summary>
Public Module SerializationConstants

    Public Const CallaNiaNamespace As String = "http://www.callania.com/xmlns"
    Public Const HexagonMINamespace As String = "https://parent.example/legal/agreements/mi"

End Module
